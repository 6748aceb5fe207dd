Imports CM.UI
Imports RENRERA.STORAGE.CZB

Partial Class frmMain

    ''' <summary>Columns of ZB_LIBARY_MONEY that hold the bytes of picture 1 and 2 of an item.</summary>
    Friend Shared ReadOnly PictureColumns() As String = {"RESOURCE_FILE1", "RESOURCE_FILE2"}

    ''' <summary>
    ''' The coin and banknote collection (015 storage, 011 screens): the category tree with the items of the
    ''' chosen category, the picker of all items, the detail windows and the table of a category's items.
    ''' </summary>
    Private Sub AddCollectionEntries()
        ' Both entries go under one menu: the first opens the category window, the second opens
        ' the item picker as a modal dialog.
        AddMenu("Zbierka",
            "Kategórie a položky", New Action(Sub() ShowCollection()),
            "Zoznam všetkých položiek", New Action(Sub() Call New frmZbierkaZoznam().ShowDialog()))
    End Sub

    ''' <summary>Loads picture 1 or 2 of an item from the database (Nothing when none is stored).</summary>
    Friend Shared Function LoadPicture(ByVal IdMoney As Integer, ByVal n As Integer) As Image
        ' Each item and picture gets its own temp file, e.g. IdMoney 42 and n 2 give zb42_2.img in
        ' the temp folder, so the two pictures of one item never share a file.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "zb" & IdMoney & "_" & n & ".img")
        ' n is 1-based: 1 reads RESOURCE_FILE1 and 2 reads RESOURCE_FILE2. Any other n is outside
        ' PictureColumns and throws.
        Return New iCZB_LIBARY_MONEY().DownloadFile(file, IdMoney, PictureColumns(n - 1))
    End Function

    ''' <summary>The category tree of ZB_LIBARY_MENU beside the items of the selected category.</summary>
    Friend Shared Function ShowCollection() As Form
        Dim f As New Form With {.Text = "Zbierka", .Size = New Size(1000, 560)}
        Dim tree As New TreeView With {.Dock = DockStyle.Left, .Width = 220, .HideSelection = False}
        Dim list As New controlZbierkaZoznam With {.Dock = DockStyle.Fill}
        ' This stays Nothing until the table button creates one. The lambdas capture the variable
        ' itself, so loadItems always refreshes the latest table.
        Dim table As controlZbierkaTable = Nothing
        Dim tools As New ToolStrip
        ' With no selection this gives 0. LoadMoney treats 0 like any menu id, so it lists the
        ' items linked to menu 0.
        Dim idMenu = Function() If(tree.SelectedNode Is Nothing, 0, CInt(tree.SelectedNode.Tag))
        Dim loadTree = Sub()
                           tree.Nodes.Clear()
                           Dim root As TreeNode = New iCZB_LIBARY_MENU().LoadMenuTree()
                           ' LoadMenuTree returns a blank root whose children are the top
                           ' categories. A TreeNode can have only one parent, so each child is
                           ' removed from the root before it is added to the TreeView.
                           While root.Nodes.Count > 0
                               Dim n As TreeNode = root.Nodes(0)
                               root.Nodes.RemoveAt(0)
                               tree.Nodes.Add(n)
                           End While
                           tree.ExpandAll()
                       End Sub
        Dim loadItems = Sub()
                            ' ShowBlank is False, so only items linked to the category come back,
                            ' not every item with a blank nominal.
                            list.LoadData(idMenu(), False)
                            ' A table window that was closed is skipped, because its control is
                            ' disposed.
                            If table IsNot Nothing AndAlso Not table.IsDisposed Then FillTable(table, list.TableMoney)
                        End Sub
        AddHandler tree.AfterSelect, Sub(s, e) loadItems()
        tools.Items.Add("Nová kategória...", Nothing, Sub(s, e)
                                                         Dim parent As String = If(tree.SelectedNode Is Nothing, "", tree.SelectedNode.Text)
                                                         ' The dialog gets the selected caption and id as the
                                                         ' new category's parent. The tree is rebuilt only
                                                         ' when it returns OK.
                                                         If New Global.CM.UI.frmCategoryAdd(parent, idMenu().ToString).ShowDialog() = DialogResult.OK Then loadTree()
                                                     End Sub)
        tools.Items.Add("Nová položka", Nothing, Sub(s, e)
                                                     Dim m As New CZB_LIBARY_MONEY
                                                     ' The new id is one more than maxID_MONEY. The
                                                     ' nominal "..." is not blank, so the item shows in
                                                     ' lists that hide blank nominals.
                                                     m.ID_MONEY = m.maxID_MONEY + 1
                                                     m.NOMINAL = "..."
                                                     m.ADD()
                                                     ' The link is added and the list reloaded before ID
                                                     ' is set, so the new row is already in the list when
                                                     ' it is chosen.
                                                     LinkMoney(m.ID_MONEY, idMenu())
                                                     loadItems()
                                                     list.ID = m.ID_MONEY
                                                 End Sub)
        tools.Items.Add("Pridať zo zoznamu...", Nothing, Sub(s, e)
                                                          Dim picker As New frmZbierkaZoznam
                                                          If picker.ShowDialog() = DialogResult.OK Then
                                                              LinkMoney(picker.IdMoney, idMenu())
                                                              loadItems()
                                                          End If
                                                      End Sub)
        tools.Items.Add("Odobrať", Nothing, Sub(s, e)
                                                            ' Only the link to this category is deleted. The
                                                            ' item stays in ZB_LIBARY_MONEY and can be added
                                                            ' again from the picker.
                                                            Call New iCZB_LIBARY_MONEY().DeleteMoney(list.ID, idMenu())
                                                            loadItems()
                                                        End Sub)
        tools.Items.Add("Detail", Nothing, Sub(s, e)
                                               ' Both pictures are downloaded before the dialog
                                               ' opens, and the items are reloaded after it closes.
                                               Call New frmZbierka2(list.ID, LoadPicture(list.ID, 1), LoadPicture(list.ID, 2)).ShowDialog()
                                               loadItems()
                                           End Sub)
        tools.Items.Add("Náhľad", Nothing, Sub(s, e) Call New frmZbierkaDetail(list.ID, LoadPicture(list.ID, 1), LoadPicture(list.ID, 2)).ShowDialog())
        For n As Integer = 1 To 2
            ' VB shares one For variable across all iterations. Capturing n would give 3 when a
            ' button is clicked and index past PictureColumns, so each lambda captures its own
            ' copy k.
            Dim k As Integer = n
            tools.Items.Add("Obrázok " & k & "...", Nothing, Sub(s, e)
                                                                        Dim open As New OpenFileDialog With {.Filter = "Obrázky|*.bmp;*.png;*.jpg;*.jpeg;*.gif|Všetky súbory|*.*"}
                                                                        ' The file's bytes are stored unchanged in the
                                                                        ' picture column. The list is not reloaded here.
                                                                        If open.ShowDialog() = DialogResult.OK Then Call New iCZB_LIBARY_MONEY().UpdateFile(open.FileName, list.ID, PictureColumns(k - 1))
                                                                    End Sub)
        Next
        tools.Items.Add("Tabuľka", Nothing, Sub(s, e)
                                                          ' Each click makes a new table, and loadItems
                                                          ' refreshes only this one. Earlier table windows
                                                          ' stay open but no longer update.
                                                          table = New controlZbierkaTable
                                                          FillTable(table, list.TableMoney)
                                                          Host(table, "Zbierka - " & If(tree.SelectedNode Is Nothing, "", tree.SelectedNode.Text), 720, 560).Show()
                                                      End Sub)
        ' Docking runs from the last added control back to the first. The toolbar docks at the top
        ' first, then the tree on the left, and the list fills what is left.
        f.Controls.Add(list)
        f.Controls.Add(tree)
        f.Controls.Add(tools)
        ' The tree and items load on the form's Load event, after the controls have been added.
        AddHandler f.Load, Sub(s, e)
                               loadTree()
                               loadItems()
                           End Sub
        f.Show()
        Return f
    End Function

    ''' <summary>Links an item to a category with a new ZB_LIBARY_MENU_MONEY row.</summary>
    Public Shared Sub LinkMoney(ByVal IdMoney As Integer, ByVal IdMenu As Integer)
        Dim link As New CZB_LIBARY_MENU_MONEY
        ' Same id rule as for items: one more than maxID_MENU_MONEY.
        link.ID_MENU_MONEY = link.maxID_MENU_MONEY + 1
        link.ID_MONEY = IdMoney
        link.ID_MENU = IdMenu
        link.ADD()
    End Sub

    ''' <summary>One controlZbierka per item of the list, in a controlZbierkaTable.</summary>
    Friend Shared Sub FillTable(ByVal table As controlZbierkaTable, ByVal items As DataTable)
        ' DeleteZbierka runs before the rows are added, so a refresh does not stack new controls
        ' on the old ones.
        table.DeleteZbierka()
        For Each r As DataRow In items.Rows
            ' CInt throws if a row's ID_MONEY is NULL.
            Dim id As Integer = CInt(r("ID_MONEY"))
            Dim zb As New controlZbierka(id)
            ' Each row downloads two pictures, so a category of n items writes 2n temp files.
            zb.LoadData(LoadPicture(id, 1), LoadPicture(id, 2))
            zb.adjustCulture()
            table.AddZbierka(zb)
        Next
    End Sub

End Class
