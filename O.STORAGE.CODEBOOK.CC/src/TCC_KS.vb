' Keeps one process-wide cache of the C_KS rows in a shared DataTable and copies each change of a
' CC_KS record into it, while the matching database work runs on a new thread for each call.
' LoadTable fills or reads the cache, and AddRow, UpdateRow and UpdateDataTable edit it in place.
' Each T-prefixed method pairs one of these cache edits with a thread started on an OnThread
' routine. Row values are passed by position, so the cache columns must follow the order ID_KS,
' NAZ_KS, KOD_KS, POZN1 to POZN4, STAMP_TICKS.
Imports System.Data
Imports System.Data.SqlClient
Imports O.SS
Imports System.Threading
Public Class TCC_KS
    Inherits CC_KS
#Region "Shared variables for the TCC_KS class."
    ''' <summary>
    ''' Shared by every instance, so a row edited through one object is seen through all of them;
    ''' only a refreshing LoadTable clears it.
    ''' </summary>
    Public Shared tTable As New Data.DataTable
    ''' <summary>
    ''' Shared scratch list rebuilt by FillArrrayRow; in UpdateRow, its index j maps to cache column
    ''' j.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
#End Region
#Region "Constructor for TCC_KS"
    ''' <summary>
    ''' Stores the key, then copies the local and server connections onto the inherited command that
    ''' LoadTable runs.
    ''' </summary>
    Public Sub New(ByVal x_ID_KS As String)
        MyBase.New()
        ID_KS = x_ID_KS
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    Public Sub New()
        MyBase.New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
#End Region
#Region "Public procedures for the TCC object"
    ''' <summary>
    ''' The cache row is added before the thread starts, so readers of tTable see the new record at
    ''' once.
    ''' </summary>
    Public Sub TADD()
        AddRow()
        Dim Thread As New Thread(AddressOf ADDOnThread)
        Thread.Name = "TADD" + ID_KS.ToString
        Thread.Start()
    End Sub
    ''' <summary>
    ''' The cached row is removed before the background delete begins.
    ''' </summary>
    Public Sub TDELETE()
        DeleteLocalTable(ID_KS)
        Dim Thread As New Thread(AddressOf DELETEOnThread)
        Thread.Name = "TDELETE" + ID_KS.ToString
        Thread.Start()
    End Sub
    ''' <summary>
    ''' The thread starts before UpdateRow copies the fields into the cache, so the two steps run at
    ''' the same time.
    ''' </summary>
    Public Sub TUPDATE()
        Dim Thread As New Thread(AddressOf UPDATEOnThread)
        Thread.Name = "TUPDATE" + ID_KS.ToString
        Thread.Start()
        UpdateRow()
    End Sub
    ''' <summary>
    ''' With refresh False the cached table is returned as it is, and it stays empty until a refresh
    ''' has run.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As Data.DataTable
        If Not refresh Then
            Return tTable
        Else
            strSQL = "SELECT * FROM C_KS"
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            ' Clearing before Fill keeps repeated refreshes from stacking copies of the same rows.
            tTable.Clear()
            myDao.Fill(tTable)
            html.ConvertTableHTML_back(tTable, True)
            Return tTable
        End If
    End Function
    ''' <summary>
    ''' The local tTable hides the shared one; Me.tTable names the shared cache.
    ''' </summary>
    Public Function LoadTable(ByVal xID_KS As Integer, ByVal refresh As Boolean) As DataTable
        Dim i_row As Integer
        Dim tTable As New DataTable
        Dim shadowRow As DataRow
        If refresh Then
            strSQL = "SELECT * FROM C_KS  WHERE ID_KS = " & xID_KS.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(tTable)
            html.ConvertTableHTML_back(tTable, True)
            ' Fetched rows are added to the cache without removing older copies, which is why
            ' UpdateLocalTable deletes first.
            For i_row = 0 To tTable.Rows.Count - 1
                shadowRow = tTable.Rows(i_row)
                Me.tTable.ImportRow(shadowRow)
            Next
            Return tTable
        Else
            ' Clone copies only the schema, so the result holds just the cached rows whose ID
            ' matches.
            tTable = Me.tTable.Clone
            For i_row = 0 To Me.tTable.Rows.Count - 1
                ' IDs are compared as Int32.
                If Convert.ToInt32(Me.tTable.Rows(i_row).Item("ID_KS")) = xID_KS Then
                    shadowRow = Me.tTable.Rows(i_row)
                    tTable.ImportRow(shadowRow)
                End If
            Next
            Return tTable
        End If
    End Function
    ''' <summary>
    ''' Removes only the first row with the ID, and returns True whether or not a row was found.
    ''' </summary>
    Private Function DeleteLocalTable(ByVal xID_KS As Integer) As Boolean
        Dim i_row As Integer
        For i_row = 0 To tTable.Rows.Count - 1
            If Convert.ToInt32(tTable.Rows(i_row).Item("ID_KS")) = xID_KS Then
                tTable.Rows.RemoveAt(i_row)
                Exit For
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Drops the cached row, then reads it again from the database so the cache matches the server.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_KS As Integer) As Boolean
        DeleteLocalTable(xID_KS)
        LoadTable(xID_KS, True)
        Return True
    End Function
    ''' <summary>
    ''' Sets one column on the first cached row whose ID_KS equals Row; with no match, nothing
    ''' changes.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal [Column] As String, ByVal Value As Object)
        Dim i_row As Integer
        For i_row = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i_row).Item("ID_KS") = Row Then
                tTable.Rows(i_row).Item([Column]) = Value
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Values are positional, so their order must match the cache columns.
    ''' </summary>
    Public Sub AddRow()
        tTable.Rows.Add( _
        ID_KS, _
        NAZ_KS, _
        KOD_KS, _
        POZN1, _
        POZN2, _
        POZN3, _
        POZN4, _
        STAMP_TICKS)
    End Sub
    Public Sub UpdateRow()
        FillArrrayRow()
        Dim j_tabulka As Integer
        Dim i_row As Integer = FindRowIndex()
        ' Guards against the fallback index 0: an empty table, or a row 0 with another ID, ends
        ' the update without writing.
        If tTable.Rows.Count = 0 OrElse tTable.Rows(i_row).Item("ID_KS") <> ID_KS Then Exit Sub
        ' Column j receives arr_N_ALL(j), so the table must have exactly eight columns in
        ' FillArrrayRow's order.
        For j_tabulka = 0 To tTable.Columns.Count - 1
            tTable.Rows(i_row).Item(tTable.Columns(j_tabulka).ColumnName) = arr_N_ALL.Item(j_tabulka)
        Next
    End Sub
    ''' <summary>
    ''' When no row has this ID the function returns 0, so UpdateRow checks the ID of that row first.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        Dim i_tabulka As Integer
        For i_tabulka = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i_tabulka).Item("ID_KS") = ID_KS Then
                Return i_tabulka
            End If
        Next
    End Function
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_KS)
        arr_N_ALL.Add(NAZ_KS)
        arr_N_ALL.Add(KOD_KS)
        arr_N_ALL.Add(POZN1)
        arr_N_ALL.Add(POZN2)
        arr_N_ALL.Add(POZN3)
        arr_N_ALL.Add(POZN4)
        arr_N_ALL.Add(STAMP_TICKS)
    End Sub
    Public Sub TNAZ_KS(ByVal NAZ_KS As String)
        ' FLUSH is held False while the field is set and the cache is edited, then restored before
        ' the thread starts.
        Dim FlushKontrol As Boolean = FLUSH
        FLUSH = False
        Me.NAZ_KS = NAZ_KS
        UpdateDataTable(ID_KS, "NAZ_KS", NAZ_KS)
        Dim Thread As New Thread(AddressOf NAZ_KSOnThread)
        Thread.Name = "TNAZ_KS" + ID_KS.ToString
        FLUSH = FlushKontrol
        Thread.Start()
    End Sub
    ''' <summary>
    ''' Same sequence as TNAZ_KS, applied to KOD_KS.
    ''' </summary>
    Public Sub TKOD_KS(ByVal KOD_KS As String)
        Dim FlushKontrol As Boolean = FLUSH
        FLUSH = False
        Me.KOD_KS = KOD_KS
        UpdateDataTable(ID_KS, "KOD_KS", KOD_KS)
        Dim Thread As New Thread(AddressOf KOD_KSOnThread)
        Thread.Name = "TKOD_KS" + ID_KS.ToString
        FLUSH = FlushKontrol
        Thread.Start()
    End Sub
    ''' <summary>
    ''' The POZN setters repeat this pattern, each for its own column and thread routine.
    ''' </summary>
    Public Sub TPOZN1(ByVal POZN1 As String)
        Dim FlushKontrol As Boolean = FLUSH
        FLUSH = False
        Me.POZN1 = POZN1
        UpdateDataTable(ID_KS, "POZN1", POZN1)
        Dim Thread As New Thread(AddressOf POZN1OnThread)
        Thread.Name = "TPOZN1" + ID_KS.ToString
        FLUSH = FlushKontrol
        Thread.Start()
    End Sub
    Public Sub TPOZN2(ByVal POZN2 As String)
        Dim FlushKontrol As Boolean = FLUSH
        FLUSH = False
        Me.POZN2 = POZN2
        UpdateDataTable(ID_KS, "POZN2", POZN2)
        Dim Thread As New Thread(AddressOf POZN2OnThread)
        Thread.Name = "TPOZN2" + ID_KS.ToString
        FLUSH = FlushKontrol
        Thread.Start()
    End Sub
    Public Sub TPOZN3(ByVal POZN3 As String)
        Dim FlushKontrol As Boolean = FLUSH
        FLUSH = False
        Me.POZN3 = POZN3
        UpdateDataTable(ID_KS, "POZN3", POZN3)
        Dim Thread As New Thread(AddressOf POZN3OnThread)
        Thread.Name = "TPOZN3" + ID_KS.ToString
        FLUSH = FlushKontrol
        Thread.Start()
    End Sub
    Public Sub TPOZN4(ByVal POZN4 As String)
        Dim FlushKontrol As Boolean = FLUSH
        FLUSH = False
        Me.POZN4 = POZN4
        UpdateDataTable(ID_KS, "POZN4", POZN4)
        Dim Thread As New Thread(AddressOf POZN4OnThread)
        Thread.Name = "TPOZN4" + ID_KS.ToString
        FLUSH = FlushKontrol
        Thread.Start()
    End Sub
#End Region
End Class
