' Keeps files as blobs in the META_OBJECT_PRINT table, with one metadata row per file, and keeps
' them in step with copies on disk. Stored METATICKS values are compared with the file's
' last-write ticks to decide which copy is newer. UploadFile adds a row and then calls UpdateFile,
' which optionally zips the file, writes the blob over the server connection and then refreshes
' the row. Downloads go from a file name to an ID, then GetFilebyID and GetFile, which write the
' bytes and optionally unzip them. Every method reuses the shared strSQL text and prikaz command,
' so each one sets CommandText itself before it runs.
Imports O.SS
Imports O.SS.CONVERTS
Imports O.VAR
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports Office.Utils
Namespace CCORE


    Public Class iCMETA_OBJECT_PRINT

        Inherits CMETA_OBJECT_PRINT
        Private eFileAnswer As enmFileAnswer

        ''' <summary>
        ''' Returns every row whose METAOBJECT equals myObject, and passes the table through
        ''' html.ConvertTableHTML_back before returning it, as the other readers do.
        ''' </summary>
        Public Function LoadData(ByVal myObject As String) As System.Data.DataTable
            ' In encrypted mode the search value is converted the same way as the stored column,
            ' so the equality test can match.
            If O.VAR.SharedVariables.Mode = eMode.DB_ENCRYPTED Then
                myObject = O.SS.EncryptEngine.ConvertToEncrypted(myObject)
            End If
            strSQL = "SELECT METACREATEDATE, METACREATOR, METADATETIME, METADELETE," & _
            " METADIR, METAEDITOR, METAFILE, METANAME, METANOTE1, METANOTE2," & _
            " METANOTE3, METANOTE4, METAOBJECT, METATICKS, METATYPE," & _
            " METAUPDATEDATE, METAVERSION, METAWINOS, METAWINPC," & _
            " METAWINUSER, ID_META" & _
            " FROM META_OBJECT_PRINT"
            ' Quotes are doubled for the SQL literal, so O'Neil becomes 'O''Neil'.
            strSQL = strSQL + " WHERE METAOBJECT='" & Replace(myObject, "'", "''") & "'"
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            Dim tab As New DataTable
            myDao.Fill(tab)
            html.ConvertTableHTML_back(tab, True)
            Return tab
        End Function
        ''' <summary>
        ''' Reads all rows with no filter. On any error it shows the message and returns Nothing, so
        ''' callers must check for Nothing.
        ''' </summary>
        Public Function LoadData() As System.Data.DataTable
            Try
                Dim tab As New DataTable

                prikaz.CommandText = "SELECT METACREATEDATE, METACREATOR, METADATETIME, METADELETE," & _
                  " METADIR, METAEDITOR, METAFILE, METANAME, METANOTE1, METANOTE2," & _
                  " METANOTE3, METANOTE4, METAOBJECT, METATICKS, METATYPE," & _
                  " METAUPDATEDATE, METAVERSION, METAWINOS, METAWINPC," & _
                  " METAWINUSER, ID_META" & _
                  " FROM META_OBJECT_PRINT"
                myDao.SelectCommand = prikaz
                myDao.Fill(tab)
                html.ConvertTableHTML_back(tab, True)
                Return tab
            Catch
                MsgBox(Err.Description)
                Return Nothing
            End Try

        End Function
        ''' <summary>
        ''' Selects only the blob of one record and hands it to GetFile. ZipFile is where the
        ''' archive is written when UseZip is set.
        ''' </summary>
        Public Function GetFilebyID(ByVal idMeta As Integer, ByVal FilePath As String, ByVal ZipFile As String, ByVal UseZip As Boolean, ByVal DateWrite As Date) As Boolean
            strSQL = "SELECT METABLOB FROM META_OBJECT_PRINT WHERE ID_META=" & idMeta.ToString
            Return GetFile(strSQL, FilePath, ZipFile, UseZip, DateWrite)
        End Function
        ''' <summary>
        ''' Reads one record and picks the local path to compare with it. That path is METAFILE
        ''' without zip, or METAFILEORIG with zip; if METAFILEORIG is missing, a same-named file in
        ''' a doc folder is used, and it is reported back through ByRef DestinationFile. The method
        ''' then downloads or uploads, depending on which copy is newer.
        ''' </summary>
        Public Function SynchronizeFile(ByVal SourceFileID As Integer, ByRef DestinationFile As String, ByVal Ask As Boolean, ByVal UseZip As Boolean) As Boolean
            Dim myReply As DialogResult
            Dim fi As System.IO.FileInfo
            Dim filename As String = ""
            Dim tb As New DataTable
            strSQL = "SELECT METACREATEDATE, METACREATOR, METADATETIME, METADELETE," & _
                        " METADIR, METAEDITOR, METAFILE, METANAME, METANOTE1, METANOTE2," & _
                        " METANOTE3, METANOTE4, METAOBJECT, METATICKS, METATYPE," & _
                        " METAUPDATEDATE, METAVERSION, METAWINOS, METAWINPC," & _
                        " METAWINUSER, ID_META,METAFILEORIG,METADIRORIG FROM META_OBJECT_PRINT"
            strSQL = strSQL + " WHERE ID_META = " & SourceFileID.ToString
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(tb)
            html.ConvertTableHTML_back(tb, True)

            ' An unknown ID ends here with False, before any file is touched.
            If tb.Rows.Count = 0 Then Return False

            fi = New IO.FileInfo(DestinationFile)
            Dim SourceFile As String
            Try
                ' This uppercase METAFILE path goes to GetFile as ZipFile, which uses it only if
                ' such a file exists and otherwise writes the archive to the destination path.
                SourceFile = tb.Rows(0).Item("METAFILE").ToUpper()
                If UseZip = False Then
                    filename = System.IO.Path.GetFileName(tb.Rows(0).Item("METAFILE")).ToUpper
                    fi = New IO.FileInfo(tb.Rows(0).Item("METAFILE"))
                Else
                    Dim nMetaDirOrig As String = tb.Rows(0).Item("METAFILEORIG")
                    If Not IO.File.Exists(nMetaDirOrig) Then
                        ' Removing "\doc" stops the folder from nesting: a current directory of
                        ' C:\app\doc becomes C:\app, giving C:\app\doc\name. Every occurrence of
                        ' "\doc" is removed, not just a trailing one.
                        Dim strGetDirCurDir As String = System.Environment.CurrentDirectory.Replace("\doc", "")
                        If Not IO.Directory.Exists(strGetDirCurDir & "\doc") Then IO.Directory.CreateDirectory(strGetDirCurDir & "\doc")
                        DestinationFile = strGetDirCurDir & "\doc\" & IO.Path.GetFileName(nMetaDirOrig)
                        filename = System.IO.Path.GetFileName(DestinationFile).ToUpper
                        fi = New IO.FileInfo(DestinationFile)
                    Else
                        filename = System.IO.Path.GetFileName(tb.Rows(0).Item("METAFILEORIG")).ToUpper
                        fi = New IO.FileInfo(tb.Rows(0).Item("METAFILEORIG"))
                        DestinationFile = tb.Rows(0).Item("METAFILEORIG")
                    End If


                End If

            Catch
                ' A missing or NULL column makes the conversion throw, and the sync is reported as
                ' failed.
                Return False
            End Try


            ' Both times are rounded to whole seconds, so small timestamp differences do not count
            ' as a newer database copy. For example, 12,345,678 ticks rounds to 1 second and
            ' 12,000,000 ticks also rounds to 1, so they are treated as equal here.
            Dim dbSeconds As Double = Math.Round(CDbl(tb.Rows(0).Item("METATICKS")) / TimeSpan.TicksPerSecond)
            Dim fileSeconds As Double = Math.Round(fi.LastWriteTime.Ticks / TimeSpan.TicksPerSecond)

            ' The database is newer. If the local file exists, the user may be asked before it is
            ' overwritten. If it is missing, the file is downloaded into the doc folder without
            ' asking.
            If dbSeconds > fileSeconds Then
                If IO.File.Exists(DestinationFile) Then

                    If Ask = True Then
                        Dim sLabel(4) As String
                        sLabel(0) = "V databáze je uložený novší súbor ako na disku" & vbNewLine & _
                        "Súbor na disku:"
                        sLabel(1) = fi.LastWriteTime.ToString
                        sLabel(2) = vbNewLine & "Súbor v databáze:"
                        sLabel(3) = Convert.ToString(tb.Rows(0).Item("METAUPDATEDATE"))
                        sLabel(4) = vbNewLine & "Chcete prepísať súbor na disku?"
                        myReply = MsgBox(Join(sLabel, ""), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                    End If
                Else
                    Dim strGetDirCurDir As String = System.Environment.CurrentDirectory.Replace("\doc", "")
                    If Not IO.Directory.Exists(strGetDirCurDir & "\doc") Then IO.Directory.CreateDirectory(strGetDirCurDir & "\doc")
                    DestinationFile = strGetDirCurDir & "\doc\" & IO.Path.GetFileName(DestinationFile)
                    ' The download takes METAUPDATEDATE as its write time, so the new file's
                    ' timestamp matches the record.
                    GetFilebyID(SourceFileID, DestinationFile, SourceFile, UseZip, (Convert.ToDateTime(tb.Rows(0).Item("METAUPDATEDATE"))))
                    Return True
                End If
                ' myReply stays at its default (DialogResult.None) when no question was asked, so
                ' this line runs only after a Yes answer. The next line covers the case where Ask
                ' is False.
                If myReply = DialogResult.Yes Then GetFilebyID(SourceFileID, DestinationFile, SourceFile, UseZip, (Convert.ToDateTime(tb.Rows(0).Item("METAUPDATEDATE"))))
                If Ask = False Then GetFilebyID(SourceFileID, DestinationFile, SourceFile, UseZip, (Convert.ToDateTime(tb.Rows(0).Item("METAUPDATEDATE"))))

            Else

                ' This branch compares raw ticks, not rounded seconds. A file at 1.4 s against a
                ' record at 1.2 s (both round to 1) is therefore still offered for upload, while
                ' the reverse order does nothing.
                If Convert.ToDouble(tb.Rows(0).Item("METATICKS")) < fi.LastWriteTime.Ticks Then
                    If Ask = True Then
                        Dim sLabel(4) As String
                        sLabel(0) = "Na disku je uložený novší súbor ako v databáze." & vbNewLine & _
                                               "Súbor na disku:"
                        sLabel(1) = fi.LastWriteTime.ToString
                        sLabel(2) = vbNewLine & "Súbor v databáze:"
                        sLabel(3) = Convert.ToString(tb.Rows(0).Item("METAUPDATEDATE"))
                        sLabel(4) = vbNewLine & "Chcete tento súbor aktualizovať v databáze?"
                        myReply = MsgBox(Join(sLabel, ""), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                    End If

                    If myReply = DialogResult.Yes Then UpdateFile(SourceFileID, DestinationFile, UseZip)
                    If Ask = False Then UpdateFile(SourceFileID, DestinationFile, UseZip)
                Else

                End If
            End If

            ' True means the record was found and compared. It is also returned when the user
            ' answered No or when both copies were equal.
            Return True

        End Function

        ''' <summary>
        ''' Downloads into a Down folder under the current directory, using the same file name and
        ''' with zip handling on.
        ''' </summary>
        Public Function DownloadFile(ByVal FileName As String, ByVal DateWrite As Date) As Boolean
            Dim nNewFile As String = System.Environment.CurrentDirectory & "\Down\" & IO.Path.GetFileName(FileName)
            Return GetFilebyFilename(FileName, nNewFile, True, DateWrite)
        End Function
        ''' <summary>
        ''' Looks the file up by exact METAFILE and passes DestinationPath as both the output path
        ''' and the archive path. An ID of 0 or -1 matches no row, so GetFile returns False.
        ''' </summary>
        Public Function GetFilebyFilename(ByVal SourceFilePath As String, ByVal DestinationPath As String, ByVal UseZip As Boolean, ByVal DateWrite As Date) As Boolean
            Dim n As Integer = GetIDbyFileName(SourceFilePath)
            Return GetFilebyID(n, DestinationPath, DestinationPath, UseZip, DateWrite)
        End Function
        ''' <summary>
        ''' Matches on the trimmed METAFILEORIG. max picks the highest ID when several rows share a
        ''' name. With no match, the NULL result cannot convert to Integer, so the call ends in the
        ''' Catch and returns -1.
        ''' </summary>
        Public Function GetIdByFileNameOnly(ByVal FileName As String) As Integer
            Try
                If O.VAR.SharedVariables.Mode = eMode.DB_ENCRYPTED Then
                    FileName = O.SS.EncryptEngine.ConvertToEncrypted(FileName)
                End If

                strSQL = "SELECT max(ID_META) FROM META_OBJECT_PRINT"
                strSQL = strSQL & " WHERE METAFILEORIG='" & Replace(FileName.Trim, "'", "''") & "'"
                prikaz.CommandText = strSQL
                Return prikaz.ExecuteScalar()
            Catch
                Return -1
            End Try
        End Function
        ''' <summary>
        ''' Fetches the stored file named FileName into Destination with zip handling on.
        ''' Destination is passed on unchanged.
        ''' </summary>
        Public Function DownloadFile(ByVal FileName As String, ByRef Destination As String, ByVal DateWrite As Date) As Boolean
            Dim n As String = Destination & IO.Path.GetFileName(FileName)
            Return GetFilebyFilename(FileName, Destination, True, DateWrite)
        End Function
        ''' <summary>
        ''' Creates a record for a new file and then stores its contents. The returned value is the
        ''' new ID.
        ''' </summary>
        Public Function UploadFile(ByVal FileName As String, ByVal pozn1 As String, ByVal pozn2 As String) As Integer
            Dim ocMeta As CMETA_OBJECT_PRINT = New iCMETA_OBJECT_PRINT
            Dim oFileInfo As New System.IO.FileInfo(FileName)
            ocMeta.FLUSH = False

            ' The new ID is one past the current maximum: if the maximum is 41, the file gets 42.
            Dim idMeta As Integer = ocMeta.maxID_META + 1
            ocMeta.ID_META = idMeta
            ocMeta.METACREATEDATE = oFileInfo.CreationTime
            ocMeta.METADATETIME = Date.Now
            ocMeta.METAEDITOR = SharedVariables.UserName
            ocMeta.METAFILE = FileName
            ocMeta.METAUPDATEDATE = oFileInfo.LastWriteTime
            ocMeta.METACREATOR = SharedVariables.UserName
            ocMeta.METAWINPC = System.Windows.Forms.SystemInformation.ComputerName
            ocMeta.METAWINUSER = System.Windows.Forms.SystemInformation.UserName
            ocMeta.METAWINOS = System.Windows.Forms.SystemInformation.UserDomainName
            ocMeta.METATICKS = Convert.ToDouble(oFileInfo.LastWriteTime.Ticks)
            ocMeta.METADIR = System.Environment.CurrentDirectory
            ocMeta.METANOTE1 = pozn1
            ocMeta.METANOTE2 = pozn2


            ' Extensions are compared in upper case and must match exactly. ".docx" becomes
            ' ".DOCX", matches none of the three, and leaves METATYPE unset.
            If System.IO.Path.GetExtension(FileName).ToUpper = ".DOC" Then
                ocMeta.METATYPE = "Word"
            Else
                If System.IO.Path.GetExtension(FileName).ToUpper = ".XLS" Then
                    ocMeta.METATYPE = "Excel"
                Else
                    If System.IO.Path.GetExtension(FileName).ToUpper = ".RTF" Then ocMeta.METATYPE = "RTF"
                End If
            End If

            ocMeta.METAVERSION = 1
            ocMeta.METANAME = System.IO.Path.GetFileNameWithoutExtension(FileName)
            ' ADD must come first, because UpdateFile loads this ID and runs an UPDATE against the
            ' existing row. UpdateFile is always called with zip on, and it also replaces METAFILE
            ' with the archive path.
            ocMeta.ADD()
            UpdateFile(idMeta, FileName, True)
            Return idMeta
        End Function
        ''' <summary>
        ''' Writes the fetched bytes to disk and stamps them with DateWrite, so later tick
        ''' comparisons see the file as the same age as the record. With zip, the archive is written
        ''' to ZipFile, or to FilePath when ZipFile does not exist, and then extracted into
        ''' FilePath's folder.
        ''' </summary>
        Private Function GetFile(ByVal strStatement As String, ByVal FilePath As String, ByVal ZipFile As String, ByVal UseZip As Boolean, ByVal DateWrite As Date) As Boolean
            prikaz.CommandText = strStatement
            ' ExecuteScalar returns Nothing when no row matches, which ends here with False. UpdateFile writes
            ' the blob on the server only, so in Mixed mode it is read there too.
            Dim b() As Byte = CType(If(O.VAR.SharedVariables.Mode = eMode.Mixed, prikaz.ExecuteScalarServer, prikaz.ExecuteScalar), Byte())
            If b Is Nothing Then Return False
            Try
                ' An existing file is deleted first. If the delete fails, the Catch shows the
                ' message and returns False.
                If IO.File.Exists(FilePath) Then
                    Kill(FilePath)
                End If
                If UseZip = False Then
                    Dim fs As New System.IO.FileStream(FilePath, IO.FileMode.Create)
                    fs.Write(b, 0, b.Length)
                    fs.Close()
                    fs = Nothing
                    Dim fi As New System.IO.FileInfo(FilePath)
                    ' The write time is set only after the stream is closed; a later write would
                    ' move it again.
                    fi.LastWriteTime = DateWrite
                Else
                    If Not IO.File.Exists(ZipFile) Then ZipFile = FilePath
                    Dim fs As New System.IO.FileStream(ZipFile, IO.FileMode.Create)
                    fs.Write(b, 0, b.Length)
                    fs.Close()
                    fs = Nothing
                    Dim fi As New System.IO.FileInfo(ZipFile)
                    fi.LastWriteTime = DateWrite
                    Dim myzip As New Office.Utils.Zip
                    myzip.myUnZip(ZipFile, System.IO.Path.GetDirectoryName(FilePath))

                End If
            Catch ex As Exception
                MsgBox(Err.Description)
                Return False
            End Try

            Return True
        End Function
        ''' <summary>
        ''' Scans all rows from SELECTDATA in order and compares FileName exactly, case-sensitively,
        ''' with the trimmed METAFILE. The first match wins.
        ''' </summary>
        Public Function GetIDbyFileName(ByVal FileName As String) As Integer
            Try
                Dim Tabulka As DataTable = SELECTDATA()
                Dim i As Integer
                For i = 0 To Tabulka.Rows.Count - 1
                    If FileName = Tabulka.Rows(i).Item("METAFILE").ToString.Trim Then
                        Return Convert.ToInt32(Tabulka.Rows(i).Item("ID_META"))
                    End If
                Next
                ' Returning Nothing from an Integer function gives 0, so a missing name yields 0
                ' and an error yields -1; CompareFile treats both as not found.
                Return Nothing
            Catch
                Return -1
            End Try

        End Function
        ''' <summary>
        ''' Compares raw ticks without the rounding SynchronizeFile uses, so a difference of even
        ''' one tick gives NewerFile or NewerDatabase. For example, a record at 100 ticks and a disk
        ''' file at 150 gives NewerFile.
        ''' </summary>
        Public Function CompareFile(ByVal FileName As String) As enmFileAnswer
            Dim fi As New System.IO.FileInfo(FileName)
            Dim idFile As Integer = GetIDbyFileName(FileName)
            If idFile <= 0 Then
                Return enmFileAnswer.None
            End If
            Dim x As New CMETA_OBJECT_PRINT(idFile)
            Dim metaFile As Double
            Dim osFile As Double
            x.FLUSH = True
            metaFile = x.METATICKS
            osFile = fi.LastWriteTime.Ticks
            If osFile > metaFile Then
                Return enmFileAnswer.NewerFile
            ElseIf osFile = metaFile Then
                Return enmFileAnswer.Same
            ElseIf osFile < metaFile Then
                Return enmFileAnswer.NewerDatabase
            End If
            Return -1
        End Function
        ''' <summary>
        ''' Returns False for a Nothing path. Otherwise it ends with True only if both the blob
        ''' write and the metadata update succeed. On failure it shows the message and falls off the
        ''' end, which returns the Boolean default, False.
        ''' </summary>
        Public Function UpdateFile(ByVal idMeta As Integer, ByVal pFile As String, ByVal UseZip As Boolean) As Boolean
            If pFile Is Nothing Then
                Return False
            End If
            Dim filezip As String = ""
            Dim zip As New Zip
            If UseZip = True Then
                If IO.Directory.Exists(System.Environment.CurrentDirectory & "\tmp") = False Then IO.Directory.CreateDirectory(System.Environment.CurrentDirectory & "\tmp")
                ' The archive is named after the base name only, so a.doc and a.xls both map to
                ' tmp\a.zip.
                filezip = System.Environment.CurrentDirectory & "\tmp\" & IO.Path.GetFileNameWithoutExtension(pFile) & ".zip"
                zip.myZip(filezip, pFile)

            End If
            Dim oFileInfo As New System.IO.FileInfo(pFile)
            Dim myMetaOBJECT As New CMETA_OBJECT_PRINT(idMeta)
            myMetaOBJECT.FLUSH = False
            myMetaOBJECT.FILL()
            myMetaOBJECT.METAEDITOR = SharedVariables.UserName
            ' The ticks are read from the original file before pFile is switched to the archive
            ' below. The stored value therefore matches the document on disk, which
            ' SynchronizeFile and CompareFile compare against.
            myMetaOBJECT.METATICKS = oFileInfo.LastWriteTime.Ticks
            myMetaOBJECT.METAUPDATEDATE = oFileInfo.LastWriteTime
            myMetaOBJECT.METAWINPC = System.Windows.Forms.SystemInformation.ComputerName
            myMetaOBJECT.METAWINUSER = System.Windows.Forms.SystemInformation.UserName
            myMetaOBJECT.METAWINOS = System.Windows.Forms.SystemInformation.UserDomainName
            myMetaOBJECT.METAFILEORIG = pFile
            myMetaOBJECT.METADIRORIG = System.IO.Path.GetDirectoryName(pFile)
            If UseZip = True Then myMetaOBJECT.METAFILE = filezip
            ' The blob is written in a separate statement before the metadata update, so a failed
            ' blob leaves the record as it was. ODBC binds "?" by position, so the parameter name
            ' has no effect.
            strSQL = " UPDATE META_OBJECT_PRINT"
            strSQL = strSQL & " SET  METABLOB=?"
            strSQL = strSQL + " WHERE  ID_META =" & idMeta.ToString
            Dim o As New System.Data.Odbc.OdbcCommand
            ' The command always uses the server connection, which is why GetFile reads from the
            ' server in Mixed mode.
            o.Connection = VAR.Connect.ConnectionServer
            o.CommandText = strSQL
            If UseZip = True Then pFile = filezip
            Try


                Dim fs As New IO.FileStream(pFile, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read, 8192)
                Dim dr As New IO.BinaryReader(fs)
                ' VB array bounds are upper bounds, so a 10-byte file gives an 11-element array.
                ' The parameter size b.Length - 1 is then 10, the file length.
                Dim b() As Byte = New [Byte](fs.Length) {}
                dr.Read(b, 0, fs.Length)
                dr.Close()
                o.Parameters.Clear()
                Dim x As New System.Data.Odbc.OdbcParameter("@DATA", System.Data.Odbc.OdbcType.Binary, b.Length - 1)
                x.Value = b
                o.Parameters.Add(x)
                Try
                    o.ExecuteNonQuery()
                    myMetaOBJECT.UPDATE()
                    Return True
                Catch ex As Exception
                    MsgBox(Err.Description)
                End Try

            Catch
                MsgBox(Err.Description)
            End Try

        End Function
    End Class
End Namespace
