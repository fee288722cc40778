Public Class LogTextsTests
    Private Shared Function TempFile() As String
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.Delete(path)
        Return path
    End Function

    Private Shared Function Sample() As LogTexts
        Dim logs As New LogTexts
        With logs.Add("Walls", "Done", True)
            .AddContent("first line")
            .AddSectionBreak()
            .AddContent("last line")
        End With
        logs.Add("Roof")
        Return logs
    End Function

    <Fact>
    Sub SaveAs_ThenOpenFrom_GivesTheEntriesBack()
        Dim path As String = TempFile()
        Dim logs As LogTexts = Sample()
        logs.SaveAs(path)
        Dim read As New LogTexts
        read.OpenFrom(path)
        Assert.Equal(2, read.Count)
        For i As Integer = 0 To 1
            Assert.Equal(logs(i).Title, read(i).Title)
            Assert.Equal(logs(i).Status, read(i).Status)
            Assert.Equal(logs(i).Headlined, read(i).Headlined)
            Assert.Equal(logs(i).Content, read(i).Content)
        Next
        Assert.Contains(Commons1.LogTextSectionBreak, read(0).Content)
        Assert.Equal("", read(1).Content)
    End Sub

    <Fact>
    Sub SaveAs_AppendKeepsTheFileAndPlainSaveReplacesIt()
        Dim path As String = TempFile()
        Sample().SaveAs(path)
        Sample().SaveAs(path, True)
        Dim read As New LogTexts
        read.OpenFrom(path)
        Assert.Equal(4, read.Count)
        Assert.Equal("Walls", read(2).Title)
        Sample().SaveAs(path)
        read = New LogTexts
        read.OpenFrom(path)
        Assert.Equal(2, read.Count)
    End Sub

    <Fact>
    Sub Viewer_SaveAsButtonSavesWhereTheDialogPoints()
        Commons1.IamActivated = True
        Assert.False(Sample().DisplayForm().Controls("cmdSave").Visible)
        Dim path As String = TempFile()
        Dim f As frmLogTexts = Sample().DisplayForm(EnableSaveAs:=True)
        f.Show()
        Assert.True(f.cmdSave.Visible)
        Modal.OnNext(Sub(d) d.Close())
        f.cmdSave.PerformClick()
        Assert.False(IO.File.Exists(path))
        Modal.OnNext(Sub(d)
                         d.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                         d.Controls.OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                     End Sub)
        f.cmdSave.PerformClick()
        Dim read As New LogTexts
        read.OpenFrom(path)
        Assert.Equal(2, read.Count)
        f.Close()
    End Sub
End Class
