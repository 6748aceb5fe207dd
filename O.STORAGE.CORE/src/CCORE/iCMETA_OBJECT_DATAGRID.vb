' Reads and deletes per-user column settings for data grids, stored in META_OBJECT_DATAGRID and
' keyed by form name, grid name and person ID. Each method builds its SQL text with single quotes
' in names doubled and runs it through the inherited prikaz command. In OFFLINE mode,
' DeleteRecord, LoadColumns and FindId first pass names through EncryptEngine.ConvertToEncrypted
' so they match the stored form; FindColumn does not. LoadColumns returns each column's settings
' spread across parallel lists.
Imports System.Drawing
Imports O.SS
Namespace CCORE
Public Class iCMETA_OBJECT_DATAGRID
    Inherits CMETA_OBJECT_DATAGRID
#Region "Functions and subs"
    ''' <summary>
    ''' Returns the ID_META_DATAGRID of the row for this form, grid, person and column. When no row
    ''' matches, ExecuteScalar gives Nothing and CInt turns that into 0; any exception yields -1.
    ''' </summary>
    Public Function FindColumn(ByVal FormName As String, ByVal GridName As String, ByVal IdPerson As Int32, ByVal ColumnName As String) As Int32
        Try
            strSQL = "SELECT ID_META_DATAGRID FROM " & " META_OBJECT_DATAGRID"
            strSQL = strSQL & " WHERE NAMEFORM='" & Replace(FormName, "'", "''") & "' AND NAMEDATAGRID='" & Replace(GridName, "'", "''") & "' AND"
            strSQL = strSQL & " ID_PERSON=" & IdPerson.ToString()
            strSQL = strSQL & " AND NAMEGRIDCOLUMN='" & Replace(ColumnName, "'", "''") & "'"
            prikaz.CommandText = strSQL
            Return CInt(prikaz.ExecuteScalar())
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Deletes every column row for the given form, grid and person, so all stored settings for
    ''' that grid and user go at once. Any exception gives False.
    ''' </summary>
    Public Function DeleteRecord(ByVal FormName As String, ByVal GridName As String, ByVal IdPerson As Int32) As Boolean
        Try
            If O.VAR.SharedVariables.Mode = VAR.eMode.OFFLINE Then
                FormName = EncryptEngine.ConvertToEncrypted(FormName)
                GridName = EncryptEngine.ConvertToEncrypted(GridName)
            End If
            strSQL = "DELETE FROM " & "META_OBJECT_DATAGRID"
            strSQL = strSQL & " WHERE NAMEFORM='" & Replace(FormName, "'", "''") & "' AND NAMEDATAGRID='" & Replace(GridName, "'", "''") & "' AND"
            strSQL = strSQL & " ID_PERSON=" & IdPerson.ToString()
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears all nine lists, then adds one entry per stored column to each, in COLORDER order, so
    ''' index i in every list describes the same column. A failure while building or running the
    ''' query gives False.
    ''' </summary>
    Public Function LoadColumns(ByVal FormName As String, ByVal GridName As String, ByVal IdPerson As Int32, _
  ByRef aName As ArrayList, ByRef aStatus As ArrayList, _
  ByRef aFrozen As ArrayList, ByRef aCaption As ArrayList, _
  ByRef aDataProperty As ArrayList, _
  ByRef aDataType As ArrayList, _
  ByRef aDataColor As ArrayList, _
 ByRef aRank As ArrayList, ByRef aCaptionLang As ArrayList) As Boolean
        Dim xRED As String
        Dim xGR As String
        Dim xBLUE As String
        Dim myColor As Color
        Dim myMetaObjectDataGridTable As DataTable
        Try
            If O.VAR.SharedVariables.Mode = VAR.eMode.OFFLINE Then
                FormName = EncryptEngine.ConvertToEncrypted(FormName)
                GridName = EncryptEngine.ConvertToEncrypted(GridName)
            End If
            strSQL = "SELECT NAMEGRIDCOLUMN,COLSTATUS,COLFROZEN,"
            strSQL = strSQL & " METAHEADERTEXT,METADATAPROPERTYNAME,METATYPE,R,G,B,COLORDER,METAHEADERTEXT_ENG,METAHEADERTEXT_GE,METAHEADERTEXT_CZ,METAHEADERTEXT_PL,METAHEADERTEXT_ES,METAHEADERTEXT_RU" & " FROM " & "META_OBJECT_DATAGRID"
            strSQL = strSQL & " WHERE NAMEFORM='" & Replace(FormName, "'", "''") & "' AND NAMEDATAGRID='" & Replace(GridName, "'", "''") & "'"
            strSQL = strSQL & " AND ID_PERSON=" & IdPerson.ToString()
            strSQL = strSQL & " ORDER BY COLORDER"
            prikaz.CommandText = strSQL
            aName.Clear()
            aStatus.Clear()
            aFrozen.Clear()
            aCaption.Clear()
            aDataProperty.Clear()
            aDataType.Clear()
            aDataColor.Clear()
            aRank.Clear()
            aCaptionLang.Clear()

            myMetaObjectDataGridTable = New DataTable
            myDao.SelectCommand = prikaz
            myDao.Fill(myMetaObjectDataGridTable)
            ' Errors inside the row loop are caught here, so the lists keep whatever was added
            ' before the error and the method still returns True.
            Try
                For i = 0 To myMetaObjectDataGridTable.Rows.Count - 1
                    aName.Add(html.ConvertToHTML_back(myMetaObjectDataGridTable.Rows(i)(0).ToString, True))
                    aStatus.Add(myMetaObjectDataGridTable.Rows(i)(1))
                    aFrozen.Add(myMetaObjectDataGridTable.Rows(i)(2))
                    aCaption.Add(html.ConvertToHTML_back(myMetaObjectDataGridTable.Rows(i)(3).ToString, True))
                    aDataProperty.Add(html.ConvertToHTML_back(myMetaObjectDataGridTable.Rows(i)(4).ToString, True))
                    aDataType.Add(html.ConvertToHTML_back(myMetaObjectDataGridTable.Rows(i)(5).ToString, True))
                    xRED = myMetaObjectDataGridTable.Rows(i)(6).ToString
                    xGR = myMetaObjectDataGridTable.Rows(i)(7).ToString
                    xBLUE = myMetaObjectDataGridTable.Rows(i)(8).ToString
                    aRank.Add(myMetaObjectDataGridTable.Rows(i)(9))
                    ' One Hashtable per column maps the language keys to the raw header-text
                    ' cells. These cells are not passed through ConvertToHTML_back and may be
                    ' DBNull.
                    Dim aHashCaption As Hashtable = New Hashtable
                    aHashCaption.Add("ENG", myMetaObjectDataGridTable.Rows(i)(10))
                    aHashCaption.Add("GE", myMetaObjectDataGridTable.Rows(i)(11))
                    aHashCaption.Add("CZ", myMetaObjectDataGridTable.Rows(i)(12))
                    aHashCaption.Add("PL", myMetaObjectDataGridTable.Rows(i)(13))
                    aHashCaption.Add("ES", myMetaObjectDataGridTable.Rows(i)(14))
                    aHashCaption.Add("RU", myMetaObjectDataGridTable.Rows(i)(15))
                    aCaptionLang.Add(aHashCaption)
                    ' By operator precedence, a color is built only when R is not empty and the
                    ' three values are not all "255". For example, 255,0,0 gives red, while
                    ' 255,255,255 or an empty R gives Nothing, the Color structure's default.
                    If ((xRED = "") Or ((xRED <> "255") Or (xGR <> "255") Or (xBLUE <> "255")) = 0) = False Then
                        Try
                            ' The string components are converted to integers implicitly.
                            ' Non-numeric or out-of-range values throw, and the color falls back
                            ' to Nothing.
                            myColor = Color.FromArgb(xRED, xGR, xBLUE)
                        Catch ex As Exception
                            myColor = Nothing
                        End Try
                    Else
                        myColor = Nothing
                    End If
                    aDataColor.Add(myColor)
                Next
            Catch ex As Exception

            End Try
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Works like FindColumn, but takes the person from O.VAR.SharedVariables.UserID and converts
    ''' all three names in OFFLINE mode. That conversion runs outside the Try, so an exception there
    ''' propagates instead of returning -1.
    ''' </summary>
    Public Function FindId(ByVal FormName As String, ByVal ColName As String, ByVal GridName As String) As Int32
        If O.VAR.SharedVariables.Mode = VAR.eMode.OFFLINE Then
            FormName = EncryptEngine.ConvertToEncrypted(FormName)
            ColName = EncryptEngine.ConvertToEncrypted(ColName)
            GridName = EncryptEngine.ConvertToEncrypted(GridName)
        End If
        Try
            strSQL = "SELECT ID_META_DATAGRID FROM " & "META_OBJECT_DATAGRID"
            strSQL = strSQL & " WHERE NAMEFORM='" & Replace(FormName, "'", "''") & "'"
            strSQL = strSQL & " AND NAMEDATAGRID='" & Replace(GridName, "'", "''") & "'"
            strSQL = strSQL & " AND NAMEGRIDCOLUMN='" & Replace(ColName, "'", "''") & "'"
            strSQL = strSQL & " AND ID_PERSON=" & O.VAR.SharedVariables.UserID.ToString()
            prikaz.CommandText = strSQL
            Return CInt(prikaz.ExecuteScalar())
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Removes the grid settings of every person whose ID_PERSON is above 1, keeping the rows for 1
    ''' and below. There is no Try, so a failing command throws; True means the delete completed.
    ''' </summary>
    Public Function DeleteOthersUsers() As Boolean
        prikaz.CommandText = "DELETE FROM META_OBJECT_DATAGRID WHERE ID_PERSON>1"
        prikaz.ExecuteNonQuery()
        Return True
    End Function
#End Region
End Class
End Namespace
