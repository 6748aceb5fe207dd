' Keeps a Shared in-memory copy of the C_ZARADENIE table that every instance reads and edits, and
' starts a named background thread for each add, delete, update or single-field change. The thread
' runs an inherited ...OnThread routine, so callers return at once. Each public action changes the
' cached DataTable first: TADD, TDELETE and the field setters do this before starting their
' thread, while TUPDATE starts its thread before updating the cache. LoadTable must run with
' refresh True before the cache holds any rows.
Imports System.Threading

Public Class TCC_ZARADENIE
    Inherits CC_ZARADENIE
    ''' <summary>
    ''' Shared across all instances, so a row added, removed or edited through one object is seen by
    ''' every other. Its column order comes from SELECT * on C_ZARADENIE.
    ''' </summary>
    Public Shared tTable As New Data.DataTable
    ''' <summary>
    ''' Shared scratch list that FillArrrayRow rebuilds and UpdateRow reads by position.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    Sub New(ByVal x_ID_ZARADENIE As String)
        ID_ZARADENIE = x_ID_ZARADENIE
        ' Each new instance points its command at the current local and server connections.
        MyBase.prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        MyBase.prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    Sub New()
        MyBase.prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        MyBase.prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

#Region "CC_ZARADENIE COMMANOSTREAM"
    ''' <summary>
    ''' The row is added to the cache before the thread exists, so readers of tTable see it at once.
    ''' </summary>
    Public Sub TADD()

        AddRow()
        Dim newThread As New Thread(New ThreadStart(AddressOf ADDOnThread))
        ' The thread name joins the action and the ID, e.g. "TADD12" for ID 12.
        newThread.Name = "TADD" & ID_ZARADENIE.ToString
        newThread.Start()
    End Sub
    Public Sub TDELETE()
        ' Only the first cached row with this ID is removed.
        DeleteLocalTable(ID_ZARADENIE)
        Dim newThread As New Thread(New ThreadStart(AddressOf DELETEOnThread))
        newThread.Name = "TDELETE" & ID_ZARADENIE.ToString
        newThread.Start()
    End Sub
    ''' <summary>
    ''' The thread is started before UpdateRow runs, so the background routine and the cache update
    ''' can overlap in time.
    ''' </summary>
    Public Sub TUPDATE()

        Dim newThread As New Thread(New ThreadStart(AddressOf UPDATEOnThread))
        newThread.Name = "TUPDATE" & ID_ZARADENIE.ToString
        newThread.Start()


        UpdateRow()
    End Sub
#End Region

#Region "DAO"
    ''' <summary>
    ''' With refresh False the Shared table is returned as it stands, which is empty until a
    ''' refreshing call has filled it.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As Data.DataTable
        If refresh = False Then
            Return tTable
        End If

        strSQL = "SELECT * FROM C_ZARADENIE"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        ' The table is cleared so that Fill replaces the cache rather than appending to it.
        tTable.Clear()

        myDao.Fill(tTable)
        O.SS.html.ConvertTableHTML_back(tTable, True)
        Return tTable
    End Function
    ''' <summary>
    ''' With refresh True, the fetched rows are also imported into the Shared cache. Calling it
    ''' twice for one ID therefore caches that row twice unless it is deleted first, as
    ''' UpdateLocalTable does.
    ''' </summary>
    Public Function LoadTable(ByVal xID_ZARADENIE As Integer, ByVal refresh As Boolean) As Data.DataTable

        Dim tableZARADENIE As New Data.DataTable
        If refresh = True Then

            strSQL = "SELECT * FROM C_ZARADENIE  WHERE ID_ZARADENIE = " & xID_ZARADENIE.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(tableZARADENIE)
            O.SS.html.ConvertTableHTML_back(tableZARADENIE, True)
            Dim i As Integer
            For i = 0 To tableZARADENIE.Rows.Count - 1 Step 1
                Dim rowCC_ZARADENIE As Data.DataRow = tableZARADENIE.Rows(i)
                tTable.ImportRow(rowCC_ZARADENIE)
            Next i
            Return tableZARADENIE

        Else

            ' Clone copies only the schema, so the result holds just the cached rows whose ID
            ' matches, or no rows if none match.
            tableZARADENIE = tTable.Clone
            Dim i As Integer

            For i = 0 To tTable.Rows.Count - 1 Step 1

                If Convert.ToInt32(tTable.Rows(i).Item("ID_ZARADENIE")) = xID_ZARADENIE Then
                    Dim rowCC_ZARADENIE As Data.DataRow = tTable.Rows(i)
                    tableZARADENIE.ImportRow(rowCC_ZARADENIE)

                End If
            Next i
            Return tableZARADENIE
        End If
    End Function

    Private Function DeleteLocalTable(ByVal xID_ZARADENIE As Integer) As Boolean
        Dim i As Int32
        For i = 0 To tTable.Rows.Count - 1 Step 1
            ' The ID is read as Int32, the same type as the parameter.
            If Convert.ToInt32(tTable.Rows(i).Item("ID_ZARADENIE")) = xID_ZARADENIE Then
                tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next i
        Return True
    End Function
    ''' <summary>
    ''' The row is removed and then fetched again, so it ends up at the end of the cache. For
    ''' example, if ID 5 is at index 0 of three rows, it moves to index 2.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_ZARADENIE As Integer) As Boolean
        Call DeleteLocalTable(xID_ZARADENIE)
        Call LoadTable(xID_ZARADENIE, True)
        Return True
    End Function
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        Dim i As Int32
        For i = 0 To tTable.Rows.Count - 1 Step 1
            ' Only the first row with a matching ID is changed. No match leaves the cache
            ' untouched.
            If tTable.Rows(i).Item("ID_ZARADENIE") = Row Then
                tTable.Rows(i).Item(Column) = Value
                Exit For
            End If
        Next i
    End Sub
    Public Sub AddRow()
        ' Values are added by position, so this order must match the table's column order from
        ' SELECT *.
        tTable.Rows.Add(ID_ZARADENIE, NAZOV, POZN2, POZN1, POZN3, POZN4, SKR, ID_PERSON, STAMP_TICKS)
    End Sub
    Public Sub UpdateRow()
        FillArrrayRow()
        ' A row that is not cached is left alone rather than added.
        If FindRowIndex() < 0 Then Exit Sub
        Dim i As Int32
        For i = 0 To tTable.Columns.Count - 1 Step 1
            ' Column i takes arr_N_ALL(i), so the table must have no more than the nine values
            ' FillArrrayRow adds, in the same order.
            tTable.Rows(FindRowIndex).Item(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub
    ''' <summary>
    ''' When no row matches, the function returns -1.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        Dim i As Int32
        For i = 0 To tTable.Rows.Count - 1 Step 1
            If tTable.Rows(i).Item("ID_ZARADENIE") = ID_ZARADENIE Then
                Return i
            End If
        Next i
        Return -1
    End Function
    ''' <summary>
    ''' The order here must match AddRow and the table's columns, since UpdateRow copies by index.
    ''' </summary>
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_ZARADENIE)
        arr_N_ALL.Add(NAZOV)
        arr_N_ALL.Add(POZN2)
        arr_N_ALL.Add(POZN1)
        arr_N_ALL.Add(POZN3)
        arr_N_ALL.Add(POZN4)
        arr_N_ALL.Add(SKR)
        arr_N_ALL.Add(ID_PERSON)
        arr_N_ALL.Add(STAMP_TICKS)
    End Sub

    Public Sub TNAZOV(ByVal NAZOV As String)
        ' FLUSH stays False while the property and the cached cell change, and its prior value is
        ' restored before the thread starts. The other T-setters below follow the same sequence.
        Dim FLUSH_Temp As Boolean = FLUSH
        FLUSH = False
        Me.NAZOV = NAZOV
        UpdateDataTable(ID_ZARADENIE, "NAZOV", NAZOV)
        Dim newThread As New Thread(New ThreadStart(AddressOf NAZOVOnThread))
        newThread.Name = "TNAZOV" & ID_ZARADENIE.ToString
        FLUSH = FLUSH_Temp
        newThread.Start()
    End Sub
    Public Sub TPOZN2(ByVal POZN2 As String)
        Dim FLUSH_Temp As Boolean = FLUSH
        FLUSH = False
        Me.POZN2 = POZN2
        UpdateDataTable(ID_ZARADENIE, "POZN2", POZN2)
        Dim newThread As New Thread(New ThreadStart(AddressOf POZN2OnThread))
        newThread.Name = "TPOZN2" & ID_ZARADENIE.ToString
        FLUSH = FLUSH_Temp
        newThread.Start()
    End Sub
    Public Sub TPOZN1(ByVal POZN1 As String)
        Dim FLUSH_Temp As Boolean = FLUSH
        FLUSH = False
        Me.POZN1 = POZN1
        UpdateDataTable(ID_ZARADENIE, "POZN1", POZN1)
        Dim newThread As New Thread(New ThreadStart(AddressOf POZN1OnThread))
        newThread.Name = "TPOZN1" & ID_ZARADENIE.ToString
        FLUSH = FLUSH_Temp
        newThread.Start()
    End Sub
    Public Sub TPOZN3(ByVal POZN3 As String)
        Dim FLUSH_Temp As Boolean = FLUSH
        FLUSH = False
        Me.POZN3 = POZN3
        UpdateDataTable(ID_ZARADENIE, "POZN3", POZN3)
        Dim newThread As New Thread(New ThreadStart(AddressOf POZN3OnThread))
        newThread.Name = "TPOZN3" & ID_ZARADENIE.ToString
        FLUSH = FLUSH_Temp
        newThread.Start()
    End Sub
    Public Sub TPOZN4(ByVal POZN4 As String)
        Dim FLUSH_Temp As Boolean = FLUSH
        FLUSH = False
        Me.POZN4 = POZN4
        UpdateDataTable(ID_ZARADENIE, "POZN4", POZN4)
        Dim newThread As New Thread(New ThreadStart(AddressOf POZN4OnThread))
        newThread.Name = "TPOZN4" & ID_ZARADENIE.ToString
        FLUSH = FLUSH_Temp
        newThread.Start()
    End Sub
    Public Sub TSKR(ByVal SKR As String)
        Dim FLUSH_Temp As Boolean = FLUSH
        FLUSH = False
        Me.SKR = SKR
        UpdateDataTable(ID_ZARADENIE, "SKR", SKR)
        Dim newThread As New Thread(New ThreadStart(AddressOf SKROnThread))
        newThread.Name = "TSKR" & ID_ZARADENIE.ToString
        FLUSH = FLUSH_Temp
        newThread.Start()
    End Sub
    Public Sub TID_PERSON(ByVal ID_PERSON As Integer)
        Dim FLUSH_Temp As Boolean = FLUSH
        FLUSH = False
        Me.ID_PERSON = ID_PERSON
        UpdateDataTable(ID_ZARADENIE, "ID_PERSON", ID_PERSON)
        Dim newThread As New Thread(New ThreadStart(AddressOf ID_PERSONOnThread))
        newThread.Name = "TID_PERSON" & ID_ZARADENIE.ToString
        FLUSH = FLUSH_Temp
        newThread.Start()
    End Sub
#End Region

End Class
