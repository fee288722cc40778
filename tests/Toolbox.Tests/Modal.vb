''' <summary>Answers the next modal window from a timer, so a test can drive a dialog or a message box.</summary>
Module Modal
    Sub OnNext(answer As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Modal Then
                                       t.Dispose()
                                       answer(f)
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub
End Module
