' Keeps application options in config\options.xml as one record whose columns are option names.
' GetTable calls Check before every load, so a missing folder or file is created first.
' returnValue reads a column from the first row of the first table, and saveValue changes that row
' and writes the file back only on a change.
Imports MAIN.UI
Imports MAIN.VAR
Imports MAIN.VAR.SharedVariables

Public Class options
    Public Shared Function Check() As Boolean
        ' The folder must exist before StreamWriter can create the file inside it.
        If IO.Directory.Exists(ApplicationDir & "config") = False Then
            IO.Directory.CreateDirectory(ApplicationDir & "config")
        End If
        ' An existing file is left untouched; only a missing one gets the empty OPTIONS/SAVE
        ' skeleton.
        If IO.File.Exists(ApplicationDir & "config\options.xml") = False Then
            Dim file = ApplicationDir & "config\options.xml"
            Dim txt As New IO.StreamWriter(file)
            Dim str As String = """"
            txt.WriteLine("<?xml version=" & str & "1.0" & str & " standalone=" & str & "yes" & str & "?>")
            txt.WriteLine("<OPTIONS>")
            txt.WriteLine("  <SAVE>")
            txt.WriteLine("  </SAVE>")
            txt.WriteLine("</OPTIONS>")
            txt.WriteLine("")
            txt.Close()
        End If
        Return True
    End Function
    Public Shared Function returnValue(ByVal nSave As String, ByVal file As String) As String
        ' An empty path falls back to the default options file.
        If file = "" Then file = ApplicationDir & "config\options.xml"
        Dim dSet As DataSet = GetTable(file)
        Dim row As DataRow = dSet.Tables(0).Rows(0)
        Try
            ' The column is looked up by the upper-cased name, and a missing column throws, which
            ' yields an empty string.
            Return row(UCase(nSave))
        Catch
            Return ""
        End Try
    End Function
    Public Shared Function returnValue(ByVal nSave As String) As String
        Return returnValue(nSave, ApplicationDir & "config\options.xml")
    End Function
    Public Shared Function saveValue(ByVal nSave As String, ByVal value As String) As String
        Dim dSet As DataSet = GetTable()
        Dim oWrite As Boolean = False
        Dim dTable = dSet.Tables(0)
        ' A Nothing value changes nothing; an unknown name first gets a new column so the row can
        ' hold it.
        If value Is Nothing = False Then
            If (dTable.Columns.Contains(nSave) = False) Then
                dTable.Columns.Add(nSave)
                dTable.Rows(0)(nSave) = value
                oWrite = True
            ElseIf dTable.Rows(0)(nSave) <> value Then
                dTable.Rows(0)(nSave) = value
                oWrite = True
            End If
        End If
        ' The file is rewritten only when a column was added or a value differs.
        If oWrite Then
            dSet.WriteXml(ApplicationDir & "config\options.xml")
        End If
        dTable = Nothing
    End Function
    Friend Shared Function GetTable(Optional ByVal file As String = Nothing) As DataSet
        Dim status As New DataSet
        Check()
        ' A read error is shown in a dialog only for the default file; for a caller-given path it
        ' propagates.
        If file Is Nothing Then
            Try
                status.ReadXml(ApplicationDir + "config\options.xml")
            Catch
                Dim MSG As New msgboxLORVATRO(msgboxLORVATRO.dlg.msgboxLORVATRO_Error, Err.Description, "")
                MSG.ShowDialog()
            End Try
        Else
            status.ReadXml(file)
        End If
        Return status
    End Function
End Class
