Imports RENRERA.STORAGE.CZB
Imports Xunit

''' <summary>
''' 015 storage classes of the collection on the local data file (DATA\OA.mdb): the category tree, a
''' category's items, unlinking, and picture bytes. Each test adds its own rows.
''' </summary>
Public Class CollectionTests
    Implements IDisposable

    ''' <summary>
    ''' Mode and DesignMode are shared by the whole process, and each test here overrides them, so
    ''' the values found when the instance is built are kept for Dispose; xUnit builds one instance
    ''' per test.
    ''' </summary>
    Private ReadOnly mode As O.VAR.eMode = O.VAR.SharedVariables.Mode
    Private ReadOnly design As Boolean = O.VAR.SharedVariables.DesignMode
    ''' <summary>
    ''' The program's local connection, swapped out by the constructor and put back in Dispose.
    ''' </summary>
    Private ReadOnly local As OleDb.OleDbConnection

    ''' <summary>A data file of its own, made from the program's schema script DATA\OA.sql.</summary>
    Friend Shared ReadOnly Data As New Lazy(Of OleDb.OleDbConnection)(
        Function()
            ' The folder is named from a new GUID, and the Lazy is shared, so one run of the tests
            ' gets one folder that no other run uses.
            Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "zb" & Guid.NewGuid().ToString("N"))
            IO.Directory.CreateDirectory(dir)
            ' The schema script is found next to the test assembly: the CodeBase URI is turned
            ' into a file path through Uri.LocalPath.
            IO.File.Copy(IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(CollectionTests).Assembly.CodeBase).LocalPath), "DATA", "OA.sql"), IO.Path.Combine(dir, "OA.sql"))
            Dim c As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(dir, "OA.mdb"))
            ' Opened once on first use of Data.Value and left open, so every test of the run
            ' shares this connection and sees the rows of earlier tests.
            c.Open()
            Return c
        End Function)

    Public Sub New()
        ' Every test runs offline against the shared test file put in place of ConnectionLocal
        ' below.
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
        O.VAR.SharedVariables.DesignMode = False
        local = O.VAR.Connect.ConnectionLocal
        O.VAR.Connect.ConnectionLocal = Data.Value
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The added rows stay in the temp file; only the connection and the two flags are restored
        ' for other test classes.
        O.VAR.Connect.ConnectionLocal = local
        O.VAR.SharedVariables.Mode = mode
        O.VAR.SharedVariables.DesignMode = design
    End Sub

    ''' <summary>
    ''' The new id is the current maximum plus one, e.g. 5 after a maximum of 4, so a child added
    ''' right after its parent gets 6; root 0 makes a top category, which the tree test then finds
    ''' directly under the tree's root node.
    ''' </summary>
    Friend Shared Function AddMenu(ByVal caption As String, ByVal root As Integer) As Integer
        Dim m As New CZB_LIBARY_MENU
        m.ID_MENU = m.maxID_MENU + 1
        m.TREE_CAPTION = caption
        m.ID_MENU_ROOT = root
        Assert.True(m.ADD())
        Return m.ID_MENU
    End Function

    ''' <summary>
    ''' The item row holds no category; frmMain.LinkMoney adds the link that LoadMoney later filters
    ''' on.
    ''' </summary>
    Friend Shared Function AddMoney(ByVal nominal As String, ByVal idMenu As Integer) As Integer
        Dim m As New CZB_LIBARY_MONEY
        m.ID_MONEY = m.maxID_MONEY + 1
        m.NOMINAL = nominal
        Assert.True(m.ADD())
        Start.frmMain.LinkMoney(m.ID_MONEY, idMenu)
        Return m.ID_MONEY
    End Function

    ''' <summary>
    ''' Depth-first search comparing each node's Tag with the id; returns Nothing when no node in
    ''' the subtree matches.
    ''' </summary>
    Private Shared Function Find(ByVal nodes As TreeNodeCollection, ByVal id As Integer) As TreeNode
        For Each n As TreeNode In nodes
            If CInt(n.Tag) = id Then Return n
            Dim c As TreeNode = Find(n.Nodes, id)
            If c IsNot Nothing Then Return c
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub MenuTreeNestsAddedCategoryUnderItsParent()
        Dim coins As Integer = AddMenu("Mince", 0)
        Dim euro As Integer = AddMenu("Euro", coins)
        ' The returned node is a root whose children are the top categories, which is why the
        ' parent check compares against it.
        Dim tree As TreeNode = New iCZB_LIBARY_MENU().LoadMenuTree()
        Dim n As TreeNode = Find(tree.Nodes, coins)
        Assert.Equal("Mince", n.Text)
        Assert.Same(tree, n.Parent)
        Assert.Equal("Euro", Find(n.Nodes, euro).Text)
    End Sub

    <Fact>
    Public Sub LoadMoneyListsOnlyTheCategorysItems()
        Dim a As Integer = AddMenu("A", 0), b As Integer = AddMenu("B", 0)
        Dim inA As Integer = AddMoney("1 Sk", a)
        Dim inB As Integer = AddMoney("2 Sk", b)
        ' Category b's item is also in the file, so the single id in the result shows the filter
        ' on category a.
        Dim t As DataTable = New iCZB_LIBARY_MONEY().LoadMoney(a, False)
        Assert.Equal({inA}, t.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID_MONEY"))).ToArray())
        Assert.Equal("1 Sk", t.Rows(0)("NOMINAL"))
    End Sub

    <Fact>
    Public Sub DeleteMoneyUnlinksButKeepsTheItem()
        Dim a As Integer = AddMenu("A", 0)
        Dim id As Integer = AddMoney("5 Kčs", a)
        Dim money As New iCZB_LIBARY_MONEY
        ' Removes only the link to category a; the item is then still listed by LoadMoney(-1,
        ' False).
        money.DeleteMoney(id, a)
        Assert.Equal(0, money.LoadMoney(a, False).Rows.Count)
        Assert.True(money.LoadMoney(-1, False).Rows.Cast(Of DataRow).Any(Function(r) CInt(r("ID_MONEY")) = id))
    End Sub

    <Fact>
    Public Sub PictureBytesStoredFromFileLoadBackAsThatPicture()
        Dim id As Integer = AddMoney("10 Sk", AddMenu("A", 0))
        Dim file As String = IO.Path.GetTempFileName()
        Using b As New Bitmap(7, 5)
            b.SetPixel(3, 2, Color.Red)
            b.Save(file, Imaging.ImageFormat.Png)
        End Using
        Dim money As New iCZB_LIBARY_MONEY
        Dim stored As Byte() = money.UpdateFile(file, id, "RESOURCE_FILE1")
        Assert.Equal(IO.File.ReadAllBytes(file), stored)
        Dim img As Bitmap = money.DownloadFile(file & ".out", id, "RESOURCE_FILE1")
        Assert.Equal(New Size(7, 5), img.Size)
        Assert.Equal(Color.Red.ToArgb(), img.GetPixel(3, 2).ToArgb())
        Assert.Equal(IO.File.ReadAllBytes(file), IO.File.ReadAllBytes(file & ".out"))
        money.UpdateFile(img, id, "RESOURCE_FILE2") ' stored as BMP, to its last byte
        ' Only the written file is checked, so the returned bitmap is disposed at once.
        money.DownloadFile(file & ".bmp", id, "RESOURCE_FILE2").Dispose()
        Assert.Equal(money.ImageToByteArray(img), IO.File.ReadAllBytes(file & ".bmp"))
    End Sub

    ''' <summary>DELETE(id) deletes the row it is given and keeps the instance's own, also after FILL left a parameter on the command.</summary>
    <Fact>
    Public Sub DeleteByIdRemovesThatRowAndKeepsTheOwnOne()
        Dim a As Integer = AddMenu("A", 0), b As Integer = AddMenu("B", 0)
        ' The instance is bound to row a while DELETE is given b, so the check is that the
        ' argument wins over the instance's own id.
        Dim menu As New CZB_LIBARY_MENU(CStr(a))
        Assert.True(menu.DELETE(CStr(b)))
        Assert.False(menu.EXISTS(CStr(b)))
        Assert.True(menu.EXISTS(CStr(a)))
        Dim x As Integer = AddMoney("1 Kčs", a), y As Integer = AddMoney("2 Kčs", a)
        Dim money As New CZB_LIBARY_MONEY(CStr(x))
        ' FILL runs first so that DELETE meets a command that already carries FILL's parameter.
        Assert.True(money.FILL())
        Assert.True(money.DELETE(CStr(y)))
        Assert.False(money.EXISTS(CStr(y)))
        Assert.True(money.EXISTS(CStr(x)))
    End Sub

    ''' <summary>A NULL picture column is a missing value: Nothing, no error box.</summary>
    <Fact>
    Public Sub DownloadFileOfEmptyPictureReturnsNothing()
        Dim id As Integer = AddMoney("20 Sk", AddMenu("A", 0))
        ' RESOURCE_FILE2 is never set for a new item, so the column is NULL.
        Assert.Null(New iCZB_LIBARY_MONEY().DownloadFile(IO.Path.GetTempFileName(), id, "RESOURCE_FILE2"))
    End Sub

End Class
