' Keeps a process-wide DataTable cache of META_OBJECT_SQL_HISTORY rows in step with this object's
' fields, and hands each change to an inherited ...OnThread method run on its own new thread. The
' load methods fill the shared cache through the inherited command and data adapter. Each
' T-prefixed method changes the cache or a field on the calling thread before starting its thread,
' except TUPDATE, which starts its thread first. Rows are matched by the ID_SQL column, and only
' the first match is used.
Imports System.data
Imports O.VAR


Namespace CCORE
Public Class TCMETA_OBJECT_SQL_HISTORY
    Inherits CMETA_OBJECT_SQL_HISTORY

    ''' <summary>
    ''' Copies both connections from O.VAR.Connect onto the inherited command, so later loads and
    ''' thread work use them; the string argument goes straight into ID_SQL.
    ''' </summary>
    Sub New(ByVal x_ID_SQL As String)
        Me.ID_SQL = x_ID_SQL
        Me.prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        Me.prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' Same connection setup, without setting ID_SQL.
    ''' </summary>
    Sub New()
        Me.prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        Me.prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub


#Region "Transactions"
    ''' <summary>
    ''' The cache row is added before the thread starts, so it is visible at once. AddRow needs
    ''' tTable to already have its columns, as after LoadTable(True), or Rows.Add rejects the eight
    ''' values. With ID_SQL 42 the thread is named TADD42.
    ''' </summary>
    Public Sub TADD()
        AddRow()
        Dim F As System.Threading.Thread = New System.Threading.Thread(AddressOf Me.ADDOnThread)
        F.Name = "TADD" & Me.ID_SQL.ToString
        F.Start()
    End Sub
    ''' <summary>
    ''' Removes only the first cached row with this ID_SQL, then starts the delete thread.
    ''' </summary>
    Public Sub TDELETE()
        DeleteLocalTable(ID_SQL)

        Dim x As System.Threading.Thread = New System.Threading.Thread(AddressOf Me.DELETEOnThread)
        x.Name = "TDELETE" & Me.ID_SQL.ToString
        x.Start()
    End Sub
    ''' <summary>
    ''' Unlike TADD and TDELETE, this starts the thread before UpdateRow changes the cache, so the
    ''' two run at the same time.
    ''' </summary>
    Public Sub TUPDATE()
        Dim x As System.Threading.Thread = New System.Threading.Thread(AddressOf Me.UPDATEOnThread)
        x.Name = "TUPDATE" & Me.ID_SQL.ToString
        x.Start()
        UpdateRow()
    End Sub
#End Region


#Region "LoadTable,DeleteLocalTable"
    ''' <summary>
    ''' Shared by all instances; every load, add, delete and setter reads or writes this one table.
    ''' </summary>
    Public Shared tTable As DataTable = New DataTable
    ''' <summary>
    ''' Without refresh, the cached table is returned as it is and may be empty. With refresh, it is
    ''' cleared and refilled with every row, so callers holding the same reference see the new
    ''' contents.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        If refresh = False Then Return tTable
        strSQL = "SELECT * FROM META_OBJECT_SQL_HISTORY"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        tTable.Clear()
        myDao.Fill(tTable)
        O.SS.html.ConvertTableHTML_back(tTable, True)

        Return tTable
    End Function
    ''' <summary>
    ''' On refresh, queries the server, returns the fetched table and also copies each fetched row
    ''' into the shared cache. Rows already cached for that ID stay, so repeated refreshes pile up
    ''' copies unless DeleteLocalTable runs first, as UpdateLocalTable does.
    ''' </summary>
    Public Function LoadTable(ByVal xID_SQL As Integer, ByVal refresh As Boolean) As DataTable
        Dim Ln As Integer
        Dim newTable As DataTable = New DataTable
        If refresh = True Then
            strSQL = "SELECT * FROM META_OBJECT_SQL_HISTORY  WHERE ID_SQL = " & xID_SQL.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(newTable)
            O.SS.html.ConvertTableHTML_back(newTable, True)
            Dim Row As DataRow
            For Ln = 0 To newTable.Rows.Count - 1
                Row = newTable.Rows(Ln)
                tTable.ImportRow(Row)
            Next Ln
            Return newTable
        Else
            ' Clone copies only the schema, so the result starts empty and receives copies of the
            ' matching cached rows.
            newTable = tTable.Clone
            For Ln = 0 To tTable.Rows.Count - 1
                If Convert.ToInt32(tTable.Rows(Ln)("ID_SQL")) = xID_SQL Then
                    Dim Row As DataRow
                    Row = tTable.Rows(Ln)
                    newTable.ImportRow(Row)
                End If
            Next Ln
            Return newTable
        End If

    End Function
    ''' <summary>
    ''' Stops at the first match, so any further rows with the same ID remain; it returns True
    ''' whether or not a row was found.
    ''' </summary>
    Private Function DeleteLocalTable(ByVal xID_SQL As Integer) As Boolean
        Dim Ln As Integer
        For Ln = 0 To tTable.Rows.Count - 1
            If Convert.ToInt32(tTable.Rows(Ln)("ID_SQL")) = xID_SQL Then
                tTable.Rows.RemoveAt(Ln)
                Exit For
            End If
        Next Ln
        Return True
    End Function
    Function UpdateLocalTable(ByVal xID_SQL As Integer) As Boolean
        DeleteLocalTable(xID_SQL)
        LoadTable(xID_SQL, True)
        Return True
    End Function
    ''' <summary>
    ''' Row is an ID_SQL value, not a row index. The first row with that ID gets Value in the named
    ''' column; with no match, nothing changes.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        Dim Ln As Integer
        For Ln = 0 To tTable.Rows.Count - 1
            If tTable.Rows(Ln)("ID_SQL") = Row Then
                tTable.Rows(Ln)(Column) = Value
                Exit For
            End If
        Next Ln
    End Sub


#End Region

#Region "Add,Update,FindRowIndex"
    ''' <summary>
    ''' Shared scratch list, filled by FillArrrayRow and read by UpdateRow.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    Public Sub AddRow()
        ' Values go in by position, so the table's first eight columns must be in this order.
        tTable.Rows.Add(ID_SQL, XSQL, XDATE, STAMP_TIME, POZN1, POZN2, POZN3, POZN4)
    End Sub
    ''' <summary>
    ''' Column Col receives list item Col; for example, ID_SQL 5 found at index 2 overwrites columns
    ''' 0 to 7 of row 2. FindRowIndex is re-run for every column, and with no match nothing changes.
    ''' </summary>
    Public Sub UpdateRow()
        FillArrrayRow()
        If FindRowIndex() < 0 Then Exit Sub
        Dim Col As Integer
        For Col = 0 To arr_N_ALL.Count - 1
            tTable.Rows(FindRowIndex).Item(tTable.Columns(Col).ColumnName) = arr_N_ALL.Item(Col)
        Next Col
    End Sub
    ''' <summary>
    ''' With no matching row the function returns -1.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        Dim Ln As Integer
        For Ln = 0 To tTable.Rows.Count - 1
            If tTable.Rows(Ln)("ID_SQL") = ID_SQL Then
                Return Ln
            End If
        Next Ln
        Return -1
    End Function
    ''' <summary>
    ''' This order fixes which column each value lands in during UpdateRow.
    ''' </summary>
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(Me.ID_SQL)
        arr_N_ALL.Add(Me.XSQL)
        arr_N_ALL.Add(Me.XDATE)
        arr_N_ALL.Add(Me.STAMP_TIME)
        arr_N_ALL.Add(Me.POZN1)
        arr_N_ALL.Add(Me.POZN2)
        arr_N_ALL.Add(Me.POZN3)
        arr_N_ALL.Add(Me.POZN4)
    End Sub
#End Region

#Region "Set to loacal and Read from server,Write to server"
    ''' <summary>
    ''' Every setter below follows one pattern: the field and its cache cell change on the caller's
    ''' thread, then a thread named from the method and the ID (TXSQL42 for ID 42) is started.
    ''' </summary>
    Public Overloads Sub TXSQL(ByVal XSQL As String)
        ' FLUSH is held False while the field and cached row change, then restored before the
        ' thread starts.
        Dim cFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = False
        Me.XSQL = XSQL
        UpdateDataTable(ID_SQL, "XSQL", XSQL)
        Dim x As System.Threading.Thread = New System.Threading.Thread(AddressOf Me.XSQLOnThread)
        x.Name = "TXSQL" & Me.ID_SQL.ToString
        Me.FLUSH = cFLUSH
        x.Start()
    End Sub
    Public Overloads Sub TXDATE(ByVal XDATE As System.DateTime)
        Dim cFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = False
        Me.XDATE = XDATE
        UpdateDataTable(ID_SQL, "XDATE", XDATE)
        Dim x As System.Threading.Thread = New System.Threading.Thread(AddressOf Me.XDATEOnThread)
        x.Name = "TXDATE" & Me.ID_SQL.ToString
        Me.FLUSH = cFLUSH
        x.Start()
    End Sub
    Public Overloads Sub TPOZN1(ByVal POZN1 As String)
        Dim cFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = False
        Me.POZN1 = POZN1
        UpdateDataTable(ID_SQL, "POZN1", POZN1)
        Dim x As System.Threading.Thread = New System.Threading.Thread(AddressOf Me.POZN1OnThread)
        x.Name = "TPOZN1" & Me.ID_SQL.ToString
        Me.FLUSH = cFLUSH
        x.Start()
    End Sub
    Public Overloads Sub TPOZN2(ByVal POZN2 As String)
        Dim cFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = False
        Me.POZN2 = POZN2
        UpdateDataTable(ID_SQL, "POZN2", POZN2)
        Dim x As System.Threading.Thread = New System.Threading.Thread(AddressOf Me.POZN2OnThread)
        x.Name = "TPOZN2" & Me.ID_SQL.ToString
        Me.FLUSH = cFLUSH
        x.Start()
    End Sub
    Public Overloads Sub TPOZN3(ByVal POZN3 As String)
        Dim cFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = False
        Me.POZN3 = POZN3
        UpdateDataTable(ID_SQL, "POZN3", POZN3)
        Dim x As System.Threading.Thread = New System.Threading.Thread(AddressOf Me.POZN3OnThread)
        x.Name = "TPOZN3" & Me.ID_SQL.ToString
        Me.FLUSH = cFLUSH
        x.Start()
    End Sub
    ''' <summary>
    ''' The saved FLUSH value is put back before Start, so the thread begins with the caller's
    ''' original setting.
    ''' </summary>
    Public Overloads Sub TPOZN4(ByVal POZN4 As String)
        Dim cFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = False
        Me.POZN4 = POZN4
        UpdateDataTable(ID_SQL, "POZN4", POZN4)
        Dim x As System.Threading.Thread = New System.Threading.Thread(AddressOf Me.POZN4OnThread)
        x.Name = "TPOZN4" & Me.ID_SQL.ToString
        Me.FLUSH = cFLUSH
        x.Start()
    End Sub
#End Region

End Class
End Namespace
