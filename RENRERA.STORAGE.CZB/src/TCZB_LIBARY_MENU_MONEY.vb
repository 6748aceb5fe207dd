' Keeps a cached copy of the ZB_LIBARY_MENU_MONEY table in a shared DataTable and changes that
' copy before handing each database write to a background thread. Each change method (add, delete,
' update, and one setter per column) first edits the cached row for the current ID_MENU_MONEY,
' then starts a thread that runs the matching OnThread method of the base class. LoadTable(True)
' has to run first to give tTable its columns, because AddRow and UpdateRow fill rows by column
' position. tTable and arr_N_ALL are Shared, so every instance reads and writes the same cache.
Imports O.VAR
Imports O.VAR.Connect
Imports O.SS.html
Public Class TCZB_LIBARY_MENU_MONEY
    Inherits CZB_LIBARY_MENU_MONEY
    ''' <summary>
    ''' Shared cache of the table. Every instance and every LoadTable overload works on this one
    ''' object.
    ''' </summary>
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Scratch list of the current property values in column order. FillArrrayRow rebuilds it just
    ''' before UpdateRow reads it.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    ''' <summary>
    ''' Stores the id and copies the local and server connection settings onto the base class's
    ''' prikaz command, so later loads and background writes use them.
    ''' </summary>
    Public Sub New(ByVal x_ID_MENU_MONEY As String)
        ID_MENU_MONEY = x_ID_MENU_MONEY
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' Leaves ID_MENU_MONEY unset, so it has to be assigned before any T method that uses it.
    ''' </summary>
    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' The row is added to the cache on the calling thread first, so LoadTable(False) sees it at
    ''' once while the database insert is still running.
    ''' </summary>
    Public Sub TADD()

        AddRow()
        Dim DupThread = New Threading.Thread(AddressOf ADDOnThread)
        DupThread.Name = "TADD" & ID_MENU_MONEY.ToString
        DupThread.Start()

    End Sub
    ''' <summary>
    ''' The cached row is removed before the delete thread starts. If ID_MENU_MONEY has no match,
    ''' the cache is left as it was.
    ''' </summary>
    Public Sub TDELETE()
        DeleteLocalTable(ID_MENU_MONEY)

        Dim DupThread = New Threading.Thread(AddressOf DELETEOnThread)
        DupThread.Name = "TDELETE" & ID_MENU_MONEY.ToString
        DupThread.Start()

    End Sub

    ''' <summary>
    ''' Copies the property values into the cached row, then starts the database update in the
    ''' background.
    ''' </summary>
    Public Sub TUPDATE()

        UpdateRow()
        Dim DupThread = New Threading.Thread(AddressOf UPDATEOnThread)
        DupThread.Name = "TUPDATE" & ID_MENU_MONEY.ToString
        DupThread.Start()

    End Sub
    ''' <summary>
    ''' With refresh False this returns the shared tTable object itself, not a copy, and runs no
    ''' query. Callers that change the result change the cache.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable

        If refresh = False Then Return TCZB_LIBARY_MENU_MONEY.tTable

        strSQL = "SELECT * FROM ZB_LIBARY_MENU_MONEY"

        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz


        ' Without Clear, Fill would add the database rows after the rows already cached.
        TCZB_LIBARY_MENU_MONEY.tTable.Clear()
        myDao.Fill(TCZB_LIBARY_MENU_MONEY.tTable)
        O.SS.html.ConvertTableHTML_back(TCZB_LIBARY_MENU_MONEY.tTable, True)

        Return TCZB_LIBARY_MENU_MONEY.tTable
    End Function
    ''' <summary>
    ''' With refresh True this queries a single id and also appends the rows to the cache. With
    ''' False it answers from the cache alone.
    ''' </summary>
    Public Function LoadTable(ByVal xID_MENU_MONEY As Int32, ByVal refresh As Boolean) As DataTable
        Dim Table As New DataTable
        Dim Row As DataRow
        If refresh = True Then
            strSQL = "SELECT * FROM ZB_LIBARY_MENU_MONEY " & _
                 " WHERE ID_MENU_MONEY = " & xID_MENU_MONEY.ToString
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz

            myDao.Fill(Table)
            O.SS.html.ConvertTableHTML_back(Table, True)
            For i = 0 To Table.Rows.Count - 1
                Row = Table.Rows(i)
                ' The imported rows are appended and nothing is removed first. UpdateLocalTable
                ' deletes the old row beforehand so the id is not cached twice.
                TCZB_LIBARY_MENU_MONEY.tTable.ImportRow(Row)
            Next
            Return Table
        Else
            ' Clone copies only the schema, so the returned table holds copies of the matching
            ' rows and editing them does not touch the cache.
            Table = TCZB_LIBARY_MENU_MONEY.tTable.Clone
            For i = 0 To TCZB_LIBARY_MENU_MONEY.tTable.Rows.Count - 1
                ' Ids are converted to Int32 to match the parameter type.
                If Convert.ToInt32(TCZB_LIBARY_MENU_MONEY.tTable.Rows(i)("ID_MENU_MONEY")) = xID_MENU_MONEY Then
                    Row = TCZB_LIBARY_MENU_MONEY.tTable.Rows(i)
                    Table.ImportRow(Row)
                End If
            Next
            Return Table
        End If
    End Function
    ''' <summary>
    ''' Removes only the first row with the id. Exit For also stops the loop, whose upper bound was
    ''' fixed before RemoveAt shortened the collection.
    ''' </summary>
    Private Function DeleteLocalTable(ByVal xID_MENU_MONEY As Int32) As Boolean
        Dim i As Integer
        For i = 0 To TCZB_LIBARY_MENU_MONEY.tTable.Rows.Count - 1
            If Convert.ToInt32(TCZB_LIBARY_MENU_MONEY.tTable.Rows(i)("ID_MENU_MONEY")) = xID_MENU_MONEY Then
                TCZB_LIBARY_MENU_MONEY.tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Example: for id 7 the cached row 7 is dropped and then fetched again from the database, so
    ''' the cache ends with exactly the stored version of row 7.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_MENU_MONEY As Int32) As Boolean

        DeleteLocalTable(xID_MENU_MONEY)
        LoadTable(xID_MENU_MONEY, True)
        Return True

    End Function

    ''' <summary>
    ''' Despite its name, Row holds an ID_MENU_MONEY value, not a row position. Only the first
    ''' matching row is changed, and an unknown Column name makes the indexer throw.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        Dim i As Integer
        For i = 0 To TCZB_LIBARY_MENU_MONEY.tTable.Rows.Count - 1
            If TCZB_LIBARY_MENU_MONEY.tTable.Rows(i)("ID_MENU_MONEY") = Row Then
                TCZB_LIBARY_MENU_MONEY.tTable.Rows(i).Item(Column) = Value
                Exit Sub
            End If
        Next
    End Sub
    Public Sub AddRow()
        ' An upper bound of 9 gives ten elements. Rows.Add places them by position, so this order
        ' has to match the column order of tTable.
        Dim NewRow(9) As Object
        NewRow(0) = ID_MONEY
        NewRow(1) = ID_MENU
        NewRow(2) = NOTE1
        NewRow(3) = NOTE2
        NewRow(4) = NOTE3
        NewRow(5) = NOTE4
        NewRow(6) = ID_MENU_MONEY
        NewRow(7) = STAMP_TICKS
        NewRow(8) = ID_PERSON
        NewRow(9) = RANK
        TCZB_LIBARY_MENU_MONEY.tTable.Rows.Add(NewRow)
    End Sub
    Public Sub UpdateRow()
        FillArrrayRow()
        ' When no id matches, the function ends without a Return and VB gives back 0. That is why
        ' the next line checks that row 0 really carries this id.
        Dim idx As Integer = FindRowIndex()
        If TCZB_LIBARY_MENU_MONEY.tTable.Rows.Count = 0 OrElse TCZB_LIBARY_MENU_MONEY.tTable.Rows(idx)("ID_MENU_MONEY") <> ID_MENU_MONEY Then Exit Sub
        For i = 0 To TCZB_LIBARY_MENU_MONEY.tTable.Columns.Count - 1
            ' Column i takes arr_N_ALL(i) by position. A table with more than ten columns would
            ' index past the list.
            TCZB_LIBARY_MENU_MONEY.tTable.Rows(FindRowIndex).Item(TCZB_LIBARY_MENU_MONEY.tTable.Columns(i).ColumnName) = TCZB_LIBARY_MENU_MONEY.arr_N_ALL(i)
        Next
    End Sub

    ''' <summary>
    ''' Returns the first position whose ID_MENU_MONEY equals this instance's id, and 0 when none
    ''' matches or the table is empty.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        For i = 0 To TCZB_LIBARY_MENU_MONEY.tTable.Rows.Count - 1
            If TCZB_LIBARY_MENU_MONEY.tTable.Rows(i)("ID_MENU_MONEY") = ID_MENU_MONEY Then
                Return i
            End If
        Next
    End Function
    ''' <summary>
    ''' The order of the Add calls is the column order that UpdateRow relies on.
    ''' </summary>
    Public Sub FillArrrayRow()
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Clear()
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Add(ID_MONEY)
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Add(ID_MENU)
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Add(NOTE1)
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Add(NOTE2)
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Add(NOTE3)
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Add(NOTE4)
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Add(ID_MENU_MONEY)
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Add(STAMP_TICKS)
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Add(ID_PERSON)
        TCZB_LIBARY_MENU_MONEY.arr_N_ALL.Add(RANK)
    End Sub
    Public Sub TID_MONEY(ByVal ID_MONEY As Int32)
        ' FLUSH is held False while the field and the shared row are updated, then set back to its
        ' earlier value rather than True before the background write starts. The setters below follow
        ' the same pattern.
        Dim F As Boolean = FLUSH
        FLUSH = False
        Me.ID_MONEY = ID_MONEY
        UpdateDataTable(ID_MENU_MONEY, "ID_MONEY", ID_MONEY)
        Dim DupThread = New Threading.Thread(AddressOf ID_MONEYOnThread)
        DupThread.Name = "TID_MONEY" & ID_MENU_MONEY.ToString
        FLUSH = F
        DupThread.Start()
    End Sub
    ''' <summary>
    ''' Follows the same pattern as TID_MONEY: the property and the cached column change on the
    ''' calling thread, and only the database write runs in the background.
    ''' </summary>
    Public Sub TID_MENU(ByVal ID_MENU As Int32)
        Dim F As Boolean = FLUSH
        FLUSH = False
        Me.ID_MENU = ID_MENU
        UpdateDataTable(ID_MENU_MONEY, "ID_MENU", ID_MENU)
        Dim DupThread = New Threading.Thread(AddressOf ID_MENUOnThread)
        DupThread.Name = "TID_MENU" & ID_MENU_MONEY.ToString
        FLUSH = F
        DupThread.Start()
    End Sub
    Public Sub TNOTE1(ByVal NOTE1 As String)
        Dim F As Boolean = FLUSH
        FLUSH = False
        Me.NOTE1 = NOTE1
        UpdateDataTable(ID_MENU_MONEY, "NOTE1", NOTE1)
        Dim DupThread = New Threading.Thread(AddressOf NOTE1OnThread)
        DupThread.Name = "TNOTE1" & ID_MENU_MONEY.ToString
        FLUSH = F
        DupThread.Start()
    End Sub
    Public Sub TNOTE2(ByVal NOTE2 As String)
        Dim F As Boolean = FLUSH
        FLUSH = False
        Me.NOTE2 = NOTE2
        UpdateDataTable(ID_MENU_MONEY, "NOTE2", NOTE2)
        Dim DupThread = New Threading.Thread(AddressOf NOTE2OnThread)
        DupThread.Name = "TNOTE2" & ID_MENU_MONEY.ToString
        FLUSH = F
        DupThread.Start()
    End Sub
    Public Sub TNOTE3(ByVal NOTE3 As String)
        Dim F As Boolean = FLUSH
        FLUSH = False
        Me.NOTE3 = NOTE3
        UpdateDataTable(ID_MENU_MONEY, "NOTE3", NOTE3)
        Dim DupThread = New Threading.Thread(AddressOf NOTE3OnThread)
        DupThread.Name = "TNOTE3" & ID_MENU_MONEY.ToString
        FLUSH = F
        DupThread.Start()
    End Sub
    Public Sub TNOTE4(ByVal NOTE4 As String)
        Dim F As Boolean = FLUSH
        FLUSH = False
        Me.NOTE4 = NOTE4
        UpdateDataTable(ID_MENU_MONEY, "NOTE4", NOTE4)
        Dim DupThread = New Threading.Thread(AddressOf NOTE4OnThread)
        DupThread.Name = "TNOTE4" & ID_MENU_MONEY.ToString
        FLUSH = F
        DupThread.Start()
    End Sub
    Public Sub TID_PERSON(ByVal ID_PERSON As Int32)
        Dim F As Boolean = FLUSH
        FLUSH = False
        Me.ID_PERSON = ID_PERSON
        UpdateDataTable(ID_MENU_MONEY, "ID_PERSON", ID_PERSON)
        Dim DupThread = New Threading.Thread(AddressOf ID_PERSONOnThread)
        DupThread.Name = "TID_PERSON" & ID_MENU_MONEY.ToString
        FLUSH = F
        DupThread.Start()
    End Sub
    ''' <summary>
    ''' Each setter names its thread after itself plus the id, for example TRANK5 for id 5, so
    ''' parallel writes can be told apart when debugging.
    ''' </summary>
    Public Sub TRANK(ByVal RANK As Int32)
        Dim F As Boolean = FLUSH
        FLUSH = False
        Me.RANK = RANK
        UpdateDataTable(ID_MENU_MONEY, "RANK", RANK)
        Dim DupThread = New Threading.Thread(AddressOf RANKOnThread)
        DupThread.Name = "TRANK" & ID_MENU_MONEY.ToString
        FLUSH = F
        DupThread.Start()
    End Sub
End Class
