' Keeps one in-memory copy of the META_OBJECT_PRINT table for the whole process and applies
' changes to a single record to it, while the database side of each change runs on a new named
' thread. The constructors put the local and server connections on the shared command, and
' LoadTable either fills the shared DataTable from the database or filters what it already holds.
' TADD, TDELETE, TUPDATE and the per-field T setters each change the cache and start a thread
' running the OnThread routine that matches their name. Cached rows are found by their ID_META
' column. AddRow and FillArrrayRow list the record's fields in the same order as the table's
' columns, and UpdateRow depends on that order.
Imports System.Data.SqlClient
Imports O.STORAGE.CORE.CCFunction
Imports O.STORAGE.CORE.CCDataAccess
Imports O.STORAGE.CORE.CCORE
Imports O.STORAGE.CORE.CCollection
Imports System.Threading

Namespace CCORE
Public Class TCMETA_OBJECT_PRINT
    Inherits CMETA_OBJECT_PRINT
#Region "Deklaracia premennych"

    ''' <summary>
    ''' Shared by every instance, so one load serves all objects. It stays empty until
    ''' LoadTable(True) or LoadTable(id, True) fills it, and until then every lookup by ID_META
    ''' finds nothing.
    ''' </summary>
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Shared scratch list. FillArrrayRow refills it and UpdateRow reads it straight after, so the
    ''' two calls have to stay together.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
    ''' <summary>
    ''' Stores the record id and copies both connections from VAR.Connect onto the command that
    ''' LoadTable later runs.
    ''' </summary>
    Public Sub New(ByVal x_ID_META As String)
        ID_META = x_ID_META
        prikaz.ConnectionLocal = VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = VAR.Connect.ConnectionServer
    End Sub
    Public Sub New()
        prikaz.ConnectionLocal = VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = VAR.Connect.ConnectionServer
    End Sub

#Region "TO METHOD"
    ''' <summary>
    ''' The row goes into the cache before the thread starts, so it is visible at once. The caller
    ''' does not wait for the thread named "TADD" plus the id.
    ''' </summary>
    Public Sub TADD()
        AddRow()
        Dim vlakno As New Thread(AddressOf ADDOnThread) : vlakno.Name = "TADD" & ID_META.ToString : vlakno.Start()
    End Sub
    ''' <summary>
    ''' The cached row is removed first, then the database work is left to the thread.
    ''' </summary>
    Public Sub TDELETE()
        DeleteLocalTable(ID_META)
        Dim vlakno As New Thread(AddressOf DELETEOnThread) : vlakno.Name = "TDELETE" & ID_META.ToString : vlakno.Start()
    End Sub
    ''' <summary>
    ''' Here the thread starts before UpdateRow, so the cache update and the thread's work run at
    ''' the same time.
    ''' </summary>
    Public Sub TUPDATE()
        Dim vlakno As New Thread(AddressOf UPDATEOnThread) : vlakno.Name = "TUPDATE" & ID_META.ToString : vlakno.Start()
        UpdateRow()
    End Sub
    ''' <summary>
    ''' With refresh False the cached table is returned as it is, even if it was never loaded. With
    ''' True every row of META_OBJECT_PRINT is reloaded into that same table object.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        If refresh = False Then Return tTable
        strSQL = "SELECT * FROM META_OBJECT_PRINT"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        ' Clear empties the shared table in place instead of replacing it, so callers that hold
        ' the reference see the reloaded rows.
        tTable.Clear()
        myDao.Fill(tTable)
        O.SS.html.ConvertTableHTML_back(tTable, True)
        Return tTable
    End Function
    ''' <summary>
    ''' With refresh True the rows for one id are read from the database and copied into the cache,
    ''' and the fresh table is returned. Old cached rows are not removed here, which is why
    ''' UpdateLocalTable deletes first. With refresh False, Clone copies only the columns and the
    ''' loop copies the matching cached rows. Example: cached ids 3, 5, 5 with xID_META 5 return two
    ''' rows.
    ''' </summary>
    Public Function LoadTable(ByVal xID_META As Integer, ByVal refresh As Boolean) As DataTable
        Dim x As Integer
        Dim xTabTemp As New DataTable
        If refresh = True Then
            ' xID_META is an Integer, so the text added to the query can only be digits with an
            ' optional minus sign.
            strSQL = "SELECT * FROM META_OBJECT_PRINT  WHERE ID_META = " & xID_META.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(xTabTemp)
            O.SS.html.ConvertTableHTML_back(xTabTemp, True)
            For x = 0 To xTabTemp.Rows.Count - 1
                Dim row As DataRow = xTabTemp.Rows(x)
                tTable.ImportRow(row)
            Next
            ' The caller gets the temporary table, not tTable, so changes to the returned rows do
            ' not reach the cache.
            Return xTabTemp
        Else
            xTabTemp = tTable.Clone
            For x = 0 To tTable.Rows.Count - 1
                If Convert.ToInt32(tTable.Rows(x)("ID_META")) = xID_META Then
                    Dim row As DataRow = tTable.Rows(x)
                    xTabTemp.ImportRow(row)
                End If
            Next
            Return xTabTemp
        End If
    End Function
    ''' <summary>
    ''' Removes only the first row with the given id. Exit For is needed because the For bound is
    ''' computed once, and after RemoveAt the last index would point past the end. Returns True
    ''' whether a row was found or not.
    ''' </summary>
    Private Function DeleteLocalTable(ByVal xID_META As Integer) As Boolean
        Dim x As Integer
        For x = 0 To tTable.Rows.Count - 1
            If Convert.ToInt32(tTable.Rows(x)("ID_META")) = xID_META Then
                tTable.Rows.RemoveAt(x)
                Exit For
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Replaces the cached row for the id with the database's current copy. If the record no longer
    ''' exists in the database, the id simply disappears from the cache.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_META As Integer) As Boolean
        DeleteLocalTable(xID_META)
        LoadTable(xID_META, True)
        Return True
    End Function
    ''' <summary>
    ''' Row is an ID_META value, not a row position. Only the first matching row is changed, and
    ''' nothing happens when none matches. Column must name an existing column of tTable, or the
    ''' DataRow indexer throws ArgumentException.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        Dim x As Integer
        For x = 0 To tTable.Rows.Count - 1
            ' The cell is an Object and Row is an Integer, so this comparison is resolved
            ' late-bound at run time.
            If tTable.Rows(x)("ID_META") = Row Then
                tTable.Rows(x)(Column) = Value
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Values are matched to columns by position, so their order must equal the column order
    ''' LoadTable produced. On a table that was never loaded and has no columns, Rows.Add throws
    ''' because there are more values than columns.
    ''' </summary>
    Public Sub AddRow()
        tTable.Rows.Add(ID_META, METAOBJECT, METANAME, METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METADELETE, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAWINPC, METAWINOS, METAWINUSER, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER)
    End Sub
    ''' <summary>
    ''' Writes each listed field into the column at the same position. For example, x = 0 puts
    ''' ID_META into column 0 and x = 1 puts METAOBJECT into column 1. Returns early when the id is
    ''' not cached. FindRowIndex scans the table again on every pass.
    ''' </summary>
    Public Sub UpdateRow()
        FillArrrayRow()
        If FindRowIndex() < 0 Then Exit Sub
        Dim x As Integer
        For x = 0 To arr_N_ALL.Count - 1
            tTable.Rows(FindRowIndex)(tTable.Columns(x).ColumnName) = arr_N_ALL(x)
        Next
    End Sub
    ''' <summary>
    ''' Returns the position of the first cached row whose ID_META equals this object's, or -1 when
    ''' there is none. UpdateRow checks for that -1.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        Dim x As Integer
        For x = 0 To tTable.Rows.Count - 1
            If tTable.Rows(x)("ID_META") = Me.ID_META Then Return x
        Next
        Return -1
    End Function
    ''' <summary>
    ''' The 25 values are added in the same order AddRow uses. Adding or moving a field means
    ''' changing this list, AddRow and the table's columns together.
    ''' </summary>
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_META)
        arr_N_ALL.Add(METAOBJECT)
        arr_N_ALL.Add(METANAME)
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
        arr_N_ALL.Add(METADELETE)
        arr_N_ALL.Add(METACREATEDATE)
        arr_N_ALL.Add(METAUPDATEDATE)
        arr_N_ALL.Add(METATICKS)
        arr_N_ALL.Add(METADIR)
        arr_N_ALL.Add(METAWINPC)
        arr_N_ALL.Add(METAWINOS)
        arr_N_ALL.Add(METAWINUSER)
        arr_N_ALL.Add(METAFILEORIG)
        arr_N_ALL.Add(METADIRORIG)
        arr_N_ALL.Add(ID_PERSON)
        arr_N_ALL.Add(META_SPECIAL_FOLDER)
    End Sub

    Public Sub TMETAOBJECT(ByVal METAOBJECT As String)

        ' FLUSH is held False while the field is set and the cached row is changed. Then the
        ' caller's value is put back and the sync thread is started.
        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METAOBJECT = METAOBJECT
        ' The row is found by ID_META, so when this record is not in the cache only the field is
        ' changed.
        UpdateDataTable(ID_META, "METAOBJECT", METAOBJECT)
        Dim vlakno As New Thread(AddressOf METAOBJECTOnThread) : vlakno.Name = "TMETAOBJECT" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETANAME(ByVal METANAME As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METANAME = METANAME
        UpdateDataTable(ID_META, "METANAME", METANAME)
        Dim vlakno As New Thread(AddressOf METANAMEOnThread) : vlakno.Name = "TMETANAME" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETAFILE(ByVal METAFILE As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METAFILE = METAFILE
        UpdateDataTable(ID_META, "METAFILE", METAFILE)
        Dim vlakno As New Thread(AddressOf METAFILEOnThread) : vlakno.Name = "TMETAFILE" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETATYPE(ByVal METATYPE As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METATYPE = METATYPE
        UpdateDataTable(ID_META, "METATYPE", METATYPE)
        Dim vlakno As New Thread(AddressOf METATYPEOnThread) : vlakno.Name = "TMETATYPE" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETAVERSION(ByVal METAVERSION As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METAVERSION = METAVERSION
        UpdateDataTable(ID_META, "METAVERSION", METAVERSION)
        Dim vlakno As New Thread(AddressOf METAVERSIONOnThread) : vlakno.Name = "TMETAVERSION" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    ''' <summary>
    ''' Same pattern as the string setters. The DateTime is stored boxed in the cached row's column.
    ''' </summary>
    Public Sub TMETADATETIME(ByVal METADATETIME As DateTime)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METADATETIME = METADATETIME
        UpdateDataTable(ID_META, "METADATETIME", METADATETIME)
        Dim vlakno As New Thread(AddressOf METADATETIMEOnThread) : vlakno.Name = "TMETADATETIME" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETACREATOR(ByVal METACREATOR As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METACREATOR = METACREATOR
        UpdateDataTable(ID_META, "METACREATOR", METACREATOR)
        Dim vlakno As New Thread(AddressOf METACREATOROnThread) : vlakno.Name = "TMETACREATOR" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETAEDITOR(ByVal METAEDITOR As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METAEDITOR = METAEDITOR
        UpdateDataTable(ID_META, "METAEDITOR", METAEDITOR)
        Dim vlakno As New Thread(AddressOf METAEDITOROnThread) : vlakno.Name = "TMETAEDITOR" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETANOTE1(ByVal METANOTE1 As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METANOTE1 = METANOTE1
        UpdateDataTable(ID_META, "METANOTE1", METANOTE1)
        Dim vlakno As New Thread(AddressOf METANOTE1OnThread) : vlakno.Name = "TMETANOTE1" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETANOTE2(ByVal METANOTE2 As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METANOTE2 = METANOTE2
        UpdateDataTable(ID_META, "METANOTE2", METANOTE2)
        Dim vlakno As New Thread(AddressOf METANOTE2OnThread) : vlakno.Name = "TMETANOTE2" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETANOTE3(ByVal METANOTE3 As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METANOTE3 = METANOTE3
        UpdateDataTable(ID_META, "METANOTE3", METANOTE3)
        Dim vlakno As New Thread(AddressOf METANOTE3OnThread) : vlakno.Name = "TMETANOTE3" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETANOTE4(ByVal METANOTE4 As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METANOTE4 = METANOTE4
        UpdateDataTable(ID_META, "METANOTE4", METANOTE4)
        Dim vlakno As New Thread(AddressOf METANOTE4OnThread) : vlakno.Name = "TMETANOTE4" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETADELETE(ByVal METADELETE As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METADELETE = METADELETE
        UpdateDataTable(ID_META, "METADELETE", METADELETE)
        Dim vlakno As New Thread(AddressOf METADELETEOnThread) : vlakno.Name = "TMETADELETE" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETACREATEDATE(ByVal METACREATEDATE As DateTime)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METACREATEDATE = METACREATEDATE
        UpdateDataTable(ID_META, "METACREATEDATE", METACREATEDATE)
        Dim vlakno As New Thread(AddressOf METACREATEDATEOnThread) : vlakno.Name = "TMETACREATEDATE" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETAUPDATEDATE(ByVal METAUPDATEDATE As DateTime)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METAUPDATEDATE = METAUPDATEDATE
        UpdateDataTable(ID_META, "METAUPDATEDATE", METAUPDATEDATE)
        Dim vlakno As New Thread(AddressOf METAUPDATEDATEOnThread) : vlakno.Name = "TMETAUPDATEDATE" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    ''' <summary>
    ''' The Long tick value goes into the METATICKS column unchanged.
    ''' </summary>
    Public Sub TMETATICKS(ByVal METATICKS As Long)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METATICKS = METATICKS
        UpdateDataTable(ID_META, "METATICKS", METATICKS)
        Dim vlakno As New Thread(AddressOf METATICKSOnThread) : vlakno.Name = "TMETATICKS" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETADIR(ByVal METADIR As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METADIR = METADIR
        UpdateDataTable(ID_META, "METADIR", METADIR)
        Dim vlakno As New Thread(AddressOf METADIROnThread) : vlakno.Name = "TMETADIR" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETAWINPC(ByVal METAWINPC As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METAWINPC = METAWINPC
        UpdateDataTable(ID_META, "METAWINPC", METAWINPC)
        Dim vlakno As New Thread(AddressOf METAWINPCOnThread) : vlakno.Name = "TMETAWINPC" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETAWINOS(ByVal METAWINOS As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METAWINOS = METAWINOS
        UpdateDataTable(ID_META, "METAWINOS", METAWINOS)
        Dim vlakno As New Thread(AddressOf METAWINOSOnThread) : vlakno.Name = "TMETAWINOS" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETAWINUSER(ByVal METAWINUSER As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METAWINUSER = METAWINUSER
        UpdateDataTable(ID_META, "METAWINUSER", METAWINUSER)
        Dim vlakno As New Thread(AddressOf METAWINUSEROnThread) : vlakno.Name = "TMETAWINUSER" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETAFILEORIG(ByVal METAFILEORIG As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METAFILEORIG = METAFILEORIG
        UpdateDataTable(ID_META, "METAFILEORIG", METAFILEORIG)
        Dim vlakno As New Thread(AddressOf METAFILEORIGOnThread) : vlakno.Name = "TMETAFILEORIG" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    Public Sub TMETADIRORIG(ByVal METADIRORIG As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.METADIRORIG = METADIRORIG
        UpdateDataTable(ID_META, "METADIRORIG", METADIRORIG)
        Dim vlakno As New Thread(AddressOf METADIRORIGOnThread) : vlakno.Name = "TMETADIRORIG" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    ''' <summary>
    ''' The person id is written to both the field and the cached ID_PERSON column before its thread
    ''' starts.
    ''' </summary>
    Public Sub TID_PERSON(ByVal ID_PERSON As Integer)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.ID_PERSON = ID_PERSON
        UpdateDataTable(ID_META, "ID_PERSON", ID_PERSON)
        Dim vlakno As New Thread(AddressOf ID_PERSONOnThread) : vlakno.Name = "TID_PERSON" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub
    ''' <summary>
    ''' Each thread name combines the setter's name with the record id, so threads working on
    ''' different records can be told apart by name.
    ''' </summary>
    Public Sub TMETA_SPECIAL_FOLDER(ByVal META_SPECIAL_FOLDER As String)

        Dim flush_def As Boolean = FLUSH : FLUSH = False
        Me.META_SPECIAL_FOLDER = META_SPECIAL_FOLDER
        UpdateDataTable(ID_META, "META_SPECIAL_FOLDER", META_SPECIAL_FOLDER)
        Dim vlakno As New Thread(AddressOf META_SPECIAL_FOLDEROnThread) : vlakno.Name = "TMETA_SPECIAL_FOLDER" & ID_META.ToString
        FLUSH = flush_def : vlakno.Start()

    End Sub

#End Region
#End Region

End Class

End Namespace
