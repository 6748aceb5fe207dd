Imports System.IO
Imports O.STORAGE.CORE.CCORE
Imports RENRERA.STORAGE.CZB
Imports Xunit

''' <summary>
''' The storage jobs that keep files as blobs (METABLOB) on the MariaDB server that .ci/mariadb.sh starts:
''' print templates and program/help files (Online), a collection picture and O.PRINT's table download and sync.
''' Each test makes its own files and rows and removes them.
''' </summary>
Public Class StorageServerTests
    Implements IDisposable

    Private Shared ReadOnly Server As String = If(Environment.GetEnvironmentVariable("OFFICE_TEST_ODBC"),
        "Driver={MariaDB Unicode};Server=127.0.0.1;Port=3306;User=office;Password=office;") & "Database=OA;"

    Private ReadOnly mode As O.VAR.eMode = O.VAR.SharedVariables.Mode
    Private ReadOnly design As Boolean = O.VAR.SharedVariables.DesignMode
    Private ReadOnly oldServer As String = O.VAR.Connect.ConnectionStringServer
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "sts" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        O.VAR.SharedVariables.DesignMode = False
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Online
        O.VAR.Connect.ConnectionStringServer = Server
        O.VAR.Connect.ConnectionServer.Close()
        Dim ok As Boolean
        O.VAR.Connect.OpenConnectionServer(ok)
        Assert.True(ok)
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        O.VAR.Connect.ConnectionStringServer = oldServer
        O.VAR.Connect.CloseConnectionServer()
        O.VAR.SharedVariables.Mode = mode
        O.VAR.SharedVariables.DesignMode = design
        Directory.Delete(dir, True)
    End Sub

    Private Shared Sub Write(ByVal file As String, ByVal text As String, ByVal time As Date)
        IO.File.WriteAllText(file, text)
        IO.File.SetLastWriteTime(file, time)
    End Sub

    <Fact>
    Public Sub PrintTemplateUploadsDownloadsComparesAndSyncs()
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Mixed ' the program's mode: the blob lies on the server only
        Dim name As String = "sablona" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim src As String = Path.Combine(dir, name & ".rtf")
        Write(src, "{\rtf1 v1}", New Date(2024, 3, 1, 10, 0, 0))
        Dim p As New iCMETA_OBJECT_PRINT
        Dim id As Integer = p.UploadFile(src, "pozn", "controlTlac")
        Try
            Dim row As DataRow = p.LoadData().Select("ID_META=" & id)(0)
            Assert.Equal(name, row("METANAME"))
            Assert.Equal("RTF", row("METATYPE"))
            Dim zip As String = CStr(row("METAFILE"))
            Assert.EndsWith(name & ".zip", zip)

            ' download: the zipped blob is saved under the chosen name and unpacked beside it
            Directory.CreateDirectory(Path.Combine(dir, "out"))
            Dim dest As String = Path.Combine(dir, "out", name & ".zip")
            Assert.True(p.DownloadFile(zip, dest, Date.Now))
            Assert.Equal("{\rtf1 v1}", File.ReadAllText(Path.Combine(dir, "out", name & ".rtf")))
            Dim cwd As String = Environment.CurrentDirectory
            Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(dir, "Down")).Parent.FullName
            Try
                Assert.True(p.DownloadFile(zip, Date.Now))
            Finally
                Environment.CurrentDirectory = cwd
            End Try

            ' compare: the stored ticks against the file's write time
            File.SetLastWriteTime(zip, New Date(2024, 3, 1, 10, 0, 0))
            Assert.Equal(enmFileAnswer.Same, p.CompareFile(zip))
            File.SetLastWriteTime(zip, New Date(2025, 1, 1))
            Assert.Equal(enmFileAnswer.NewerFile, p.CompareFile(zip))
            File.SetLastWriteTime(zip, New Date(2023, 1, 1))
            Assert.Equal(enmFileAnswer.NewerDatabase, p.CompareFile(zip))
            Assert.Equal(enmFileAnswer.None, p.CompareFile(src)) ' no row holds this name

            ' sync: a newer file on disk is uploaded ...
            Write(src, "{\rtf1 v2}", New Date(2024, 4, 1))
            Dim target As String = src
            Assert.True(p.SynchronizeFile(id, target, False, True))
            Assert.Equal(New Date(2024, 4, 1).Ticks, New CMETA_OBJECT_PRINT(CStr(id)) With {.FLUSH = True}.METATICKS)
            ' ... and a newer database copy is downloaded over an older file
            Write(src, "{\rtf1 old}", New Date(2024, 2, 1))
            Assert.True(p.SynchronizeFile(id, target, False, True))
            Assert.Equal(src, target)
            Assert.Equal("{\rtf1 v2}", File.ReadAllText(src))
        Finally
            Assert.True(New CMETA_OBJECT_PRINT(CStr(id)).DELETE())
        End Try
    End Sub

    <Fact>
    Public Sub ProgramFileUploadsDownloadsAndCompares()
        Dim f As String = Path.Combine(dir, "prog" & Guid.NewGuid.ToString("N").Substring(0, 8) & ".exe")
        Dim data(2999) As Byte
        Call New Random(5).NextBytes(data)
        File.WriteAllBytes(f, data)
        File.SetLastWriteTime(f, New Date(2024, 5, 6, 7, 8, 9))
        Call New iCMETA_OBJECT(False).UploadFile(f)
        Dim m As New iCMETA_OBJECT(True)
        Dim id As Integer = m.GetIDbyFileName(f, False)
        Try
            Assert.True(id > 0)
            Dim down As String = Path.Combine(dir, "down", Path.GetFileName(f))
            Assert.True(m.GetFilebyID(id, down, New Date(2024, 5, 6)))
            Assert.Equal(data, File.ReadAllBytes(down))
            Assert.Equal(New Date(2024, 5, 6), File.GetLastWriteTime(down))
            Assert.False(m.GetFilebyID(-1, down, Date.Now))
            Assert.Equal(data, File.ReadAllBytes(down))
            Assert.Equal(enmFileAnswer.Same, m.CompareFile(f))
            File.SetLastWriteTime(f, New Date(2025, 1, 1))
            Assert.Equal(enmFileAnswer.NewerFile, m.CompareFile(f))
            File.SetLastWriteTime(f, New Date(2023, 1, 1))
            Assert.Equal(enmFileAnswer.NewerDatabase, m.CompareFile(f))
            Assert.Equal(enmFileAnswer.None, m.CompareFile(Path.Combine(dir, "down", "none.exe")))
        Finally
            Assert.True(New CMETA_OBJECT(CStr(id)).DELETE())
        End Try
    End Sub

    ''' <summary>
    ''' Upload stores each prepared SendFolder\NAME.ZIP of a matching program file; Download fetches the rows whose
    ''' file is missing in the program folder into DownloadFolder and unpacks them there.
    ''' </summary>
    <Fact>
    Public Sub ProgramFolderUploadsAndDownloads()
        Dim name As String = "P" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
        For Each d As String In {"app", "send", "down", "app2", Path.Combine("app2", "CR"), Path.Combine("app2", "HELP")}
            Directory.CreateDirectory(Path.Combine(dir, d))
        Next
        Dim exe As String = Path.Combine(dir, "app", name & ".EXE")
        File.WriteAllText(exe, "program 1")
        Call New Office.Utils.Zip().myZip(Path.Combine(dir, "send", name & ".ZIP"), exe)
        File.WriteAllText(Path.Combine(dir, "app2", "README.TXT"), "x")
        Dim count As Integer, answer As New ArrayList
        Assert.True(New iCMETA_OBJECT(False).SynchronizeDir(Path.Combine(dir, "app"), Path.Combine(dir, "send"), "", New ArrayList({".EXE", ".ZIP"}), enmAction.Upload, count, answer, ""))
        Assert.Equal(1, count)
        Dim id As Integer = New iCMETA_OBJECT(True).GetIDbyFileName(name & ".ZIP", False)
        ' a file uploaded on its own has no METAFILEORIG (NULL), which the download must pass over
        Dim lone As String = Path.Combine(dir, name & "S.TXT")
        File.WriteAllText(lone, "s")
        Call New iCMETA_OBJECT(False).UploadFile(lone)
        Dim id2 As Integer = New iCMETA_OBJECT(True).GetIDbyFileName(lone, False)
        Try
            Assert.True(New iCMETA_OBJECT(False).SynchronizeDir(Path.Combine(dir, "app2"), "", Path.Combine(dir, "down"), New ArrayList({".ZIP"}), enmAction.Download, count, answer, ""))
            Assert.Contains(Path.Combine(dir, "down") & "\" & name & ".ZIP", answer.Cast(Of String))
            Assert.Equal("program 1", File.ReadAllText(Path.Combine(dir, "down", name & ".EXE")))
            ' a program folder that holds no file yet lists every record to fetch
            Dim none As New ArrayList, fetch As New ArrayList
            Directory.CreateDirectory(Path.Combine(dir, "empty", "CR")) : Directory.CreateDirectory(Path.Combine(dir, "empty", "HELP"))
            Assert.True(New iCMETA_OBJECT(False).CompareDir(none, fetch, Path.Combine(dir, "empty"), "", Nothing, enmAction.Download, New ArrayList))
            Assert.Contains((Path.Combine(dir, "send") & "\" & name & ".ZIP").ToUpper, fetch.Cast(Of String))
            ' in the offline sync mode the list is refused with a message, and the compare stops
            O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline_MUT_Sync
            Dim box As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler box.Tick, Sub() System.Windows.Forms.Application.OpenForms.OfType(Of System.Windows.Forms.Form).ToList.ForEach(Sub(x) x.Close())
            box.Start()
            Assert.False(New iCMETA_OBJECT(False).CompareDir(none, fetch, Path.Combine(dir, "empty"), "", Nothing, enmAction.Download, New ArrayList))
            box.Stop()
            O.VAR.SharedVariables.Mode = O.VAR.eMode.Online
        Finally
            Assert.True(New CMETA_OBJECT(CStr(id)).DELETE())
            Assert.True(New CMETA_OBJECT(CStr(id2)).DELETE())
        End Try
    End Sub

    ''' <summary>A picture attached to a collection item (015) lies on the server with exactly its file's bytes.</summary>
    <Fact>
    Public Sub CollectionPictureIsStoredOnTheServerWithItsFileBytes()
        Dim m As New CZB_LIBARY_MONEY
        m.ID_MONEY = m.maxID_MONEY + 1
        Assert.True(m.ADD())
        Try
            Dim file As String = Path.Combine(dir, "obr.png")
            Using b As New Bitmap(7, 5)
                b.Save(file, Imaging.ImageFormat.Png)
            End Using
            Dim money As New iCZB_LIBARY_MONEY
            money.UpdateFile(file, m.ID_MONEY, "RESOURCE_FILE1")
            money.DownloadFile(file & ".out", m.ID_MONEY, "RESOURCE_FILE1").Dispose()
            Assert.Equal(IO.File.ReadAllBytes(file), IO.File.ReadAllBytes(file & ".out"))
        Finally
            Assert.True(m.DELETE())
        End Try
    End Sub

    Private Shared Sub Exec(ByVal sql As String)
        Using c As New Odbc.OdbcConnection(Server)
            c.Open()
            Call New Odbc.OdbcCommand(sql, c).ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' O.PRINT copies a server table into the local file, then (in the LOKAL mode) brings it in step by
    ''' STAMP_TICKS: rows gone from the server go, newer rows are fetched again, new rows are added.
    ''' </summary>
    <Fact>
    Public Sub PrintUtilsDownloadAndSyncAServerTable()
        Dim t As String = "T_SYNC_" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
        Exec("CREATE TABLE " & t & " (ID int PRIMARY KEY, NAZOV varchar(50), STAMP_TICKS bigint)")
        Dim oldCs As String = O.PRINT.Utils.ConnectionString, oldDb As String = O.PRINT.Utils.Database
        O.PRINT.Utils.ConnectionString = Server
        O.PRINT.Utils.Database = "OA"
        Dim db As New iCDBMS
        Dim connections = Function()
                              Using c As New Odbc.OdbcConnection(Server)
                                  c.Open()
                                  Return New Odbc.OdbcCommand("SELECT COUNT(*) FROM information_schema.PROCESSLIST", c).ExecuteScalar()
                              End Using
                          End Function
        Dim open As Object = connections()
        Try
            Exec("INSERT INTO " & t & " VALUES (1, 'jeden', 100), (2, 'dva', 100)")
            O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
            Dim u As New O.PRINT.Utils(O.PRINT.Utils.eAction.CM)
            u.DownloadTable(t, "ID")
            Assert.Equal(2, db.LoadTable("SELECT * FROM " & t, False).Rows.Count)

            Exec("UPDATE " & t & " SET NAZOV='prvy', STAMP_TICKS=200 WHERE ID=1")
            Exec("DELETE FROM " & t & " WHERE ID=2")
            Exec("INSERT INTO " & t & " VALUES (3, 'tri', 100)")
            O.VAR.SharedVariables.Mode = O.VAR.eMode.LOKAL
            u.SynchronTablesServerToLocal(t, "ID", Date.Now)
            O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
            Dim local As DataTable = db.LoadTable("SELECT ID, NAZOV FROM " & t & " ORDER BY ID", False)
            Assert.Equal({"1 prvy", "3 tri"}, local.Rows.Cast(Of DataRow).Select(Function(r) r(0) & " " & r(1)))
            Assert.Equal(open, connections()) ' each call closed its server connection
        Finally
            O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
            db.Execute("DROP TABLE " & t)
            db.Execute("DROP TABLE " & t & "_connect")
            Exec("DROP TABLE " & t)
            O.PRINT.Utils.ConnectionString = oldCs
            O.PRINT.Utils.Database = oldDb
        End Try
    End Sub

    ''' <summary>The start's settings file on a database of this test holding server table t (rows 1 and 3).</summary>
    Private Function TablesServer(ByVal db As String, ByVal t As String) As String
        Exec("DROP DATABASE IF EXISTS " & db)
        Exec("CREATE DATABASE " & db)
        Exec("CREATE TABLE " & db & "." & t & " (ID int PRIMARY KEY, NAZOV varchar(50), STAMP_TICKS bigint)")
        Exec("INSERT INTO " & db & "." & t & " VALUES (1, 'prvy', 200), (3, 'tri', 100)")
        Dim file As String = Path.Combine(dir, "DBMSsettings.xml")
        IO.File.WriteAllText(file, IO.File.ReadAllText(Start.frmMain.SettingsFile).Replace("<Database>OA</Database>", "<Database>" & db & "</Database>"))
        Return file
    End Function

    Private Shared Function LocalRows(ByVal t As String) As String()
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
        Dim local As DataTable = New iCDBMS().LoadTable("SELECT ID, NAZOV FROM " & t & " ORDER BY ID", False)
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Mixed
        Return local.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0) & " " & r(1))).ToArray
    End Function

    ''' <summary>Data → Download tables (in the program's Mixed mode): each table of the server database is rebuilt in the local file.</summary>
    <Fact>
    Public Sub DownloadTablesEntryRebuildsTheServerTablesInTheLocalFile()
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Mixed
        Dim db As String = "tbl_test_" & Process.GetCurrentProcess().Id, t As String = "T_DOWN_" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
        Dim file As String = TablesServer(db, t)
        Try
            Assert.Equal("Tables downloaded: 1" & vbCrLf & t, Start.frmMain.DownloadTables(file))
            Assert.Equal({"1 prvy", "3 tri"}, LocalRows(t))
        Finally
            O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
            Call New iCDBMS().Execute("DROP TABLE IF EXISTS " & t)
            Exec("DROP DATABASE " & db)
        End Try
    End Sub

    ''' <summary>
    ''' Data → Synchronize tables (in the program's Mixed mode): a row gone from the server goes, a row changed
    ''' there (newer STAMP_TICKS) is fetched again, a new one is added.
    ''' </summary>
    <Fact>
    Public Sub SynchronizeTablesEntryBringsTheServerRowsIntoTheLocalFile()
        Dim db As String = "tbl_test_" & Process.GetCurrentProcess().Id, t As String = "T_SYNC_" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
        Dim file As String = TablesServer(db, t), local As New iCDBMS
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
        Assert.True(local.Execute("CREATE TABLE " & t & " (ID INTEGER, NAZOV VARCHAR(50), STAMP_TICKS INTEGER)"))
        Assert.True(local.Execute("INSERT INTO " & t & " VALUES (1, 'jeden', 100)"))
        Assert.True(local.Execute("INSERT INTO " & t & " VALUES (2, 'dva', 100)"))
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Mixed
        Try
            Assert.Equal("Tables synchronized (changed since " & O.VAR.SharedVariables.LastSynchron & "): 1" & vbCrLf & t, Start.frmMain.SynchronizeTables(file))
            Assert.Equal(O.VAR.eMode.Mixed, O.VAR.SharedVariables.Mode)
            Assert.Equal({"1 prvy", "3 tri"}, LocalRows(t))
        Finally
            O.VAR.SharedVariables.Mode = O.VAR.eMode.Offline
            local.Execute("DROP TABLE IF EXISTS " & t)
            local.Execute("DROP TABLE IF EXISTS " & t & "_connect")
            Exec("DROP DATABASE " & db)
        End Try
    End Sub

    ''' <summary>A program folder with a report in CR and a help file in HELP.</summary>
    Private Function ProgramFolder(ByVal name As String) As String
        Dim app As String = Path.Combine(dir, "app")
        Directory.CreateDirectory(Path.Combine(app, "CR"))
        Directory.CreateDirectory(Path.Combine(app, "HELP"))
        File.WriteAllText(Path.Combine(app, "CR", "R" & name & ".RPT"), "report")
        File.WriteAllText(Path.Combine(app, "HELP", "H" & name & ".HTM"), "<p>help</p>")
        Return app
    End Function

    ''' <summary>Deletes the META_OBJECT rows of the uploaded zips.</summary>
    Private Shared Sub DeleteUploads(ByVal ParamArray zips() As String)
        For Each z As String In zips
            Dim id As Integer = New iCMETA_OBJECT(True).GetIDbyFileName(z, False)
            If id > 0 Then Call New CMETA_OBJECT(CStr(id)).DELETE()
        Next
    End Sub

    ''' <summary>Data → Upload program files: each file of CR and HELP goes up zipped, marked with its folder.</summary>
    <Fact>
    Public Sub UploadProgramFilesEntrySendsTheReportAndHelpFiles()
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Mixed
        Dim name As String = Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
        Dim app As String = ProgramFolder(name)
        Try
            Dim report As String = Start.frmMain.UploadProgramFiles(app)
            Assert.StartsWith("Files uploaded: 2", report)
            Assert.StartsWith("Files uploaded: 0", Start.frmMain.UploadProgramFiles(app))
            Dim rows As DataTable = New iCMETA_OBJECT(True).SELECTDATA1()
            For Each f As String() In {({"CR", "R" & name & ".RPT"}), ({"HELP", "H" & name & ".HTM"})}
                Dim zip As String = Path.GetFileNameWithoutExtension(f(1)) & ".ZIP"
                Assert.Contains(zip, report)
                Dim row As DataRow = rows.Select("METAFILEORIG='" & f(1) & "'").Single
                Assert.Equal("\" & f(0), row("META_SPECIAL_FOLDER"))
                Assert.EndsWith(zip, CStr(row("METAFILE")))
            Next
        Finally
            DeleteUploads("R" & name & ".ZIP", "H" & name & ".ZIP")
        End Try
    End Sub

    ''' <summary>Data → Download program files: the uploaded files come back down, unpacked, into a fresh program folder.</summary>
    <Fact>
    Public Sub DownloadProgramFilesEntryUnpacksIntoAFreshProgramFolder()
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Mixed
        Dim name As String = Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
        Start.frmMain.UploadProgramFiles(ProgramFolder(name))
        Dim fresh As String = Path.Combine(dir, "fresh")
        Directory.CreateDirectory(fresh)
        File.WriteAllText(Path.Combine(fresh, "Start.exe"), "x")
        Try
            Dim report As String = Start.frmMain.DownloadProgramFiles(fresh)
            Assert.Contains("R" & name & ".ZIP", report)
            Assert.Equal("report", File.ReadAllText(Path.Combine(fresh, "CR", "R" & name & ".RPT")))
            Assert.Equal("<p>help</p>", File.ReadAllText(Path.Combine(fresh, "HELP", "H" & name & ".HTM")))
        Finally
            DeleteUploads("R" & name & ".ZIP", "H" & name & ".ZIP")
        End Try
    End Sub

End Class
