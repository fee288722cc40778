''' <summary>
''' Makes checkboxes in a TreeView cascade. Checking or unchecking a node gives all its descendants
''' the same state, and unchecking also clears checked ancestors up to the first unchecked one. The
''' mfreeze flag is needed because each Checked assignment raises AfterCheck again. AllSelectedNodes
''' collects checked nodes depth first, with parents before their children.
''' </summary>
Public Class Treeview_Check
    Implements IDisposable

    Public Shared Function AllSelectedNodes(tree As TreeView) As List(Of TreeNode)
        AllSelectedNodes = New List(Of TreeNode)
        pAllSelectedNodes(tree.Nodes, AllSelectedNodes)
    End Function

    Private Shared Sub pAllSelectedNodes(nodes As TreeNodeCollection, res As List(Of TreeNode))
        For Each nod As TreeNode In nodes
            If nod.Checked Then
                res.Add(nod)
            End If
            pAllSelectedNodes(nod.Nodes, res)
        Next
    End Sub
    ReadOnly Property TreeView() As TreeView
        Get
            Return mtv
        End Get
    End Property
    Private mtv As TreeView
    Private mfreeze As Boolean
    Public Sub New(tree As TreeView)
        mtv = tree
        AddHandler mtv.AfterCheck, AddressOf AfterCheck
    End Sub
    Private Sub AfterCheck(sender As Object, e As TreeViewEventArgs)
        ' Only the user's own change is processed; the nested events raised by nodCheck return
        ' here at once.
        If mfreeze Then Return
        mfreeze = True
        nodCheck(e.Node)
        mfreeze = False
    End Sub
    Private Sub nodCheck(nod As TreeNode)
        For Each chi As TreeNode In nod.Nodes
            chi.Checked = nod.Checked
            nodCheck(chi)
        Next
        ' With A > B > C all checked, unchecking C clears B and then A. No code here checks a
        ' parent when all of its children become checked.
        If Not nod.Checked Then
            Dim p As TreeNode
            p = nod.Parent
            Do While Not p Is Nothing
                If p.Checked Then
                    p.Checked = False
                    p = p.Parent
                Else
                    Exit Do
                End If
            Loop
        End If
    End Sub

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    RemoveHandler mtv.AfterCheck, AddressOf AfterCheck
                Catch
                End Try
                mtv = Nothing
            End If

        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
    End Sub

End Class
