Imports O.SS

Partial Class frmMain

    ''' <summary>The data layer (006, 010): the server settings file that the start reads.</summary>
    Private Sub AddDataEntries()
        AddMenu("Data", "Database settings", Sub() OpenDBMS(SettingsFile).ShowDialog())
    End Sub

    ''' <summary>config\DBMSsettings.xml beside the program: Program.Main reads the server connection from it.</summary>
    Public Shared ReadOnly Property SettingsFile As String
        Get
            Return IO.Path.Combine(Environment.CurrentDirectory, "config", "DBMSsettings.xml")
        End Get
    End Property

    ''' <summary>
    ''' frmDBMS on the settings file's default row (else its first row; a new row when the file has none),
    ''' with the stored values decoded as cLoadConnString decodes them.
    ''' </summary>
    Public Shared Function OpenDBMS(ByVal file As String) As LoginDBMS.frmDBMS
        Dim f As New LoginDBMS.frmDBMS With {.FileName = file, .myNew = True, .ID = 1, .myOption = "3", .myType = "SQL", .myDefault = True}
        Dim ds As New DataSet
        If IO.File.Exists(file) Then ds.ReadXml(file)
        If ds.Tables.Contains("Connection") AndAlso ds.Tables("Connection").Rows.Count > 0 Then
            Dim t As DataTable = ds.Tables("Connection"), i As Integer = 0
            For r As Integer = 0 To t.Rows.Count - 1
                If t.Columns.Contains("Default") AndAlso CStr(t.Rows(r)("Default")) = "1" Then i = r
            Next
            Dim v = Function(c As String) If(t.Columns.Contains(c) AndAlso Not IsDBNull(t.Rows(i)(c)), html.ConvertToHTML_back(CStr(t.Rows(i)(c)), True), "")
            f.myTable = t : f.myNew = False : f.ID = i + 1
            f.myUser = v("Login") : f.myPasswd = v("Password") : f.myDriver = v("Driver") : f.myServer = v("Server")
            f.myDatabase = v("Database") : f.myDescription = v("Description") : f.myDefault = v("Default") = "1"
            If v("Option") <> "" Then f.myOption = v("Option")
            If v("Type") <> "" Then f.myType = v("Type")
        End If
        Return f
    End Function

End Class
