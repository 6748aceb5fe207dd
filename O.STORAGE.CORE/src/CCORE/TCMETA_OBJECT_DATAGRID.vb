' Keeps a process-wide DataTable cache of META_OBJECT_DATAGRID rows in step with an object's
' fields, and hands each database write to a background thread. LoadTable fills or filters the
' cache, while AddRow, UpdateRow, DeleteLocalTable and UpdateDataTable change it in memory,
' matching rows by the ID_META_DATAGRID column. Each T-prefixed method first applies the change to
' the fields and the cache, then starts a named thread running the matching OnThread method, so it
' returns before that write finishes. Because tTable and arr_N_ALL are Shared, every instance
' works on the same cache and scratch list. The column order of tTable must match the order of the
' fields in AddRow and FillArrrayRow.
Imports System.Threading

Namespace CCORE
Public Class TCMETA_OBJECT_DATAGRID
Inherits CMETA_OBJECT_DATAGRID

''' <summary>
''' Cache shared by all instances. LoadTable(True) gives it its columns and rows, so AddRow and
''' UpdateRow depend on a full load having run first.
''' </summary>
Public Shared tTable As New System.Data.DataTable

''' <summary>
''' Both constructors point the shared command object at the local and server connections held in
''' O.VAR.Connect, so every later query runs through them.
''' </summary>
Public Sub New(ByVal x_ID_META_DATAGRID As String) 
Me.ID_META_DATAGRID = x_ID_META_DATAGRID
Me.prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
Me.prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
End Sub
Public Sub New() 
Me.prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
Me.prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
End Sub

''' <summary>
''' Scratch list that FillArrrayRow refills on each UpdateRow call. Being Shared, one list serves
''' all instances.
''' </summary>
Public Shared arr_N_ALL As New ArrayList
''' <summary>
''' The cache gets the new row at once, and the database write runs on a thread named "TADD" plus
''' the id. The row is added even if that write later fails.
''' </summary>
Public Sub TADD() 
Me.AddRow() 
Dim newThread As New System.Threading.Thread(AddressOf ADDOnThread)
newThread.Name = "TADD" & Me.ID_META_DATAGRID.ToString
newThread.Start()
End Sub


''' <summary>
''' The cached row is removed before the delete thread starts, so LoadTable(False) stops returning
''' it straight away.
''' </summary>
Public Sub TDELETE() 
Me.DeleteLocalTable(Me.ID_META_DATAGRID) 
Dim newThread As New System.Threading.Thread(AddressOf DELETEOnThread)
newThread.Name = "TDELETE" & Me.ID_META_DATAGRID.ToString
newThread.Start()
End Sub


''' <summary>
''' If the row is not in the cache, UpdateRow changes nothing, but the save thread is still started.
''' </summary>
Public Sub TUPDATE() 
' The cached row is rewritten from this object's fields before the save thread is started.
Me.UpdateRow() 
Dim newThread As New System.Threading.Thread(AddressOf UPDATEOnThread)
newThread.Name = "TUPDATE" & Me.ID_META_DATAGRID.ToString
newThread.Start()
End Sub


''' <summary>
''' With refresh False no query runs and the current cache is returned. Otherwise the whole table is
''' re-read into the same shared instance, so earlier callers holding tTable see the new rows.
''' </summary>
Public Function LoadTable(ByVal refresh As Boolean) As System.Data.DataTable 
If refresh = False Then
Return tTable 
Else 
Me.strSQL = "SELECT * FROM META_OBJECT_DATAGRID" 
Me.prikaz.CommandText = Me.strSQL
Me.myDao.SelectCommand = Me.prikaz 
' Clear runs before Fill so that rows already cached are replaced rather than kept alongside the
' fresh copy.
tTable.Clear()
myDao.Fill(tTable)
O.SS.html.ConvertTableHTML_back(tTable, True)
Return tTable 
End If
End Function

''' <summary>
''' With refresh True this reads one id from the database, appends the rows to the cache and returns
''' the fresh table. With False it returns only cached rows, for example all rows whose id is 7, and
''' an empty table if none match.
''' </summary>
Public Function LoadTable(ByVal xID_META_DATAGRID As Integer, ByVal refresh As Boolean) As System.Data.DataTable 
Dim dt As New System.Data.DataTable 
Dim row As System.Data.DataRow 
if refresh = True then
Me.strSQL = "SELECT * FROM META_OBJECT_DATAGRID  WHERE ID_META_DATAGRID = " & xID_META_DATAGRID.ToString()
Me.prikaz.CommandText = Me.strSQL
Me.myDao.SelectCommand = Me.prikaz 
myDao.Fill(dt)
O.SS.html.ConvertTableHTML_back(dt, True)
' Imported rows are appended without removing an existing copy. UpdateLocalTable deletes first so
' the cache holds one row per id.
For i As Integer = 0 To dt.Rows.Count - 1 
row = dt.Rows(i)
tTable.ImportRow(row)
Next 
Return dt 
else 
' Clone copies the cache's columns but none of its rows, so only matching rows are imported below.
dt = tTable.Clone()
For i As Integer = 0 To tTable.Rows.Count - 1 
' ToInt32 throws OverflowException for a value outside the Integer range.
if System.convert.ToInt32 (tTable.Rows(i)("ID_META_DATAGRID")) = xID_META_DATAGRID then
row = tTable.Rows(i)
dt.ImportRow(row)
End If
Next 
Return dt 
End If
End Function


''' <summary>
''' Removes only the first cached row with this id. It returns True whether or not a row was found.
''' </summary>
Private Function DeleteLocalTable(ByVal xID_META_DATAGRID As Integer) As Boolean 
For i As Integer = 0 To tTable.Rows.Count - 1 
if System.convert.ToInt32 (tTable.Rows(i)("ID_META_DATAGRID")) = xID_META_DATAGRID then
tTable.Rows.RemoveAt (i)
' The loop's upper bound was fixed before RemoveAt shortened the collection, so the loop has to
' stop here rather than read past the end.
Exit For 
End If
Next 
Return true 
End Function

''' <summary>
''' Refreshes one cached row from the database. The delete must come first, because LoadTable(id,
''' True) only appends. It always returns True.
''' </summary>
Public Function UpdateLocalTable(ByVal xID_META_DATAGRID As Integer) As Boolean 
Me.DeleteLocalTable(xID_META_DATAGRID) 
Me.LoadTable(xID_META_DATAGRID, true) 
Return true 
End Function


''' <summary>
''' Writes one cell of the first cached row whose id equals Row. If no row matches, nothing happens
''' and no error is raised.
''' </summary>
Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
For i As Integer = 0 To tTable.Rows.Count - 1 
if tTable.Rows(i)("ID_META_DATAGRID") = Row then
tTable.Rows(i)(Column) = Value
Exit Sub 
End If
Next
End Sub

''' <summary>
''' Rows.Add assigns values by position, so this argument list must keep the cache's column order.
''' It fails if tTable has fewer columns than the 25 values passed.
''' </summary>
Public Sub AddRow()
tTable.Rows.Add(Me.ID_META_DATAGRID, Me.NAMEFORM, Me.NAMEDATAGRID, Me.NAMEGRIDCOLUMN, Me.COLSTATUS, Me.ID_PERSON, Me.COLORDER, Me.COLSORT, Me.COLFROZEN, Me.METAHEADERTEXT, Me.METADATAPROPERTYNAME, Me.METATYPEWATCH, Me.METATYPE, Me.METAAUTOSIZE, Me.METAALLIGMENT, Me.STAMP_TICKS, Me.R, Me.G, Me.B, Me.METAHEADERTEXT_ENG, Me.METAHEADERTEXT_GE, Me.METAHEADERTEXT_CZ, Me.METAHEADERTEXT_PL, Me.METAHEADERTEXT_ES, Me.METAHEADERTEXT_RU )
End Sub


''' <summary>
''' Rewrites every column of this object's cached row from arr_N_ALL, matching columns to list
''' entries by position.
''' </summary>
Public Sub UpdateRow()
FillArrrayRow()
Dim ix As Integer = Me.FindRowIndex()
' FindRowIndex returns 0 when the id is absent, so the id at that index is checked again. For
' example, with cached ids 3 and 5 and this id 7, ix is 0, row 0 holds 3, and the method exits.
If tTable.Rows.Count = 0 OrElse tTable.Rows(ix)("ID_META_DATAGRID") <> Me.ID_META_DATAGRID Then Exit Sub
For i As Integer = 0 To tTable.Columns.Count - 1 
' Column i receives list entry i, so FillArrrayRow must list the fields in the cache's column
' order, and the cache may hold no more than 25 columns.
tTable.Rows(ix)(tTable.Columns(i).ColumnName) = arr_N_ALL(i)
Next 
End Sub

''' <summary>
''' Scans from the top and keeps the first match. An absent id and an id in row 0 both give 0, so
''' callers must check the row's id themselves.
''' </summary>
Public Function FindRowIndex() As Integer
Dim ix As Integer 
For i As Integer = 0 To tTable.Rows.Count - 1 
if tTable.Rows(i)("ID_META_DATAGRID") = Me.ID_META_DATAGRID then
ix = i 
Exit For 
End If
Next
Return ix 
End Function

''' <summary>
''' The order here mirrors AddRow and must stay aligned with tTable's columns, because UpdateRow
''' copies entries by position.
''' </summary>
Public Sub FillArrrayRow()
arr_N_ALL.Clear()
arr_N_ALL.Add(Me.ID_META_DATAGRID)
arr_N_ALL.Add(Me.NAMEFORM)
arr_N_ALL.Add(Me.NAMEDATAGRID)
arr_N_ALL.Add(Me.NAMEGRIDCOLUMN)
arr_N_ALL.Add(Me.COLSTATUS)
arr_N_ALL.Add(Me.ID_PERSON)
arr_N_ALL.Add(Me.COLORDER)
arr_N_ALL.Add(Me.COLSORT)
arr_N_ALL.Add(Me.COLFROZEN)
arr_N_ALL.Add(Me.METAHEADERTEXT)
arr_N_ALL.Add(Me.METADATAPROPERTYNAME)
arr_N_ALL.Add(Me.METATYPEWATCH)
arr_N_ALL.Add(Me.METATYPE)
arr_N_ALL.Add(Me.METAAUTOSIZE)
arr_N_ALL.Add(Me.METAALLIGMENT)
arr_N_ALL.Add(Me.STAMP_TICKS)
arr_N_ALL.Add(Me.R)
arr_N_ALL.Add(Me.G)
arr_N_ALL.Add(Me.B)
arr_N_ALL.Add(Me.METAHEADERTEXT_ENG)
arr_N_ALL.Add(Me.METAHEADERTEXT_GE)
arr_N_ALL.Add(Me.METAHEADERTEXT_CZ)
arr_N_ALL.Add(Me.METAHEADERTEXT_PL)
arr_N_ALL.Add(Me.METAHEADERTEXT_ES)
arr_N_ALL.Add(Me.METAHEADERTEXT_RU)
End Sub

''' <summary>
''' Each T-setter that follows uses this same pattern for one column: it updates the field and the
''' cached cell, then starts a thread named after the setter plus the id to write that column.
''' </summary>
Public Sub TNAMEFORM(ByVal NAMEFORM As String) 
' FLUSH is held False while the field and the cached cell are set, then put back to the caller's
' value before the save thread is started.
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.NAMEFORM = NAMEFORM
Me.UpdateDataTable (Me.ID_META_DATAGRID, "NAMEFORM", NAMEFORM) 
' The thread is created while FLUSH is still False, but it starts only after FLUSH is restored, so
' it runs with the caller's value.
Dim newThread As New System.Threading.Thread(AddressOf NAMEFORMOnThread)
newThread.Name = "TNAMEFORM" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

''' <summary>
''' The cell is found through UpdateDataTable by this object's id, so if the row is not cached only
''' the field changes, and the thread is still started.
''' </summary>
Public Sub TNAMEDATAGRID(ByVal NAMEDATAGRID As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.NAMEDATAGRID = NAMEDATAGRID
Me.UpdateDataTable (Me.ID_META_DATAGRID, "NAMEDATAGRID", NAMEDATAGRID) 
Dim newThread As New System.Threading.Thread(AddressOf NAMEDATAGRIDOnThread)
newThread.Name = "TNAMEDATAGRID" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TNAMEGRIDCOLUMN(ByVal NAMEGRIDCOLUMN As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.NAMEGRIDCOLUMN = NAMEGRIDCOLUMN
Me.UpdateDataTable (Me.ID_META_DATAGRID, "NAMEGRIDCOLUMN", NAMEGRIDCOLUMN) 
Dim newThread As New System.Threading.Thread(AddressOf NAMEGRIDCOLUMNOnThread)
newThread.Name = "TNAMEGRIDCOLUMN" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

''' <summary>
''' The Int32 setters from here differ from the string ones only in the type of value passed to the
''' field and the cache.
''' </summary>
Public Sub TCOLSTATUS(ByVal COLSTATUS As Int32) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.COLSTATUS = COLSTATUS
Me.UpdateDataTable (Me.ID_META_DATAGRID, "COLSTATUS", COLSTATUS) 
Dim newThread As New System.Threading.Thread(AddressOf COLSTATUSOnThread)
newThread.Name = "TCOLSTATUS" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TID_PERSON(ByVal ID_PERSON As Int32) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.ID_PERSON = ID_PERSON
Me.UpdateDataTable (Me.ID_META_DATAGRID, "ID_PERSON", ID_PERSON) 
Dim newThread As New System.Threading.Thread(AddressOf ID_PERSONOnThread)
newThread.Name = "TID_PERSON" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TCOLORDER(ByVal COLORDER As Int32) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.COLORDER = COLORDER
Me.UpdateDataTable (Me.ID_META_DATAGRID, "COLORDER", COLORDER) 
Dim newThread As New System.Threading.Thread(AddressOf COLORDEROnThread)
newThread.Name = "TCOLORDER" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

''' <summary>
''' Each call starts its own thread. Two quick calls for the same column can therefore run their
''' writes in either order.
''' </summary>
Public Sub TCOLSORT(ByVal COLSORT As Int32) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.COLSORT = COLSORT
Me.UpdateDataTable (Me.ID_META_DATAGRID, "COLSORT", COLSORT) 
Dim newThread As New System.Threading.Thread(AddressOf COLSORTOnThread)
newThread.Name = "TCOLSORT" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TCOLFROZEN(ByVal COLFROZEN As Int32) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.COLFROZEN = COLFROZEN
Me.UpdateDataTable (Me.ID_META_DATAGRID, "COLFROZEN", COLFROZEN) 
Dim newThread As New System.Threading.Thread(AddressOf COLFROZENOnThread)
newThread.Name = "TCOLFROZEN" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TMETAHEADERTEXT(ByVal METAHEADERTEXT As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METAHEADERTEXT = METAHEADERTEXT
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METAHEADERTEXT", METAHEADERTEXT) 
Dim newThread As New System.Threading.Thread(AddressOf METAHEADERTEXTOnThread)
newThread.Name = "TMETAHEADERTEXT" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TMETADATAPROPERTYNAME(ByVal METADATAPROPERTYNAME As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METADATAPROPERTYNAME = METADATAPROPERTYNAME
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METADATAPROPERTYNAME", METADATAPROPERTYNAME) 
Dim newThread As New System.Threading.Thread(AddressOf METADATAPROPERTYNAMEOnThread)
newThread.Name = "TMETADATAPROPERTYNAME" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TMETATYPEWATCH(ByVal METATYPEWATCH As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METATYPEWATCH = METATYPEWATCH
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METATYPEWATCH", METATYPEWATCH) 
Dim newThread As New System.Threading.Thread(AddressOf METATYPEWATCHOnThread)
newThread.Name = "TMETATYPEWATCH" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TMETATYPE(ByVal METATYPE As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METATYPE = METATYPE
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METATYPE", METATYPE) 
Dim newThread As New System.Threading.Thread(AddressOf METATYPEOnThread)
newThread.Name = "TMETATYPE" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TMETAAUTOSIZE(ByVal METAAUTOSIZE As Int32) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METAAUTOSIZE = METAAUTOSIZE
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METAAUTOSIZE", METAAUTOSIZE) 
Dim newThread As New System.Threading.Thread(AddressOf METAAUTOSIZEOnThread)
newThread.Name = "TMETAAUTOSIZE" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TMETAALLIGMENT(ByVal METAALLIGMENT As Int32) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METAALLIGMENT = METAALLIGMENT
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METAALLIGMENT", METAALLIGMENT) 
Dim newThread As New System.Threading.Thread(AddressOf METAALLIGMENTOnThread)
newThread.Name = "TMETAALLIGMENT" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

''' <summary>
''' R, G and B are stored as three separate columns, each with its own setter and write thread, so
''' changing a colour takes three calls.
''' </summary>
Public Sub TR(ByVal R As Int32) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.R = R
Me.UpdateDataTable (Me.ID_META_DATAGRID, "R", R) 
Dim newThread As New System.Threading.Thread(AddressOf ROnThread)
newThread.Name = "TR" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TG(ByVal G As Int32) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.G = G
Me.UpdateDataTable (Me.ID_META_DATAGRID, "G", G) 
Dim newThread As New System.Threading.Thread(AddressOf GOnThread)
newThread.Name = "TG" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TB(ByVal B As Int32) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.B = B
Me.UpdateDataTable (Me.ID_META_DATAGRID, "B", B) 
Dim newThread As New System.Threading.Thread(AddressOf BOnThread)
newThread.Name = "TB" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

''' <summary>
''' The header text setters for each language share the same pattern and write only their own
''' column.
''' </summary>
Public Sub TMETAHEADERTEXT_ENG(ByVal METAHEADERTEXT_ENG As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METAHEADERTEXT_ENG = METAHEADERTEXT_ENG
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METAHEADERTEXT_ENG", METAHEADERTEXT_ENG) 
Dim newThread As New System.Threading.Thread(AddressOf METAHEADERTEXT_ENGOnThread)
newThread.Name = "TMETAHEADERTEXT_ENG" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TMETAHEADERTEXT_GE(ByVal METAHEADERTEXT_GE As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METAHEADERTEXT_GE = METAHEADERTEXT_GE
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METAHEADERTEXT_GE", METAHEADERTEXT_GE) 
Dim newThread As New System.Threading.Thread(AddressOf METAHEADERTEXT_GEOnThread)
newThread.Name = "TMETAHEADERTEXT_GE" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TMETAHEADERTEXT_CZ(ByVal METAHEADERTEXT_CZ As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METAHEADERTEXT_CZ = METAHEADERTEXT_CZ
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METAHEADERTEXT_CZ", METAHEADERTEXT_CZ) 
Dim newThread As New System.Threading.Thread(AddressOf METAHEADERTEXT_CZOnThread)
newThread.Name = "TMETAHEADERTEXT_CZ" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TMETAHEADERTEXT_PL(ByVal METAHEADERTEXT_PL As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METAHEADERTEXT_PL = METAHEADERTEXT_PL
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METAHEADERTEXT_PL", METAHEADERTEXT_PL) 
Dim newThread As New System.Threading.Thread(AddressOf METAHEADERTEXT_PLOnThread)
newThread.Name = "TMETAHEADERTEXT_PL" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

Public Sub TMETAHEADERTEXT_ES(ByVal METAHEADERTEXT_ES As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METAHEADERTEXT_ES = METAHEADERTEXT_ES
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METAHEADERTEXT_ES", METAHEADERTEXT_ES) 
Dim newThread As New System.Threading.Thread(AddressOf METAHEADERTEXT_ESOnThread)
newThread.Name = "TMETAHEADERTEXT_ES" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub

''' <summary>
''' Like the setters before it, this returns as soon as the thread is started, without waiting for
''' the write to finish.
''' </summary>
Public Sub TMETAHEADERTEXT_RU(ByVal METAHEADERTEXT_RU As String) 
Dim flushInit As Boolean = FLUSH
FLUSH = False
Me.METAHEADERTEXT_RU = METAHEADERTEXT_RU
Me.UpdateDataTable (Me.ID_META_DATAGRID, "METAHEADERTEXT_RU", METAHEADERTEXT_RU) 
Dim newThread As New System.Threading.Thread(AddressOf METAHEADERTEXT_RUOnThread)
newThread.Name = "TMETAHEADERTEXT_RU" & Me.ID_META_DATAGRID.ToString
FLUSH = flushInit
newThread.Start()
End Sub
End Class
End Namespace
