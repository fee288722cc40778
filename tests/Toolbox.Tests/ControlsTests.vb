''' <summary>
''' Wraps real controls on a shown form and moves focus with ActiveControl to test three helpers.
''' ComboBox_Filter clears the form's AcceptButton while the combo has focus and restores it on
''' leave or after Dispose; it raises Changed for an edited value, a Text assignment and Enter, and
''' keeps its items sorted, with case-different duplicates merged unless the second argument is
''' True. In Treeview_Check, checking cascades down and unchecking a1 clears a and root, yet
''' clearing b11 leaves b checked. TextboxX rounds what it shows, keeps the parsed value in Tag, and
''' holds focus after refusing invalid input.
''' </summary>
Public Class ControlsTests
    <Fact>
    Sub ComboBoxFilter_AddsSortedValuesAndRaisesChanged()
        Dim f As New Form, combo As New ComboBox, other As New TextBox, ok As New Button
        f.Controls.AddRange({combo, other, ok})
        f.AcceptButton = ok
        f.Show()
        f.ActiveControl = other
        Dim filter As New ComboBox_Filter(combo), changed As Integer
        AddHandler filter.Changed, Sub() changed += 1
        f.ActiveControl = combo
        Assert.Null(f.AcceptButton)
        combo.Text = "beta"
        f.ActiveControl = other
        Assert.Same(ok, f.AcceptButton)
        Assert.Equal(1, changed)
        filter.Text = "alpha"
        Assert.Equal(2, changed)
        Assert.Equal("alpha", combo.Text)
        filter.Text = "ALPHA"
        Assert.Equal({"alpha", "beta"}, combo.Items.Cast(Of String)())
        Dim keyArgs As New KeyPressEventArgs(ControlChars.Cr)
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo, {keyArgs})
        Assert.True(keyArgs.Handled)
        Assert.Equal(4, changed)
        Dim caseCombo As New ComboBox
        f.Controls.Add(caseCombo)
        Dim caseFilter As New ComboBox_Filter(caseCombo, True)
        caseFilter.Text = "a"
        caseFilter.Text = "A"
        Assert.Equal(2, caseCombo.Items.Count)
        f.ActiveControl = other
        filter.Dispose()
        f.ActiveControl = combo
        Assert.Same(ok, f.AcceptButton)
        f.Close()
    End Sub

    <Fact>
    Sub TreeviewCheck_CascadesChecksDownAndUnchecksUp()
        Dim f As New Form, tree As New TreeView With {.CheckBoxes = True}
        f.Controls.Add(tree)
        Dim root As TreeNode = tree.Nodes.Add("root"), a As TreeNode = root.Nodes.Add("a")
        Dim a1 As TreeNode = a.Nodes.Add("a1"), a2 As TreeNode = a.Nodes.Add("a2"), b As TreeNode = tree.Nodes.Add("b")
        f.Show()
        Dim check As New Treeview_Check(tree)
        root.Checked = True
        Assert.True(a.Checked AndAlso a1.Checked AndAlso a2.Checked)
        Assert.Equal({root, a, a1, a2}, Treeview_Check.AllSelectedNodes(tree))
        a1.Checked = False
        Assert.False(a.Checked Or root.Checked)
        Assert.True(a2.Checked)
        a2.Checked = False
        b.Checked = True
        Dim b1 As TreeNode = b.Nodes.Add("b1"), b11 As TreeNode = b1.Nodes.Add("b11")
        b11.Checked = True
        b11.Checked = False
        Assert.True(b.Checked)
        f.Close()
    End Sub

    <Fact>
    Sub TextboxX_RoundsNumbersAndRefusesInvalidOnes()
        Commons1.IamActivated = True
        Dim f As New Form, tb As New TextBox, other As New TextBox, intBox As New TextBox, panel As New Panel
        panel.Controls.Add(intBox)
        f.Controls.AddRange({other, tb, panel})
        f.Show()
        f.ActiveControl = other
        Dim x As New TextboxX(tb, GetType(Double), 2), i As New TextboxX(intBox, GetType(Integer))
        tb.Text = "3.14159abc"
        Assert.Equal("3.14", tb.Text)
        Assert.Equal(3.14159, tb.Tag)
        x.Decimals = 3
        Assert.Equal("3.142", tb.Text)
        intBox.Text = "2.5"
        Assert.Equal("2", intBox.Text)
        Assert.Same(f, i.Parent)
        f.ActiveControl = tb
        Assert.True(x.IsBeingEdit)
        tb.Text = "-1.23456"
        Assert.Equal("-1.23456", tb.Text)
        x.Positive = True
        Modal.OnNext(Sub(d) d.Close())
        f.ActiveControl = other
        Assert.Same(tb, f.ActiveControl)
        x.Positive = False
        x.NonZero = True
        tb.Text = "abc"
        Modal.OnNext(Sub(d) d.Close())
        f.ActiveControl = other
        Assert.Same(tb, f.ActiveControl)
        tb.Text = "5.4321"
        f.ActiveControl = other
        Assert.Same(other, f.ActiveControl)
        Assert.Equal("5.432", tb.Text)
        Assert.Equal(5.4321, tb.Tag)
        f.Close()
    End Sub

    <Fact>
    Sub TextboxX_ScrollToFindStringGoesForwardAndBack()
        Commons1.IamActivated = True
        Dim tb As New TextBox With {.Text = "ab<br>cd<br>ef"}
        Dim x As New TextboxX(tb)
        x.ScrollToFindString("<br>")
        Assert.Equal("<br>", tb.SelectedText)
        Assert.Equal(2, tb.SelectionStart)
        x.ScrollToFindString("<br>")
        Assert.Equal(8, tb.SelectionStart)
        x.ScrollToFindString("<br>", True)
        Assert.Equal(2, tb.SelectionStart)
        x.ScrollToFindString("<br>", True)
        Assert.Equal(0, tb.SelectionStart)
        tb.Text = "x-x"
        x.ScrollToFindString("x")
        Assert.Equal("x", tb.SelectedText)
        x.ScrollToFindString("x")
        Assert.Equal(2, tb.SelectionStart)
        x.ScrollToFindString("x", True)
        Assert.Equal(0, tb.SelectionStart)
    End Sub
End Class
