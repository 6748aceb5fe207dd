' Keeps a process-wide cached copy of the C_JAZYK table in a shared DataTable and changes that
' cache right away whenever a field, a row addition or a row deletion is requested. Each
' T-prefixed method starts a named thread running a matching base-class OnThread method. Both
' constructors attach the inherited command object to the local and server connections from
' O.VAR.Connect. AddRow and FillArrrayRow build values by position, so they expect the cache
' columns in the order ID_JAZYK, N_JAZYK, POZN, ZRUS, STAMP_TIME, STAMP_USER, SKR, STAMP_TICKS.
Imports System.Threading


Public Class TCC_JAZYK
    Inherits O.STORAGE.CODEBOOK.CC.CC_JAZYK
    ''' <summary>
    ''' Shared by all instances. It is filled by LoadTable(True) and changed in place by the methods
    ''' below.
    ''' </summary>
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Scratch list of the current field values in column order. FillArrrayRow refills it and
    ''' UpdateRow reads it.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    Sub New(ByVal x_ID_JAZYK As String)
        MyBase.New()
        ID_JAZYK = x_ID_JAZYK
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    Sub New()
        MyBase.New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' The row goes into the cache before the thread starts, so readers see it at once.
    ''' </summary>
    Sub TADD()
        AddRow()
        Dim ThreadADD As New Thread(AddressOf ADDOnThread)
        ThreadADD.Name = "TADD" + ID_JAZYK.ToString
        ThreadADD.Start()
    End Sub
    Sub TDELETE()
        DeleteLocalTable(ID_JAZYK)
        Dim ThreadDELETE As New Thread(AddressOf DELETEOnThread)
        ThreadDELETE.Name = "TDELETE" + ID_JAZYK.ToString
        ThreadDELETE.Start()
    End Sub
    ''' <summary>
    ''' The thread starts before UpdateRow refreshes the cache, so the two run at the same time.
    ''' </summary>
    Sub TUPDATE()
        Dim ThreadUPDATE As New Thread(AddressOf UPDATEOnThread)
        ThreadUPDATE.Name = "TUPDATE" + ID_JAZYK.ToString
        ThreadUPDATE.Start()
        UpdateRow()
    End Sub
#Region ":: Lokální tabulky"
    ''' <summary>
    ''' Without refresh, this returns the cache as it stands, which is empty if it was never loaded.
    ''' With refresh, it clears the cache, refills it from the query and then runs
    ''' ConvertTableHTML_back on it.
    ''' </summary>
    Overloads Function LoadTable(ByVal refresh As Boolean) As DataTable
        If Not refresh Then
            Return tTable
        Else
            strSQL = "SELECT * FROM C_JAZYK"
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            tTable.Clear()
            myDao.Fill(tTable)
            O.SS.html.ConvertTableHTML_back(tTable, True)
            Return tTable
        End If
    End Function
    ''' <summary>
    ''' With refresh, this queries one ID and also imports the rows it finds into the cache. Without
    ''' refresh, it copies matching cached rows into a clone with the same schema. If nothing
    ''' matches, it returns an empty table.
    ''' </summary>
    Overloads Function LoadTable(ByVal xID_JAZYK As Integer, ByVal refresh As Boolean) As DataTable
        Dim dtReturn As New DataTable
        If refresh = True Then
            strSQL = "SELECT * FROM C_JAZYK  WHERE ID_JAZYK = " + xID_JAZYK.ToString
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(dtReturn)
            O.SS.html.ConvertTableHTML_back(dtReturn, True)
            For i As Integer = 0 To dtReturn.Rows.Count - 1
                Dim lnReturn As DataRow = dtReturn.Rows(i)
                tTable.ImportRow(lnReturn)
            Next
            Return dtReturn
        Else
            dtReturn = tTable.Clone
            For i As Integer = 0 To tTable.Rows.Count - 1
                If Convert.ToInt32(tTable.Rows(i).Item("ID_JAZYK")) = xID_JAZYK Then
                    Dim lnReturn As DataRow = tTable.Rows(i)
                    dtReturn.ImportRow(lnReturn)
                End If
            Next
            Return dtReturn
        End If
    End Function
    ''' <summary>
    ''' Removes only the first matching row. It returns True even when no row matches.
    ''' </summary>
    Private Function DeleteLocalTable(ByVal xID_JAZYK As integer) As Boolean
        For i As Integer = 0 To tTable.Rows.Count - 1
            If Convert.ToInt32(tTable.Rows(i).Item("ID_JAZYK")) = xID_JAZYK Then
                tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Deleting before reloading stops ImportRow from leaving a second copy of the row in the
    ''' cache.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_JAZYK As integer) As Boolean
        DeleteLocalTable(xID_JAZYK)
        LoadTable(xID_JAZYK, True)
        Return True
    End Function
    ''' <summary>
    ''' Row is an ID_JAZYK value, not an index. If no row has that ID, the cache is left unchanged.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        For i As Integer = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("ID_JAZYK") = Row Then
                tTable.Rows(i).Item(Column) = Value
                Exit Sub
            End If
        Next
    End Sub
    Public Sub AddRow()
        tTable.Rows.Add({ID_JAZYK, N_JAZYK, POZN, ZRUS, STAMP_TIME, STAMP_USER, SKR, STAMP_TICKS})
    End Sub
    Public Sub UpdateRow()
        FillArrrayRow()
        Dim rowIndex As Integer = FindRowIndex()
        ' A result of -1 means the row is not cached, and the update is skipped without an error.
        If rowIndex < 0 Then Exit Sub
        For i As Integer = 0 To tTable.Columns.Count - 1
            ' Value i pairs with column i. If the cache has more than eight columns, indexing past
            ' the list throws.
            tTable.Rows(rowIndex).Item(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub
    Public Function FindRowIndex() As Integer
        For i As Integer = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("ID_JAZYK") = ID_JAZYK Then
                Return i
            End If
        Next
        Return -1
    End Function
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_JAZYK)
        arr_N_ALL.Add(N_JAZYK)
        arr_N_ALL.Add(POZN)
        arr_N_ALL.Add(ZRUS)
        arr_N_ALL.Add(STAMP_TIME)
        arr_N_ALL.Add(STAMP_USER)
        arr_N_ALL.Add(SKR)
        arr_N_ALL.Add(STAMP_TICKS)
    End Sub
#End Region
    ''' <summary>
    ''' FLUSH is held False while the property and the cache change, then restored before the thread
    ''' starts.
    ''' </summary>
    Sub TN_JAZYK(ByVal N_JAZYK As String)
        Dim Flush_old As Boolean = FLUSH
        FLUSH = False
        Me.N_JAZYK = N_JAZYK
        UpdateDataTable(ID_JAZYK, "N_JAZYK", N_JAZYK)
        Dim ThreadJAZYK As New Thread(AddressOf N_JAZYKOnThread)
        ThreadJAZYK.Name = "TN_JAZYK" + ID_JAZYK.ToString
        FLUSH = Flush_old
        ThreadJAZYK.Start()
    End Sub
    ''' <summary>
    ''' Follows the same FLUSH and cache pattern as TN_JAZYK, for POZN.
    ''' </summary>
    Sub TPOZN(ByVal POZN As String)
        Dim Flush_old As Boolean = FLUSH
        FLUSH = False
        Me.POZN = POZN
        UpdateDataTable(ID_JAZYK, "POZN", POZN)
        Dim ThreadJAZYK As New Thread(AddressOf POZNOnThread)
        ThreadJAZYK.Name = "TPOZN" + ID_JAZYK.ToString
        FLUSH = Flush_old
        ThreadJAZYK.Start()
    End Sub
    ''' <summary>
    ''' Follows the same pattern, for ZRUS.
    ''' </summary>
    Sub TZRUS(ByVal ZRUS As Integer)
        Dim Flush_old As Boolean = FLUSH
        FLUSH = False
        Me.ZRUS = ZRUS
        UpdateDataTable(ID_JAZYK, "ZRUS", ZRUS)
        Dim ThreadJAZYK As New Thread(AddressOf ZRUSOnThread)
        ThreadJAZYK.Name = "TZRUS" + ID_JAZYK.ToString
        FLUSH = Flush_old
        ThreadJAZYK.Start()
    End Sub

    ''' <summary>
    ''' Follows the same pattern, for SKR.
    ''' </summary>
    Sub TSKR(ByVal SKR As String)
        Dim Flush_old As Boolean = FLUSH
        FLUSH = False
        Me.SKR = SKR
        UpdateDataTable(ID_JAZYK, "SKR", SKR)
        Dim ThreadJAZYK As New Thread(AddressOf SKROnThread)
        ThreadJAZYK.Name = "TSKR" + ID_JAZYK.ToString
        FLUSH = Flush_old
        ThreadJAZYK.Start()
    End Sub


End Class
