' Keeps a shared in-memory copy of the C_STATE table and mirrors each change to one state record
' into it. Each change also starts a named background thread on the base class's matching OnThread
' routine for the server side. Every instance reads and writes the same Shared tTable, so a row
' loaded, added or changed by one instance is visible to all. LoadTable fills or filters that
' cache, and the other methods edit it using the instance's ID_STATE and field values.
Imports O.STORAGE.CODEBOOK
Imports O.STORAGE.CODEBOOK.INDEX
Imports O.STORAGE.CODEBOOK.DAF
Imports sys = O.OBJECTS.SYSTEM
Imports System.Text
Imports VB = Microsoft.VisualBasic
Imports O.STORAGE.CODEBOOK.CC.TCC_INDEX
Imports O.STORAGE.CODEBOOK.CC.TCC_ADDITION_TABLES
Imports O.OBJECTS.ENUMS
Imports varent = O.VAR.VARENT
Imports var = O.VAR

Public Class TCC_STATE
    Inherits CC_STATE
    ' --- class data section ---
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Shared scratch list that FillArrrayRow rebuilds with the five field values, in table column
    ''' order, for UpdateRow.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    ' --- class data section ---
    Public Sub New(ByVal x_ID_STATE As String)
        ID_STATE = x_ID_STATE
        ' Both constructors point the inherited command at the shared local and server
        ' connections, so its queries run through those connection objects.
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    Public Sub TADD()
        AddRow()
        ' --- new on thread ---
        Dim thr As New Threading.Thread(AddressOf ADDOnThread)
        ' The thread name joins the operation and the record key, e.g. TADD7 for ID_STATE 7.
        thr.Name = "TADD" & ID_STATE.ToString
        thr.Start()
    End Sub

    Public Sub TDELETE()
        ' The cached row is removed first, then the server delete runs on its own thread.
        DeleteLocalTable(ID_STATE)
        Dim thr As New Threading.Thread(AddressOf DELETEOnThread)
        thr.Name = "TDELETE" & ID_STATE.ToString
        thr.Start()
    End Sub

    Public Sub TUPDATE()
        ' The server update thread starts before UpdateRow rewrites the cached row, so the two run
        ' at the same time.
        Dim thr As New Threading.Thread(AddressOf UPDATEOnThread)
        thr.Name = "TUPDATE" & ID_STATE.ToString
        thr.Start()
        UpdateRow()
    End Sub

    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        ' With refresh False the cached table is returned as it is, even if it was never filled.
        If refresh = False Then Return tTable
        ' --- fill data ---
        strSQL = "SELECT * FROM C_STATE"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        ' Clearing before Fill makes the cache a fresh copy of the whole C_STATE table rather than
        ' a merge with old rows.
        tTable.Clear()
        myDao.Fill(tTable)
        O.SS.html.ConvertTableHTML_back(tTable, True)
        Return tTable
    End Function

    Public Function LoadTable(ByVal xID_STATE As Integer, ByVal refresh As Boolean) As DataTable
        Dim table As New DataTable
        If refresh Then
            strSQL = "SELECT * FROM C_STATE " & _
                    " WHERE ID_STATE = " & xID_STATE.ToString
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(table)
            O.SS.html.ConvertTableHTML_back(table, True)
            ' Fetched rows are appended to the shared cache without removing an older copy;
            ' UpdateLocalTable deletes first to avoid a duplicate.
            For i = 0 To table.Rows.Count - 1
                Dim row As DataRow = table.Rows(i)
                tTable.ImportRow(row)
            Next
            Return table
        End If
        ' --- from local database ---
        table = tTable.Clone
        For i = 0 To tTable.Rows.Count - 1
            If System.Convert.ToInt32(tTable.Rows(i).Item("ID_STATE")) = xID_STATE Then
                Dim row As DataRow = tTable.Rows(i)
                table.ImportRow(row)
            End If
        Next
        Return table
    End Function

    Private Function DeleteLocalTable(ByVal xID_STATE As Integer) As Boolean
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If System.Convert.ToInt32(tTable.Rows(i).Item("ID_STATE")) = xID_STATE Then
                ' Only the first match is removed; leaving the loop at once also keeps RemoveAt
                ' from shifting rows under the running index. The function returns True whether or
                ' not a row was found.
                tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next
        Return True
    End Function

    Public Function UpdateLocalTable(ByVal xID_STATE As Integer) As Boolean
        ' --- delete ---
        DeleteLocalTable(xID_STATE)
        ' --- add ---
        LoadTable(xID_STATE, True)
        Return True
    End Function

    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        For i = 0 To tTable.Rows.Count - 1
            ' Only the first row whose ID_STATE equals Row is changed; with no match nothing
            ' happens.
            If tTable.Rows(i).Item("ID_STATE") = Row Then
                tTable.Rows(i).Item(Column) = Value
                Exit For
            End If
        Next
    End Sub

    Public Sub AddRow()
        ' Values are placed by position, so this order must match the column order of the C_STATE
        ' table loaded into tTable.
        tTable.Rows.Add(New Object() {MARK, XSTATE, XSOURCE, ID_STATE, XSTATE_SK})
    End Sub

    Public Sub UpdateRow()
        FillArrrayRow()
        ' Exits without change when the current ID_STATE is not cached.
        If FindRowIndex() < 0 Then Exit Sub
        For i = 0 To arr_N_ALL.Count - 1
            ' Column i receives list entry i; e.g. i = 3 writes ID_STATE into the fourth column,
            ' which relies on the same column order.
            tTable.Rows(FindRowIndex).Item(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub

    Public Function FindRowIndex() As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("ID_STATE") = ID_STATE Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(MARK)
        arr_N_ALL.Add(XSTATE)
        arr_N_ALL.Add(XSOURCE)
        arr_N_ALL.Add(ID_STATE)
        arr_N_ALL.Add(XSTATE_SK)
    End Sub

    Public Sub TMARK(ByVal MARK As String)
        ' --- prepare on FLUSH ---
        Dim xFLUSH As Boolean = FLUSH
        ' FLUSH is held False while the local table changes, then set back to its earlier value
        ' before the thread starts.
        FLUSH = False
        ' Me is needed because the parameter hides the field of the same name; the other setters
        ' below follow the same pattern.
        Me.MARK = MARK
        ' --- UPDATE in local database ---
        UpdateDataTable(ID_STATE, "MARK", MARK)
        ' --- UPDATE in server database on thread ---
        Dim thr As New Threading.Thread(AddressOf MARKOnThread)
        thr.Name = "TMARK" & ID_STATE.ToString
        FLUSH = xFLUSH
        thr.Start()
    End Sub

    Public Sub TXSTATE(ByVal XSTATE As String)
        ' --- prepare on FLUSH ---
        Dim xFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.XSTATE = XSTATE
        ' --- UPDATE in local database ---
        UpdateDataTable(ID_STATE, "XSTATE", XSTATE)
        ' --- UPDATE in server database on thread ---
        Dim thr As New Threading.Thread(AddressOf XSTATEOnThread)
        thr.Name = "TXSTATE" & ID_STATE.ToString
        FLUSH = xFLUSH
        thr.Start()
    End Sub

    Public Sub TXSOURCE(ByVal XSOURCE As String)
        ' --- prepare on FLUSH ---
        Dim xFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.XSOURCE = XSOURCE
        ' --- UPDATE in local database ---
        UpdateDataTable(ID_STATE, "XSOURCE", XSOURCE)
        ' --- UPDATE in server database on thread ---
        Dim thr As New Threading.Thread(AddressOf XSOURCEOnThread)
        thr.Name = "TXSOURCE" & ID_STATE.ToString
        FLUSH = xFLUSH
        thr.Start()
    End Sub

    Public Sub TXSTATE_SK(ByVal XSTATE_SK As String)
        ' --- prepare on FLUSH ---
        Dim xFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.XSTATE_SK = XSTATE_SK
        ' --- UPDATE in local database ---
        UpdateDataTable(ID_STATE, "XSTATE_SK", XSTATE_SK)
        ' --- UPDATE in server database on thread ---
        Dim thr As New Threading.Thread(AddressOf XSTATE_SKOnThread)
        thr.Name = "TXSTATE_SK" & ID_STATE.ToString
        FLUSH = xFLUSH
        thr.Start()
    End Sub
End Class
