''' <summary>
''' Keeps a shared in-memory cache of the C_BANKY table in sync with one bank record and starts
''' background threads for the matching write work. The Shared tTable is shared by every instance:
''' LoadTable fills or filters it, and the add, delete, update and per-field setters change it right
''' away on the calling thread. Each T* method also starts a named thread running the matching
''' *OnThread routine. Many lookups rely on ID_BANKY matching a row's ID_BANKY column, and on the
''' column order ID, name, code, POZN1–POZN4, STAMP_TICKS.
''' </summary>
Public Class TCC_BANKY
    Inherits CC_BANKY
    Public Shared tTable As New DataTable
    Public Shared arr_N_ALL As New ArrayList
    Sub New(ByVal x_ID_BANKY As String)
        Me.ID_BANKY = x_ID_BANKY
        Me.prikaz.ConnectionLocal = Var.Connect.ConnectionLocal
        Me.prikaz.ConnectionServer = Var.Connect.ConnectionServer
    End Sub
    Sub New()
        prikaz.ConnectionLocal = Var.Connect.ConnectionLocal
        prikaz.ConnectionServer = Var.Connect.ConnectionServer
    End Sub
#Region " Functions for BACKGROUND operation "
    ''' <summary>
    ''' Adds the row to the cache before the thread starts, so readers of tTable see the new record
    ''' at once.
    ''' </summary>
    Public Sub TADD()
        Me.AddRow()
        Dim th As New System.Threading.Thread(AddressOf ADDOnThread)
        th.Name = "TADD" & Me.ID_BANKY.ToString
        th.Start()
    End Sub

    Public Sub TDELETE()
        ' Removes the row from the cache before the thread starts.
        Me.DeleteLocalTable(Me.ID_BANKY)
        Dim th As New System.Threading.Thread(AddressOf DELETEOnThread)
        th.Name = "TDELETE" & Me.ID_BANKY.ToString
        th.Start()
    End Sub

    Public Sub TUPDATE()

        ' Unlike TADD and TDELETE, the thread is started first and the cache row is updated
        ' afterwards.
        Dim th As New System.Threading.Thread(AddressOf UPDATEOnThread)
        th.Name = "TUPDATE" & Me.ID_BANKY.ToString
        th.Start()
        Me.UpdateRow()
    End Sub
#End Region

#Region " Functions for DATATABLE operation "
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        ' With refresh False no query runs and the existing shared table comes back, even if it is
        ' still empty.
        If refresh = False Then
            Return Me.tTable
        End If
        Me.strSQL = "SELECT" & " * FROM C_BANKY"

        Me.prikaz.CommandText = Me.strSQL
        Me.myDao.SelectCommand = Me.prikaz
        ' Clears and refills the same shared instance, so every caller holding tTable sees the
        ' reloaded rows.
        Me.tTable.Clear()
        Me.myDao.Fill(tTable)
        O.SS.html.ConvertTableHTML_back(tTable, True)
        Return Me.tTable
    End Function
    Public Function LoadTable(ByVal xID_BANKY As Integer, ByVal refresh As Boolean) As DataTable
        Dim tTableX As New DataTable
        ' With refresh True the record is read from the database, for example xID_BANKY 5 gives a
        ' WHERE ID_BANKY = 5 query. Its rows are imported into the cache, and a separate table
        ' holding only those rows is returned.
        If refresh Then
            Me.strSQL = "SELECT" & " * FROM C_BANKY " & " WHERE ID_BANKY = " & xID_BANKY.ToString

            Me.prikaz.CommandText = Me.strSQL
            Me.myDao.SelectCommand = Me.prikaz

            Me.myDao.Fill(tTableX)
            O.SS.html.ConvertTableHTML_back(tTableX, True)
            Dim RowX As DataRow
            For i As Integer = 0 To tTableX.Rows.Count - 1
                RowX = tTableX.Rows(i)
                tTable.ImportRow(RowX)
            Next
            Return tTableX
        Else
            ' Clone copies only the schema. The refresh parameter is then reused as the per-row
            ' match flag.
            tTableX = Me.tTable.Clone
            Dim RowX As DataRow
            For i As Integer = 0 To tTable.Rows.Count - 1
                ' Convert.ToInt32 throws OverflowException for an ID outside the Integer range.
                refresh = Convert.ToInt32(Me.tTable.Rows(i).Item("ID_BANKY")) = xID_BANKY
                If refresh Then
                    RowX = tTable.Rows(i)
                    tTableX.ImportRow(RowX)
                End If
            Next
            Return tTableX
        End If
    End Function

    Private Function DeleteLocalTable(ByVal xID_BANKY As Integer) As Boolean

        Dim i As Integer
        ' Exit For is needed because the loop bound is fixed at the start, so going on after
        ' RemoveAt would index past the end. Only the first match is removed, and the result is
        ' True even when nothing matched.
        For i = 0 To tTable.Rows.Count - 1
            If Convert.ToInt32(tTable.Rows(i).Item("ID_BANKY")) = xID_BANKY Then
                tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next
        Return True
    End Function
    Public Function UpdateLocalTable(ByVal xID_BANKY As Integer) As Boolean
        ' Drops the cached row and re-reads it from the database, so the cache ends up with a
        ' single fresh copy.
        DeleteLocalTable(xID_BANKY)
        LoadTable(xID_BANKY, True)
        Return True
    End Function

    ''' <summary>
    ''' Row is an ID_BANKY value, not a row index. Only the first matching row is changed, and an
    ''' unknown ID changes nothing.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)

        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("ID_BANKY") = Row Then
                tTable.Rows(i).Item(Column) = Value
                Exit For
            End If
        Next

    End Sub

    Public Sub AddRow()
        ' The value order must match tTable's column order, because Rows.Add assigns the values by
        ' position.
        Me.tTable.Rows.Add(New Object() {Me.ID_BANKY, Me.NAZ_BANKY, Me.KOD_BANKY, Me.POZN1, Me.POZN2, Me.POZN3, Me.POZN4, Me.STAMP_TICKS})
    End Sub

    Public Sub UpdateRow()
        Me.FillArrrayRow()
        Dim idx As Integer = FindRowIndex()
        ' FindRowIndex returns 0 when no row matches, so row 0's ID is checked again. For example,
        ' with cached IDs 3 and 7 and ID_BANKY 9, idx is 0 and row 0 holds 3, so the method exits.
        If tTable.Rows.Count = 0 OrElse Not (tTable.Rows(idx).Item("ID_BANKY") = Me.ID_BANKY) Then
            Exit Sub
        End If
        ' Column i takes arr_N_ALL(i), so the list order set by FillArrrayRow must follow the
        ' table's column order.
        For i As Integer = 0 To tTable.Columns.Count - 1
            Me.tTable.Rows(idx).Item(tTable.Columns(i).ColumnName) = Me.arr_N_ALL(i)
        Next
    End Sub

    Function FindRowIndex() As Integer

        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("ID_BANKY") = Me.ID_BANKY Then
                Return i
            End If
        Next

    End Function

    ''' <summary>
    ''' Rebuilds the Shared list on each call, so every instance writes to the same list.
    ''' </summary>
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(Me.ID_BANKY)
        arr_N_ALL.Add(Me.NAZ_BANKY)
        arr_N_ALL.Add(Me.KOD_BANKY)
        arr_N_ALL.Add(Me.POZN1)
        arr_N_ALL.Add(Me.POZN2)
        arr_N_ALL.Add(Me.POZN3)
        arr_N_ALL.Add(Me.POZN4)
        arr_N_ALL.Add(Me.STAMP_TICKS)
    End Sub

#End Region


    Public Overloads Sub TNAZ_BANKY(ByVal NAZ_BANKY As String)
        ' FLUSH is turned off while the property and the cache are set, then restored before the
        ' thread starts. The thread therefore sees the caller's original FLUSH value.
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.NAZ_BANKY = NAZ_BANKY
        UpdateDataTable(Me.ID_BANKY, "NAZ_BANKY", NAZ_BANKY)
        Dim th As New System.Threading.Thread(AddressOf NAZ_BANKYOnThread)
        th.Name = "TNAZ_BANKY" & Me.ID_BANKY.ToString
        FLUSH = oldFlush
        th.Start()
    End Sub

    ''' <summary>
    ''' Works the same way as TNAZ_BANKY, for the KOD_BANKY column.
    ''' </summary>
    Public Overloads Sub TKOD_BANKY(ByVal KOD_BANKY As String)
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.KOD_BANKY = KOD_BANKY
        UpdateDataTable(Me.ID_BANKY, "KOD_BANKY", KOD_BANKY)
        Dim th As New System.Threading.Thread(AddressOf KOD_BANKYOnThread)
        th.Name = "TKOD_BANKY" & Me.ID_BANKY.ToString
        FLUSH = oldFlush
        th.Start()
    End Sub

    Public Overloads Sub TPOZN1(ByVal POZN1 As String)
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.POZN1 = POZN1
        UpdateDataTable(Me.ID_BANKY, "POZN1", POZN1)
        Dim th As New System.Threading.Thread(AddressOf POZN1OnThread)
        th.Name = "TPOZN1" & Me.ID_BANKY.ToString
        FLUSH = oldFlush
        th.Start()
    End Sub

    Public Overloads Sub TPOZN2(ByVal POZN2 As String)
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.POZN2 = POZN2
        UpdateDataTable(Me.ID_BANKY, "POZN2", POZN2)
        Dim th As New System.Threading.Thread(AddressOf POZN2OnThread)
        th.Name = "TPOZN2" & Me.ID_BANKY.ToString
        FLUSH = oldFlush
        th.Start()
    End Sub

    Public Overloads Sub TPOZN3(ByVal POZN3 As String)
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.POZN3 = POZN3
        UpdateDataTable(Me.ID_BANKY, "POZN3", POZN3)
        Dim th As New System.Threading.Thread(AddressOf POZN3OnThread)
        th.Name = "TPOZN3" & Me.ID_BANKY.ToString
        FLUSH = oldFlush
        th.Start()
    End Sub

    ''' <summary>
    ''' Works the same way as the other setters, for the POZN4 column.
    ''' </summary>
    Public Overloads Sub TPOZN4(ByVal POZN4 As String)
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.POZN4 = POZN4
        UpdateDataTable(Me.ID_BANKY, "POZN4", POZN4)
        Dim th As New System.Threading.Thread(AddressOf POZN4OnThread)
        th.Name = "TPOZN4" & Me.ID_BANKY.ToString
        FLUSH = oldFlush
        th.Start()
    End Sub

End Class
