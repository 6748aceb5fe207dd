' Reads META_AUDIT rows in ascending ID_AUDIT order, either for one object, identifier and value
' or for one person. It runs them through the inherited prikaz command and myDao adapter and
' passes each filled table through ConvertTableHTML_back.
Imports O.VAR.myOLEDB
Imports System.Data.Odbc
Imports O.VAR
Imports O.SS.EncryptEngine
Imports O.SS.html

Namespace CCORE
Public Class iCMETA_AUDIT
    Inherits CMETA_AUDIT
    Public Function LoadMetaAudit(ByVal metaobject As String, ByVal metaidentifikator As String, ByVal metavalue As Integer) As DataTable
        ' In the encrypted online mode the two text filters are converted with ConvertToEncrypted
        ' first, so they are compared with the stored form; metavalue is numeric and left as it
        ' is.
        If O.VAR.SharedVariables.Mode = VAR.eMode.Online_MUT_Sync_Encrypted Then
            metaidentifikator = ConvertToEncrypted(metaidentifikator)
            metaobject = ConvertToEncrypted(metaobject)
        End If
        strSQL = "SELECT IDENTIFIKATOR, ID_META, ID_TASK, METADATETIME, METADESCRIPTION, METAEDITOR, METAFILE, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METAOBJECT, METAPC, METAPCUSER, METAPROGRAM, METATABLE, METAVALUE, ID_AUDIT FROM META_AUDIT"
        strSQL = strSQL & " WHERE METAVALUE=" & metavalue.ToString
        strSQL = strSQL & " AND METAOBJECT='" & Replace(metaobject, "'", "''") & "'"
        strSQL = strSQL & " AND IDENTIFIKATOR='" & Replace(metaidentifikator, "'", "''") & "'"
        strSQL = strSQL & " ORDER BY ID_AUDIT"

        ' There is no Try here, so query or fill errors reach the caller.
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim myTable As New DataTable
        myDao.Fill(myTable)
        ConvertTableHTML_back(myTable)
        Return myTable
    End Function
    Public Function LoadMetaAuditOsoba(ByVal IdOsoba As Integer) As DataTable
        strSQL = "SELECT IDENTIFIKATOR, ID_META, ID_TASK, METADATETIME, METADESCRIPTION, METAEDITOR, METAFILE, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METAOBJECT, METAPC, METAPCUSER, METAPROGRAM, METATABLE, METAVALUE, ID_AUDIT FROM META_AUDIT"
        ' This numeric filter is never converted, whatever the mode.
        strSQL = strSQL & " WHERE ID_OSOBA=" & IdOsoba.ToString
        strSQL = strSQL & " ORDER BY ID_AUDIT"

        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim myTable As New DataTable
        myDao.Fill(myTable)
        ConvertTableHTML_back(myTable)
        Return myTable
    End Function
End Class
End Namespace
