''' <summary>
''' Builds a TreeNode hierarchy from ZB_LIBARY_MENU. Rows whose ID_MENU_ROOT is 0 become top-level
''' nodes, and FillNode recursively attaches each row under the node whose Tag equals its
''' ID_MENU_ROOT. Each node's Text is TREE_CAPTION and its Tag is ID_MENU.
''' </summary>
Public Class iCZB_LIBARY_MENU
    Inherits CZB.CZB_LIBARY_MENU_MONEY
    Private myTable As New DataTable
    Public Function LoadMenuTree() As TreeNode
        Dim myTree As New TreeNode
        strSQL = "SELECT * FROM ZB_LIBARY_MENU"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        ' myTable is a field and Fill appends to it, so it is cleared before each load.
        myTable.Clear()
        myDao.Fill(myTable)
        O.SS.html.ConvertTableHTML_back(myTable, True)
        For i As Integer = 0 To myTable.Rows.Count - 1
            If myTable.Rows(i).Item("ID_MENU_ROOT") = 0 Then
                Dim node As New TreeNode
                node.Text = myTable.Rows(i).Item("TREE_CAPTION")
                node.Tag = myTable.Rows(i).Item("ID_MENU")
                myTree.Nodes.Add(node)
            End If
        Next
        For i As Integer = 0 To myTree.Nodes.Count - 1
            FillNode(myTree.Nodes(i))
        Next
        Return myTree
    End Function
    Private Sub FillNode(ByRef n As TreeNode)
        For i As Integer = 0 To myTable.Rows.Count - 1
            If myTable.Rows(i).Item("ID_MENU_ROOT") = n.Tag Then
                Dim node As New TreeNode
                node.Text = myTable.Rows(i).Item("TREE_CAPTION")
                node.Tag = myTable.Rows(i).Item("ID_MENU")
                ' A non-empty RANK is used as the child position. Insert accepts 0 up to the
                ' current child count, so with two children a RANK of 2 appends.
                If myTable.Rows(i).Item("RANK").ToString.Length > 0 Then
                    '------------------- rankuj
                    n.Nodes.Insert(myTable.Rows(i).Item("RANK"), node)
                Else
                    n.Nodes.Add(node)
                End If
                Me.FillNode(node)
            End If
        Next
    End Sub
End Class
