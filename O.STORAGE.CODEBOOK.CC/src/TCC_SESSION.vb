' Caches C_SESSION rows in one shared DataTable and keeps it in step with changes to the current
' session. The T-prefixed methods change the cache on the calling thread and start a named thread
' on the matching inherited OnThread method. LoadTable fills the cache or reads from it, and
' UpdateLocalTable re-reads a single session. tTable and arr_N_ALL are Shared, so all instances
' and threads use the same objects. The cache needs its columns, for example from LoadTable(True),
' before AddRow or UpdateRow can run.
Imports O.VAR.cJLIB

Public Class TCC_SESSION : Inherits CC_SESSION
    ''' <summary>
    ''' Shared by every instance; row lookups elsewhere scan it by the ID_SESSION column.
    ''' </summary>
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Scratch list that FillArrrayRow rebuilds before each UpdateRow.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    ''' <summary>
    ''' Both constructors wire the inherited command to the local and server connections kept in
    ''' O.VAR.Connect.
    ''' </summary>
    Public Sub New(ByVal x_ID_SESSION As String)
        MyBase.New()
        ID_SESSION = x_ID_SESSION
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer

    End Sub
    Public Sub New()
        MyBase.New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer

    End Sub
    ''' <summary>
    ''' The cache row is added before the thread starts.
    ''' </summary>
    Public Sub TADD()
        AddRow()
        Dim mThread As New System.Threading.Thread(AddressOf ADDOnThread)
        mThread.Name = "TADD" & ID_SESSION.ToString
        mThread.Start()
    End Sub

    ''' <summary>
    ''' The row is dropped from the cache before the thread starts.
    ''' </summary>
    Public Sub TDELETE()
        DeleteLocalTable(ID_SESSION)
        Dim mThread As New System.Threading.Thread(AddressOf DELETEOnThread)
        mThread.Name = "TDELETE" & ID_SESSION.ToString
        mThread.Start()
    End Sub

    ''' <summary>
    ''' Unlike TADD and TDELETE, the thread starts before the cache changes, so UpdateRow runs at
    ''' the same time as the thread.
    ''' </summary>
    Public Sub TUPDATE()

        Dim mThread As New System.Threading.Thread(AddressOf UPDATEOnThread)
        mThread.Name = "TUPDATE" & ID_SESSION.ToString
        mThread.Start()
        UpdateRow()
    End Sub


    ''' <summary>
    ''' With refresh, the whole table is queried again into the shared cache; without it, the cache
    ''' is returned as it stands, even if empty.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        If refresh Then

            strSQL = "SELECT * FROM C_SESSION"

            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            ' Clear removes rows but keeps the columns, so Fill appends into the existing schema.
            tTable.Clear()

            myDao.Fill(tTable)
            O.SS.html.ConvertTableHTML_back(tTable, True)

            Return tTable
        Else
            Return tTable
        End If
    End Function
    ''' <summary>
    ''' With refresh, matching rows go into a new table and copies are appended to the cache;
    ''' existing cached rows with that ID are not removed. Without refresh, the result is a schema
    ''' clone holding copies of the matching cached rows.
    ''' </summary>
    Public Function LoadTable(ByVal xID_SESSION As Integer, ByVal refresh As Boolean) As DataTable

        Dim Table As New DataTable
        If refresh Then
            strSQL = "SELECT * FROM C_SESSION  WHERE ID_SESSION = " & xID_SESSION.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(Table)
            O.SS.html.ConvertTableHTML_back(Table, True)


            For i As Integer = 0 To Table.Rows.Count - 1
                Dim row As DataRow = Table.Rows(i)
                tTable.ImportRow(row)

            Next
            Return Table
        Else
            Table = tTable.Clone
            For i As Integer = 0 To tTable.Rows.Count - 1
                ' IDs are compared as Int32 so values above 32767 do not overflow.
                If System.Convert.ToInt32(tTable.Rows(i)("ID_SESSION")) = xID_SESSION Then
                    Dim row As DataRow = tTable.Rows(i)
                    Table.ImportRow(row)
                End If
            Next
            Return Table
        End If

    End Function
    '------------------------
    ' Description : metoda vymaze zaznam z lokalnej tabulky C_SESSION  
    ' Parameters  : xID_SESSION
    ' Return      : true
    '------------------------
    Private Function DeleteLocalTable(ByVal xID_SESSION As Integer) As Boolean

        ' Only the first match is removed. Exiting also matters because a VB For bound is fixed at
        ' entry, so after RemoveAt a continuing loop would index past the end. The result is True
        ' whether or not a row was found.
        For i As Integer = 0 To tTable.Rows.Count - 1
            If System.Convert.ToInt32(tTable.Rows(i)("ID_SESSION")) = xID_SESSION Then
                tTable.Rows.RemoveAt(i)
                Exit For
            End If

        Next
        Return True
    End Function

    ''' <summary>
    ''' Deletes and then reloads, so the refreshed row ends up at the end of the cache.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_SESSION As Integer) As Boolean
        DeleteLocalTable(xID_SESSION)
        LoadTable(xID_SESSION, True)


        Return True

    End Function

    ''' <summary>
    ''' Sets Column on the first cached row whose ID_SESSION equals Row; if no row matches, nothing
    ''' changes.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)

        For i As Integer = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i)("ID_SESSION") = Row Then
                tTable.Rows(i)(Column) = Value
                Exit Sub

            End If

        Next

    End Sub
    ''' <summary>
    ''' Values are positional, so the cache's first eight columns must be in this order; more values
    ''' than columns makes Rows.Add throw.
    ''' </summary>
    Public Sub AddRow()
        tTable.Rows.Add(ID_SESSION, ID_PERSON, NOTE1, NOTE2, NOTE3, NOTE4, DATE_START, DATE_STOP)
    End Sub
    Public Sub UpdateRow()
        FillArrrayRow()
        If FindRowIndex() < 0 Then Exit Sub
        For j As Integer = 0 To arr_N_ALL.Count - 1
            ' FindRowIndex runs once per column. arr_N_ALL holds the leading columns' values, in
            ' column order.
            tTable.Rows(FindRowIndex)(tTable.Columns(j).ColumnName) = arr_N_ALL(j)

        Next


    End Sub

    ''' <summary>
    ''' With no match the function returns -1.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        For i As Integer = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i)("ID_SESSION") = ID_SESSION Then
                Return i
            End If

        Next
        Return -1
    End Function
    ''' <summary>
    ''' The order matches AddRow, because UpdateRow writes item j into column j.
    ''' </summary>
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_SESSION)
        arr_N_ALL.Add(ID_PERSON)
        arr_N_ALL.Add(NOTE1)
        arr_N_ALL.Add(NOTE2)
        arr_N_ALL.Add(NOTE3)
        arr_N_ALL.Add(NOTE4)
        arr_N_ALL.Add(DATE_START)
        arr_N_ALL.Add(DATE_STOP)
    End Sub

    ''' <summary>
    ''' FLUSH is off while the property and the cache are set, then the caller's value is
    ''' restored. The thread is started after that restore. The other T setters below follow
    ''' the same steps.
    ''' </summary>
    Public Overloads Sub TID_PERSON(ByVal ID_PERSON As Integer)
        Dim localFLUSH As Boolean = FLUSH

        FLUSH = False
        ' Me. is required because the parameter shadows the property of the same name.
        Me.ID_PERSON = ID_PERSON
        ' The cache changes only if this session's row is already loaded.
        UpdateDataTable(ID_SESSION, "ID_PERSON", ID_PERSON)

        Dim mThread As New System.Threading.Thread(AddressOf ID_PERSONOnThread)
        mThread.Name = "TID_PERSON" & ID_SESSION.ToString
        FLUSH = localFLUSH
        mThread.Start()
    End Sub
    Public Overloads Sub TNOTE1(ByVal NOTE1 As String)

        Dim localFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.NOTE1 = NOTE1
        UpdateDataTable(ID_SESSION, "NOTE1", NOTE1)

        Dim mThread As New System.Threading.Thread(AddressOf NOTE1OnThread)
        mThread.Name = "TNOTE1" & ID_SESSION.ToString
        FLUSH = localFLUSH
        mThread.Start()
    End Sub
    Public Overloads Sub TNOTE2(ByVal NOTE2 As String)

        Dim localFLUSH As Boolean = FLUSH

        FLUSH = False
        Me.NOTE2 = NOTE2
        UpdateDataTable(ID_SESSION, "NOTE2", NOTE2)

        Dim mThread As New System.Threading.Thread(AddressOf NOTE2OnThread)
        mThread.Name = "TNOTE2" & ID_SESSION.ToString
        FLUSH = localFLUSH
        mThread.Start()
    End Sub
    Public Overloads Sub TNOTE3(ByVal NOTE3 As String)

        Dim localFLUSH As Boolean = FLUSH

        FLUSH = False
        Me.NOTE3 = NOTE3
        UpdateDataTable(ID_SESSION, "NOTE3", NOTE3)

        Dim mThread As New System.Threading.Thread(AddressOf NOTE3OnThread)
        mThread.Name = "TNOTE3" & ID_SESSION.ToString
        FLUSH = localFLUSH
        mThread.Start()
    End Sub
    Public Overloads Sub TNOTE4(ByVal NOTE4 As String)

        Dim localFLUSH As Boolean = FLUSH

        FLUSH = False
        Me.NOTE4 = NOTE4
        UpdateDataTable(ID_SESSION, "NOTE4", NOTE4)

        Dim mThread As New System.Threading.Thread(AddressOf NOTE4OnThread)
        mThread.Name = "TNOTE4" & ID_SESSION.ToString
        FLUSH = localFLUSH
        mThread.Start()
    End Sub
    Public Overloads Sub TDATE_START(ByVal DATE_START As DateTime)

        Dim localFLUSH As Boolean = FLUSH

        FLUSH = False
        Me.DATE_START = DATE_START
        UpdateDataTable(ID_SESSION, "DATE_START", DATE_START)

        Dim mThread As New System.Threading.Thread(AddressOf DATE_STARTOnThread)
        mThread.Name = "TDATE_START" & ID_SESSION.ToString
        FLUSH = localFLUSH
        mThread.Start()
    End Sub

    Public Overloads Sub TDATE_STOP(ByVal DATE_STOP As DateTime)

        Dim localFLUSH As Boolean = FLUSH

        FLUSH = False
        Me.DATE_STOP = DATE_STOP
        UpdateDataTable(ID_SESSION, "DATE_STOP", DATE_STOP)

        Dim mThread As New System.Threading.Thread(AddressOf DATE_STOPOnThread)
        mThread.Name = "TDATE_STOP" & ID_SESSION.ToString
        FLUSH = localFLUSH
        mThread.Start()
    End Sub


End Class
