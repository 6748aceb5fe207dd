' Keeps one process-wide in-memory copy of the META_OBJECT table and mirrors each change made
' through an instance into it, while the database write runs on a separate thread. LoadTable fills
' or filters this shared cache; TADD, TDELETE, TUPDATE and the per-field T-setters adjust the
' cached row and start the inherited ...OnThread routines for persistence. Rows are matched by
' ID_META throughout. AddRow and UpdateRow write values by position, so the cache must already
' hold META_OBJECT's columns in the same order as the fields listed there.
Imports O.SS
Namespace CCORE
Public Class TCMETA_OBJECT
    Inherits CMETA_OBJECT
    ''' <summary>
    ''' Shared by all instances, so a row added, removed or changed through one object is visible to
    ''' every other. It starts without columns; LoadTable with refresh True gives it the schema.
    ''' </summary>
    Public Shared tTable As DataTable = New DataTable()
    ''' <summary>
    ''' Both constructors point the inherited command prikaz at the connections held in
    ''' O.VAR.Connect when the object is built. This one also sets ID_META from the string argument.
    ''' </summary>
    Public Sub New(ByVal x_ID_META As String)
        ID_META = x_ID_META
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
#Region "Methods"
    ''' <summary>
    ''' Scratch list used by FillArrrayRow and UpdateRow. Being Shared, it holds the values of
    ''' whichever instance filled it last.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    ''' <summary>
    ''' The cached row is added synchronously, so callers see it at once. ADDOnThread then runs in
    ''' the background, and TADD returns without waiting for it.
    ''' </summary>
    Public Sub TADD()
        AddRow()
        Dim myThread As New System.Threading.Thread(AddressOf ADDOnThread)
        myThread.Name = "TADD" & ID_META.ToString
        myThread.Start()
    End Sub
    ''' <summary>
    ''' The cached row is removed before DELETEOnThread starts, so it is already gone from tTable
    ''' while the background delete may still be running.
    ''' </summary>
    Public Sub TDELETE()
        DeleteLocalTable(ID_META)
        Dim myThread As New System.Threading.Thread(AddressOf DELETEOnThread)
        myThread.Name = "TDELETE" & ID_META.ToString
        myThread.Start()
    End Sub
    ''' <summary>
    ''' Unlike TADD and TDELETE, this starts the background UPDATEOnThread before UpdateRow rewrites
    ''' the cached row, so the two run concurrently.
    ''' </summary>
    Public Sub TUPDATE()
        Dim myThread As New System.Threading.Thread(AddressOf UPDATEOnThread)
        myThread.Name = "TUPDATE" & ID_META.ToString
        myThread.Start()
        UpdateRow()
    End Sub
#End Region
#Region "Local"
    ''' <summary>
    ''' With refresh False the cache is returned as it is, even if it was never filled. With refresh
    ''' True it is cleared, refilled with every META_OBJECT row and passed through
    ''' html.ConvertTableHTML_back. Either way the caller gets the shared table itself, not a copy.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        If refresh = False Then
            Return tTable
        End If
        strSQL = "SELECT * FROM " & "META_OBJECT"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        ' Without this Clear, Fill would add the fetched rows on top of those already cached.
        tTable.Clear()
        myDao.Fill(tTable)
        O.SS.html.ConvertTableHTML_back(tTable, True)
        Return tTable
    End Function

    ''' <summary>
    ''' With refresh True, reads the rows whose ID_META equals xID_META, appends them to the shared
    ''' cache and returns only those rows. It does not drop an existing cached copy first, which is
    ''' why UpdateLocalTable deletes before calling it. With refresh False, returns a new table with
    ''' the cache's columns and copies of the matching rows. For example, cached IDs 3, 5, 5 with
    ''' xID_META 5 give two rows; no match gives an empty table.
    ''' </summary>
    Public Function LoadTable(ByVal xID_META As Int32, ByVal refresh As Boolean) As DataTable
        Dim myTableConc As New DataTable
        Dim myRow As DataRow
        If refresh = True Then
            strSQL = "SELECT * FROM " & "META_OBJECT " & " WHERE ID_META = " & xID_META.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(myTableConc)
            O.SS.html.ConvertTableHTML_back(myTableConc, True)
            ' ImportRow copies each fetched row into tTable, so the returned table stays separate
            ' from the cache.
            For i = 0 To myTableConc.Rows.Count - 1
                myRow = myTableConc.Rows(i)
                tTable.ImportRow(myRow)
            Next
            Return myTableConc
        End If
        myTableConc = tTable.Clone()
        For i = 0 To tTable.Rows.Count - 1
            ' refresh is reused here as the per-row match flag; the argument's value is no longer
            ' needed at this point.
            refresh = Convert.ToInt32(tTable.Rows(i).Item("ID_META")) = xID_META
            If refresh = True Then
                myRow = tTable.Rows(i)
                myTableConc.ImportRow(myRow)
            End If
        Next
        Return myTableConc
    End Function

    ''' <summary>
    ''' Removes only the first cached row with a matching ID_META, then stops. For example, IDs 3,
    ''' 5, 5 with xID_META 5 leave 3, 5. It returns True whether or not a row was found.
    ''' </summary>
    Private Function DeleteLocalTable(ByVal xID_META As Int32) As Boolean
        Dim i As Int32
        For i = 0 To tTable.Rows.Count - 1
            If Convert.ToInt32(tTable.Rows(i).Item("ID_META")) = xID_META Then
                ' Exit For is needed because the loop bound was fixed before RemoveAt shifted the
                ' later rows down. Going on would skip the next row and then index past the end.
                tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Refreshes one cached row from the database: the old copy is dropped, then LoadTable appends
    ''' the current one, so the row moves to the end of tTable.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_META As Int32) As Boolean
        DeleteLocalTable(xID_META)
        LoadTable(xID_META, True)
        Return True
    End Function
    ''' <summary>
    ''' Sets one column of the first cached row whose ID_META equals Row; if no row matches, nothing
    ''' changes. For example, Row 7 with Column "METANOTE1" updates that cell of the row with
    ''' ID_META 7.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i)("ID_META") = Row Then
                tTable.Rows(i)(Column) = Value
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Values are passed by position, so their order must match tTable's column order. The row is
    ''' appended at the end of the cache.
    ''' </summary>
    Public Sub AddRow()
        tTable.Rows.Add(ID_META, METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, _
       METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METACREATEDATE, METAUPDATEDATE, _
       METATICKS, METADIR, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER)
    End Sub
    ''' <summary>
    ''' Copies every field of this instance into its cached row by position: entry i of arr_N_ALL
    ''' goes to column i, so FillArrrayRow's order must match tTable's columns. Does nothing when no
    ''' cached row has this ID_META.
    ''' </summary>
    Public Sub UpdateRow()
        If FindRowIndex() < 0 Then Exit Sub
        FillArrrayRow()
        For i = 0 To arr_N_ALL.Count - 1
            ' FindRowIndex is called again on each pass and rescans the cache for every column.
            tTable.Rows(FindRowIndex).Item(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub
    ''' <summary>
    ''' Linear scan that returns the zero-based position of the first cached row matching this
    ''' instance's ID_META, or -1. For example, cached IDs 3, 5, 9 give 2 for ID_META 9 and -1 for
    ''' 4.
    ''' </summary>
    Public Function FindRowIndex() As Int32
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i)("ID_META") = ID_META Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Adds 19 values, one per field, in the same order AddRow passes them; UpdateRow relies on
    ''' this being the column order.
    ''' </summary>
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_META)
        arr_N_ALL.Add(METAFILE)
        arr_N_ALL.Add(METATYPE)
        arr_N_ALL.Add(METAVERSION)
        arr_N_ALL.Add(METADATETIME)
        arr_N_ALL.Add(METACREATOR)
        arr_N_ALL.Add(METAEDITOR)
        arr_N_ALL.Add(METANOTE1)
        arr_N_ALL.Add(METANOTE2)
        arr_N_ALL.Add(METANOTE3)
        arr_N_ALL.Add(METANOTE4)
        arr_N_ALL.Add(METACREATEDATE)
        arr_N_ALL.Add(METAUPDATEDATE)
        arr_N_ALL.Add(METATICKS)
        arr_N_ALL.Add(METADIR)
        arr_N_ALL.Add(METAFILEORIG)
        arr_N_ALL.Add(METADIRORIG)
        arr_N_ALL.Add(ID_PERSON)
        arr_N_ALL.Add(META_SPECIAL_FOLDER)
    End Sub
    ''' <summary>
    ''' Each T-setter follows the same steps. FLUSH is held False while the inherited property is
    ''' assigned and the cached cell is updated by column name. FLUSH then gets its earlier value
    ''' back, and a background thread persists the field. The cache shows the new value as soon as
    ''' the method returns, whether or not the thread has finished.
    ''' </summary>
    Public Sub TMETAFILE(ByVal METAFILE As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METAFILE = METAFILE
        UpdateDataTable(ID_META, "METAFILE", METAFILE)
        Dim myThread As New System.Threading.Thread(AddressOf METAFILEOnThread)
        myThread.Name = "TMETAFILE" & ID_META.ToString
        ' FLUSH is restored before Start, so the temporary False covers only the property
        ' assignment and cache update.
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETATYPE(ByVal METATYPE As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METATYPE = METATYPE
        UpdateDataTable(ID_META, "METATYPE", METATYPE)
        Dim myThread As New System.Threading.Thread(AddressOf METATYPEOnThread)
        myThread.Name = "TMETATYPE" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETAVERSION(ByVal METAVERSION As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METAVERSION = METAVERSION
        UpdateDataTable(ID_META, "METAVERSION", METAVERSION)
        Dim myThread As New System.Threading.Thread(AddressOf METAVERSIONOnThread)
        myThread.Name = "TMETAVERSION" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    ''' <summary>
    ''' Same steps as TMETAFILE; the DateTime is stored in the cached cell as passed.
    ''' </summary>
    Public Sub TMETADATETIME(ByVal METADATETIME As DateTime)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METADATETIME = METADATETIME
        UpdateDataTable(ID_META, "METADATETIME", METADATETIME)
        Dim myThread As New System.Threading.Thread(AddressOf METADATETIMEOnThread)
        myThread.Name = "TMETADATETIME" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETACREATOR(ByVal METACREATOR As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METACREATOR = METACREATOR
        UpdateDataTable(ID_META, "METACREATOR", METACREATOR)
        Dim myThread As New System.Threading.Thread(AddressOf METACREATOROnThread)
        myThread.Name = "TMETACREATOR" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETAEDITOR(ByVal METAEDITOR As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METAEDITOR = METAEDITOR
        UpdateDataTable(ID_META, "METAEDITOR", METAEDITOR)
        Dim myThread As New System.Threading.Thread(AddressOf METAEDITOROnThread)
        myThread.Name = "TMETAEDITOR" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETANOTE1(ByVal METANOTE1 As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METANOTE1 = METANOTE1
        UpdateDataTable(ID_META, "METANOTE1", METANOTE1)
        Dim myThread As New System.Threading.Thread(AddressOf METANOTE1OnThread)
        myThread.Name = "TMETANOTE1" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETANOTE2(ByVal METANOTE2 As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METANOTE2 = METANOTE2
        UpdateDataTable(ID_META, "METANOTE2", METANOTE2)
        Dim myThread As New System.Threading.Thread(AddressOf METANOTE2OnThread)
        myThread.Name = "TMETANOTE2" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETANOTE3(ByVal METANOTE3 As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METANOTE3 = METANOTE3
        UpdateDataTable(ID_META, "METANOTE3", METANOTE3)
        Dim myThread As New System.Threading.Thread(AddressOf METANOTE3OnThread)
        myThread.Name = "TMETANOTE3" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETANOTE4(ByVal METANOTE4 As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METANOTE4 = METANOTE4
        UpdateDataTable(ID_META, "METANOTE4", METANOTE4)
        Dim myThread As New System.Threading.Thread(AddressOf METANOTE4OnThread)
        myThread.Name = "TMETANOTE4" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETACREATEDATE(ByVal METACREATEDATE As DateTime)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METACREATEDATE = METACREATEDATE
        UpdateDataTable(ID_META, "METACREATEDATE", METACREATEDATE)
        Dim myThread As New System.Threading.Thread(AddressOf METACREATEDATEOnThread)
        myThread.Name = "TMETACREATEDATE" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETAUPDATEDATE(ByVal METAUPDATEDATE As DateTime)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METAUPDATEDATE = METAUPDATEDATE
        UpdateDataTable(ID_META, "METAUPDATEDATE", METAUPDATEDATE)
        Dim myThread As New System.Threading.Thread(AddressOf METAUPDATEDATEOnThread)
        myThread.Name = "TMETAUPDATEDATE" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    ''' <summary>
    ''' Same steps for a Long value.
    ''' </summary>
    Public Sub TMETATICKS(ByVal METATICKS As Long)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METATICKS = METATICKS
        UpdateDataTable(ID_META, "METATICKS", METATICKS)
        Dim myThread As New System.Threading.Thread(AddressOf METATICKSOnThread)
        myThread.Name = "TMETATICKS" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETADIR(ByVal METADIR As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METADIR = METADIR
        UpdateDataTable(ID_META, "METADIR", METADIR)
        Dim myThread As New System.Threading.Thread(AddressOf METADIROnThread)
        myThread.Name = "TMETADIR" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETAFILEORIG(ByVal METAFILEORIG As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METAFILEORIG = METAFILEORIG
        UpdateDataTable(ID_META, "METAFILEORIG", METAFILEORIG)
        Dim myThread As New System.Threading.Thread(AddressOf METAFILEORIGOnThread)
        myThread.Name = "TMETAFILEORIG" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    Public Sub TMETADIRORIG(ByVal METADIRORIG As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.METADIRORIG = METADIRORIG
        UpdateDataTable(ID_META, "METADIRORIG", METADIRORIG)
        Dim myThread As New System.Threading.Thread(AddressOf METADIRORIGOnThread)
        myThread.Name = "TMETADIRORIG" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    ''' <summary>
    ''' Same steps for an Int32 value.
    ''' </summary>
    Public Sub TID_PERSON(ByVal ID_PERSON As Int32)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.ID_PERSON = ID_PERSON
        UpdateDataTable(ID_META, "ID_PERSON", ID_PERSON)
        Dim myThread As New System.Threading.Thread(AddressOf ID_PERSONOnThread)
        myThread.Name = "TID_PERSON" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
    ''' <summary>
    ''' Like every T-setter, it updates the cache by column name, so it does not depend on column
    ''' order the way AddRow and UpdateRow do.
    ''' </summary>
    Public Sub TMETA_SPECIAL_FOLDER(ByVal META_SPECIAL_FOLDER As String)
        Dim aLast As Boolean = FLUSH
        FLUSH = False
        Me.META_SPECIAL_FOLDER = META_SPECIAL_FOLDER
        UpdateDataTable(ID_META, "META_SPECIAL_FOLDER", META_SPECIAL_FOLDER)
        Dim myThread As New System.Threading.Thread(AddressOf META_SPECIAL_FOLDEROnThread)
        myThread.Name = "TMETA_SPECIAL_FOLDER" & ID_META.ToString
        FLUSH = aLast
        myThread.Start()
    End Sub
#End Region
End Class
End Namespace
