''' <summary>
''' SaveAs followed by OpenFrom returns each entry's title, status, headline flag and content,
''' including the section break marker; an entry with no content comes back as "". SaveAs with True
''' appends to the file, and without it the file is replaced. TempFile deletes the file it reserves,
''' so a cancelled save leaves no file behind. Add returns the new entry as Current. AddContent
''' appends a line and InsertContentAtStart prepends text; with True, each adds a time and date
''' stamp line. A viewer with one entry shows label-and-value text; with several it shows a list,
''' appends error counts to the status and shows headlined entries in bold.
''' </summary>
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

    <Fact>
    Sub LogText_AddsAndInsertsContent()
        Dim logs As New LogTexts
        logs.Add("a")
        Dim entry As LogText = logs.Add("b", "ok", True)
        Assert.Equal(2, logs.Count)
        Assert.Same(entry, logs.Current)
        Assert.Same(entry, logs(1))
        entry.AddContent("one")
        entry.InsertContentAtStart("zero ")
        entry.AddSectionBreak()
        Assert.Equal("zero one" & Environment.NewLine & Commons1.LogTextSectionBreak & Environment.NewLine, entry.Content)
        entry.Content = "x"
        entry.AddContent("y", True)
        entry.InsertContentAtStart("w", True)
        Dim stamp As String = TimeOfDay.ToShortTimeString & " | " & DateString
        Assert.Equal(stamp & vbCrLf & "wx" & stamp & Environment.NewLine & "y" & Environment.NewLine, entry.Content)
    End Sub

    <Fact>
    Sub Viewer_ShowsOneEntryAsTextAndSeveralAsAList()
        Commons1.IamActivated = True
        Dim one As New LogTexts("Step", "Result")
        one.Add("Walls", "Done").AddContent("text")
        Dim f As frmLogTexts = one.DisplayForm("Checks")
        f.Show()
        Assert.Equal("Checks", f.Text)
        Assert.False(f.lvLogs.Visible)
        Assert.StartsWith("Step:Walls" & vbNewLine & "Result:Done" & vbNewLine, f.txLog.Text)
        Assert.EndsWith("text" & Environment.NewLine, f.txLog.Text)
        f.Close()
        Dim several As New LogTexts
        several.Add("Walls", "Done").errorCount = 2
        With several.Add("Roof", "", True)
            .errorCount = 1
            .AddContent("roof text")
        End With
        several.Add("Floor").AddContent("floor text")
        f = several.DisplayForm()
        f.Show()
        Assert.True(f.lvLogs.Visible)
        Assert.Equal("Done | 2 error(s)", several(0).Status)
        Assert.Equal("1 error(s)", f.lvLogs.Items(1).SubItems(1).Text)
        Assert.True(f.lvLogs.Items(1).Font.Bold)
        Assert.False(f.lvLogs.Items(2).Font.Bold)
        f.lvLogs.Items(2).Selected = True
        Assert.Equal("floor text" & Environment.NewLine, f.txLog.Text)
        f.Close()
        Assert.Equal(ColumnHeaderStyle.None, CType(New LogTexts("").DisplayForm(), frmLogTexts).lvLogs.HeaderStyle)
    End Sub
End Class
