''' <summary>Answers the next modal window, the topmost, from a timer, so a test can drive a dialog or a message box.</summary>
Module Modal
    Sub OnNext(answer As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
                               If top Is Nothing Then Return
                               t.Dispose()
                               answer(top)
                           End Sub
        t.Start()
    End Sub
End Module
