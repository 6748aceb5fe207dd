' Keeps a shared in-memory copy of C_RUCENIE rows in step with changes made through this instance,
' and hands the matching persistence work to named background threads. The T-prefixed methods
' update the cached row and start a thread running an inherited routine. Most do the cache edit
' first, but TUPDATE starts its thread before updating the cache. The LoadTable overloads fill or
' query the cache through the inherited command and adapter, matching rows on the ID_RUCENIE
' column. Because tTable and arr_N_ALL are Shared, every instance reads and edits the same data,
' and AddRow and UpdateRow assume the table's first six columns follow the order ID_RUCENIE,
' NAZOV, POZN1 to POZN4.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Threading
Imports O.SS
Public Class TCC_RUCENIE

    Inherits O.STORAGE.CODEBOOK.CC.CC_RUCENIE

    ''' <summary>
    ''' Shared cache of C_RUCENIE rows for all instances; the LoadTable overloads fill it and the
    ''' row methods edit it in place.
    ''' </summary>
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Scratch list filled by FillArrrayRow and read by UpdateRow; being Shared, each instance
    ''' overwrites the same list.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList

    ''' <summary>
    ''' Both constructors point the inherited command at the connections held in O.VAR.Connect; this
    ''' one also sets the key used by the T-methods and the row lookups.
    ''' </summary>
    Public Sub New(ByVal x_ID_RUCENIE As String)
        Me.ID_RUCENIE = x_ID_RUCENIE
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub


    ''' <summary>
    ''' The cached row is added before the thread starts, so readers of tTable see it without
    ''' waiting for the background work.
    ''' </summary>
    Public Sub TADD()
        AddRow()
        Dim x As Thread = New Thread(AddressOf ADDOnThread)
        x.Name = "TADD" & ID_RUCENIE.ToString()
        x.Start()
    End Sub

    ''' <summary>
    ''' The cached row is removed first, then the background delete is started.
    ''' </summary>
    Public Sub TDELETE()
        DeleteLocalTable(ID_RUCENIE)
        Dim x As Thread = New Thread(AddressOf DELETEOnThread)
        x.Name = "TDELETE" & ID_RUCENIE.ToString()
        x.Start()
    End Sub

    ''' <summary>
    ''' The thread is started before UpdateRow refreshes the cache, the reverse of the order in TADD
    ''' and TDELETE.
    ''' </summary>
    Public Sub TUPDATE()
        Dim x As Thread = New Thread(AddressOf UPDATEOnThread)
        x.Name = "TUPDATE" & ID_RUCENIE.ToString()
        x.Start()
        UpdateRow()
    End Sub

    ''' <summary>
    ''' With refresh False the cache is returned as is, empty until a refreshing call has run; with
    ''' True it is cleared, refilled with every row and passed through ConvertTableHTML_back.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        If refresh = False Then
            Return TCC_RUCENIE.tTable
        Else
            strSQL = "SELECT * FROM C_RUCENIE"
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            TCC_RUCENIE.tTable.Clear()
            myDao.Fill(TCC_RUCENIE.tTable)
            O.SS.html.ConvertTableHTML_back(TCC_RUCENIE.tTable, True)
            Return TCC_RUCENIE.tTable
        End If
    End Function

  ''' <summary>
  ''' With refresh True, matching rows are read into a new table and also appended to the shared
  ''' cache; with False, matching cached rows are copied into an empty clone, so an unknown id
  ''' yields an empty table with the cache's columns.
  ''' </summary>
  Public Function LoadTable(ByVal xID_RUCENIE As Integer, ByVal refresh As Boolean) As DataTable
    Dim iRow As Integer
    Dim tsel As New DataTable
    Dim rR As DataRow
    If refresh = True Then
      strSQL = "SELECT * FROM C_RUCENIE  WHERE ID_RUCENIE = " & xID_RUCENIE.ToString()
      prikaz.CommandText = strSQL
      myDao.SelectCommand = prikaz
      myDao.Fill(tsel)
      O.SS.html.ConvertTableHTML_back(tsel, True)
      For iRow = 0 To tsel.Rows.Count - 1
        rR = tsel.Rows(iRow)
        TCC_RUCENIE.tTable.ImportRow(rR)
      Next
      Return tsel
    Else
      tsel = TCC_RUCENIE.tTable.Clone()
      For iRow = 0 To TCC_RUCENIE.tTable.Rows.Count - 1
        If Convert.ToInt32(TCC_RUCENIE.tTable.Rows(iRow)("ID_RUCENIE")) = xID_RUCENIE Then
          rR = TCC_RUCENIE.tTable.Rows(iRow)
          tsel.ImportRow(rR)
        End If
      Next
      Return tsel
    End If
  End Function

    ''' <summary>
    ''' Removes only the first cached row with this id and returns True whether or not one was
    ''' found.
    ''' </summary>
    Private Function DeleteLocalTable(ByVal xID_RUCENIE As Integer) As Boolean
        For iRow = 0 To TCC_RUCENIE.tTable.Rows.Count - 1
            If Convert.ToInt32(TCC_RUCENIE.tTable.Rows(iRow)("ID_RUCENIE")) = xID_RUCENIE Then
                TCC_RUCENIE.tTable.Rows.RemoveAt(iRow)
                Exit For
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Refreshes one cached row by dropping it and re-reading it; for id 7 the old row is removed
    ''' and the fresh row is appended at the end of tTable.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_RUCENIE As Integer) As Boolean
        DeleteLocalTable((xID_RUCENIE))
        LoadTable((xID_RUCENIE), True)
        Return True
    End Function

    ''' <summary>
    ''' Row is compared with the ID_RUCENIE column, not used as a position; only the first match
    ''' changes, and nothing happens when none matches.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        For iRow = 0 To TCC_RUCENIE.tTable.Rows.Count - 1
            If TCC_RUCENIE.tTable.Rows(iRow)("ID_RUCENIE") = Row Then
                TCC_RUCENIE.tTable.Rows(iRow)(Column) = Value
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Values go in by position, so the first six columns must be in this order; Rows.Add throws if
    ''' the table has fewer than six columns.
    ''' </summary>
    Public Sub AddRow()
        Dim zaznam(5) As Object
        zaznam(0) = ID_RUCENIE
        zaznam(1) = NAZOV
        zaznam(2) = POZN1
        zaznam(3) = POZN2
        zaznam(4) = POZN3
        zaznam(5) = POZN4
        TCC_RUCENIE.tTable.Rows.Add(zaznam)
    End Sub

    ''' <summary>
    ''' Leaves the cache unchanged when no cached row carries this instance's id.
    ''' </summary>
    Public Sub UpdateRow()
        FillArrrayRow()
        If FindRowIndex() < 0 Then Exit Sub
        For i = 0 To arr_N_ALL.Count - 1
            ' Columns are paired with arr_N_ALL by position; columns after the list's six keep
            ' their values.
            TCC_RUCENIE.tTable.Rows(FindRowIndex()).Item(TCC_RUCENIE.tTable.Columns(i).ColumnName) = arr_N_ALL.Item(i)

        Next
    End Sub

    ''' <summary>
    ''' Linear scan on ID_RUCENIE that returns -1 when the id is absent, which UpdateRow uses as its
    ''' exit test.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        For iRow = 0 To TCC_RUCENIE.tTable.Rows.Count - 1
            If TCC_RUCENIE.tTable.Rows(iRow)("ID_RUCENIE") = ID_RUCENIE Then
                Return iRow
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The order of these Adds decides which column each value lands in during UpdateRow.
    ''' </summary>
    Public Sub FillArrrayRow()
        TCC_RUCENIE.arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_RUCENIE)
        arr_N_ALL.Add(NAZOV)
        arr_N_ALL.Add(POZN1)
        arr_N_ALL.Add(POZN2)
        arr_N_ALL.Add(POZN3)
        arr_N_ALL.Add(POZN4)
    End Sub


    Public Sub TNAZOV(ByVal NAZOV As String)
        ' FLUSH is held False while the value is set, then restored before the write thread is
        ' started.
        Dim pomFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.NAZOV = NAZOV
        UpdateDataTable(ID_RUCENIE, "NAZOV", NAZOV)
        Dim x As Thread = New Thread(AddressOf NAZOVOnThread)
        x.Name = "TNAZOV" & ID_RUCENIE.ToString()
        FLUSH = pomFLUSH
        x.Start()
    End Sub

    ''' <summary>
    ''' Same pattern as TNAZOV: set the property, patch the cached cell keyed by ID_RUCENIE, then
    ''' start the named write thread.
    ''' </summary>
    Public Sub TPOZN1(ByVal POZN1 As String)
        Dim pomFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.POZN1 = POZN1
        UpdateDataTable(ID_RUCENIE, "POZN1", POZN1)
        Dim x As Thread = New Thread(AddressOf POZN1OnThread)
        x.Name = "TPOZN1" & ID_RUCENIE.ToString()
        FLUSH = pomFLUSH
        x.Start()
    End Sub

    Public Sub TPOZN2(ByVal POZN2 As String)
        Dim pomFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.POZN2 = POZN2
        UpdateDataTable(ID_RUCENIE, "POZN2", POZN2)
        Dim x As Thread = New Thread(AddressOf POZN2OnThread)
        x.Name = "TPOZN2" & ID_RUCENIE.ToString()
        FLUSH = pomFLUSH
        x.Start()
    End Sub

    Public Sub TPOZN3(ByVal POZN3 As String)
        Dim pomFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.POZN3 = POZN3
        UpdateDataTable(ID_RUCENIE, "POZN3", POZN3)
        Dim x As Thread = New Thread(AddressOf POZN3OnThread)
        x.Name = "TPOZN3" & ID_RUCENIE.ToString()
        FLUSH = pomFLUSH
        x.Start()
    End Sub

    ''' <summary>
    ''' Last of the five setters; the cache patch happens on the calling thread, before the
    ''' background write begins.
    ''' </summary>
    Public Sub TPOZN4(ByVal POZN4 As String)
        Dim pomFLUSH As Boolean = FLUSH
        FLUSH = False
        Me.POZN4 = POZN4
        UpdateDataTable(ID_RUCENIE, "POZN4", POZN4)
        Dim x As Thread = New Thread(AddressOf POZN4OnThread)
        x.Name = "TPOZN4" & ID_RUCENIE.ToString()
        FLUSH = pomFLUSH
        x.Start()
    End Sub
End Class
