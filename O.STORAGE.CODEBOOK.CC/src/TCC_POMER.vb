' Keeps a cache of C_POMER rows that every instance shares, and keeps it in step with edits to one
' record. Each edit changes the shared table on the calling thread and starts a named background
' thread that does the matching storage work. TADD, TDELETE, TUPDATE and the per-field setters all
' follow that pattern. LoadTable fills or filters the cache, and UpdateLocalTable reloads a single
' row. AddRow and FillArrrayRow list the same eight values in the same order, and UpdateRow relies
' on that order when it copies them by column index.
Imports System.Threading
Imports O.SS
Imports System.Data
Imports O.SS.XT
Imports O.VAR


Public Class TCC_POMER
    Inherits CC_POMER

    ''' <summary>
    ''' Every instance shares this table, so a load or edit through one instance is seen by all of
    ''' them. It has no columns until LoadTable is called with refresh True.
    ''' </summary>
    Public Shared tTable As DataTable = New DataTable

    ''' <summary>
    ''' Points the inherited command at the connections held in VAR.Connect. The caller still has to
    ''' set ID_POMER.
    ''' </summary>
    Public Sub New()
        prikaz.ConnectionLocal = VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = VAR.Connect.ConnectionServer
    End Sub


    Public Sub New(ByVal x_ID_POMER As String)
        ID_POMER = x_ID_POMER

        prikaz.ConnectionLocal = VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' Adds the row to the cache first, so readers see it at once. Then it hands the same record to
    ''' ADDOnThread and does not wait for it.
    ''' </summary>
    Public Sub [TADD]()

        AddRow()

        Dim TADDOnThread As Thread
        TADDOnThread = New Thread(AddressOf ADDOnThread)
        TADDOnThread.Name = "TADD" & ID_POMER.ToString
        TADDOnThread.Start()
    End Sub
    ''' <summary>
    ''' The cached row is removed before the thread starts. Only the first row with this ID is
    ''' removed.
    ''' </summary>
    Public Sub [TDELETE]()

        DeleteLocalTable(ID_POMER)

        Dim TDELETEOnThread As Thread
        TDELETEOnThread = New Thread(AddressOf DELETEOnThread)
        TDELETEOnThread.Name = "TDELETE" & ID_POMER.ToString
        TDELETEOnThread.Start()
    End Sub
    ''' <summary>
    ''' Unlike TADD and TDELETE, this starts the thread before UpdateRow refreshes the cached row.
    ''' The two therefore run in no fixed order.
    ''' </summary>
    Public Sub [TUPDATE]()
        Dim TUPDATEOnThread As Thread
        TUPDATEOnThread = New Thread(AddressOf UPDATEOnThread)
        TUPDATEOnThread.Name = "TUPDATE" & ID_POMER.ToString
        TUPDATEOnThread.Start()

        UpdateRow()
    End Sub

    ''' <summary>
    ''' Staging list shared by all instances. FillArrrayRow rebuilds it and UpdateRow reads it by
    ''' position.
    ''' </summary>
    Public Shared arr_N_ALL As ArrayList = New ArrayList


    Public Sub TNAZOV(ByVal NAZOV As String)
        ' FLUSH is held False while the field and table change, then restored before the write
        ' thread starts, not when its write finishes.
        Dim FLUSH_HOLD As Boolean = FLUSH
        FLUSH = False

        Me.NAZOV = NAZOV
        UpdateDataTable(ID_POMER, "NAZOV", NAZOV)

        Dim TNAZOVOnThread As Thread
        TNAZOVOnThread = New Thread(AddressOf NAZOVOnThread)
        TNAZOVOnThread.Name = "TNAZOV" & ID_POMER.ToString
        FLUSH = FLUSH_HOLD
        TNAZOVOnThread.Start()

    End Sub
    ''' <summary>
    ''' Holds and restores FLUSH the same way as TNAZOV. TPOZN2 to TPOZN4 repeat this for their own
    ''' columns.
    ''' </summary>
    Public Sub TPOZN1(ByVal POZN1 As String)
        Dim FLUSH_HOLD As Boolean = FLUSH
        FLUSH = False

        Me.POZN1 = POZN1
        UpdateDataTable(ID_POMER, "POZN1", POZN1)

        Dim TPOZN1OnThread As Thread
        TPOZN1OnThread = New Thread(AddressOf POZN1OnThread)
        TPOZN1OnThread.Name = "TPOZN1" & ID_POMER.ToString
        FLUSH = FLUSH_HOLD
        TPOZN1OnThread.Start()

    End Sub
    Public Sub TPOZN2(ByVal POZN2 As String)
        Dim FLUSH_HOLD As Boolean = FLUSH
        FLUSH = False

        Me.POZN2 = POZN2
        UpdateDataTable(ID_POMER, "POZN2", POZN2)

        Dim TPOZN2OnThread As Thread
        TPOZN2OnThread = New Thread(AddressOf POZN2OnThread)
        TPOZN2OnThread.Name = "TPOZN2" & ID_POMER.ToString
        FLUSH = FLUSH_HOLD
        TPOZN2OnThread.Start()

    End Sub
    Public Sub TPOZN3(ByVal POZN3 As String)
        Dim FLUSH_HOLD As Boolean = FLUSH
        FLUSH = False

        Me.POZN3 = POZN3
        UpdateDataTable(ID_POMER, "POZN3", POZN3)

        Dim TPOZN3OnThread As Thread
        TPOZN3OnThread = New Thread(AddressOf POZN3OnThread)
        TPOZN3OnThread.Name = "TPOZN3" & ID_POMER.ToString
        FLUSH = FLUSH_HOLD
        TPOZN3OnThread.Start()

    End Sub
    Public Sub TPOZN4(ByVal POZN4 As String)
        Dim FLUSH_HOLD As Boolean = FLUSH
        FLUSH = False

        Me.POZN4 = POZN4
        UpdateDataTable(ID_POMER, "POZN4", POZN4)

        Dim TPOZN4OnThread As Thread
        TPOZN4OnThread = New Thread(AddressOf POZN4OnThread)
        TPOZN4OnThread.Name = "TPOZN4" & ID_POMER.ToString
        FLUSH = FLUSH_HOLD
        TPOZN4OnThread.Start()

    End Sub
    ''' <summary>
    ''' Same pattern as TNAZOV, applied to the integer ID_PERSON field.
    ''' </summary>
    Public Sub TID_PERSON(ByVal ID_PERSON As Integer)
        Dim FLUSH_HOLD As Boolean = FLUSH
        FLUSH = False

        Me.ID_PERSON = ID_PERSON
        UpdateDataTable(ID_POMER, "ID_PERSON", ID_PERSON)

        Dim TID_PERSONOnThread As Thread
        TID_PERSONOnThread = New Thread(AddressOf ID_PERSONOnThread)
        TID_PERSONOnThread.Name = "TID_PERSON" & ID_POMER.ToString
        FLUSH = FLUSH_HOLD
        TID_PERSONOnThread.Start()

    End Sub

    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        ' Without refresh, the cache is returned as it stands, even if it was never filled.
        If Not refresh Then Return tTable

        strSQL = "SELECT * FROM C_POMER"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        ' Clearing first stops Fill from adding a second copy of every row.
        tTable.Clear()
        myDao.Fill(tTable)

        html.ConvertTableHTML_back(tTable, True)

        Return tTable
    End Function
    Public Function LoadTable(ByVal xID_POMER As Integer, ByVal refresh As Boolean) As DataTable
        Dim tmpTable As DataTable = New DataTable
        Dim tmpRow As DataRow

        If refresh Then
            ' The ID is an Integer, so only its digits and an optional minus sign reach the SQL
            ' text.
            strSQL = "SELECT * FROM C_POMER  WHERE ID_POMER = " & xID_POMER.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(tmpTable)
            html.ConvertTableHTML_back(tmpTable, True)
            ' Fetched rows are appended to the cache without removing an older copy. For that
            ' reason UpdateLocalTable deletes the row first.
            For ix As Integer = 0 To tmpTable.Rows.Count - 1
                tmpRow = tmpTable.Rows(ix)
                tTable.ImportRow(tmpRow)
            Next
            Return tmpTable

        Else
            ' Clone copies the columns but no rows, so the result holds only the matching rows.
            tmpTable = tTable.Clone
            For ix As Integer = 0 To tTable.Rows.Count - 1
                If Convert.ToInt32(tTable.Rows(ix)("ID_POMER")) = xID_POMER Then
                    tmpRow = tTable.Rows(ix)
                    tmpTable.ImportRow(tmpRow)
                End If
            Next
            Return tmpTable
        End If
    End Function
    Private Function DeleteLocalTable(ByVal xID_POMER As Integer) As Boolean
        ' Stops after the first match. The function returns True whether or not a row was found.
        For ix As Integer = 0 To tTable.Rows.Count - 1
            If Convert.ToInt32(tTable.Rows(ix)("ID_POMER")) = xID_POMER Then
                tTable.Rows.RemoveAt(ix)
                Exit For
            End If
        Next
        Return True
    End Function
    Public Function UpdateLocalTable(ByVal xID_POMER As Integer) As Boolean
        DeleteLocalTable(xID_POMER)
        LoadTable(xID_POMER, True)
        Return True
    End Function
    ''' <summary>
    ''' Row is compared with the ID_POMER column, not used as a row position. When no row matches,
    ''' nothing changes.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        For i As Integer = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i)("ID_POMER") = Row Then
                tTable.Rows(i)(Column) = Value
                Exit Sub
            End If
        Next
    End Sub
    Public Sub AddRow()
        ' Rows.Add places values by position, so this order must match the column order of tTable
        ' and of FillArrrayRow.
        Dim arrObj() As Object = {ID_POMER,
                            NAZOV,
                            POZN1,
                            POZN2,
                            POZN3,
                            POZN4,
                            ID_PERSON,
                            STAMP_TICKS}
        tTable.Rows.Add(arrObj)
    End Sub
    Public Sub UpdateRow()

        FillArrrayRow()

        Dim rowIndex As Integer = FindRowIndex()
        ' FindRowIndex returns 0 when nothing matches, and this check on row 0 catches that case.
        ' For example, with cached IDs 5 and 7 and ID_POMER 9, index 0 holds 5, not 9, so the
        ' method exits.
        If tTable.Rows.Count = 0 OrElse tTable.Rows(rowIndex)("ID_POMER") <> Me.ID_POMER Then Exit Sub

        ' Column i takes the i-th staged value, so the table must have no more than the eight
        ' staged columns.
        For i As Integer = 0 To tTable.Columns.Count - 1
            tTable.Rows(rowIndex)(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next

    End Sub
    ''' <summary>
    ''' When no row matches, the function falls through to the default return value 0. Callers must
    ''' check row 0 to tell this apart from a real match.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        For i As Integer = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i)("ID_POMER") = Me.ID_POMER Then Return i
        Next
    End Function
    Public Sub FillArrrayRow()
        ' Cleared each time so that the list holds exactly the eight current values.
        arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_POMER)
        arr_N_ALL.Add(NAZOV)
        arr_N_ALL.Add(POZN1)
        arr_N_ALL.Add(POZN2)
        arr_N_ALL.Add(POZN3)
        arr_N_ALL.Add(POZN4)
        arr_N_ALL.Add(ID_PERSON)
        arr_N_ALL.Add(STAMP_TICKS)
    End Sub


End Class
