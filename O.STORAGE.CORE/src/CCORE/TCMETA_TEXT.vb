' Keeps a shared, in-memory DataTable copy of META_TEXT rows and mirrors each add, delete, update
' or single-field change into it, while starting a background thread for the inherited OnThread
' routine of the same operation. The cache and a scratch ArrayList are Shared, so every instance
' reads and writes the same rows. LoadTable with refresh True fills the cache from the database
' through the inherited command and adapter; the other methods only read or change the cache. Rows
' are matched by the ID_TEXT column, and row values are placed by position in the order ID_TEXT,
' TEXTNAME, TEXTCONTROL, TEXTFORM.
Imports CMETA_TEXT = O.STORAGE.CORE.CCORE.CMETA_TEXT
Imports system.Data
Imports System.Threading

Namespace CCORE
Public Class TCMETA_TEXT
Inherits CMETA_TEXT
''' <summary>
''' Shared by all instances; its columns come from the first refreshing fill, and Clear later keeps
''' them.
''' </summary>
Public Shared tTable As New DataTable
    ''' <summary>
    ''' Scratch list reused by every UpdateRow call; FillArrrayRow clears it before each use.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    Sub New(ByVal x_ID_TEXT As String)
        MyBase.NEW()
        Me.ID_TEXT = x_ID_TEXT

        ' Both connections from O.VAR.Connect are copied onto the inherited command that LoadTable
        ' runs its queries through.
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer

    End Sub
    Sub New()

        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer

    End Sub
    Sub TADD()
        ' The cache gets the new row before the background thread is started.
        AddRow()
        Dim myThread As New Threading.Thread(New ThreadStart(AddressOf ADDOnThread))
        myThread.Name = "TADD" & Me.ID_TEXT.ToString
        myThread.Start()
    End Sub

    Sub TDELETE()
        DeleteLocalTable(Me.ID_TEXT)
        Dim myThread As New Threading.Thread(New ThreadStart(AddressOf DELETEOnThread))
        myThread.Name = "TDELETE" & Me.ID_TEXT.ToString
        myThread.Start()
    End Sub
    Sub TUPDATE()
        ' Unlike TADD and TDELETE, the thread is started before the cache is changed, so it runs
        ' alongside UpdateRow.
        Dim myThread As New Threading.Thread(New ThreadStart(AddressOf UPDATEOnThread))
        myThread.Name = "TUPDATE" & Me.ID_TEXT.ToString
        myThread.Start()
        UpdateRow()
    End Sub
    Function LoadTable(ByVal refresh As Boolean) As DataTable
        If Not refresh Then
            Return tTable
        Else
            strSQL = "SELECT * FROM META_TEXT"
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz

            ' Clear drops the rows but keeps the columns, so each refresh reuses the schema from
            ' the first fill.
            tTable.Clear()
            myDao.Fill(tTable)

            O.SS.html.ConvertTableHTML_back(tTable, True)

            Return tTable
        End If

    End Function
    Function LoadTable(ByVal xID_TEXT As Integer, ByVal refresh As Boolean) As DataTable
        Dim tbl As New DataTable, i As Integer
        If refresh Then
            strSQL = "SELECT * FROM META_TEXT  WHERE ID_TEXT = " & xID_TEXT.ToString
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(tbl)
            O.SS.html.ConvertTableHTML_back(tbl, True)

            Dim RowNew As DataRow
            ' Fetched rows are appended to the cache without removing an existing copy, which is
            ' why UpdateLocalTable deletes first.
            For i = 0 To tbl.Rows.Count - 1
                RowNew = tbl.Rows(i)
                tTable.ImportRow(RowNew)
            Next
            Return tbl
        Else
            ' Without refresh the cache is only read: Clone copies the columns and ImportRow
            ' copies each matching row, so changing the result leaves the cache alone.
            tbl = tTable.Clone
            For i = 0 To tTable.Rows.Count - 1
                ' An ID outside the Int32 range throws OverflowException.
                If Convert.ToInt32(tTable.Rows(i)("ID_TEXT")) = xID_TEXT Then
                    Dim RowNew As DataRow
                    RowNew = tTable.Rows(i)
                    tbl.ImportRow(RowNew)
                End If


            Next
            Return tbl
        End If
    End Function
    Private Function DeleteLocalTable(ByVal xID_TEXT As Integer) As Boolean
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If Convert.ToInt32(tTable.Rows(i)("ID_TEXT")) = xID_TEXT Then
                ' Only the first match is removed; leaving the loop at once also keeps the fixed
                ' upper bound from pointing past the shortened collection.
                tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next
        ' The result is True whether or not a row matched.
        Return True
    End Function
    Function UpdateLocalTable(ByVal xID_TEXT As Integer) As Boolean

        ' Delete comes before the reload because LoadTable with refresh True appends rather than
        ' replaces.
        DeleteLocalTable(xID_TEXT)
        LoadTable(xID_TEXT, True)
        Return True
    End Function
    Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1

            ' The Object-to-Integer comparison is late bound; when no row matches, the table is
            ' left unchanged.
            If tTable.Rows(i)("ID_TEXT") = Row Then
                tTable.Rows(i)(Column) = Value
                Exit Sub
            End If

        Next

    End Sub
    Sub AddRow()
        ' Values go to columns by position, so Row(2) lands in the third column.
        Dim Row(3) As Object
        Row(0) = Me.ID_TEXT
        Row(1) = Me.TEXTNAME
        Row(2) = Me.TEXTCONTROL
        Row(3) = Me.TEXTFORM
        tTable.Rows.Add(Row)
    End Sub
    Sub UpdateRow()
        Dim i As Integer
        FillArrrayRow()
        If FindRowIndex() < 0 Then Exit Sub
        ' arr_N_ALL(i) pairs with column i, so the cache may hold no more than four columns; for
        ' ID 7 found at index 2, each column of row 2 is overwritten in turn.
        For i = 0 To tTable.Columns.Count - 1
            tTable.Rows(FindRowIndex)(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub
    ''' <summary>
    ''' When no row matches, the function returns -1.
    ''' </summary>
    Function FindRowIndex() As Integer
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i)("ID_TEXT") = Me.ID_TEXT Then
                Return i
            End If
        Next
        Return -1
    End Function
    Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(Me.ID_TEXT)
        arr_N_ALL.Add(Me.TEXTNAME)
        arr_N_ALL.Add(Me.TEXTCONTROL)
        arr_N_ALL.Add(Me.TEXTFORM)
    End Sub
    Sub TTEXTNAME(ByVal TEXTNAME As String)
        ' FLUSH is held False while the property and shared row are set, then put back to its prior
        ' value before the thread is started.
        Dim _FLUSH As Boolean = FLUSH
        FLUSH = False
        Me.TEXTNAME = TEXTNAME
        UpdateDataTable(Me.ID_TEXT, "TEXTNAME", TEXTNAME)
        Dim myThread As Threading.Thread

        myThread = New Threading.Thread(New ThreadStart(AddressOf TEXTNAMEOnThread))
        myThread.Name = "TTEXTNAME" & Me.ID_TEXT.ToString
        FLUSH = _FLUSH
        myThread.Start()


    End Sub
    ''' <summary>
    ''' Follows the TTEXTNAME pattern, for the TEXTCONTROL column and TEXTCONTROLOnThread.
    ''' </summary>
    Sub TTEXTCONTROL(ByVal TEXTCONTROL As String)
        Dim _FLUSH As Boolean = FLUSH
        FLUSH = False
        Me.TEXTCONTROL = TEXTCONTROL
        UpdateDataTable(Me.ID_TEXT, "TEXTCONTROL", TEXTCONTROL)
        Dim myThread As Threading.Thread

        myThread = New Threading.Thread(New ThreadStart(AddressOf TEXTCONTROLOnThread))
        myThread.Name = "TTEXTCONTROL" & Me.ID_TEXT.ToString
        FLUSH = _FLUSH
        myThread.Start()


    End Sub
    ''' <summary>
    ''' Follows the TTEXTNAME pattern, for the TEXTFORM column and TEXTFORMOnThread.
    ''' </summary>
    Sub TTEXTFORM(ByVal TEXTFORM As String)
        Dim _FLUSH As Boolean = FLUSH
        FLUSH = False
        Me.TEXTFORM = TEXTFORM
        UpdateDataTable(Me.ID_TEXT, "TEXTFORM", TEXTFORM)
        Dim myThread As Threading.Thread

        myThread = New Threading.Thread(New ThreadStart(AddressOf TEXTFORMOnThread))
        myThread.Name = "TTEXTFORM" & Me.ID_TEXT.ToString
        FLUSH = _FLUSH
        myThread.Start()


    End Sub
End Class
End namespace
