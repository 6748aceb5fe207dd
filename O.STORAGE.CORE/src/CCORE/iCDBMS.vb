' Runs SQL against the local or the server connection, chosen from SharedVariables.Mode at the
' moment of each call, either filling a DataTable or executing a statement, and rewrites string
' cells between encrypted and plain form. Every call reuses the single prikaz command, so its
' connection is reassigned from VAR.Connect each time. Failures are shown in a message box and
' reported through the return value instead of being thrown.
Imports System.Windows.Forms
Imports O.SS.EncryptEngine
Imports O.SS.html
Imports O.VAR.myOLEDB

Namespace CCORE
Public Class iCDBMS
    Inherits cMain
    Private varKonst As connect
    Public strSQL As String
    Public prikaz As New O.VAR.myOLEDB.Command

    Public Sub New()
        MyBase.New()
        prikaz.ConnectionLocal = VAR.Connect.ConnectionLocal
    End Sub
    Public Function LoadTable(ByVal sql As String, ByVal kodovanie As Boolean) As DataTable
        Try

            If VAR.SharedVariables.Mode = VAR.eMode.Online_MUT_Sync_Encrypted Then
                prikaz.ConnectionServer = VAR.Connect.ConnectionServer
            Else
                prikaz.ConnectionLocal = VAR.Connect.ConnectionLocal
            End If
            prikaz.CommandText = sql
            myDao.SelectCommand = prikaz
            Dim myTable As New DataTable
            myDao.Fill(myTable)
            ConvertTableHTML_back(myTable, kodovanie)
            Return myTable
        Catch ex As Exception
            MsgBox(Err.Description)
            ' Callers get Nothing, not an empty table, when the query or the fill fails.
            Return Nothing
        End Try

    End Function

    Public Function Execute(ByVal sql As String) As Boolean
        Try
            If VAR.SharedVariables.Mode = VAR.eMode.Online_MUT_Sync_Encrypted Then
                prikaz.ConnectionServer = VAR.Connect.ConnectionServer
            Else
                prikaz.ConnectionLocal = VAR.Connect.ConnectionLocal
                prikaz.IsCodebook = True ' locally only, also in Mixed mode
            End If
            prikaz.CommandText = sql
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MsgBox(Err.Description)
            Return False
        End Try
    End Function
    Public Function DecryptTable(ByVal myTable As DataTable, ByVal TableName As String, ByVal PrimaryIndex As String, ByVal decrypt As Boolean) As Boolean
        Dim FieldName, strValue, strPrikaz, strIndexValue As String
        Try
            ' Each converted string cell gets its own UPDATE, keyed on the row's PrimaryIndex
            ' value inserted unquoted, so that column must be numeric; e.g. ID 5 and NAME '*x'
            ' with decrypt set give UPDATE T SET NAME = '<converted>' WHERE ID=5.
            For i = 0 To myTable.Rows.Count - 1
                For j = 0 To myTable.Columns.Count - 1
                    strIndexValue = myTable.Rows(i).Item(PrimaryIndex).ToString
                    strValue = myTable.Rows(i).Item(j).ToString
                    ' DBNull and non-string cells are skipped.
                    If myTable.Rows(i).Item(j).GetType.ToString = "System.String" Then
                        If decrypt Then
                            ' A leading * is treated as already encrypted; the first string cell
                            ' without it (or with it, when encrypting) ends the column scan for
                            ' that row, leaving the later columns as they are.
                            If Not (strValue.StartsWith("*")) Then Exit For
                            strValue = ConvertToDecrypted(strValue)
                        Else
                            If strValue.StartsWith("*") Then Exit For
                            strValue = ConvertToEncrypted(strValue)
                        End If
                        FieldName = myTable.Columns(j).ToString
                        strPrikaz = "UPDATE " & TableName & " SET " & FieldName & " = '" & Replace(strValue, "'", "''") & "' WHERE " & PrimaryIndex & "=" & strIndexValue
                        Execute(strPrikaz)

                    End If
                Next
                Debug.WriteLine(i + 1 & "/" & myTable.Rows.Count.ToString)
            Next
            Return True
        Catch
            ' After the message the function falls through to the default False.
            MessageBox.Show(Err.Description)
        End Try
    End Function

End Class
End Namespace
