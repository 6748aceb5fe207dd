' Keeps an in-memory copy of the ZB_LIBARY_MENU table in the shared tTable and applies each change
' there before handing the database work to a background thread. Callers fill the cache with
' LoadTable(True). TADD, TDELETE and TUPDATE then edit tTable synchronously and start a named
' thread running the matching OnThread method. The per-field setters, TTREE_NAME to TRANK, do the
' same for one column. Because tTable and arr_N_ALL are shared, every instance reads and changes
' the same cache.
Imports System.Data.OleDb

Public Class TCZB_LIBARY_MENU
    Inherits CZB.CZB_LIBARY_MENU
    ''' <summary>
    ''' Shared across all instances. It has columns only after a LoadTable(True) fill, and AddRow
    ''' depends on them.
    ''' </summary>
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Both constructors point the inherited prikaz at the local and server connections held by
    ''' O.VAR.Connect. This one also sets the menu id.
    ''' </summary>
    Public Sub New(ByVal x_ID_MENU As String)
        MyBase.ID_MENU = x_ID_MENU
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
#Region "UROVEN PRIKAZOVEHO RADKU - def. TADD TDELETE TUPDATE"
    ''' <summary>
    ''' The cached row is added before the thread starts, so readers of tTable see the new entry
    ''' even while ADDOnThread is still running.
    ''' </summary>
    Public Sub TADD()
        Me.AddRow()
        Dim th As New Threading.Thread(AddressOf ADDOnThread)
        th.Name = "TADD" & Me.ID_MENU.ToString
        th.Start()
    End Sub
    ''' <summary>
    ''' Removes the row from the cache first. The thread name carries the id, e.g. TDELETE12 for
    ''' ID_MENU 12.
    ''' </summary>
    Public Sub TDELETE()
        Me.DeleteLocalTable(Me.ID_MENU)
        Dim th As New Threading.Thread(AddressOf DELETEOnThread)
        th.Name = "TDELETE" & Me.ID_MENU.ToString
        th.Start()
    End Sub
    Public Sub TUPDATE()
        Me.UpdateRow()
        Dim th As New Threading.Thread(AddressOf UPDATEOnThread)
        th.Name = "TUPDATE" & ID_MENU.ToString
        th.Start()
    End Sub
#End Region
#Region "MODELOVA METODA LOADTABLE - def. LOADTABE QREFRESH "
    ''' <summary>
    ''' With refresh False the shared table is returned as it stands, empty if nothing was loaded
    ''' yet. With True it is cleared and refilled with every row. Either way the caller gets tTable
    ''' itself, not a copy.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        If refresh = False Then
            LoadTable = TCZB_LIBARY_MENU.tTable
        Else
            strSQL = "SELECT * FROM ZB_LIBARY_MENU"
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            tTable.Clear()
            myDao.Fill(tTable)
            O.SS.html.ConvertTableHTML_back(tTable, True)
            LoadTable = TCZB_LIBARY_MENU.tTable
        End If

    End Function
    ''' <summary>
    ''' Returns a separate table holding only rows with the given ID_MENU. With refresh True the
    ''' rows come from the database and are also appended to tTable without removing an existing
    ''' copy, so UpdateLocalTable deletes first. With False, Clone copies only the schema and
    ''' matching cached rows are imported into it.
    ''' </summary>
    Public Function LoadTable(ByVal xID_MENU As Integer, ByVal refresh As Boolean) As DataTable
        Dim tDataTable As New DataTable
        Dim row As DataRow
        If refresh Then
            strSQL = "SELECT * FROM ZB_LIBARY_MENU  WHERE ID_MENU = " & xID_MENU.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(tDataTable)
            O.SS.html.ConvertTableHTML_back(tDataTable, True)
            For i As Integer = 0 To tDataTable.Rows.Count - 1
                row = tDataTable.Rows(i)
                TCZB_LIBARY_MENU.tTable.ImportRow(row)
            Next
            Return tDataTable
        Else
            tDataTable = TCZB_LIBARY_MENU.tTable.Clone()
            For i As Integer = 0 To TCZB_LIBARY_MENU.tTable.Rows.Count - 1
                ' IDs are compared as Int32.
                If Convert.ToInt32(TCZB_LIBARY_MENU.tTable.Rows(i).Item("ID_MENU")) = xID_MENU Then
                    row = TCZB_LIBARY_MENU.tTable.Rows(i)
                    tDataTable.ImportRow(row)
                End If
            Next
            Return tDataTable
        End If

    End Function
#End Region
#Region "UPDATE LOCAL TABLE - LOKALIZACE QUER DAT - UPDATE TABLE RADKU KOLEKCI - def. LOCAL_UPDATE_TABLE  DELETE_FROM_LOC_TABLE UPDATE_DATATABLE"
    Private Function DeleteLocalTable(ByVal xID_MENU As Integer) As Boolean
        '---dohledani existence v tabulce db
        Dim index As Integer
        ' RemoveAt shifts later rows down and the loop bound was fixed at the start, so the loop
        ' stops at the first match. Example: cached ids 3, 5 and 7 with xID_MENU 5 remove index 1,
        ' leaving 3 and 7. A missing id changes nothing, and True is returned either way.
        For index = 0 To TCZB_LIBARY_MENU.tTable.Rows.Count - 1
            If Convert.ToInt32(TCZB_LIBARY_MENU.tTable.Rows(index).Item("ID_MENU")) = xID_MENU Then
                '---vymaz z tabulky radek
                TCZB_LIBARY_MENU.tTable.Rows.RemoveAt(index)
                Exit For
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Refreshes one cached row from the database. The reloaded row is appended, so it ends up last
    ''' in tTable rather than in its old place.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_MENU As Integer) As Boolean
        '---vymaz ji z tabulky
        DeleteLocalTable(xID_MENU)
        '---vloz radek
        LoadTable(xID_MENU, True)
        Return True
    End Function
    ''' <summary>
    ''' Row is an ID_MENU value, not a row index. Only the first matching row is changed, and an
    ''' unknown id changes nothing.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        Dim index As Integer
        For index = 0 To TCZB_LIBARY_MENU.tTable.Rows.Count - 1
            If TCZB_LIBARY_MENU.tTable.Rows(index).Item("ID_MENU") = Row Then
                TCZB_LIBARY_MENU.tTable.Rows(index).Item(Column) = Value
                Exit Sub
            End If
        Next
    End Sub
#End Region
#Region "UPDATE RADKU KOLEKCE"
    ''' <summary>
    ''' Scratch list shared by every instance. FillArrrayRow fills it and UpdateRow reads it.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    Public Sub AddRow()
        ' Values are positional, so the table's columns must already exist in this order, ID_MENU
        ' first and RANK last.
        TCZB_LIBARY_MENU.tTable.Rows.Add(ID_MENU, TREE_NAME, TREE_CAPTION, TREE_TAG, _
    			TREE_NOTE1, TREE_NOTE2, TREE_NOTE3, TREE_NOTE4, _
    			ID_MENU_ROOT, STAMP_TICKS, ID_PERSON, RANK)
    End Sub
    Public Sub UpdateRow()
        Me.FillArrrayRow()
        ' arr_N_ALL(i) goes into column i. This needs tTable's column order to match FillArrrayRow
        ' and the table to have no more than twelve columns. With no cached row for ID_MENU,
        ' nothing is written.
        Dim rowIndex As Integer = Me.FindRowIndex
        If rowIndex < 0 Then Exit Sub
        For i As Integer = 0 To TCZB_LIBARY_MENU.tTable.Columns.Count - 1
            TCZB_LIBARY_MENU.tTable.Rows(rowIndex).Item(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub
    ''' <summary>
    ''' Returns the first cached row whose ID_MENU matches. With no match it returns -1.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        For i As Integer = 0 To TCZB_LIBARY_MENU.tTable.Rows.Count - 1
            If TCZB_LIBARY_MENU.tTable.Rows(i).Item("ID_MENU") = Me.ID_MENU Then
                Return i
            End If
        Next
        Return -1
    End Function
    Public Sub FillArrrayRow()
        ' The list is cleared first so its twelve entries line up with column indexes 0 to 11.
        TCZB_LIBARY_MENU.arr_N_ALL.Clear()
        Me.arr_N_ALL.Add(Me.ID_MENU)
        Me.arr_N_ALL.Add(Me.TREE_NAME)
        Me.arr_N_ALL.Add(Me.TREE_CAPTION)
        Me.arr_N_ALL.Add(Me.TREE_TAG)
        Me.arr_N_ALL.Add(Me.TREE_NOTE1)
        Me.arr_N_ALL.Add(Me.TREE_NOTE2)
        Me.arr_N_ALL.Add(Me.TREE_NOTE3)
        Me.arr_N_ALL.Add(Me.TREE_NOTE4)
        Me.arr_N_ALL.Add(Me.ID_MENU_ROOT)
        Me.arr_N_ALL.Add(Me.STAMP_TICKS)
        Me.arr_N_ALL.Add(Me.ID_PERSON)
        Me.arr_N_ALL.Add(Me.RANK)
    End Sub
#End Region
#Region "METODY - def. FNAME"
    ''' <summary>
    ''' Sets one field and its cached column, then starts TREE_NAMEOnThread. FLUSH is forced False
    ''' only while the base property is assigned, and it is restored to the caller's value before
    ''' the thread starts. The setters below follow the same sequence.
    ''' </summary>
    Public Sub TTREE_NAME(ByVal TREE_NAME As String)
        Dim lok_flush As Boolean = Me.FLUSH
        Me.FLUSH = False
        MyBase.TREE_NAME = TREE_NAME
        UpdateDataTable(Me.ID_MENU, "TREE_NAME", TREE_NAME)
        Dim th As New Threading.Thread(AddressOf TREE_NAMEOnThread)
        th.Name = "TTREE_NAME" & Me.ID_MENU.ToString
        me.FLUSH=lok_flush
        th.Start()
    End Sub
    Public Sub TTREE_CAPTION(ByVal TREE_CAPTION As String)
        Dim lok_flush As Boolean = Me.FLUSH
        Me.FLUSH = False
        MyBase.TREE_CAPTION = TREE_CAPTION
        UpdateDataTable(Me.ID_MENU, "TREE_CAPTION", TREE_CAPTION)
        Dim th As New Threading.Thread(AddressOf TREE_CAPTIONOnThread)
        th.Name = "TTREE_CAPTION" & Me.ID_MENU.ToString
        me.FLUSH=lok_flush
        th.Start()
    End Sub
    Public Sub TTREE_TAG(ByVal TREE_TAG As String)
        Dim lok_flush As Boolean = Me.FLUSH
        Me.FLUSH = False
        MyBase.TREE_TAG = TREE_TAG
        UpdateDataTable(Me.ID_MENU, "TREE_TAG", TREE_TAG)
        Dim th As New Threading.Thread(AddressOf TREE_TAGOnThread)
        th.Name = "TTREE_TAG" & Me.ID_MENU.ToString
        me.FLUSH=lok_flush
        th.Start()
    End Sub
    Public Sub TTREE_NOTE1(ByVal TREE_NOTE1 As String)
        Dim lok_flush As Boolean = Me.FLUSH
        Me.FLUSH = False
        MyBase.TREE_NOTE1 = TREE_NOTE1
        UpdateDataTable(Me.ID_MENU, "TREE_NOTE1", TREE_NOTE1)
        Dim th As New Threading.Thread(AddressOf TREE_NOTE1OnThread)
        th.Name = "TTREE_NOTE1" & Me.ID_MENU.ToString
        me.FLUSH=lok_flush
        th.Start()
    End Sub
    Public Sub TTREE_NOTE2(ByVal TREE_NOTE2 As String)
        Dim lok_flush As Boolean = Me.FLUSH
        Me.FLUSH = False
        MyBase.TREE_NOTE2 = TREE_NOTE2
        UpdateDataTable(Me.ID_MENU, "TREE_NOTE2", TREE_NOTE2)
        Dim th As New Threading.Thread(AddressOf TREE_NOTE2OnThread)
        th.Name = "TTREE_NOTE2" & Me.ID_MENU.ToString
        me.FLUSH=lok_flush
        th.Start()
    End Sub
    Public Sub TTREE_NOTE3(ByVal TREE_NOTE3 As String)
        Dim lok_flush As Boolean = Me.FLUSH
        Me.FLUSH = False
        MyBase.TREE_NOTE3 = TREE_NOTE3
        UpdateDataTable(Me.ID_MENU, "TREE_NOTE3", TREE_NOTE3)
        Dim th As New Threading.Thread(AddressOf TREE_NOTE3OnThread)
        th.Name = "TTREE_NOTE3" & Me.ID_MENU.ToString
        me.FLUSH=lok_flush
        th.Start()
    End Sub
    Public Sub TTREE_NOTE4(ByVal TREE_NOTE4 As String)
        Dim lok_flush As Boolean = Me.FLUSH
        Me.FLUSH = False
        MyBase.TREE_NOTE4 = TREE_NOTE4
        UpdateDataTable(Me.ID_MENU, "TREE_NOTE4", TREE_NOTE4)
        Dim th As New Threading.Thread(AddressOf TREE_NOTE4OnThread)
        th.Name = "TTREE_NOTE4" & Me.ID_MENU.ToString
        me.FLUSH=lok_flush
        th.Start()
    End Sub
    ''' <summary>
    ''' Same sequence with an Integer value. The cache row is found by the current ID_MENU, not by
    ''' the new root id.
    ''' </summary>
    Public Sub TID_MENU_ROOT(ByVal ID_MENU_ROOT As Integer)
        Dim lok_flush As Boolean = Me.FLUSH
        Me.FLUSH = False
        MyBase.ID_MENU_ROOT = ID_MENU_ROOT
        UpdateDataTable(Me.ID_MENU, "ID_MENU_ROOT", ID_MENU_ROOT)
        Dim th As New Threading.Thread(AddressOf ID_MENU_ROOTOnThread)
        th.Name = "TID_MENU_ROOT" & Me.ID_MENU.ToString
        me.FLUSH=lok_flush
        th.Start()
    End Sub
    Public Sub TID_PERSON(ByVal ID_PERSON As Integer)
        Dim lok_flush As Boolean = Me.FLUSH
        Me.FLUSH = False
        MyBase.ID_PERSON = ID_PERSON
        UpdateDataTable(Me.ID_MENU, "ID_PERSON", ID_PERSON)
        Dim th As New Threading.Thread(AddressOf ID_PERSONOnThread)
        th.Name = "TID_PERSON" & Me.ID_MENU.ToString
        me.FLUSH=lok_flush
        th.Start()
    End Sub
    ''' <summary>
    ''' Same sequence for RANK. The thread name is TRANK followed by the id, e.g. TRANK7.
    ''' </summary>
    Public Sub TRANK(ByVal RANK As Integer)
        Dim lok_flush As Boolean = Me.FLUSH
        Me.FLUSH = False
        MyBase.RANK = RANK
        UpdateDataTable(Me.ID_MENU, "RANK", RANK)
        Dim th As New Threading.Thread(AddressOf RANKOnThread)
        th.Name = "TRANK" & Me.ID_MENU.ToString
        me.FLUSH=lok_flush
        th.Start()
    End Sub
#End Region

End Class
