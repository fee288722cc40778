Module Program
    ''' <summary>The first argument, if any, is the caller's licence password for Commons1.Activate.</summary>
    <STAThread>
    Sub Main(args As String())
        If args.Length > 0 Then Commons1.Activate(args(0))
        Application.EnableVisualStyles()
        Application.Run(New frmExample)
    End Sub
End Module
