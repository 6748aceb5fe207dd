' Caches payment-method rows in one DataTable shared by all instances and keeps that cache in step
' with each change. The T-prefixed methods first change the cache or a property, then start a
' thread that runs a matching OnThread method. LoadTable fills or reads the cache from
' C_SPOSOB_PLATBA through prikaz and myDao. AddRow, FillArrrayRow and UpdateRow rely on one fixed
' order of eight values matching the table's column order.
Imports System
Imports O.VAR.Connect
Imports System.Threading
Imports O.SS.Local.getLocalInfo
Imports O.SS

Public Class TCC_SPOSOB_PLATBA
    Inherits CC_SPOSOB_PLATBA


    ''' <summary>
    ''' Shared cache of rows for every instance. It stays empty until LoadTable runs with refresh
    ''' True.
    ''' </summary>
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Shared scratch list that FillArrrayRow fills and UpdateRow reads; all instances use the same
    ''' list.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList



#Region "Konstruktor"
    Sub New(ByVal x_ID_SPOSOB_PLATBA As String)
        Me.ID_SPOSOB_PLATBA = x_ID_SPOSOB_PLATBA
        prikaz.ConnectionLocal = ConnectionLocal
        prikaz.ConnectionServer = ConnectionServer
    End Sub
    Sub New()
        prikaz.ConnectionLocal = ConnectionLocal
        prikaz.ConnectionServer = ConnectionServer


    End Sub
#End Region

#Region "Table Method"
    Public Sub TADD()
        Me.AddRow()
        Dim oThread As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Me.ADDOnThread))
        oThread.Name = "TADD" & Me.ID_SPOSOB_PLATBA.ToString
        oThread.Start()

    End Sub
    Public Sub TDELETE()
        Me.DeleteLocalTable(Me.ID_SPOSOB_PLATBA)
        Dim oThread As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Me.DELETEOnThread))
        oThread.Name = "TDELETE" & Me.ID_SPOSOB_PLATBA.ToString
        oThread.Start()
    End Sub
    ''' <summary>
    ''' The thread starts before UpdateRow changes the cached row, unlike TADD and TDELETE, which
    ''' change the cache first.
    ''' </summary>
    Public Sub TUPDATE()

        Dim oThread As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Me.UPDATEOnThread))
        oThread.Name = "TUPDATE" & Me.ID_SPOSOB_PLATBA.ToString
        oThread.Start()
        Me.UpdateRow()

    End Sub
    ''' <summary>
    ''' With refresh False, returns the cache as it stands, without a query. With True, clears the
    ''' cache, refills it with every row, then converts it with ConvertTableHTML_back.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        If refresh = False Then
            Return tTable

        End If
        Me.strSQL = "SELECT * FROM C_SPOSOB_PLATBA"

        Me.prikaz.CommandText = Me.strSQL
        Me.myDao.SelectCommand = prikaz
        tTable.Clear()
        Me.myDao.Fill(tTable)
        HTML.ConvertTableHTML_back(tTable, True)

        Return tTable

    End Function


    ''' <summary>
    ''' With refresh True, queries the one row, appends it to the shared cache without removing an
    ''' existing copy, and returns the queried table. Otherwise it returns a clone of the cache's
    ''' schema holding only the matching cached rows.
    ''' </summary>
    Public Function LoadTable(ByVal xID_SPOSOB_PLATBA As Int32, ByVal refresh As Boolean) As DataTable
        Dim dtTable As New DataTable
        If refresh = True Then
            Me.strSQL = "SELECT * FROM C_SPOSOB_PLATBA  WHERE ID_SPOSOB_PLATBA = " & xID_SPOSOB_PLATBA.ToString()

            Me.prikaz.CommandText = Me.strSQL
            Me.myDao.SelectCommand = prikaz
            Me.myDao.Fill(dtTable)
            HTML.ConvertTableHTML_back(dtTable, True)

            For i = 0 To dtTable.Rows.Count - 1
                Dim row As DataRow = dtTable.Rows(i)
                tTable.ImportRow(row)
            Next

            Return dtTable

        End If

        dtTable = tTable.Clone()
        For i = 0 To tTable.Rows.Count - 1

            If Convert.ToInt32(tTable.Rows(i).Item("ID_SPOSOB_PLATBA")) = xID_SPOSOB_PLATBA Then
                Dim row As DataRow = tTable.Rows(i)
                dtTable.ImportRow(row)

            End If
        Next
        Return dtTable


    End Function

    ''' <summary>
    ''' Removes only the first row with this ID and stops there. When no row matches, nothing
    ''' changes, and it still returns True.
    ''' </summary>
    Private Function DeleteLocalTable(ByVal xID_SPOSOB_PLATBA As Int32) As Boolean
        Dim i As Integer

        For i = 0 To tTable.Rows.Count - 1
            If Convert.ToInt32(tTable.Rows(i).Item("ID_SPOSOB_PLATBA")) = xID_SPOSOB_PLATBA Then
                tTable.Rows.RemoveAt(i)
                Exit For
            End If

        Next

        Return True
    End Function
    ''' <summary>
    ''' Deleting before reloading keeps one copy of the row. The reloaded row is appended, so it
    ''' moves to the end of the cache.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_SPOSOB_PLATBA As Int32) As Boolean
        Me.DeleteLocalTable(xID_SPOSOB_PLATBA)
        Me.LoadTable(xID_SPOSOB_PLATBA, True)
        Return True
    End Function

    ''' <summary>
    ''' Changes the named column in the first row whose ID equals Row. When no row matches, nothing
    ''' changes.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("ID_SPOSOB_PLATBA") = Row Then
                tTable.Rows(i).Item(Column) = Value
                Exit For
            End If
        Next
    End Sub

    Public Sub AddRow()
        ' The values are given by position, so their order must match the cache's column order.
        tTable.Rows.Add(ID_SPOSOB_PLATBA, N_SPOSOB_PLATBA, POZN, ZRUS, STAMP_TIME, STAMP_USER, ID_PERSON, STAMP_TICKS)
    End Sub

    Public Sub UpdateRow()
        FillArrrayRow()
        Dim i As Integer
        Dim rowIndex As Integer = FindRowIndex()
        ' FindRowIndex returns 0 both for a match in the first row and for no match, so row 0 is
        ' checked again here. Example: with cached IDs 5 and 7 and ID 9, the index is 0, row 0
        ' holds 5, and the method exits.
        If tTable.Rows.Count = 0 OrElse Not (tTable.Rows(rowIndex).Item("ID_SPOSOB_PLATBA") = ID_SPOSOB_PLATBA) Then
            Exit Sub
        End If
        ' Copies the list by column position, in the same order as AddRow.
        For i = 0 To tTable.Columns.Count - 1
            tTable.Rows(rowIndex).Item(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub

    ''' <summary>
    ''' Returns the index of the first row with this instance's ID, or 0 when none matches. Callers
    ''' must check the row again.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("ID_SPOSOB_PLATBA") = ID_SPOSOB_PLATBA Then
                Return i
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Fills the list in the order UpdateRow copies it back, by column position.
    ''' </summary>
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_SPOSOB_PLATBA)
        arr_N_ALL.Add(N_SPOSOB_PLATBA)
        arr_N_ALL.Add(POZN)
        arr_N_ALL.Add(ZRUS)
        arr_N_ALL.Add(STAMP_TIME)
        arr_N_ALL.Add(STAMP_USER)
        arr_N_ALL.Add(ID_PERSON)
        arr_N_ALL.Add(STAMP_TICKS)
    End Sub

#End Region


#Region "Verejne Metody"
    Public Sub TN_SPOSOB_PLATBA(ByVal N_SPOSOB_PLATBA As String)
        ' FLUSH is held False only while the field and the cached row change. It is restored
        ' before the thread starts, whether or not the write has run.
        Dim tempAllowEvents As Boolean = Me.FLUSH
        Me.FLUSH = False
        Me.N_SPOSOB_PLATBA = N_SPOSOB_PLATBA
        Me.UpdateDataTable(Me.ID_SPOSOB_PLATBA, "N_SPOSOB_PLATBA", N_SPOSOB_PLATBA)
        Dim oThread As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Me.N_SPOSOB_PLATBAOnThread))
        oThread.Name = "TN_SPOSOB_PLATBA" & Me.ID_SPOSOB_PLATBA.ToString
        Me.FLUSH = tempAllowEvents
        oThread.Start()
    End Sub
    ''' <summary>
    ''' Follows the same steps as TN_SPOSOB_PLATBA, for the POZN column.
    ''' </summary>
    Public Sub TPOZN(ByVal POZN As String)
        Dim tempAllowEvents As Boolean = Me.FLUSH
        Me.FLUSH = False
        Me.POZN = POZN
        Me.UpdateDataTable(Me.ID_SPOSOB_PLATBA, "POZN", POZN)
        Dim oThread As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Me.POZNOnThread))
        oThread.Name = "TPOZN" & Me.ID_SPOSOB_PLATBA.ToString
        Me.FLUSH = tempAllowEvents
        oThread.Start()
    End Sub
    ''' <summary>
    ''' Follows the same steps as TN_SPOSOB_PLATBA, storing the integer ZRUS in the cache and the
    ''' property.
    ''' </summary>
    Public Sub TZRUS(ByVal ZRUS As Integer)
        Dim tempAllowEvents As Boolean = Me.FLUSH
        Me.FLUSH = False
        Me.ZRUS = ZRUS
        Me.UpdateDataTable(Me.ID_SPOSOB_PLATBA, "ZRUS", ZRUS)
        Dim oThread As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Me.ZRUSOnThread))
        oThread.Name = "TZRUS" & Me.ID_SPOSOB_PLATBA.ToString
        Me.FLUSH = tempAllowEvents
        oThread.Start()
    End Sub
    ''' <summary>
    ''' Follows the same steps as TN_SPOSOB_PLATBA, for the ID_PERSON column.
    ''' </summary>
    Public Sub TID_PERSON(ByVal ID_PERSON As Integer)
        Dim tempAllowEvents As Boolean = Me.FLUSH
        Me.FLUSH = False
        Me.ID_PERSON = ID_PERSON
        Me.UpdateDataTable(Me.ID_SPOSOB_PLATBA, "ID_PERSON", ID_PERSON)
        Dim oThread As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Me.ID_PERSONOnThread))
        oThread.Name = "TID_PERSON" & Me.ID_SPOSOB_PLATBA.ToString
        Me.FLUSH = tempAllowEvents
        oThread.Start()
    End Sub
#End Region
End Class
