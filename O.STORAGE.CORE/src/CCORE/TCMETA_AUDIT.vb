' Keeps an in-memory copy of the META_AUDIT table in a DataTable that all instances share. Each
' add, delete, update or single-field change first edits that copy for the current record, then
' starts a background thread for it. LoadTable fills or reads the cache. AddRow and UpdateRow
' write a whole record by column position, and the T-prefixed setters write one cell through
' UpdateDataTable. The positional writes need tTable's columns in the same order as the values in
' AddRow and FillArrrayRow, so a LoadTable call that creates the columns must come first. Callers
' return without waiting for any thread.
Imports O.SS
Imports O.VAR

Namespace CCORE
Public Class TCMETA_AUDIT
    Inherits CMETA_AUDIT

#Region "POLIA TABULKY"
    ''' <summary>
    ''' Shared by every instance, so a load, add or delete made through one object is seen by all
    ''' others. It starts with no columns; the DataAdapter fill in LoadTable adds them to match the
    ''' query.
    ''' </summary>
    Public Shared tTable As New DataTable
    ''' <summary>
    ''' Shared scratch list that FillArrrayRow refills and UpdateRow reads by index. It holds the
    ''' values of whichever instance filled it last.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList
#End Region

    ''' <summary>
    ''' Stores the given id and points prikaz at the local and server connections taken from
    ''' O.VAR.Connect.
    ''' </summary>
    Public Sub New(ByVal x_ID_AUDIT As String)
        MyBase.New()
        Me.ID_AUDIT = x_ID_AUDIT

        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' Same connection setup without an id. ID_AUDIT must be set before the T methods, which use it
    ''' to find the cached row and to name their threads.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

#Region "TCMETA_AUDIT"

#Region "TCMETA_AUDIT.TADD/TDELETE/TUPDATE"
    ''' <summary>
    ''' Adds the instance's values to the cache first, then starts ADDOnThread on a thread named
    ''' from the id, e.g. "TADD42" for id 42. AddRow throws if tTable has fewer columns than its 29
    ''' values, for example before any LoadTable fill has created them.
    ''' </summary>
    Public Sub TADD()
        Me.AddRow()
        Dim t As New Threading.Thread(AddressOf ADDOnThread)
        t.Name = "TADD" & Me.ID_AUDIT.ToString
        t.Start()
    End Sub

    ''' <summary>
    ''' Removes only the first cached row with this id, then starts DELETEOnThread. If no row is
    ''' cached, the thread still starts.
    ''' </summary>
    Public Sub TDELETE()
        DeleteLocalTable(Me.ID_AUDIT)
        Dim t As New Threading.Thread(AddressOf DELETEOnThread)
        t.Name = "TDELETE" & Me.ID_AUDIT.ToString
        t.Start()
    End Sub

    Public Sub TUPDATE()
        ' As in TADD and TDELETE, the cached row changes before the save thread starts.
        Me.UpdateRow()
        ' UpdateRow leaves the cache unchanged when the id is not cached, yet UPDATEOnThread is
        ' still started.
        Dim t As New Threading.Thread(AddressOf UPDATEOnThread)
        t.Name = "TUPDATE" & Me.ID_AUDIT.ToString
        t.Start()
    End Sub

#End Region

#Region "TCMETA_AUDIT.LoadTable(refresh)"

    ''' <summary>
    ''' With refresh False, returns the shared table itself rather than a copy, so changes the
    ''' caller makes alter the cache. With True, reloads every META_AUDIT row into it.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        If refresh = False Then
            Return tTable
        End If

        strSQL = "SELECT * FROM META_AUDIT"


        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        ' Clearing before Fill stops rows from an earlier load from staying beside the new ones.
        ' The columns remain, so Fill reuses them.
        tTable.Clear()
        myDao.Fill(tTable)
        html.ConvertTableHTML_back(tTable, True)
        Return tTable
    End Function

#End Region

#Region "TCMETA_AUDIT.LoadTable(xID_AUDIT,refresh)"
    ''' <summary>
    ''' Either fetches one record from the server or picks it out of the cache. Both ways the caller
    ''' gets a separate table, so changing it leaves tTable alone.
    ''' </summary>
    Public Function LoadTable(ByVal xID_AUDIT As Integer, ByVal refresh As Boolean) As DataTable

        ' With refresh the loaded record also goes into tTable; without it the cache is only read.
        Dim Table As New DataTable
        If refresh = True Then
            ' The id is an Integer, so its text is only digits and an optional minus sign; e.g. 42
            ' gives "... WHERE ID_AUDIT = 42".
            strSQL = "SELECT * FROM META_AUDIT  WHERE ID_AUDIT = " & xID_AUDIT.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(Table)
            html.ConvertTableHTML_back(Table, True)

            Dim i As Integer
            For i = 0 To Table.Rows.Count - 1
                Dim dr1 As DataRow = Table.Rows(i)
                ' ImportRow appends without checking for a cached row with the same id, so
                ' refreshing an already cached record leaves two copies. UpdateLocalTable deletes
                ' first for that reason.
                tTable.ImportRow(dr1)
            Next i
            Return Table
        Else
            ' Clone copies the columns but no rows, so the matches added below are copies of the
            ' cached rows.
            Table = tTable.Clone
            Dim i As Integer
            For i = 0 To tTable.Rows.Count - 1
                ' Convert.ToInt32 throws an InvalidCastException when ID_AUDIT is DBNull. When
                ' no row matches, the result is an empty table with tTable's columns.
                If Convert.ToInt32(tTable.Rows(i)("ID_AUDIT")) = xID_AUDIT Then
                    Dim dr1 As DataRow = tTable.Rows(i)
                    Table.ImportRow(dr1)
                End If
            Next i
            Return Table
        End If
    End Function
#End Region

#Region "TCMETA_AUDIT.DeleteLocaltable/UpdateLocalTable"
    ''' <summary>
    ''' Stops after the first match and returns True whether or not a row was removed.
    ''' </summary>
    Private Function DeleteLocalTable(xID_AUDIT As Integer) As Boolean

        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            ' The id is read as Int32 here too, matching the Integer parameter.
            If Convert.ToInt32(tTable.Rows(i)("ID_AUDIT")) = xID_AUDIT Then
                ' Exit For is needed after RemoveAt because the loop's upper bound was fixed at
                ' the start. E.g. with 3 rows, removing index 0 leaves indexes 0 and 1, so i = 2
                ' would throw.
                tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next

        Return True

    End Function

#End Region

#Region "TCMETA_AUDIT.UpdateLocalTable/UpdateDataTable"
    ''' <summary>
    ''' Removes the cached row, then reads the record from the server by id and puts it back into
    ''' the cached table. Always returns True.
    ''' </summary>
    Public Function UpdateLocalTable(xID_AUDIT As Integer) As Boolean
        ' Deleting before the load keeps the cache at one row for the id, since LoadTable with
        ' refresh appends what it fetches. If the server has no such record, the cached row is
        ' simply gone afterwards.
        Me.DeleteLocalTable(xID_AUDIT)
        Me.LoadTable(xID_AUDIT, True)

        Return True
    End Function

    ''' <summary>
    ''' Row is an ID_AUDIT value, not a row index. The method sets Column on the first cached row
    ''' with that id. With no match nothing changes, and an unknown column name throws
    ''' ArgumentException.
    ''' </summary>
    Public Sub UpdateDataTable(Row As Integer, Column As String, Value As Object)

        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i)("ID_AUDIT") = Row Then
                tTable.Rows(i)(Column) = Value
                Exit For
            End If
        Next


    End Sub

#End Region

#Region "TCMETA_AUDIT.AddRow/UpdateRow/FindRowIndex/FillArrrayRow"
    ''' <summary>
    ''' Values go in by column position, not by name, so their order must match tTable's columns and
    ''' FillArrrayRow. Reordering one side writes fields into the wrong columns. A row added for an
    ''' id that is already cached becomes a second row, and FindRowIndex and UpdateDataTable act
    ''' only on the first.
    ''' </summary>
    Public Sub AddRow()
        Me.tTable.Rows.Add(Me.ID_AUDIT, _
    Me.ID_TASK, _
    Me.ID_META, _
    Me.METANOTE2, _
    Me.METANOTE3, _
    Me.METANOTE4, _
    Me.METADATETIME, _
    Me.METANOTE1, _
    Me.IDENTIFIKATOR, _
    Me.METAOBJECT, _
    Me.METATABLE, _
    Me.METAEDITOR, _
    Me.METADESCRIPTION, _
    Me.METAFILE, _
    Me.METAPC, _
    Me.METAPCUSER, _
    Me.METAPROGRAM, _
    Me.METAVALUE, _
    Me.ID_OSOBA, _
    Me.METASPRACOVAT, _
    Me.METASPRACOVATDATUM, _
    Me.METASPRACOVANE, _
    Me.METASPRACOVANEDATUM, _
    Me.METASPRACOVATOSOBA, _
    Me.METAPRIORITA, _
    Me.METAZADAL, _
    Me.METASPRACOVATDATUMTICKS, _
    Me.METADATETIMETICKS, _
    Me.STAMP_TICKS)
    End Sub
    ''' <summary>
    ''' Copies every field of the instance into the cached row for its id, pairing column i with
    ''' arr_N_ALL(i). If tTable has more columns than the 29 list entries, arr_N_ALL(i) throws.
    ''' </summary>
    Public Sub UpdateRow()
        Me.FillArrrayRow()
        Dim rowIndex As Integer = Me.FindRowIndex
        If rowIndex < 0 Then Return
        Dim i As Integer
        For i = 0 To tTable.Columns.Count - 1
            Me.tTable.Rows(rowIndex)(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub

    ''' <summary>
    ''' Linear scan returning the index of the first row whose ID_AUDIT equals this instance's id,
    ''' or -1 when none does. E.g. with ids 7, 42, 42 cached and ID_AUDIT 42, it returns 1.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i)("ID_AUDIT") = Me.ID_AUDIT Then
                Return i
            End If
        Next
        Return -1
    End Function


    ''' <summary>
    ''' Clears the list first so that index i holds the i-th value of this call. Without it, the new
    ''' values would follow the old ones and UpdateRow would read stale entries.
    ''' </summary>
    Public Sub FillArrrayRow()
        Me.arr_N_ALL.Clear()
        Me.arr_N_ALL.Add(Me.ID_AUDIT)
        Me.arr_N_ALL.Add(Me.ID_TASK)
        Me.arr_N_ALL.Add(Me.ID_META)
        Me.arr_N_ALL.Add(Me.METANOTE2)
        Me.arr_N_ALL.Add(Me.METANOTE3)
        Me.arr_N_ALL.Add(Me.METANOTE4)
        Me.arr_N_ALL.Add(Me.METADATETIME)
        Me.arr_N_ALL.Add(Me.METANOTE1)
        Me.arr_N_ALL.Add(Me.IDENTIFIKATOR)
        Me.arr_N_ALL.Add(Me.METAOBJECT)
        Me.arr_N_ALL.Add(Me.METATABLE)
        Me.arr_N_ALL.Add(Me.METAEDITOR)
        Me.arr_N_ALL.Add(Me.METADESCRIPTION)
        Me.arr_N_ALL.Add(Me.METAFILE)
        Me.arr_N_ALL.Add(Me.METAPC)
        Me.arr_N_ALL.Add(Me.METAPCUSER)
        Me.arr_N_ALL.Add(Me.METAPROGRAM)
        Me.arr_N_ALL.Add(Me.METAVALUE)
        Me.arr_N_ALL.Add(Me.ID_OSOBA)
        Me.arr_N_ALL.Add(Me.METASPRACOVAT)
        Me.arr_N_ALL.Add(Me.METASPRACOVATDATUM)
        Me.arr_N_ALL.Add(Me.METASPRACOVANE)
        Me.arr_N_ALL.Add(Me.METASPRACOVANEDATUM)
        Me.arr_N_ALL.Add(Me.METASPRACOVATOSOBA)
        Me.arr_N_ALL.Add(Me.METAPRIORITA)
        Me.arr_N_ALL.Add(Me.METAZADAL)
        Me.arr_N_ALL.Add(Me.METASPRACOVATDATUMTICKS)
        Me.arr_N_ALL.Add(Me.METADATETIMETICKS)
        Me.arr_N_ALL.Add(Me.STAMP_TICKS)
    End Sub


#End Region

#Region "TCMETA_AUDIT.TPROPERTIES"
#Region "TCMETA_AUDIT.TCMETA_AUDIT.TID_TASK"

    ''' <summary>
    ''' Sets ID_TASK on the instance and in the cached row, then starts ID_TASKOnThread. When the id
    ''' has no cached row, only the instance field changes, but the thread still starts.
    ''' </summary>
    Public Sub TID_TASK(ID_TASK As Integer)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        ' FLUSH is held False while the cached row is changed. It is then set back to the value it
        ' had before the save thread is started, so the caller's setting is kept.
        FLUSH = False
        Me.ID_TASK = ID_TASK
        Me.UpdateDataTable(Me.ID_AUDIT, "ID_TASK", ID_TASK)


        ' The thread is created before FLUSH is restored but started after, and the method returns
        ' without waiting for it.
        Dim t As New Threading.Thread(AddressOf ID_TASKOnThread)
        t.Name = "TID_TASK" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TID_META"

    ''' <summary>
    ''' Same steps as TID_TASK for ID_META: instance field, cached cell, then a thread on
    ''' ID_METAOnThread named e.g. "TID_META42" for id 42.
    ''' </summary>
    Public Sub TID_META(ID_META As Integer)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.ID_META = ID_META
        Me.UpdateDataTable(Me.ID_AUDIT, "ID_META", ID_META)


        Dim t As New Threading.Thread(AddressOf ID_METAOnThread)
        t.Name = "TID_META" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETANOTE2"

    ''' <summary>
    ''' Each call starts its own thread, so two quick calls give two threads whose run order the
    ''' runtime does not fix.
    ''' </summary>
    Public Sub TMETANOTE2(METANOTE2 As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METANOTE2 = METANOTE2
        Me.UpdateDataTable(Me.ID_AUDIT, "METANOTE2", METANOTE2)


        Dim t As New Threading.Thread(AddressOf METANOTE2OnThread)
        t.Name = "TMETANOTE2" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETANOTE3"

    ''' <summary>
    ''' Changes only METANOTE3; the other note columns in the cached row keep their values.
    ''' </summary>
    Public Sub TMETANOTE3(METANOTE3 As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METANOTE3 = METANOTE3
        Me.UpdateDataTable(Me.ID_AUDIT, "METANOTE3", METANOTE3)


        Dim t As New Threading.Thread(AddressOf METANOTE3OnThread)
        t.Name = "TMETANOTE3" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETANOTE4"

    ''' <summary>
    ''' The cell written is the first cached row whose ID_AUDIT equals this instance's id.
    ''' </summary>
    Public Sub TMETANOTE4(METANOTE4 As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METANOTE4 = METANOTE4
        Me.UpdateDataTable(Me.ID_AUDIT, "METANOTE4", METANOTE4)


        Dim t As New Threading.Thread(AddressOf METANOTE4OnThread)
        t.Name = "TMETANOTE4" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETADATETIME"

    ''' <summary>
    ''' Changes METADATETIME only. METADATETIMETICKS in the instance and the cache stays as it was;
    ''' it has its own setter, TMETADATETIMETICKS.
    ''' </summary>
    Public Sub TMETADATETIME(METADATETIME As Date)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METADATETIME = METADATETIME
        Me.UpdateDataTable(Me.ID_AUDIT, "METADATETIME", METADATETIME)


        Dim t As New Threading.Thread(AddressOf METADATETIMEOnThread)
        t.Name = "TMETADATETIME" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETANOTE1"

    ''' <summary>
    ''' Same field, cell and thread steps for METANOTE1, with METANOTE1OnThread as the thread body.
    ''' </summary>
    Public Sub TMETANOTE1(METANOTE1 As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METANOTE1 = METANOTE1
        Me.UpdateDataTable(Me.ID_AUDIT, "METANOTE1", METANOTE1)


        Dim t As New Threading.Thread(AddressOf METANOTE1OnThread)
        t.Name = "TMETANOTE1" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TIDENTIFIKATOR"

    ''' <summary>
    ''' IDENTIFIKATOR follows the same order; the cached cell is already changed when
    ''' IDENTIFIKATOROnThread begins.
    ''' </summary>
    Public Sub TIDENTIFIKATOR(IDENTIFIKATOR As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.IDENTIFIKATOR = IDENTIFIKATOR
        Me.UpdateDataTable(Me.ID_AUDIT, "IDENTIFIKATOR", IDENTIFIKATOR)


        Dim t As New Threading.Thread(AddressOf IDENTIFIKATOROnThread)
        t.Name = "TIDENTIFIKATOR" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETAOBJECT"

    ''' <summary>
    ''' Sets METAOBJECT in the instance and cache, then starts METAOBJECTOnThread without waiting.
    ''' </summary>
    Public Sub TMETAOBJECT(METAOBJECT As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METAOBJECT = METAOBJECT
        Me.UpdateDataTable(Me.ID_AUDIT, "METAOBJECT", METAOBJECT)


        Dim t As New Threading.Thread(AddressOf METAOBJECTOnThread)
        t.Name = "TMETAOBJECT" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETATABLE"

    ''' <summary>
    ''' Same steps for METATABLE; an instance whose id is not cached changes only its own field.
    ''' </summary>
    Public Sub TMETATABLE(METATABLE As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METATABLE = METATABLE
        Me.UpdateDataTable(Me.ID_AUDIT, "METATABLE", METATABLE)


        Dim t As New Threading.Thread(AddressOf METATABLEOnThread)
        t.Name = "TMETATABLE" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETAEDITOR"

    ''' <summary>
    ''' Same steps for METAEDITOR, with METAEDITOROnThread as the thread body.
    ''' </summary>
    Public Sub TMETAEDITOR(METAEDITOR As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METAEDITOR = METAEDITOR
        Me.UpdateDataTable(Me.ID_AUDIT, "METAEDITOR", METAEDITOR)


        Dim t As New Threading.Thread(AddressOf METAEDITOROnThread)
        t.Name = "TMETAEDITOR" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETADESCRIPTION"

    ''' <summary>
    ''' Same steps for METADESCRIPTION; the thread is named "TMETADESCRIPTION" followed by the id.
    ''' </summary>
    Public Sub TMETADESCRIPTION(METADESCRIPTION As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METADESCRIPTION = METADESCRIPTION
        Me.UpdateDataTable(Me.ID_AUDIT, "METADESCRIPTION", METADESCRIPTION)


        Dim t As New Threading.Thread(AddressOf METADESCRIPTIONOnThread)
        t.Name = "TMETADESCRIPTION" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETAFILE"

    ''' <summary>
    ''' Same steps for METAFILE, with METAFILEOnThread as the thread body.
    ''' </summary>
    Public Sub TMETAFILE(METAFILE As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METAFILE = METAFILE
        Me.UpdateDataTable(Me.ID_AUDIT, "METAFILE", METAFILE)


        Dim t As New Threading.Thread(AddressOf METAFILEOnThread)
        t.Name = "TMETAFILE" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETAPC"

    ''' <summary>
    ''' Same steps for METAPC, with METAPCOnThread as the thread body.
    ''' </summary>
    Public Sub TMETAPC(METAPC As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METAPC = METAPC
        Me.UpdateDataTable(Me.ID_AUDIT, "METAPC", METAPC)


        Dim t As New Threading.Thread(AddressOf METAPCOnThread)
        t.Name = "TMETAPC" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETAPCUSER"

    ''' <summary>
    ''' Same steps for METAPCUSER, with METAPCUSEROnThread as the thread body.
    ''' </summary>
    Public Sub TMETAPCUSER(METAPCUSER As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METAPCUSER = METAPCUSER
        Me.UpdateDataTable(Me.ID_AUDIT, "METAPCUSER", METAPCUSER)


        Dim t As New Threading.Thread(AddressOf METAPCUSEROnThread)
        t.Name = "TMETAPCUSER" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETAPROGRAM"

    ''' <summary>
    ''' Same steps for METAPROGRAM, with METAPROGRAMOnThread as the thread body.
    ''' </summary>
    Public Sub TMETAPROGRAM(METAPROGRAM As String)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METAPROGRAM = METAPROGRAM
        Me.UpdateDataTable(Me.ID_AUDIT, "METAPROGRAM", METAPROGRAM)


        Dim t As New Threading.Thread(AddressOf METAPROGRAMOnThread)
        t.Name = "TMETAPROGRAM" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETAVALUE"

    ''' <summary>
    ''' The Integer is boxed when passed to UpdateDataTable, and the DataRow converts it to the
    ''' column's type. It throws ArgumentException if it cannot convert it.
    ''' </summary>
    Public Sub TMETAVALUE(METAVALUE As Integer)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METAVALUE = METAVALUE
        Me.UpdateDataTable(Me.ID_AUDIT, "METAVALUE", METAVALUE)


        Dim t As New Threading.Thread(AddressOf METAVALUEOnThread)
        t.Name = "TMETAVALUE" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TID_OSOBA"

    ''' <summary>
    ''' Same steps for ID_OSOBA, with ID_OSOBAOnThread as the thread body.
    ''' </summary>
    Public Sub TID_OSOBA(ID_OSOBA As Integer)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.ID_OSOBA = ID_OSOBA
        Me.UpdateDataTable(Me.ID_AUDIT, "ID_OSOBA", ID_OSOBA)


        Dim t As New Threading.Thread(AddressOf ID_OSOBAOnThread)
        t.Name = "TID_OSOBA" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETASPRACOVAT"

    ''' <summary>
    ''' Same steps for METASPRACOVAT; METASPRACOVATDATUM is not touched and has its own setter.
    ''' </summary>
    Public Sub TMETASPRACOVAT(METASPRACOVAT As Integer)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METASPRACOVAT = METASPRACOVAT
        Me.UpdateDataTable(Me.ID_AUDIT, "METASPRACOVAT", METASPRACOVAT)


        Dim t As New Threading.Thread(AddressOf METASPRACOVATOnThread)
        t.Name = "TMETASPRACOVAT" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETASPRACOVATDATUM"

    ''' <summary>
    ''' Changes the date only; METASPRACOVATDATUMTICKS is left unchanged in both the instance and
    ''' the cache.
    ''' </summary>
    Public Sub TMETASPRACOVATDATUM(METASPRACOVATDATUM As Date)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METASPRACOVATDATUM = METASPRACOVATDATUM
        Me.UpdateDataTable(Me.ID_AUDIT, "METASPRACOVATDATUM", METASPRACOVATDATUM)


        Dim t As New Threading.Thread(AddressOf METASPRACOVATDATUMOnThread)
        t.Name = "TMETASPRACOVATDATUM" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETASPRACOVANE"

    ''' <summary>
    ''' Same steps for METASPRACOVANE; METASPRACOVANEDATUM is set separately by
    ''' TMETASPRACOVANEDATUM.
    ''' </summary>
    Public Sub TMETASPRACOVANE(METASPRACOVANE As Integer)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METASPRACOVANE = METASPRACOVANE
        Me.UpdateDataTable(Me.ID_AUDIT, "METASPRACOVANE", METASPRACOVANE)


        Dim t As New Threading.Thread(AddressOf METASPRACOVANEOnThread)
        t.Name = "TMETASPRACOVANE" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETASPRACOVANEDATUM"

    ''' <summary>
    ''' Same steps for METASPRACOVANEDATUM, with METASPRACOVANEDATUMOnThread as the thread body.
    ''' </summary>
    Public Sub TMETASPRACOVANEDATUM(METASPRACOVANEDATUM As Date)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METASPRACOVANEDATUM = METASPRACOVANEDATUM
        Me.UpdateDataTable(Me.ID_AUDIT, "METASPRACOVANEDATUM", METASPRACOVANEDATUM)


        Dim t As New Threading.Thread(AddressOf METASPRACOVANEDATUMOnThread)
        t.Name = "TMETASPRACOVANEDATUM" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETASPRACOVATOSOBA"

    ''' <summary>
    ''' Same steps for METASPRACOVATOSOBA, with METASPRACOVATOSOBAOnThread as the thread body.
    ''' </summary>
    Public Sub TMETASPRACOVATOSOBA(METASPRACOVATOSOBA As Integer)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METASPRACOVATOSOBA = METASPRACOVATOSOBA
        Me.UpdateDataTable(Me.ID_AUDIT, "METASPRACOVATOSOBA", METASPRACOVATOSOBA)


        Dim t As New Threading.Thread(AddressOf METASPRACOVATOSOBAOnThread)
        t.Name = "TMETASPRACOVATOSOBA" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETAPRIORITA"

    ''' <summary>
    ''' Same steps for METAPRIORITA, with METAPRIORITAOnThread as the thread body.
    ''' </summary>
    Public Sub TMETAPRIORITA(METAPRIORITA As Integer)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METAPRIORITA = METAPRIORITA
        Me.UpdateDataTable(Me.ID_AUDIT, "METAPRIORITA", METAPRIORITA)


        Dim t As New Threading.Thread(AddressOf METAPRIORITAOnThread)
        t.Name = "TMETAPRIORITA" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETAZADAL"

    ''' <summary>
    ''' Same steps for METAZADAL, with METAZADALOnThread as the thread body.
    ''' </summary>
    Public Sub TMETAZADAL(METAZADAL As Integer)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METAZADAL = METAZADAL
        Me.UpdateDataTable(Me.ID_AUDIT, "METAZADAL", METAZADAL)


        Dim t As New Threading.Thread(AddressOf METAZADALOnThread)
        t.Name = "TMETAZADAL" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETASPRACOVATDATUMTICKS"

    ''' <summary>
    ''' Takes a Long for the ticks column. TMETASPRACOVATDATUM does not update it, so callers keep
    ''' the date and its ticks in step themselves.
    ''' </summary>
    Public Sub TMETASPRACOVATDATUMTICKS(METASPRACOVATDATUMTICKS As Long)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METASPRACOVATDATUMTICKS = METASPRACOVATDATUMTICKS
        Me.UpdateDataTable(Me.ID_AUDIT, "METASPRACOVATDATUMTICKS", METASPRACOVATDATUMTICKS)


        Dim t As New Threading.Thread(AddressOf METASPRACOVATDATUMTICKSOnThread)
        t.Name = "TMETASPRACOVATDATUMTICKS" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#Region "TCMETA_AUDIT.TMETADATETIMETICKS"

    ''' <summary>
    ''' Same as the ticks setter above, for METADATETIMETICKS; TMETADATETIME leaves this value
    ''' unchanged.
    ''' </summary>
    Public Sub TMETADATETIMETICKS(METADATETIMETICKS As Long)

        'tTABLE
        Dim oldFlush As Boolean = FLUSH
        FLUSH = False
        Me.METADATETIMETICKS = METADATETIMETICKS
        Me.UpdateDataTable(Me.ID_AUDIT, "METADATETIMETICKS", METADATETIMETICKS)


        Dim t As New Threading.Thread(AddressOf METADATETIMETICKSOnThread)
        t.Name = "TMETADATETIMETICKS" & Me.ID_AUDIT.ToString
        FLUSH = oldFlush
        t.Start()
    End Sub
#End Region
#End Region


#End Region

End Class
End Namespace
