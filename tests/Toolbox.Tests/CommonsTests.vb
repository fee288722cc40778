<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class CommonsTests
    <Fact>
    Sub ValX_ReadsFeetInchesAndFractions()
        Dim isFeetInch As Boolean
        ' "4'-6"" is 4 × 12 + 6 = 54 inches, and the ByRef flag reports that feet-inch syntax was
        ' found.
        Assert.Equal(54.0, Commons1.ValX("4'-6""", isFeetInch))
        Assert.True(isFeetInch)
        ' -(48 + 6 + 1/3) = -54.333…; the minus sign applies to the whole length, and the
        ' comparison uses 3 decimals.
        Assert.Equal(-54.333, Commons1.ValX("-4' 6 1/3"""), 3)
        Assert.Equal(60.0, Commons1.ValX("5'"))
        Assert.Equal(6.0, Commons1.ValX("6"""))
        Assert.Equal(0.5, Commons1.ValX("1/2"))
        ' Reset first, so the False checked below can only come from this call.
        isFeetInch = False
        Assert.Equal(12.5, Commons1.ValX("12.5", isFeetInch))
        Assert.False(isFeetInch)
        ' Blank input reads as 0 instead of throwing.
        Assert.Equal(0.0, Commons1.ValX("  "))
    End Sub

    <Fact>
    Sub LengthToArchitecture_FormatsPlainStackedAndSpecialLengths()
        Assert.Equal("7'-6""", Commons1.LengthToArchitecture(90))
        ' By default 0.1 rounds to the nearest twelfth; with 8 the nearest eighth is 1/8 = 0.125.
        Assert.Equal("1/12""", Commons1.LengthToArchitecture(0.1, True, True))
        Assert.Equal("1/8""", Commons1.LengthToArchitecture(0.1, True, True, 8))
        Assert.Equal("1/3""", Commons1.LengthToArchitecture(0.3, True, True))
        ' 0.3 is nearest to 1/3, and with no3x the nearest fraction left is 1/4.
        Assert.Equal("1/4""", Commons1.LengthToArchitecture(0.3, True, True, no3x:=True))
        Assert.Equal("\A1;7'-6 {\H0.7x;\S1/2""", Commons1.LengthToArchitecture(90.5, True))
        ' 35.99 rounds to 36 = 3' with the zero inches dropped; with precision 0, 35.7 rounds to
        ' 36 and 24.3 to 24.
        Assert.Equal("3'", Commons1.LengthToArchitecture(35.99, True, True))
        Assert.Equal("3'", Commons1.LengthToArchitecture(35.7, True, True, 0))
        Assert.Equal("2'", Commons1.LengthToArchitecture(24.3, True, True, 0))
        Assert.Equal("-7'-6""", Commons1.LengthToArchitecture(-90))
        ' Zero gives a bare "0" and NaN gives "N/A", with no unit marks.
        Assert.Equal("0", Commons1.LengthToArchitecture(0))
        Assert.Equal("N/A", Commons1.LengthToArchitecture(Double.NaN))
        Assert.Equal("90""", Commons1.LengthToArchitecture(90, all_In_inches:=True))
    End Sub

    <Fact>
    Sub TimeToString_ShowsHoursMinutesAndSeconds()
        ' 3754 s = 3600 + 120 + 34, so 1 h, 2 min and 34 s; zero hours and minutes are left out
        ' below.
        Assert.Equal("1h2'34""", Commons1.TimeToString(3754))
        Assert.Equal("2'5""", Commons1.TimeToString(125))
        Assert.Equal("42""", Commons1.TimeToString(42))
    End Sub

    <Fact>
    Sub GetIcon_GivesAnImageForEveryName()
        ' Goes through every IconName value, so an enum member with no image, or one that is not
        ' 16 pixels wide, fails here.
        For Each name As Icons.IconName In [Enum].GetValues(GetType(Icons.IconName))
            Dim img As Image = Icons.GetIcon(name)
            Assert.NotNull(img)
            Assert.Equal(16, img.Width)
        Next
    End Sub

    <Fact>
    Sub Activate_WithAWrongPasswordKeepsGatedPartsLocked()
        ' IamActivated is shared state that other tests set to True, so it is cleared first; with
        ' it unset, the gated calls return Nothing.
        Commons1.IamActivated = False
        Commons1.Activate("wrong")
        Assert.Null(Commons1.CombineImage(New Bitmap(2, 2), New Bitmap(2, 2)))
        Assert.Null(New LogTexts().DisplayForm())
    End Sub

    <Fact>
    Sub OokiiBrowseFolder_GivesTheChosenFolderOrEmptyOnCancel()
        ' Closing the dialog counts as cancel and gives an empty string.
        Modal.OnNext(Sub(d) d.Close())
        Assert.Equal("", Commons1.OokiiBrowseFolder(IO.Path.GetTempPath, "Pick"))
        ' The trailing separator is trimmed because the accepted path is compared exactly with the
        ' folder that was passed in.
        Dim folder As String = IO.Path.GetTempPath.TrimEnd(IO.Path.DirectorySeparatorChar)
        Modal.OnNext(Sub(d) d.AcceptButton.PerformClick())
        Assert.Equal(folder, Commons1.OokiiBrowseFolder(folder))
    End Sub

    <Fact>
    Sub ShowInfoNoticeBubble_AndScrollToEnd()
        ' Returns the NotifyIcon it made visible, with the balloon title and text set; the caller
        ' disposes it.
        Dim ni As NotifyIcon = Commons1.ShowInfoNoticeBubble("Title", "Text", 0)
        Assert.True(ni.Visible)
        Assert.Equal("Title", ni.BalloonTipTitle)
        Assert.Equal("Text", ni.BalloonTipText)
        ni.Dispose()
        Dim tb As New TextBox With {.Text = "abc"}
        ' Puts the caret after the last character, at index 3 for "abc".
        Commons1.ScrollToEnd(tb)
        Assert.Equal(3, tb.SelectionStart)
    End Sub
End Class
