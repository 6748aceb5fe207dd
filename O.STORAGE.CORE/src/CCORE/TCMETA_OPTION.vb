' Keeps one shared, in-memory copy of the META_OPTION table in step with edits to single options,
' and saves each change on a background thread. All instances share tTable and arr_N_ALL, so a row
' added, removed or edited through one option object is seen by all the others. Each change method
' edits the cached row for MYNAME and starts a named thread that runs the matching OnThread
' method. TUPDATE is the one exception: it starts its thread before it edits the cache. LoadTable
' fills the cache through the command object, and the row helpers find rows by comparing the
' MYNAME column.
Namespace CCORE
Public Class TCMETA_OPTION
    Inherits CMETA_OPTION
    ''' <summary>
    ''' Shared cache of META_OPTION rows. Its columns are expected in the order MYNAME, MYVALUE,
    ''' NOTE1, NOTE2, NOTE3, NOTE4, which AddRow and UpdateRow depend on.
    ''' </summary>
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Scratch list that FillArrrayRow refills with the current field values in column order. It is
    ''' shared by every instance.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    ''' <summary>
    ''' Both constructors point the command's local and server connections at the global ones, so
    ''' later queries can use them.
    ''' </summary>
    Public Sub New(ByVal x_MYNAME As String)
        MYNAME = x_MYNAME
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer

    End Sub

    Public Sub TADD()
        AddRow()
        Dim t8 As New Threading.Thread(AddressOf ADDOnThread)
        t8.Name = "TADD" & MYNAME.ToString()
        t8.Start()
    End Sub

    Public Sub TDELETE()
        DeleteLocalTable(MYNAME)

        Dim t8 As New Threading.Thread(AddressOf DELETEOnThread)
        t8.Name = "TDELETE" & MYNAME.ToString()
        t8.Start()

    End Sub
    Public Sub TUPDATE()
        ' Unlike TADD and TDELETE, this starts the thread before the cached row is rewritten.
        Dim t8 As New Threading.Thread(AddressOf UPDATEOnThread)
        t8.Name = "TUPDATE" & MYNAME.ToString()
        t8.Start()
        UpdateRow()
    End Sub
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        ' When refresh is False, the cached table is returned as it is, even if it was never
        ' filled.
        If refresh = False Then Return tTable
        strSQL = "SELECT *" & " FROM META_OPTION"

        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz


        ' Clearing first means the cache holds only the rows from this query.
        tTable.Clear()
        myDao.Fill(tTable)


        O.SS.html.ConvertTableHTML_back(tTable, True)
        Return tTable

    End Function
    Public Function LoadTable(ByVal xMYNAME As Int32, ByVal refresh As Boolean) As DataTable
        Dim t8 As New DataTable, tRow As DataRow, i As Integer

        If refresh = True Then

            strSQL = "SELECT *" & " FROM META_OPTION " & " WHERE MYNAME = " & xMYNAME.ToString()

            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz

            myDao.Fill(t8)
            O.SS.html.ConvertTableHTML_back(t8, True)
            For i = 0 To t8.Rows.Count - 1
                tRow = t8.Rows(i)
                ' Fetched rows are added to the cache without removing earlier copies.
                ' UpdateLocalTable deletes the old row first so no duplicate remains.
                tTable.ImportRow(tRow)
            Next
            Return t8
        Else
            ' Without refresh, a clone that has the cache's schema gets copies of the matching
            ' rows, so edits to the result do not reach the cache.
            t8 = tTable.Clone()
            For i = 0 To tTable.Rows.Count - 1
                If (Convert.ToInt32(tTable.Rows(i)("MYNAME")) = xMYNAME) = True Then
                    tRow = tTable.Rows(i)
                    t8.ImportRow(tRow)
                End If
            Next
            Return t8
        End If

    End Function
    Private Function DeleteLocalTable(ByVal xMYNAME As Int32) As Boolean
        Dim i As Integer

        ' Only the first row whose MYNAME matches is removed. If nothing matches, the table is
        ' unchanged and the function still returns True.
        For i = 0 To tTable.Rows.Count - 1
            If (Convert.ToInt32(tTable.Rows(i)("MYNAME")) = xMYNAME) = True Then
                tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next

        Return True

    End Function
    Public Function UpdateLocalTable(ByVal xMYNAME As Int32) As Boolean
        Call DeleteLocalTable(xMYNAME)
        Call LoadTable(xMYNAME, True)
        Return True
    End Function
    Public Sub UpdateDataTable(ByVal Row As Int32, ByVal Column As String, ByVal Value As Object)

        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            ' Only the first matching row is changed. If no row matches, nothing happens.
            If tTable.Rows(i)("MYNAME") = Row Then
                tTable.Rows(i)(Column) = Value
                Exit For
            End If
        Next
    End Sub
    Public Sub AddRow()

        ' Values are given by position, so they must follow the cached table's column order.
        tTable.Rows.Add(New [Object]() {MYNAME, MYVALUE, NOTE1, NOTE2, NOTE3, NOTE4})

    End Sub
    Public Sub UpdateRow()
        FillArrrayRow()
        Dim i As Integer
        Dim k As Integer = FindRowIndex()
        ' FindRowIndex returns 0 when no row matches, so both tests catch a miss. With an empty
        ' table, k is 0 and Count is 0. With rows present, row 0 must really hold this MYNAME.
        If k >= tTable.Rows.Count OrElse Not (tTable.Rows(k)("MYNAME") = MYNAME) Then Exit Sub
        For i = 0 To tTable.Columns.Count - 1
            ' Column i receives the i-th list value, so the table must have exactly these six
            ' columns in FillArrrayRow's order.
            tTable.Rows(k)(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub
    ''' <summary>
    ''' Returns the index of the first row whose MYNAME equals this instance's, or the Integer
    ''' default of 0 when none does.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i)("MYNAME") = MYNAME Then
                FindRowIndex = i
                Exit Function
            End If
        Next
    End Function
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(MYNAME)
        arr_N_ALL.Add(MYVALUE)
        arr_N_ALL.Add(NOTE1)
        arr_N_ALL.Add(NOTE2)
        arr_N_ALL.Add(NOTE3)
        arr_N_ALL.Add(NOTE4)
    End Sub
#Region "Property Set"
    Public Sub TMYVALUE(ByVal MYVALUE As String)
        ' FLUSH is held False while the field and table change, then restored before the save
        ' thread starts.
        Dim xFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.MYVALUE = MYVALUE
        UpdateDataTable(MYNAME, "MYVALUE", MYVALUE)
        Dim t8 As New Threading.Thread(AddressOf MYVALUEOnThread)
        t8.Name = "TMYVALUE" & MYNAME.ToString()
        FLUSH = xFLUSH
        t8.Start()
    End Sub
    Public Sub TNOTE1(ByVal NOTE1 As String)
        ' Uses the same steps as TMYVALUE, applied to NOTE1. The cached row changes before the
        ' save thread starts.
        Dim xFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.NOTE1 = NOTE1
        UpdateDataTable(MYNAME, "NOTE1", NOTE1)
        Dim t8 As New Threading.Thread(AddressOf NOTE1OnThread)
        t8.Name = "TNOTE1" & MYNAME.ToString()
        FLUSH = xFLUSH
        t8.Start()
    End Sub
    Public Sub TNOTE2(ByVal NOTE2 As String)
        Dim xFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.NOTE2 = NOTE2
        UpdateDataTable(MYNAME, "NOTE2", NOTE2)
        Dim t8 As New Threading.Thread(AddressOf NOTE2OnThread)
        t8.Name = "TNOTE2" & MYNAME.ToString()
        FLUSH = xFLUSH
        t8.Start()
    End Sub
    Public Sub TNOTE3(ByVal NOTE3 As String)
        Dim xFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.NOTE3 = NOTE3
        UpdateDataTable(MYNAME, "NOTE3", NOTE3)
        Dim t8 As New Threading.Thread(AddressOf NOTE3OnThread)
        t8.Name = "TNOTE3" & MYNAME.ToString()
        FLUSH = xFLUSH
        t8.Start()
    End Sub
    Public Sub TNOTE4(ByVal NOTE4 As String)
        Dim xFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.NOTE4 = NOTE4
        UpdateDataTable(MYNAME, "NOTE4", NOTE4)
        Dim t8 As New Threading.Thread(AddressOf NOTE4OnThread)
        t8.Name = "TNOTE4" & MYNAME.ToString()
        FLUSH = xFLUSH
        t8.Start()
    End Sub
#End Region
End Class
End Namespace
