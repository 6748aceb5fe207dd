' Keeps one shared in-memory DataTable of ZB_LIBARY_MONEY rows in step with the fields of a single
' money record, and hands each database write to a background thread. LoadTable fills tTable from
' the database or reads rows out of it. TADD, TDELETE and TUPDATE change the local row first and
' then start a thread that runs the matching OnThread method; each T setter does the same for one
' column. tTable and arr_N_ALL are Shared, so every instance reads and changes the same table and
' the same scratch list. AddRow and UpdateRow need tTable to already have its columns, in the
' position order that AddRow and FillArrrayRow use.
Imports System.Data.OleDb
Imports O.SS.html
Imports O.SS

Partial Public Class TCZB_LIBARY_MONEY : Inherits CZB_LIBARY_MONEY
    '#has been checked
    Sub New(ByVal x_ID_MONEY As String)
        ' The string ID is assigned to ID_MONEY. Both connections are copied onto prikaz, so the
        ' command that LoadTable runs carries the program's local and server connections.
        Me.ID_MONEY = x_ID_MONEY
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' Sets the same two connections but leaves ID_MONEY at whatever value the base class gives it.
    ''' </summary>
    Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' One cache is shared by all instances. It has no columns until a refreshing LoadTable call
    ''' fills it, because Fill creates the columns from the query result when the table has none.
    ''' </summary>
    Public Shared tTable As System.Data.DataTable = New System.Data.DataTable
    ''' <summary>
    ''' Scratch list written by FillArrrayRow and read by UpdateRow. Because it is Shared, it holds
    ''' whichever record filled it last.
    ''' </summary>
    Public Shared arr_N_ALL As ArrayList = New ArrayList

#Region "LoadTable"

    ''' <summary>
    ''' AddRow runs before the thread, so the new row is already in tTable when TADD returns. TADD
    ''' does not wait for the write thread to finish.
    ''' </summary>
    Public Sub TADD()
        AddRow()

        Dim tADDThread As New Threading.Thread(AddressOf ADDOnThread)
        ' The thread name joins the operation and the ID. For example, ID_MONEY 12 gives "TADD12".
        tADDThread.Name = "TADD" & ID_MONEY.ToString
        tADDThread.Start()

    End Sub

    Public Sub TDELETE()
        ' The local row is removed first. The delete thread is started even when no local row had
        ' this ID.
        DeleteLocalTable(ID_MONEY)

        Dim tDELETEThread As New Threading.Thread(AddressOf DELETEOnThread)
        tDELETEThread.Name = "TDELETE" & ID_MONEY.ToString
        tDELETEThread.Start()
    End Sub

    Public Sub TUPDATE()

        ' UpdateRow refreshes the in-memory row, and its stamp, before the write thread is started.
        UpdateRow()

        ' The thread is only started and never joined, so the database write can finish after
        ' TUPDATE has returned.
        Dim tUPDATEThread As New Threading.Thread(AddressOf UPDATEOnThread)
        tUPDATEThread.Name = "TUPDATE" & ID_MONEY.ToString
        tUPDATEThread.Start()
    End Sub

    Public Function LoadTable(ByVal refresh As Boolean) As System.Data.DataTable
        ' Returns the shared table itself, not a copy, so a caller that edits the result edits the
        ' cache every instance sees.
        If refresh = False Then Return tTable
        strSQL = "SELECT * FROM ZB_LIBARY_MONEY"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        ' Clearing first means a refresh replaces the cached rows instead of adding the query
        ' result on top of them.
        tTable.Clear()
        myDao.Fill(tTable)
        ' Runs on the whole table before it is returned, so callers only ever see the converted
        ' result.
        ConvertTableHTML_back(tTable, True)
        Return tTable
    End Function

    ''' <summary>
    ''' With refresh True the record is read from the database into a new table and its rows are
    ''' also added to tTable; otherwise it is copied out of tTable. Either way the caller gets a
    ''' table separate from tTable.
    ''' </summary>
    Public Function LoadTable(ByVal xID_MONEY As Integer, ByVal refresh As Boolean) As System.Data.DataTable
        Dim t As New System.Data.DataTable
        If refresh = True Then
            ' The Integer ID is written into the query text with ToString. For example, 5 gives
            ' "... WHERE ID_MONEY = 5".
            strSQL = "SELECT * FROM ZB_LIBARY_MONEY  WHERE ID_MONEY = " & xID_MONEY.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(t)
            ConvertTableHTML_back(t, True)

            ' Each fetched row is imported into tTable, but rows already there with the same ID
            ' are not removed here. UpdateLocalTable deletes the old row first for this reason.
            For i As Integer = 0 To t.Rows.Count - 1
                Dim r As System.Data.DataRow = t.Rows(i)
                tTable.ImportRow(r)
            Next
            Return t
        Else
            ' Clone copies only the schema, so t has tTable's columns and receives only the
            ' matching rows copied below.
            t = tTable.Clone

            ' Every row with the ID is copied, unlike DeleteLocalTable, which stops at the first
            ' match.
            For i As Integer = 0 To tTable.Rows.Count - 1
                ' Convert.ToInt32 throws InvalidCastException on DBNull.
                If Convert.ToInt32(tTable.Rows(i).Item("ID_MONEY")) = xID_MONEY Then
                    Dim r As System.Data.DataRow = tTable.Rows(i)
                    t.ImportRow(r)
                End If
            Next
            Return t
        End If
    End Function

    ''' <summary>
    ''' Removes only the first row whose ID matches. It returns True whether or not a row was found.
    ''' </summary>
    Private Function DeleteLocalTable(ByVal xID_MONEY As Integer) As Boolean
        For i As Integer = 0 To tTable.Rows.Count - 1
            ' Same Int32 conversion as in LoadTable.
            If Convert.ToInt32(tTable.Rows(i).Item("ID_MONEY")) = xID_MONEY Then
                ' RemoveAt takes the row out of the collection outright instead of marking it
                ' Deleted. Exit For is needed because the loop's end bound was fixed at the start,
                ' so continuing would reach an index past the last remaining row.
                tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Drops the local row and reloads that one record from the database. The reloaded row is added
    ''' at the end of tTable, so its position changes. If the record no longer exists in the
    ''' database, the local row simply disappears. The result is True in every case.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_MONEY As Integer) As Boolean
        DeleteLocalTable(xID_MONEY)
        LoadTable(xID_MONEY, True)
        Return True
    End Function

    ''' <summary>
    ''' Row is an ID_MONEY value, not a row position. Only the first matching row is changed. With
    ''' no match nothing happens and no error is raised. A Column name missing from tTable makes
    ''' DataRow.Item throw ArgumentException.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        For i As Integer = 0 To tTable.Rows.Count - 1
            ' The cell is an Object, so this comparison is late bound against the Integer key.
            If tTable.Rows(i).Item("ID_MONEY") = Row Then
                tTable.Rows(i).Item(Column) = Value
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rows.Add with an Object array fills columns by position, so index n here must be the field
    ''' for tTable's column n. If the array has more values than tTable has columns, Add throws
    ''' ArgumentException; this includes an empty tTable that LoadTable has not filled yet. No check
    ''' is made for an existing row, so calling it twice leaves two rows with the same ID.
    ''' </summary>
    Public Sub AddRow()
        ' Bound 39 gives 40 slots, indices 0 through 39, one per field below.
        Dim RowContent() As Object = New Object(39) {}
        RowContent(0) = ID_MONEY
        RowContent(1) = NOMINAL
        RowContent(2) = CREATOR
        RowContent(3) = DESIGN
        RowContent(4) = COUNTRY
        RowContent(5) = VALID
        RowContent(6) = CODE
        RowContent(7) = AKTUAL_PRICE
        RowContent(8) = PURCHASE_PRICE
        RowContent(9) = NOTE1
        RowContent(10) = NOTE2
        RowContent(11) = NOTE3
        RowContent(12) = NOTE4
        RowContent(13) = STAMP_TICKS
        RowContent(14) = ID_PERSON
        RowContent(15) = RESOURCE_FILE1
        RowContent(16) = QUALITY
        RowContent(17) = RESOURCE_FILE2
        RowContent(18) = RESOURCE_FILE3
        RowContent(19) = RESOURCE_FILE4
        RowContent(20) = COUNT_MONEY
        RowContent(21) = ISPICTURE1
        RowContent(22) = ISPICTURE2
        RowContent(23) = DATE_INCOMING
        RowContent(24) = M_WIDTH
        RowContent(25) = M_HEIGHT
        RowContent(26) = M_WEIGHT
        RowContent(27) = M_COMPOSITION
        RowContent(28) = SUPPLIER
        RowContent(29) = SUPPLIER_CONTACT
        RowContent(30) = POCET_KUSOV
        RowContent(31) = OBSERVE
        RowContent(32) = RESERVE
        RowContent(33) = STATUS
        RowContent(34) = DIAMETER
        RowContent(35) = SELL_DATE
        RowContent(36) = SELL_PRIZE
        RowContent(37) = SELL_NAME
        RowContent(38) = SELL_CONTACT
        RowContent(39) = RANK
        ' The new row enters tTable in the Added state and stays there until something else
        ' changes its state.
        tTable.Rows.Add(RowContent)
    End Sub

    ''' <summary>
    ''' Overwrites every cell of this record's row with the instance's current field values. If no
    ''' row has this ID, nothing is changed and no row is added.
    ''' </summary>
    Public Sub UpdateRow()
        ' The list is filled first because the copy loop below reads it by position.
        FillArrrayRow()
        ' -1 means the record is not in tTable, so there is nothing to update.
        If FindRowIndex() < 0 Then Exit Sub

        ' Column i receives list item i, so the column order must match FillArrrayRow's order. If
        ' the table had more than 40 columns, the ArrayList index would throw
        ' ArgumentOutOfRangeException. FindRowIndex is called again for each column, but column 0
        ' is set to the ID it already holds, so every call finds the same row. For example, with
        ' three rows and this ID in row 1, all 40 cells of row 1 are rewritten.
        For i As Integer = 0 To tTable.Columns.Count - 1
            tTable.Rows(FindRowIndex()).Item(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub

    ''' <summary>
    ''' Returns the position of the first row whose ID_MONEY equals this record's. With no match the
    ''' function returns -1.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        ' Linear scan with a late-bound Object comparison. The first match wins even if ImportRow
        ' has left duplicates.
        For i As Integer = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("ID_MONEY") = ID_MONEY Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The list is cleared and then refilled in the same 40-position order as AddRow, from ID_MONEY
    ''' at 0 to RANK at 39.
    ''' </summary>
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_MONEY)
        arr_N_ALL.Add(NOMINAL)
        arr_N_ALL.Add(CREATOR)
        arr_N_ALL.Add(DESIGN)
        arr_N_ALL.Add(COUNTRY)
        arr_N_ALL.Add(VALID)
        arr_N_ALL.Add(CODE)
        arr_N_ALL.Add(AKTUAL_PRICE)
        arr_N_ALL.Add(PURCHASE_PRICE)
        arr_N_ALL.Add(NOTE1)
        arr_N_ALL.Add(NOTE2)
        arr_N_ALL.Add(NOTE3)
        arr_N_ALL.Add(NOTE4)
        arr_N_ALL.Add(STAMP_TICKS)
        arr_N_ALL.Add(ID_PERSON)
        arr_N_ALL.Add(RESOURCE_FILE1)
        arr_N_ALL.Add(QUALITY)
        arr_N_ALL.Add(RESOURCE_FILE2)
        arr_N_ALL.Add(RESOURCE_FILE3)
        arr_N_ALL.Add(RESOURCE_FILE4)
        arr_N_ALL.Add(COUNT_MONEY)
        arr_N_ALL.Add(ISPICTURE1)
        arr_N_ALL.Add(ISPICTURE2)
        arr_N_ALL.Add(DATE_INCOMING)
        arr_N_ALL.Add(M_WIDTH)
        arr_N_ALL.Add(M_HEIGHT)
        arr_N_ALL.Add(M_WEIGHT)
        arr_N_ALL.Add(M_COMPOSITION)
        arr_N_ALL.Add(SUPPLIER)
        arr_N_ALL.Add(SUPPLIER_CONTACT)
        arr_N_ALL.Add(POCET_KUSOV)
        arr_N_ALL.Add(OBSERVE)
        arr_N_ALL.Add(RESERVE)
        arr_N_ALL.Add(STATUS)
        arr_N_ALL.Add(DIAMETER)
        arr_N_ALL.Add(SELL_DATE)
        arr_N_ALL.Add(SELL_PRIZE)
        arr_N_ALL.Add(SELL_NAME)
        arr_N_ALL.Add(SELL_CONTACT)
        arr_N_ALL.Add(RANK)
    End Sub

#End Region


    '#has been checked
    Public Sub TNOMINAL(ByVal NOMINAL As String)
        ' FLUSH is held False while the field and the table cell are set. It
        ' is then put back to the caller's value rather than to True, so a caller that had it
        ' False keeps it False. The thread is started after FLUSH is put back. Every T setter
        ' below follows this same pattern.
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.NOMINAL = NOMINAL
        ' The cell is found by ID. If tTable has no row for this record, only the field changes,
        ' and the write thread is still started.
        UpdateDataTable(ID_MONEY, "NOMINAL", NOMINAL)
        Dim tNOMINALThread As New Threading.Thread(AddressOf NOMINALOnThread)
        tNOMINALThread.Name = "TNOMINAL" & ID_MONEY.ToString
        FLUSH = flushBefore
        tNOMINALThread.Start()
    End Sub
    '#has been checked
    Public Sub TCREATOR(ByVal CREATOR As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' The field and the cached cell receive the same string before the thread exists.
        Me.CREATOR = CREATOR
        UpdateDataTable(ID_MONEY, "CREATOR", CREATOR)
        Dim tCREATORThread As New Threading.Thread(AddressOf CREATOROnThread)
        ' For example, ID 12 gives "TCREATOR12". Two quick edits of the same field create two
        ' threads with the same name, which Thread allows.
        tCREATORThread.Name = "TCREATOR" & ID_MONEY.ToString
        FLUSH = flushBefore
        tCREATORThread.Start()
    End Sub
    '#has been checked
    Public Sub TDESIGN(ByVal DESIGN As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.DESIGN = DESIGN
        UpdateDataTable(ID_MONEY, "DESIGN", DESIGN)
        Dim tDESIGNThread As New Threading.Thread(AddressOf DESIGNOnThread)
        tDESIGNThread.Name = "TDESIGN" & ID_MONEY.ToString
        FLUSH = flushBefore
        tDESIGNThread.Start()
    End Sub
    '#has been checked
    Public Sub TCOUNTRY(ByVal COUNTRY As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.COUNTRY = COUNTRY
        UpdateDataTable(ID_MONEY, "COUNTRY", COUNTRY)
        Dim tCOUNTRYThread As New Threading.Thread(AddressOf COUNTRYOnThread)
        tCOUNTRYThread.Name = "TCOUNTRY" & ID_MONEY.ToString
        FLUSH = flushBefore
        tCOUNTRYThread.Start()
    End Sub
    '#has been checked
    Public Sub TVALID(ByVal VALID As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' UpdateDataTable uses only the first row with this ID, so a duplicated row keeps its old
        ' VALID value.
        Me.VALID = VALID
        UpdateDataTable(ID_MONEY, "VALID", VALID)
        Dim tVALIDThread As New Threading.Thread(AddressOf VALIDOnThread)
        tVALIDThread.Name = "TVALID" & ID_MONEY.ToString
        FLUSH = flushBefore
        tVALIDThread.Start()
    End Sub
    '#has been checked
    Public Sub TCODE(ByVal CODE As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.CODE = CODE
        UpdateDataTable(ID_MONEY, "CODE", CODE)
        Dim tCODEThread As New Threading.Thread(AddressOf CODEOnThread)
        tCODEThread.Name = "TCODE" & ID_MONEY.ToString
        FLUSH = flushBefore
        tCODEThread.Start()
    End Sub
    '#has been checked
    Public Sub TAKTUAL_PRICE(ByVal AKTUAL_PRICE As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' The price arrives as a String and is stored in the cell as given. The column's type
        ' decides whether DataRow converts it or throws ArgumentException.
        Me.AKTUAL_PRICE = AKTUAL_PRICE
        UpdateDataTable(ID_MONEY, "AKTUAL_PRICE", AKTUAL_PRICE)
        Dim tAKTUAL_PRICEThread As New Threading.Thread(AddressOf AKTUAL_PRICEOnThread)
        tAKTUAL_PRICEThread.Name = "TAKTUAL_PRICE" & ID_MONEY.ToString
        FLUSH = flushBefore
        tAKTUAL_PRICEThread.Start()
    End Sub
    '#has been checked
    Public Sub TPURCHASE_PRICE(ByVal PURCHASE_PRICE As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.PURCHASE_PRICE = PURCHASE_PRICE
        UpdateDataTable(ID_MONEY, "PURCHASE_PRICE", PURCHASE_PRICE)
        Dim tPURCHASE_PRICEThread As New Threading.Thread(AddressOf PURCHASE_PRICEOnThread)
        tPURCHASE_PRICEThread.Name = "TPURCHASE_PRICE" & ID_MONEY.ToString
        FLUSH = flushBefore
        tPURCHASE_PRICEThread.Start()
    End Sub
    '#has been checked
    Public Sub TNOTE1(ByVal NOTE1 As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.NOTE1 = NOTE1
        UpdateDataTable(ID_MONEY, "NOTE1", NOTE1)
        Dim tNOTE1Thread As New Threading.Thread(AddressOf NOTE1OnThread)
        tNOTE1Thread.Name = "TNOTE1" & ID_MONEY.ToString
        FLUSH = flushBefore
        tNOTE1Thread.Start()
    End Sub
    '#has been checked
    Public Sub TNOTE2(ByVal NOTE2 As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.NOTE2 = NOTE2
        UpdateDataTable(ID_MONEY, "NOTE2", NOTE2)
        Dim tNOTE2Thread As New Threading.Thread(AddressOf NOTE2OnThread)
        tNOTE2Thread.Name = "TNOTE2" & ID_MONEY.ToString
        FLUSH = flushBefore
        tNOTE2Thread.Start()
    End Sub
    '#has been checked
    Public Sub TNOTE3(ByVal NOTE3 As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.NOTE3 = NOTE3
        UpdateDataTable(ID_MONEY, "NOTE3", NOTE3)
        Dim tNOTE3Thread As New Threading.Thread(AddressOf NOTE3OnThread)
        tNOTE3Thread.Name = "TNOTE3" & ID_MONEY.ToString
        FLUSH = flushBefore
        tNOTE3Thread.Start()
    End Sub
    '#has been checked
    Public Sub TNOTE4(ByVal NOTE4 As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.NOTE4 = NOTE4
        UpdateDataTable(ID_MONEY, "NOTE4", NOTE4)
        Dim tNOTE4Thread As New Threading.Thread(AddressOf NOTE4OnThread)
        tNOTE4Thread.Name = "TNOTE4" & ID_MONEY.ToString
        FLUSH = flushBefore
        tNOTE4Thread.Start()
    End Sub
    '#has been checked
    Public Sub TID_PERSON(ByVal ID_PERSON As Integer)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' The Integer is boxed into the cell. DataRow converts it to the column's type or throws
        ' ArgumentException if it cannot.
        Me.ID_PERSON = ID_PERSON
        UpdateDataTable(ID_MONEY, "ID_PERSON", ID_PERSON)
        Dim tID_PERSONThread As New Threading.Thread(AddressOf ID_PERSONOnThread)
        tID_PERSONThread.Name = "TID_PERSON" & ID_MONEY.ToString
        FLUSH = flushBefore
        tID_PERSONThread.Start()
    End Sub
    '#has been checked
    Public Sub TRESOURCE_FILE1(ByVal RESOURCE_FILE1 As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' Only the stored file name changes here. The four RESOURCE_FILE setters each touch a
        ' single column.
        Me.RESOURCE_FILE1 = RESOURCE_FILE1
        UpdateDataTable(ID_MONEY, "RESOURCE_FILE1", RESOURCE_FILE1)
        Dim tRESOURCE_FILE1Thread As New Threading.Thread(AddressOf RESOURCE_FILE1OnThread)
        tRESOURCE_FILE1Thread.Name = "TRESOURCE_FILE1" & ID_MONEY.ToString
        FLUSH = flushBefore
        tRESOURCE_FILE1Thread.Start()
    End Sub
    '#has been checked
    Public Sub TQUALITY(ByVal QUALITY As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.QUALITY = QUALITY
        UpdateDataTable(ID_MONEY, "QUALITY", QUALITY)
        Dim tQUALITYThread As New Threading.Thread(AddressOf QUALITYOnThread)
        tQUALITYThread.Name = "TQUALITY" & ID_MONEY.ToString
        FLUSH = flushBefore
        tQUALITYThread.Start()
    End Sub
    '#has been checked
    Public Sub TRESOURCE_FILE2(ByVal RESOURCE_FILE2 As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.RESOURCE_FILE2 = RESOURCE_FILE2
        UpdateDataTable(ID_MONEY, "RESOURCE_FILE2", RESOURCE_FILE2)
        Dim tRESOURCE_FILE2Thread As New Threading.Thread(AddressOf RESOURCE_FILE2OnThread)
        tRESOURCE_FILE2Thread.Name = "TRESOURCE_FILE2" & ID_MONEY.ToString
        FLUSH = flushBefore
        tRESOURCE_FILE2Thread.Start()
    End Sub
    '#has been checked
    Public Sub TRESOURCE_FILE3(ByVal RESOURCE_FILE3 As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.RESOURCE_FILE3 = RESOURCE_FILE3
        UpdateDataTable(ID_MONEY, "RESOURCE_FILE3", RESOURCE_FILE3)
        Dim tRESOURCE_FILE3Thread As New Threading.Thread(AddressOf RESOURCE_FILE3OnThread)
        tRESOURCE_FILE3Thread.Name = "TRESOURCE_FILE3" & ID_MONEY.ToString
        FLUSH = flushBefore
        tRESOURCE_FILE3Thread.Start()
    End Sub
    '#has been checked
    Public Sub TRESOURCE_FILE4(ByVal RESOURCE_FILE4 As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.RESOURCE_FILE4 = RESOURCE_FILE4
        UpdateDataTable(ID_MONEY, "RESOURCE_FILE4", RESOURCE_FILE4)
        Dim tRESOURCE_FILE4Thread As New Threading.Thread(AddressOf RESOURCE_FILE4OnThread)
        tRESOURCE_FILE4Thread.Name = "TRESOURCE_FILE4" & ID_MONEY.ToString
        FLUSH = flushBefore
        tRESOURCE_FILE4Thread.Start()
    End Sub
    '#has been checked
    Public Sub TCOUNT_MONEY(ByVal COUNT_MONEY As Integer)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' The Integer count replaces the cached value directly, without any arithmetic on the old
        ' value.
        Me.COUNT_MONEY = COUNT_MONEY
        UpdateDataTable(ID_MONEY, "COUNT_MONEY", COUNT_MONEY)
        Dim tCOUNT_MONEYThread As New Threading.Thread(AddressOf COUNT_MONEYOnThread)
        tCOUNT_MONEYThread.Name = "TCOUNT_MONEY" & ID_MONEY.ToString
        FLUSH = flushBefore
        tCOUNT_MONEYThread.Start()
    End Sub
    '#has been checked
    Public Sub TISPICTURE1(ByVal ISPICTURE1 As Integer)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' ISPICTURE1 is passed as an Integer, and the cell gets that Integer.
        Me.ISPICTURE1 = ISPICTURE1
        UpdateDataTable(ID_MONEY, "ISPICTURE1", ISPICTURE1)
        Dim tISPICTURE1Thread As New Threading.Thread(AddressOf ISPICTURE1OnThread)
        tISPICTURE1Thread.Name = "TISPICTURE1" & ID_MONEY.ToString
        FLUSH = flushBefore
        tISPICTURE1Thread.Start()
    End Sub
    '#has been checked
    Public Sub TISPICTURE2(ByVal ISPICTURE2 As Integer)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.ISPICTURE2 = ISPICTURE2
        UpdateDataTable(ID_MONEY, "ISPICTURE2", ISPICTURE2)
        Dim tISPICTURE2Thread As New Threading.Thread(AddressOf ISPICTURE2OnThread)
        tISPICTURE2Thread.Name = "TISPICTURE2" & ID_MONEY.ToString
        FLUSH = flushBefore
        tISPICTURE2Thread.Start()
    End Sub
    '#has been checked
    Public Sub TDATE_INCOMING(ByVal DATE_INCOMING As Date)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' A Date value goes into the cell as a boxed Date.
        Me.DATE_INCOMING = DATE_INCOMING
        UpdateDataTable(ID_MONEY, "DATE_INCOMING", DATE_INCOMING)
        Dim tDATE_INCOMINGThread As New Threading.Thread(AddressOf DATE_INCOMINGOnThread)
        tDATE_INCOMINGThread.Name = "TDATE_INCOMING" & ID_MONEY.ToString
        FLUSH = flushBefore
        tDATE_INCOMINGThread.Start()
    End Sub
    '#has been checked
    Public Sub TM_WIDTH(ByVal M_WIDTH As Double)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' Double values reach the cell unchanged. M_HEIGHT, M_WEIGHT and DIAMETER below follow the
        ' same path.
        Me.M_WIDTH = M_WIDTH
        UpdateDataTable(ID_MONEY, "M_WIDTH", M_WIDTH)
        Dim tM_WIDTHThread As New Threading.Thread(AddressOf M_WIDTHOnThread)
        tM_WIDTHThread.Name = "TM_WIDTH" & ID_MONEY.ToString
        FLUSH = flushBefore
        tM_WIDTHThread.Start()
    End Sub
    '#has been checked
    Public Sub TM_HEIGHT(ByVal M_HEIGHT As Double)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.M_HEIGHT = M_HEIGHT
        UpdateDataTable(ID_MONEY, "M_HEIGHT", M_HEIGHT)
        Dim tM_HEIGHTThread As New Threading.Thread(AddressOf M_HEIGHTOnThread)
        tM_HEIGHTThread.Name = "TM_HEIGHT" & ID_MONEY.ToString
        FLUSH = flushBefore
        tM_HEIGHTThread.Start()
    End Sub
    '#has been checked
    Public Sub TM_WEIGHT(ByVal M_WEIGHT As Double)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.M_WEIGHT = M_WEIGHT
        UpdateDataTable(ID_MONEY, "M_WEIGHT", M_WEIGHT)
        Dim tM_WEIGHTThread As New Threading.Thread(AddressOf M_WEIGHTOnThread)
        tM_WEIGHTThread.Name = "TM_WEIGHT" & ID_MONEY.ToString
        FLUSH = flushBefore
        tM_WEIGHTThread.Start()
    End Sub
    '#has been checked
    Public Sub TM_COMPOSITION(ByVal M_COMPOSITION As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.M_COMPOSITION = M_COMPOSITION
        UpdateDataTable(ID_MONEY, "M_COMPOSITION", M_COMPOSITION)
        Dim tM_COMPOSITIONThread As New Threading.Thread(AddressOf M_COMPOSITIONOnThread)
        tM_COMPOSITIONThread.Name = "TM_COMPOSITION" & ID_MONEY.ToString
        FLUSH = flushBefore
        tM_COMPOSITIONThread.Start()
    End Sub
    '#has been checked
    Public Sub TSUPPLIER(ByVal SUPPLIER As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.SUPPLIER = SUPPLIER
        UpdateDataTable(ID_MONEY, "SUPPLIER", SUPPLIER)
        Dim tSUPPLIERThread As New Threading.Thread(AddressOf SUPPLIEROnThread)
        tSUPPLIERThread.Name = "TSUPPLIER" & ID_MONEY.ToString
        FLUSH = flushBefore
        tSUPPLIERThread.Start()
    End Sub
    '#has been checked
    Public Sub TSUPPLIER_CONTACT(ByVal SUPPLIER_CONTACT As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.SUPPLIER_CONTACT = SUPPLIER_CONTACT
        UpdateDataTable(ID_MONEY, "SUPPLIER_CONTACT", SUPPLIER_CONTACT)
        Dim tSUPPLIER_CONTACTThread As New Threading.Thread(AddressOf SUPPLIER_CONTACTOnThread)
        tSUPPLIER_CONTACTThread.Name = "TSUPPLIER_CONTACT" & ID_MONEY.ToString
        FLUSH = flushBefore
        tSUPPLIER_CONTACTThread.Start()
    End Sub
    '#has been checked
    Public Sub TPOCET_KUSOV(ByVal POCET_KUSOV As Integer)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' The new count is stored as given; no range check is made on the Integer.
        Me.POCET_KUSOV = POCET_KUSOV
        UpdateDataTable(ID_MONEY, "POCET_KUSOV", POCET_KUSOV)
        Dim tPOCET_KUSOVThread As New Threading.Thread(AddressOf POCET_KUSOVOnThread)
        tPOCET_KUSOVThread.Name = "TPOCET_KUSOV" & ID_MONEY.ToString
        FLUSH = flushBefore
        tPOCET_KUSOVThread.Start()
    End Sub
    '#has been checked
    Public Sub TOBSERVE(ByVal OBSERVE As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.OBSERVE = OBSERVE
        UpdateDataTable(ID_MONEY, "OBSERVE", OBSERVE)
        Dim tOBSERVEThread As New Threading.Thread(AddressOf OBSERVEOnThread)
        tOBSERVEThread.Name = "TOBSERVE" & ID_MONEY.ToString
        FLUSH = flushBefore
        tOBSERVEThread.Start()
    End Sub
    '#has been checked
    Public Sub TRESERVE(ByVal RESERVE As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.RESERVE = RESERVE
        UpdateDataTable(ID_MONEY, "RESERVE", RESERVE)
        Dim tRESERVEThread As New Threading.Thread(AddressOf RESERVEOnThread)
        tRESERVEThread.Name = "TRESERVE" & ID_MONEY.ToString
        FLUSH = flushBefore
        tRESERVEThread.Start()
    End Sub
    '#has been checked
    Public Sub TSTATUS(ByVal STATUS As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' STATUS is position 33 in AddRow and FillArrrayRow, but this setter addresses the cell by
        ' column name, so position does not matter here.
        Me.STATUS = STATUS
        UpdateDataTable(ID_MONEY, "STATUS", STATUS)
        Dim tSTATUSThread As New Threading.Thread(AddressOf STATUSOnThread)
        tSTATUSThread.Name = "TSTATUS" & ID_MONEY.ToString
        FLUSH = flushBefore
        tSTATUSThread.Start()
    End Sub
    '#has been checked
    Public Sub TDIAMETER(ByVal DIAMETER As Double)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.DIAMETER = DIAMETER
        UpdateDataTable(ID_MONEY, "DIAMETER", DIAMETER)
        Dim tDIAMETERThread As New Threading.Thread(AddressOf DIAMETEROnThread)
        tDIAMETERThread.Name = "TDIAMETER" & ID_MONEY.ToString
        FLUSH = flushBefore
        tDIAMETERThread.Start()
    End Sub
    '#has been checked
    Public Sub TSELL_DATE(ByVal SELL_DATE As Date)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' The Date goes to the field and to the cached cell before the thread is started.
        Me.SELL_DATE = SELL_DATE
        UpdateDataTable(ID_MONEY, "SELL_DATE", SELL_DATE)
        Dim tSELL_DATEThread As New Threading.Thread(AddressOf SELL_DATEOnThread)
        tSELL_DATEThread.Name = "TSELL_DATE" & ID_MONEY.ToString
        FLUSH = flushBefore
        tSELL_DATEThread.Start()
    End Sub
    '#has been checked
    Public Sub TSELL_PRIZE(ByVal SELL_PRIZE As Double)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' A Double is stored in SELL_PRIZE as given, with no rounding.
        Me.SELL_PRIZE = SELL_PRIZE
        UpdateDataTable(ID_MONEY, "SELL_PRIZE", SELL_PRIZE)
        Dim tSELL_PRIZEThread As New Threading.Thread(AddressOf SELL_PRIZEOnThread)
        tSELL_PRIZEThread.Name = "TSELL_PRIZE" & ID_MONEY.ToString
        FLUSH = flushBefore
        tSELL_PRIZEThread.Start()
    End Sub
    '#has been checked
    Public Sub TSELL_NAME(ByVal SELL_NAME As Integer)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' The parameter is typed Integer, so the SELL_NAME cell is given an Integer value.
        Me.SELL_NAME = SELL_NAME
        UpdateDataTable(ID_MONEY, "SELL_NAME", SELL_NAME)
        Dim tSELL_NAMEThread As New Threading.Thread(AddressOf SELL_NAMEOnThread)
        tSELL_NAMEThread.Name = "TSELL_NAME" & ID_MONEY.ToString
        FLUSH = flushBefore
        tSELL_NAMEThread.Start()
    End Sub
    '#has been checked
    Public Sub TSELL_CONTACT(ByVal SELL_CONTACT As String)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        Me.SELL_CONTACT = SELL_CONTACT
        UpdateDataTable(ID_MONEY, "SELL_CONTACT", SELL_CONTACT)
        Dim tSELL_CONTACTThread As New Threading.Thread(AddressOf SELL_CONTACTOnThread)
        tSELL_CONTACTThread.Name = "TSELL_CONTACT" & ID_MONEY.ToString
        FLUSH = flushBefore
        tSELL_CONTACTThread.Start()
    End Sub
    '#has been checked
    Public Sub TRANK(ByVal RANK As Integer)
        Dim flushBefore As Boolean = FLUSH
        FLUSH = False

        ' RANK is the last field, position 39, in both AddRow and FillArrrayRow. This setter
        ' addresses it by name like the others.
        Me.RANK = RANK
        UpdateDataTable(ID_MONEY, "RANK", RANK)
        Dim tRANKThread As New Threading.Thread(AddressOf RANKOnThread)
        tRANKThread.Name = "TRANK" & ID_MONEY.ToString
        FLUSH = flushBefore
        tRANKThread.Start()
    End Sub


End Class
