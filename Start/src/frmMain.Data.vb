Imports O.SS
Imports O.STORAGE.CORE.CCORE

Partial Class frmMain

    ''' <summary>
    ''' The data layer (006, 010): the server settings file that the start reads; the server jobs of O.PRINT
    ''' (012: the server's tables into the local file) and of META_OBJECT (013: the program's CR and HELP files).
    ''' </summary>
    Private Sub AddDataEntries()
        AddMenu("Data", "Database settings", Sub() OpenDBMS(SettingsFile).ShowDialog(),
            "Download tables", Sub() Report("Download tables", Function() DownloadTables(SettingsFile)),
            "Synchronize tables", Sub() Report("Synchronize tables", Function() SynchronizeTables(SettingsFile)),
            "Upload program files", Sub() Report("Upload program files", Function() UploadProgramFiles(Environment.CurrentDirectory)),
            "Download program files", Sub() Report("Download program files", Function() DownloadProgramFiles(Environment.CurrentDirectory)))
    End Sub

    ''' <summary>Shows what a job reports, or its failure.</summary>
    Private Shared Sub Report(ByVal title As String, ByVal job As Func(Of String))
        Dim text As String
        Try
            text = job()
        Catch ex As Exception
            text = "Failed: " & ex.Message
        End Try
        MessageBox.Show(text, title)
    End Sub

    ''' <summary>
    ''' O.PRINT on the server of a settings file's default row, writing into the local file (eAction.CM);
    ''' each table it reports done goes into tables.
    ''' </summary>
    Private Shared Function PrintUtils(ByVal file As String, ByVal tables As List(Of String)) As O.PRINT.Utils
        Dim cs As New LoginDBMS.cLoadConnString
        O.PRINT.Utils.ConnectionString = cs.LoadConnectionString(file)
        O.PRINT.Utils.Database = cs.DBMSDatabase
        Dim u As New O.PRINT.Utils(O.PRINT.Utils.eAction.CM)
        AddHandler u.MySynchronFileChange, Sub(t, i, n) tables.Add(t)
        Return u
    End Function

    ''' <summary>Rebuilds the local file's tables from the server; the time is kept for the next synchronisation.</summary>
    Public Shared Function DownloadTables(ByVal file As String) As String
        Dim tables As New List(Of String), time As Date = Date.Now
        PrintUtils(file, tables).DownloadAllTables()
        O.VAR.SharedVariables.LastSynchron = time
        Return "Tables downloaded: " & tables.Count & vbCrLf & String.Join(vbCrLf, tables)
    End Function

    ''' <summary>
    ''' Brings the rows changed on the server since the last download or synchronisation into the local file,
    ''' in the LOKAL mode, the only one in which SynchronTablesServerToLocal works.
    ''' </summary>
    Public Shared Function SynchronizeTables(ByVal file As String) As String
        Dim tables As New List(Of String), time As Date = Date.Now, since As Date = O.VAR.SharedVariables.LastSynchron
        Dim mode As O.VAR.eMode = O.VAR.SharedVariables.Mode
        O.VAR.SharedVariables.Mode = O.VAR.eMode.LOKAL
        Try
            PrintUtils(file, tables).SynchronizeAllTables(since)
        Finally
            O.VAR.SharedVariables.Mode = mode
        End Try
        O.VAR.SharedVariables.LastSynchron = time
        Return "Tables synchronized (changed since " & since & "): " & tables.Count & vbCrLf & String.Join(vbCrLf, tables)
    End Function

    ''' <summary>
    ''' Zips each file of the program folder's CR and HELP into its tmp folder and uploads the zips, each
    ''' marked with its folder, so that the download puts it back there.
    ''' </summary>
    Public Shared Function UploadProgramFiles(ByVal dir As String) As String
        Dim send As String = IO.Directory.CreateDirectory(IO.Path.Combine(dir, "tmp")).FullName
        Dim n As Integer, a As New ArrayList, files As New List(Of String)
        For Each folder As String In {"CR", "HELP"}
            Dim ext As New ArrayList({".ZIP"})
            For Each f As String In IO.Directory.GetFiles(IO.Directory.CreateDirectory(IO.Path.Combine(dir, folder)).FullName)
                Call New Office.Utils.Zip().myZip(IO.Path.Combine(send, IO.Path.GetFileNameWithoutExtension(f).ToUpper & ".ZIP"), f)
                ext.Add(IO.Path.GetExtension(f).ToUpper)
            Next
            Call New iCMETA_OBJECT(False).SynchronizeDir(IO.Path.Combine(dir, folder), send, "", ext, enmAction.Upload, n, a, "\" & folder)
            files.AddRange(a.Cast(Of String))
        Next
        Return "Files uploaded: " & files.Count & vbCrLf & String.Join(vbCrLf, files)
    End Function

    ''' <summary>Fetches the program files missing or older in the program folder (root, CR, HELP) and unpacks them there.</summary>
    Public Shared Function DownloadProgramFiles(ByVal dir As String) As String
        Dim n As Integer, a As New ArrayList
        For Each folder As String In {"CR", "HELP"}
            IO.Directory.CreateDirectory(IO.Path.Combine(dir, folder))
        Next
        Call New iCMETA_OBJECT(False).SynchronizeDir(dir, "", dir, New ArrayList({".ZIP"}), enmAction.Download, n, a, "")
        Return "Files downloaded: " & n & vbCrLf & String.Join(vbCrLf, a.Cast(Of String))
    End Function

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
