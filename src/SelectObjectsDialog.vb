''' <summary>
''' Wraps a frmSelectObjects list. Each row's Tag holds its source object, and the selection members
''' return and compare those Tags.
''' </summary>
Public Class SelectObjectsDialog
    Implements IDisposable

    Private frmSelect As New frmSelectObjects
    Private mForEachCollection As Object
    Private disposedValue As Boolean


#Region "Settings"
    Public Property MultiSelect() As Boolean
        Get
            Return MyListView.MultiSelect
        End Get
        Set(ByVal Value As Boolean)
            MyListView.MultiSelect = Value
        End Set
    End Property
#End Region

#Region "Properties"
    Public ReadOnly Property MyForm() As System.Windows.Forms.Form
        Get
            Return frmSelect
        End Get
    End Property

    Public ReadOnly Property DialogResult() As System.Windows.Forms.DialogResult
        Get
            Return MyForm.DialogResult
        End Get
    End Property

    Public Property Title() As String
        Get
            Return MyForm.Text
        End Get
        Set(ByVal Value As String)
            MyForm.Text = Value
        End Set
    End Property

    Public ReadOnly Property MyListView() As System.Windows.Forms.ListView
        Get
            Return frmSelect.lvObjects
        End Get
    End Property
#End Region

#Region "Populate"
    ' Populate the items to select (Objects)
    Public Sub PopulateItems(ByVal forEachCollection As Object, ByVal PropertyName As String, ByVal ColumnHeader As String, Optional ByVal ColWidthRelative As Double = 0.9)
        ' Width is a fraction of the list width, e.g. 300 × 0.9 = 270. An empty header hides the
        ' header row for every column.
        MyListView.Columns.Add(ColumnHeader).Width = MyListView.Width * ColWidthRelative
        If ColumnHeader = "" Then MyListView.HeaderStyle = ColumnHeaderStyle.None

        ' Store the collection for future use
        mForEachCollection = forEachCollection

        Dim objObject As Object, objItem As ListViewItem

        ' Loop throught the collection and add items to list
        For Each objObject In forEachCollection
            ' Add the object to the list. The following line gets the specified
            ' property from the object and displays it.
            If PropertyName = "" Then
                objItem = MyListView.Items.Add(objObject)
            Else
                ' The following lines go retrieve the following property of the
                ' passed value and add it to the listview.
                Try
                    ' The name is read as a property first. If that throws for any reason, it is
                    ' called as a method instead.
                    objItem = MyListView.Items.Add(CallByName(objObject, PropertyName, CallType.Get))
                Catch ex As Exception
                    objItem = MyListView.Items.Add(CallByName(objObject, PropertyName, CallType.Method))
                End Try
            End If

            ' Specify the current tag
            objItem.Tag = objObject
        Next

    End Sub


    ' Populate the sub items (data for each of them)
    Public Sub PopulateSubItems(ByVal forEachCollection As Object, ByVal PropertyName As String, ByVal ColumnHeader As String, Optional ByVal ColWidthRelative As Double = 0.2)
        ' Store the collection for future use
        mForEachCollection = forEachCollection

        ' Each call adds a column, so call once per sub-item column, after PopulateItems.
        MyListView.Columns.Add(ColumnHeader).Width = MyListView.Width * ColWidthRelative

        Dim objSubItem As Object, objItem As ListViewItem
        Dim i As Integer

        ' Pairs by position: the nth element goes onto the nth row. The collection must be in the
        ' same order and have no more elements than there are rows.
        For Each objSubItem In forEachCollection
            objItem = MyListView.Items(i)
            If PropertyName = "" Then
                objItem.SubItems.Add(objSubItem)
            Else
                Try
                    objItem.SubItems.Add(CallByName(objSubItem, PropertyName, CallType.Get))
                Catch ex As Exception
                    objItem.SubItems.Add(CallByName(objSubItem, PropertyName, CallType.Method))
                End Try
            End If
            i += 1
        Next
    End Sub
#End Region

#Region "Selection manipulation"
    ' Select all items
    Public Sub SelectAll()
        Dim objItem As ListViewItem

        For Each objItem In MyListView.Items
            objItem.Selected = True
            If MyListView.CheckBoxes = True Then objItem.Checked = True
        Next
    End Sub

    ' Add the item to list 
    Public Sub AddSelectedItem(ByVal item As Object)
        Dim objItem As ListViewItem
        For Each objItem In MyListView.Items
            Try
                ' Object "=" is a late-bound value comparison and throws for types without one.
                ' The fallback then compares by reference. Failures in both are ignored, and only
                ' the first match is selected.
                If objItem.Tag = item Then
                    objItem.Selected = True
                    If MyListView.CheckBoxes = True Then objItem.Checked = True
                    Exit For
                End If
            Catch
                Try
                    If objItem.Tag Is item Then
                        objItem.Selected = True
                        If MyListView.CheckBoxes = True Then objItem.Checked = True
                        Exit For
                    End If
                Catch
                End Try
            End Try
        Next
    End Sub

    ' Get any possible items selected in list by user
    Public Property SelectItems() As Collection
        Get
            ' Check where are the items with checkboxes
            Dim objItem As ListViewItem
            Dim colReturnValue As New Collection

            ' Check whether the selection can be done using checkboxes
            If MyListView.CheckBoxes = True Then
                For Each objItem In MyListView.Items
                    ' In checkbox mode only the checked state counts, and highlighted rows are
                    ' ignored.
                    If objItem.Checked = True Then colReturnValue.Add(objItem.Tag)
                Next
            Else
                ' Returns an empty collection, never Nothing.
                If MyListView.SelectedItems.Count = 0 Then Return colReturnValue
                For Each objItem In MyListView.SelectedItems
                    colReturnValue.Add(objItem.Tag)
                Next
            End If
            Return colReturnValue
        End Get
        Set(ByVal Value As Collection)
            ' Check whether the selection can be done using checkboxes
            Dim objItem As ListViewItem
            Dim objItemToSelect As Object
            For Each objItem In MyListView.Items
                For Each objItemToSelect In Value
                    Try
                        ' Exit For leaves only the inner loop, so the next row is still checked
                        ' against every value.
                        If objItem.Tag = objItemToSelect Then
                            objItem.Selected = True
                            If MyListView.CheckBoxes = True Then objItem.Checked = True
                            Exit For
                        End If
                    Catch
                        Try
                            If objItem.Tag Is objItemToSelect Then
                                objItem.Selected = True
                                If MyListView.CheckBoxes = True Then objItem.Checked = True
                                Exit For
                            End If
                        Catch
                        End Try
                    End Try
                Next
            Next
        End Set
    End Property

    ' Get any possible item selected in list by user
    Public Property SelectItem() As Object
        Get
            ' Returns the first selected row's object, or Nothing. Checkboxes are not consulted.
            If MyListView.SelectedItems.Count = 0 Then Return Nothing
            Return MyListView.SelectedItems(0).Tag
        End Get
        Set(ByVal Value As Object)
            Dim objItem As ListViewItem
            For Each objItem In MyListView.Items
                ' Compares by value, and by reference for types without one, and does not check
                ' boxes.
                Try
                    If objItem.Tag = Value Then
                        objItem.Selected = True
                        Exit For
                    End If
                Catch
                    If objItem.Tag Is Value Then
                        objItem.Selected = True
                        Exit For
                    End If
                End Try
            Next
        End Set
    End Property
#End Region

#Region "Show"
    Public Sub Show()
        ' Modeless; DialogResult is read from the form once it closes.
        frmSelect.Show()
    End Sub

    Public Function ShowDialog() As System.Windows.Forms.DialogResult
        Return frmSelect.ShowDialog()
    End Function
#End Region

#Region "IDisposable Support"
    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Disposes the form and clears references. Afterwards, any member that reaches the form or
        ' list has nothing to use.
        If Not Me.disposedValue Then
            If disposing Then
                mForEachCollection = Nothing
                frmSelect.Dispose()
                frmSelect = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region

End Class
