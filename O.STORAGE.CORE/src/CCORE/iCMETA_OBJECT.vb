' Keeps files as binary blobs in the server's META_OBJECT table over ODBC. Each row also carries
' the file's name, its original path, a special folder and its last-write time in METATICKS.
' Constructing with Load=True opens a server connection and caches the full row list in
' LocalTableData, and file-name lookups use that list unless told to reload. SynchronizeDir drives
' a folder sync: CompareDir builds index-aligned lists of files and records, downloads then go
' GetFilebyFilename, GetFilebyID, GetFile and unzip, and uploads insert a row with ADD and fill
' its blob with UpdateFile. Newer or older is decided by comparing METATICKS with a file's
' LastWriteTime.Ticks.
Imports System.IO
Imports System.Security.Cryptography
Imports O.VAR.Enumerators
Imports O.VAR.myOLEDB
Imports office.Utils
Imports O.VAR
Imports O.SS.EncryptEngine
Imports O.SS.html

Namespace CCORE

Public Class iCMETA_OBJECT
    Inherits CMETA_OBJECT
    Private eFileAnswer As enmFileAnswer
    ''' <summary>
    ''' Row list cached by the constructor when Load is True; it stays empty otherwise and becomes
    ''' Nothing in offline sync mode.
    ''' </summary>
    Private LocalTableData As New DataTable
    ''' <summary>
    ''' Server command, connection and adapter shared by the queries in this class; SRVO is opened
    ''' only by the Load constructor.
    ''' </summary>
    Private SRVprikaz As New Odbc.OdbcCommand
    Private SRVO As New Odbc.OdbcConnection
    Private SRVDao As New Odbc.OdbcDataAdapter

    Public Sub New(ByVal Load As Boolean)
        MyBase.New()
        If Load Then
            SRVprikaz.CommandText = strSQL
            SRVO.ConnectionString = O.VAR.Connect.ConnectionStringServer
            SRVO.Open()
            SRVprikaz.Connection = SRVO
            LocalTableData = SELECTDATA1()
        End If
    End Sub
    Public Function SELECTDATA1() As DataTable
        ' Offline sync mode has no server list: the user is told, and Nothing is returned, which
        ' CompareDir checks and GetIDbyFileName turns into -1 through its Catch.
        If O.VAR.SharedVariables.Mode = VAR.eMode.Offline_MUT_Sync Then
            MsgBox("Aktualizacia nie je možná v off-line režime.")
            Return Nothing
        End If
        strSQL = "SELECT METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAFILEORIG, METADIRORIG,ID_META,META_SPECIAL_FOLDER FROM META_OBJECT"
        ' Rows with a negative ID_META are left out of every list built here.
        strSQL = strSQL & "  WHERE ID_META>-1"
        strSQL = strSQL & "  ORDER BY ID_META"
        SRVprikaz.CommandText = strSQL
        ' When the Load constructor has not bound SRVO, the command falls back to the shared
        ' O.VAR.Connect.ConnectionServer; LoadData and DeleteAll use SRVprikaz without this check,
        ' so one of these must have run first.
        If SRVprikaz.Connection Is Nothing Then
            SRVprikaz.Connection = O.VAR.Connect.ConnectionServer
        End If
        SRVDao.SelectCommand = SRVprikaz
        Dim myTable As New DataTable
        SRVDao.Fill(myTable)
        ConvertTableHTML_back(myTable)
        Return myTable
    End Function
    Public Function LoadData(ByVal myObject As String) As DataTable
        ' In encrypted online mode the object name is converted first, so it matches the stored
        ' METAOBJECT form.
        If O.VAR.SharedVariables.Mode = VAR.eMode.Online_MUT_Sync_Encrypted Then
            myObject = ConvertToEncrypted(myObject)

        End If
        strSQL = "SELECT METACREATEDATE, METACREATOR, METADATETIME, METADIR, METAEDITOR, METAFILE, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METATICKS, METATYPE, METAUPDATEDATE, METAVERSION, ID_META FROM META_OBJECT"
        strSQL = strSQL & " WHERE METAOBJECT='" & Replace(myObject, "'", "''") & "'"
        SRVprikaz.CommandText = strSQL
        SRVDao.SelectCommand = SRVprikaz
        Dim myTable As New DataTable
        SRVDao.Fill(myTable)
        ConvertTableHTML_back(myTable)
        Return myTable
    End Function
    Public Function GetFilebyID(ByVal idMeta As Integer, ByVal DestinationPath As String, ByVal DateWrite As Date) As Boolean
        Try
            ' An ID of 0 (no match) skips the query and returns the default False; -1 reaches the
            ' query, finds no row and makes GetFile return False.
            If idMeta <> 0 Then
                strSQL = "SELECT METABLOB FROM META_OBJECT WHERE ID_META=" & idMeta.ToString
                Return GetFile(strSQL, DestinationPath, DateWrite)
            End If
        Catch
            Return False
        End Try

    End Function
    Public Function GetFilebyFilename(ByVal SourceFilePath As String, ByVal DestinationPath As String, ByVal DateWrite As Date) As Boolean
        Try
            Dim id As Integer
            ' The lookup uses the cached list without reloading, so a record added after
            ' construction is not found.
            id = GetIDbyFileName(SourceFilePath, False)
            Return GetFilebyID(id, DestinationPath, DateWrite)
        Catch
            Return False
        End Try
    End Function
    Public Function DeleteAll() As Boolean
        Try
            ' Removes every row and blob on the server; any error gives False.
            strSQL = "DELETE FROM META_OBJECT"
            SRVprikaz.CommandText = strSQL
            SRVprikaz.ExecuteNonQuery()
            Return True
        Catch
            Return False
        End Try

    End Function
    Private Function GetFile(ByVal strStatement As String, ByVal FileDestination As String, ByVal DateCreate As Date) As Boolean
        Dim inArray As Byte()
        Dim infi As FileInfo
        ' Runs the field strSQL, which GetFilebyID has just set to the same statement that is
        ' passed in as strStatement.
        SRVprikaz.CommandText = strSQL
        Try
            ' A query error or a DBNull blob fails the cast, and no row gives Nothing: both return
            ' False before the destination is touched.
            inArray = DirectCast(SRVprikaz.ExecuteScalar, Byte())
            If inArray Is Nothing Then Return False
        Catch
            Return False
        End Try
        Try
            ' Missing folders are created first, and an existing file is deleted before the blob
            ' is written in full.
            If Not (Directory.Exists(Path.GetDirectoryName(FileDestination))) Then
                Directory.CreateDirectory(Path.GetDirectoryName(FileDestination))
            End If

            If File.Exists(FileDestination) Then
                Kill(FileDestination)
            End If
            Dim FS As New FileStream(FileDestination, FileMode.Create)
            FS.Write(inArray, 0, inArray.Length)
            FS.Close()
            FS = Nothing
            infi = New FileInfo(FileDestination)
            ' The write time is set to DateCreate instead of the moment of writing; SynchronizeDir
            ' passes Date.Now.
            infi.LastWriteTime = DateCreate
        Catch ex As Exception
            MsgBox(Err.Description)
            Return False
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Matches on file name only, ignoring the directory, case-sensitively and first match wins, so
    ''' duplicate names in different folders resolve to the lowest ID_META. Returns 0 when nothing
    ''' matches and -1 on any error.
    ''' </summary>
    Public Function GetIDbyFileName(ByVal FileName As String, ByVal LoadListAgain As Boolean) As Integer
        Try
            Dim data As DataTable
            If LoadListAgain Then
                data = SELECTDATA1()
            Else
                data = LocalTableData
            End If
            For i = 0 To data.Rows.Count - 1

                If Path.GetFileName(FileName) = Path.GetFileName(data.Rows(i).Item("METAFILE").ToString) Then
                    Return Convert.ToInt32(data.Rows(i).Item("ID_META"))
                End If
            Next
            ' Nothing converts to 0 for an Integer result.
            Return Nothing
        Catch
            Return -1
        End Try
    End Function
    Public Function UploadFile(ByVal FileName As String) As Boolean
        Dim meta As New iCMETA_OBJECT(False)
        Dim LastID As Integer
        Dim infi As New System.IO.FileInfo(FileName)

        meta.FLUSH = False
        ' The new ID is one past maxID_META; ADD inserts the row, then UpdateFile reads the file
        ' and stores its blob, deleting the row again if that fails.
        LastID = meta.maxID_META + 1
        meta.ID_META = LastID
        meta.METACREATEDATE = infi.CreationTime
        meta.METADATETIME = Date.Now
        meta.METAEDITOR = SharedVariables.UserName
        meta.METAFILE = FileName

        meta.METAUPDATEDATE = infi.LastWriteTime
        meta.METACREATOR = VAR.SharedVariables.UserName
        meta.METATICKS = Convert.ToDouble(infi.LastWriteTime.Ticks)
        ' METADIR records the process working directory, not the folder that holds the file.
        meta.METADIR = Environment.CurrentDirectory
        meta.ADD()
        meta.UpdateFile(LastID, FileName)
    End Function
    ''' <summary>
    ''' Download fetches records that are missing or newer locally into DownloadFolder, or into
    ''' their special subfolder, and unzips each one. Upload adds a new record for every local file
    ''' whose extension matches and that has no record as new as it. intCount and aAnswer report the
    ''' files processed.
    ''' </summary>
    Public Function SynchronizeDir(ByVal CompareFolder As String, ByVal SendFolder As String, ByVal DownloadFolder As String, ByVal aExt As ArrayList, ByVal eAction As enmAction, ByRef intCount As Int32, ByRef aAnswer As ArrayList, ByVal SpecialFolder As String) As Boolean 'Porovnanie adresarov a vyhodenie LISTU suborov do SendFiles
        Dim infi As FileInfo
        Dim SendFiles As New ArrayList
        Dim CompareFiles As New ArrayList
        Dim aSpecialFolder As New ArrayList
        Dim meta As New iCMETA_OBJECT(True)
        ' The output counter and list are reset, so they hold only this call's results.
        intCount = 0
        aAnswer.Clear()
        SendFiles.Clear()
        CompareFiles.Clear()
        CompareDir(SendFiles, CompareFiles, CompareFolder, SendFolder, aExt, eAction, aSpecialFolder)
        ' In Download mode SendFiles holds the local listing, so when the CR, HELP and root
        ' folders are all empty nothing is downloaded.
        If SendFiles.Count >= 1 Then
            If eAction = enmAction.Download Then

                meta = New iCMETA_OBJECT(True)
                ' CompareDir fills CompareFiles and aSpecialFolder together, so index i pairs a
                ' record's upper-cased METAFILE with its special folder; ArrayList.IndexOf
                ' compares exactly, so aExt must hold upper-case extensions.
                For i = 0 To CompareFiles.Count - 1
                    If aExt.IndexOf(Path.GetExtension(CompareFiles(i))) <> -1 Then
                        Dim destPath As String
                        ' The special folder is appended to DownloadFolder with no separator, so
                        ' it must carry its own: DownloadFolder C:\App, folder \HELP and file
                        ' A.ZIP give C:\App\HELP\A.ZIP.
                        If aSpecialFolder.Item(i).ToString.Length > 0 Then
                            ' Records whose folder fails IsSubFolderName are skipped and not
                            ' counted.
                            If Not IsSubFolderName(aSpecialFolder.Item(i).ToString) Then Continue For
                            destPath = DownloadFolder & aSpecialFolder.Item(i).ToString & "\" & Path.GetFileName(CompareFiles(i))
                        Else
                            destPath = DownloadFolder & "\" & Path.GetFileName(CompareFiles(i))
                        End If

                        ' The blob is written to destPath and then unzipped into that same folder;
                        ' only successful writes are counted and listed in aAnswer.
                        If meta.GetFilebyFilename(CompareFiles(i), destPath, Date.Now) Then
                            intCount += 1

                            Dim zip As New Zip

                            zip.myUnZip(destPath, Path.GetDirectoryName(destPath))
                            aAnswer.Add(destPath)
                        End If
                    End If
                Next i

            ElseIf eAction = enmAction.Upload Then
                Dim specialfiles As New ArrayList
                specialfiles.Clear()
                ' U.EXE is never uploaded; the name is compared in upper case.
                specialfiles.Add("U.EXE")
                For i = 0 To SendFiles.Count - 1
                    ' SendFiles(i) is the .ZIP path that CompareDir derived for the source
                    ' CompareFiles(i), so aExt needs .ZIP here as well as the source extensions
                    ' tested in CompareDir, and the zip must already exist in SendFolder for
                    ' UpdateFile to read.
                    If aExt.IndexOf(Path.GetExtension(SendFiles(i))) <> -1 Then
                        If specialfiles.IndexOf(Path.GetFileName(CompareFiles(i)).ToUpper) = -1 Then

                            ' Dates and ticks come from the source file, not the zip, which
                            ' matches the source-file comparison CompareDir makes on the next
                            ' upload.
                            infi = New FileInfo(CompareFiles(i).ToString)
                            meta = New iCMETA_OBJECT(False)
                            meta.FLUSH = False
                            Dim LastID As Integer
                            LastID = meta.maxID_META + 1
                            meta.ID_META = LastID
                            meta.METACREATEDATE = infi.CreationTime
                            meta.METADATETIME = Date.Now
                            meta.METAEDITOR = SharedVariables.UserName
                            meta.METAFILE = SendFiles(i).ToString
                            meta.METAUPDATEDATE = infi.LastWriteTime
                            meta.METACREATOR = VAR.SharedVariables.UserName
                            meta.METATICKS = Convert.ToDouble(infi.LastWriteTime.Ticks)
                            meta.METADIR = Environment.CurrentDirectory
                            meta.METAFILEORIG = Path.GetFileName(CompareFiles(i))
                            meta.METADIRORIG = CompareFiles(i)
                            meta.META_SPECIAL_FOLDER = SpecialFolder
                            meta.ADD()
                            ' Only a stored blob counts; when UpdateFile fails, it has already
                            ' deleted the row just added.
                            If meta.UpdateFile(LastID, SendFiles(i).ToString) Then
                                intCount += 1
                                aAnswer.Add(SendFiles(i).ToString)
                            End If
                        End If
                    End If
                Next i

            End If
        End If
        Return True
    End Function

    Private Shared Function IsSubFolderName(ByVal folder As String) As Boolean
        ' Splits on both separators; a trimmed segment of two or more characters made only of dots
        ' and spaces rejects the whole name, e.g. \..\SYS gives False while \HELP and a single .
        ' pass.
        For Each part As String In folder.Split("\"c, "/"c)
            Dim name As String = part.Trim()
            If name.Length > 1 AndAlso name.Trim("."c).Trim().Length = 0 Then Return False
        Next
        Return True
    End Function

    Public Function CompareDir(ByRef aSendFiles As ArrayList, ByRef aCompareFiles As ArrayList, ByVal CompareFolder As String, ByVal SendFolder As String, ByVal aExt As ArrayList, ByVal eAction As enmAction, ByRef aSpecialFolder As ArrayList) As Boolean ''Porovna obsah adresara v CR s obsahom prikaz.
        Dim aFiles As New ArrayList
        Dim ss, r As Int32
        Dim infi, infi2 As FileInfo
        Dim Name As String = ""
        ' Only aCompareFiles is cleared; aSendFiles and aSpecialFolder are appended to, so callers
        ' pass fresh lists.
        aCompareFiles.Clear()
        Dim data As DataTable
        data = SELECTDATA1()
        ' In offline sync mode there is no list; SELECTDATA1 has shown why.
        If data Is Nothing Then Return False
        If eAction = enmAction.Upload Then
            ' Upload scans only the top level of CompareFolder, and paths are upper-cased before
            ' the extension test.
            For Each strF As String In Directory.GetFiles(CompareFolder)
                Dim strFile As String = strF
                strFile = strFile.ToUpper
                If aExt.IndexOf(Path.GetExtension(strFile)) > -1 Then
                    ' Each source gets a zip name at the same index in aSendFiles: SendFolder
                    ' D:\OUT and C:\SRC\REPORT.DOC give D:\OUT\REPORT.ZIP.
                    aSendFiles.Add(SendFolder.Trim & "\" & Path.GetFileNameWithoutExtension(strFile.ToUpper) & ".ZIP")
                    aCompareFiles.Add(strFile)
                End If
            Next
        ElseIf eAction = enmAction.Download Then

            ' Download lists every local file of any extension in CompareFolder\CR,
            ' CompareFolder\HELP and CompareFolder itself; Directory.GetFiles throws if either
            ' subfolder is missing.
            For Each strF As String In Directory.GetFiles(CompareFolder & "\CR")
                Dim strFile, e As String
                strFile = strF
                e = Path.GetExtension(strFile.ToUpper)
                Dim strFile2 As String = strFile.ToUpper
                aSendFiles.Add(strFile2.ToUpper)
            Next

            For Each strF As String In Directory.GetFiles(CompareFolder & "\HELP")
                Dim strFile, e As String
                strFile = strF
                e = Path.GetExtension(strFile.ToUpper)
                Dim strFile2 As String = strFile.ToUpper
                aSendFiles.Add(strFile2.ToUpper)
            Next

            For Each strF As String In Directory.GetFiles(CompareFolder)
                Dim strFile, e As String
                strFile = strF
                e = Path.GetExtension(strFile.ToUpper)
                Dim strFile2 As String = strFile.ToUpper
                aSendFiles.Add(strFile2.ToUpper)
            Next

        End If

        If eAction = enmAction.Upload Then
            For x = 0 To data.Rows.Count - 1
                Name = data.Rows(x).Item("METAFILE")
                ' A record matches only when METAFILE equals the full zip path exactly, so records
                ' stored under another SendFolder never match.
                r = aSendFiles.IndexOf(Name)
                If r <> -1 Then
                    infi = New FileInfo(aCompareFiles(r))

                    ' A record at least as new as the source drops the pair from both lists, which
                    ' keeps them aligned; an older record is deleted on the server so
                    ' SynchronizeDir inserts a fresh one. E.g. with source ticks 400, METATICKS
                    ' 500 skips the file and 300 deletes the row.
                    If Convert.ToDouble(data.Rows(x)!METATICKS) >= infi.LastWriteTime.Ticks Then
                        aCompareFiles.RemoveAt(r) : aSendFiles.RemoveAt(r)
                    ElseIf Convert.ToDouble(data.Rows(x)!METATICKS) < infi.LastWriteTime.Ticks Then

                        Try
                            prikaz.CommandText = "DELETE FROM META_OBJECT WHERE ID_META=" & Convert.ToString(data.Rows(x)!ID_META)
                            prikaz.ExecuteNonQueryServer()
                        Catch
                            ' A failed delete is reported and the loop goes on, leaving the pair
                            ' queued for upload.
                            MsgBox(Err.Description)
                        End Try

                    End If
                End If
            Next
        ElseIf eAction = enmAction.Download Then
            For x = 0 To data.Rows.Count - 1
                ' Records are matched to local files by the bare file name of METAFILEORIG; the
                ' first hit wins, and Exit For leaves ss on that file for the time check below.
                Name = data.Rows(x).Item("METAFILEORIG").ToString.ToUpper
                r = -1
                For ss = 0 To aSendFiles.Count - 1


                    Dim key As String = aSendFiles.Item(ss)

                    If Path.GetFileName(key) = Path.GetFileName(Name) Then
                        r = 1
                        Exit For
                    Else
                        r = -1
                    End If
                Next
                ' From here Name is the upper-cased METAFILE, the value that is queued and later
                ' looked up by GetFilebyFilename.
                Name = data.Rows(x).Item("METAFILE").ToUpper

                If r <> -1 Then
                    infi = New FileInfo(aSendFiles(ss))
                    ' Only a strictly newer record is queued, so equal ticks mean no download,
                    ' while a record with no local file of that name is always queued; its special
                    ' folder is added in the same step to keep the indexes aligned.
                    If Convert.ToDouble(data.Rows(x)!METATICKS) > infi.LastWriteTime.Ticks Then
                        aCompareFiles.Add(Name)
                        aSpecialFolder.Add(data.Rows(x).Item("META_SPECIAL_FOLDER").ToString)
                    End If
                Else
                    aCompareFiles.Add(Name)
                    aSpecialFolder.Add(data.Rows(x).Item("META_SPECIAL_FOLDER").ToString)
                End If
            Next
        End If

        Return True

    End Function
    ''' <summary>
    ''' NewerFile means the local file is newer and NewerDatabase means the record is newer. Returns
    ''' None when the lookup finds no row (0) or fails (-1).
    ''' </summary>
    Public Function CompareFile(ByVal FileName As String) As enmFileAnswer
        Dim meta As CMETA_OBJECT
        Dim Fi As New FileInfo(FileName)
        Dim RecordTicks As Double
        Dim FileTicks As Double
        Dim IDMeta As Integer = GetIDbyFileName(FileName, True)
        If IDMeta <= 0 Then Return enmFileAnswer.None
        meta = New CMETA_OBJECT(CStr(IDMeta))
        meta.FLUSH = True
        RecordTicks = meta.METATICKS
        FileTicks = Fi.LastWriteTime.Ticks

        If FileTicks > RecordTicks Then
            Return enmFileAnswer.NewerFile
        ElseIf FileTicks = RecordTicks Then
            Return enmFileAnswer.Same
        ElseIf FileTicks < RecordTicks Then
            Return enmFileAnswer.NewerDatabase
        End If
        Return CType(-1, enmFileAnswer)
    End Function
    Public Function UpdateFile(ByVal idMeta As Integer, ByVal pFile As String) As Boolean

        Dim FileData As Byte()
        If IsNothing(pFile) Then Return False

        Dim fsm As FileStream
        ' The whole file is read into memory through a read-only stream that lets other readers
        ' share it.
        fsm = New FileStream(pFile, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

        Dim rdr As BinaryReader

        rdr = New BinaryReader(fsm)

        ReDim FileData(fsm.Length)

        rdr.Read(FileData, 0, fsm.Length)

        rdr.Close()
        Dim spBlobData As Odbc.OdbcParameter
        Dim UpdateCommand As Odbc.OdbcCommand
        spBlobData = New Odbc.OdbcParameter("@DATA", Odbc.OdbcType.Binary, FileData.Length - 1)

        UpdateCommand = New Odbc.OdbcCommand
        UpdateCommand.Connection = O.VAR.Connect.ConnectionServer
        UpdateCommand.Parameters.Clear()
        ' ODBC binds parameters by position, so the single ? takes spBlobData and the @DATA name
        ' plays no part in the text.
        strSQL = " UPDATE META_OBJECT"
        strSQL = strSQL & " SET  METABLOB=?"

        strSQL = strSQL & " WHERE  ID_META =" & idMeta.ToString

        UpdateCommand.CommandText = strSQL
        spBlobData.Value = FileData
        UpdateCommand.Parameters.Add(spBlobData)
        ' Data over 700000 bytes is not stored: the row that ADD just created is deleted and False
        ' returned, so callers do not count the file.
        If FileData.Length > 700000 Then
            strSQL = "DELETE FROM META_OBJECT WHERE ID_META=" & idMeta.ToString

            UpdateCommand.CommandText = strSQL

            UpdateCommand.ExecuteNonQuery()
            MsgBox(pFile & " bol zmazaný pretože bol príliž veľký!")
            Return False
        End If

        Try
            UpdateCommand.ExecuteNonQuery()
        Catch ex As Exception

            MsgBox(Err.Description)
            ' As above, a row without its file is not kept, so the next upload sends the file again.
            UpdateCommand.CommandText = "DELETE FROM META_OBJECT WHERE ID_META=" & idMeta.ToString
            UpdateCommand.ExecuteNonQuery()
            Return False
        End Try
        Return True
    End Function
End Class
End Namespace
