''' <summary>
''' Stores a file's directory, name, full path, relative path and two untyped FTP objects, and turns
''' these strings between drive-letter paths with backslashes and slash-separated FTP paths. The
''' plain properties only store a value. The read-only ones compute a fresh result from the current
''' fields on every read, so the fields they use must be set first. Except for FTPtoDirPath, the
''' converters expect non-null strings; the FTP ones also need at least two characters. A nested
''' XMLEPOTab class holds an XML file name, an XSL file name, a flag for using the XSL and a name to
''' send under.
''' </summary>
Public Class myDir  'változók, amikre az osztály működésehez szükségünk van


    Protected pDirPath As String ' uri esetén a pDir teljes path, ftp esetén a path
    Protected pFileName As String 'filename (képzetes, de ennek kell megfelelnie!)
    Protected pFullPath As String 'path+filename (dirPath hosszabb!!)
    Protected pFTPFile As Object
    Protected pFTPDir As Object
    Protected pRelativePath As String
    Protected pFile As String

    '************************************************
    'property-k
    '************************************************

    'Itt gondoskodjon magáról az irásnál és az olvasásnál egyaránt!
    Public Property DirPath() As String
        Get
            Return pDirPath
        End Get
        Set(ByVal Value As String)
            pDirPath = Value
        End Set
    End Property

    Public Property FileName() As String
        Get
            Return pFileName
        End Get
        Set(ByVal Value As String)
            pFileName = Value
        End Set
    End Property
    Public Property File() As String
        Get
            Return pFile
        End Get
        Set(ByVal Value As String)
            pFile = Value
        End Set
    End Property
    Public Property FullPath() As String
        Get
            Return pFullPath
        End Get

        Set(ByVal Value As String)
            pFullPath = Value
        End Set
    End Property

    Public ReadOnly Property DirPathtoFTP() As String
        Get

            Dim esvt_temp As String
            ' Drops the first two characters, whatever they are, then swaps the separators, e.g.
            ' "C:\data\in" becomes "\data\in" and then "/data/in"; a value shorter than two
            ' characters throws ArgumentOutOfRangeException.
            esvt_temp = pDirPath.Substring(2, pDirPath.Length - 2) 'megszünteti a 'C:' vagy az 'D:' elejét
            esvt_temp = esvt_temp.Replace("\", "/")
            DirPathtoFTP = esvt_temp

        End Get
    End Property

    Public ReadOnly Property FullPathtoFTP() As String
        Get

            Dim esvt_temp As String
            ' Same conversion as DirPathtoFTP, applied to the full path: "D:\out\a.xml" gives
            ' "/out/a.xml".
            esvt_temp = pFullPath.Substring(2, pFullPath.Length - 2) 'megszünteti a 'C:' vagy az 'D:' elejét
            esvt_temp = esvt_temp.Replace("\", "/")
            FullPathtoFTP = esvt_temp

        End Get
    End Property

    Public ReadOnly Property fullFile() As String
        Get
            ' Plain concatenation with no separator added, so DirPath must already end in a
            ' backslash: "C:\in\" and "a.xml" give "C:\in\a.xml".
            Return pDirPath & pFileName
        End Get
    End Property

    Public ReadOnly Property FTPtoFullPath() As String
        Get
            Dim esvt_temp As String
            esvt_temp = pFullPath
            ' Only one leading slash is removed before the separators are swapped: "/in/a.xml"
            ' gives "in\a.xml".
            If esvt_temp.StartsWith("/") Then
                esvt_temp = esvt_temp.Remove(0, 1)
            End If
            esvt_temp = esvt_temp.Replace("/", "\")
            FTPtoFullPath = esvt_temp
        End Get
    End Property
    Public ReadOnly Property FTPtoDirPath() As String
        Get
            ' Returns an empty string when no directory is set, unlike the other converters.
            If pDirPath Is Nothing Then Return ""
            Dim esvt_temp As String
            esvt_temp = pDirPath
            ' Separators are swapped before the check, so a leading "/" is stripped too: "/out/x"
            ' becomes "\out\x" and then "out\x".
            esvt_temp = esvt_temp.Replace("/", "\")
            If esvt_temp.StartsWith("\") Then
                esvt_temp = esvt_temp.Remove(0, 1)
            End If

            FTPtoDirPath = esvt_temp

        End Get
    End Property
    Public Property FTPFile() As Object
        Get
            Return pFTPFile
        End Get
        Set(ByVal Value As Object)
            pFTPFile = Value
        End Set
    End Property
    Public Property FTPDir() As Object
        Get
            Return pFTPDir
        End Get
        Set(ByVal Value As Object)
            pFTPDir = Value
        End Set
    End Property

    Public Property RelativePath() As String
        Get
            Return pRelativePath
        End Get
        Set(ByVal Value As String)
            pRelativePath = Value
        End Set
    End Property

    Public ReadOnly Property RelativePathFTP() As String
        Get
            Return Replace(pRelativePath, "\", "/")
        End Get
    End Property

    Public ReadOnly Property RelativePathSegment() As ArrayList
        Get
            Dim alsp_segments As New ArrayList
            Dim epi_pos As Integer = 0
            Dim esvt_partial As String
            Dim esvt_relpath As String = Replace(pRelativePath, "\", "/")
            esvt_partial = ""
            ' Builds every cumulative prefix of the relative path. "a\b\c" becomes "a/b/c":
            ' slashes are found at 1 and then 3, adding "a" and "a/b". The search starts at
            ' epi_pos + 1, so a slash at index 0 never ends a segment: "/a/b" yields "/a" and then
            ' "/a/b".
            Do While esvt_relpath.IndexOf("/", epi_pos + 1) <> -1
                epi_pos = esvt_relpath.IndexOf("/", epi_pos + 1)
                esvt_partial = esvt_relpath.Substring(0, epi_pos)
                If Not epi_pos = -1 Then alsp_segments.Add(esvt_partial)
            Loop
            ' epi_pos now holds the last slash, or 0 if none was found, so partial plus the rest
            ' rebuilds the whole path as the last segment: "a/b" & "/c" gives "a/b/c", and "abc"
            ' with no slash yields just "abc".
            If epi_pos < esvt_relpath.Length Then alsp_segments.Add(esvt_partial & esvt_relpath.Substring(epi_pos))
            Return alsp_segments
        End Get
    End Property


End Class

Public Class SharedClassClasses
    ''' <summary>
    ''' Stores names only; nothing here opens or checks the files, and UseXSL is not tied to whether
    ''' FileNameXSL is set.
    ''' </summary>
    Class XMLEPOTab


        Private pFileNameXML As String
        Private pFileNameXSL As String
        ''' <summary>
        ''' Starts False, so the XSL name is ignored until a caller turns it on.
        ''' </summary>
        Private pUseXSL As Boolean = False
        Private pFileNameSend As String




        Public Property FileNameXML() As String
            Get
                Return Me.pFileNameXML
            End Get
            Set(ByVal Value As String)
                Me.pFileNameXML = Value
            End Set
        End Property
        Public Property FileNameXSL() As String
            Get
                Return Me.pFileNameXSL
            End Get
            Set(ByVal Value As String)
                Me.pFileNameXSL = Value
            End Set
        End Property
        Public Property UseXSL() As Boolean
            Get
                Return Me.pUseXSL
            End Get
            Set(ByVal Value As Boolean)
                Me.pUseXSL = Value
            End Set
        End Property

        Public Property FileNameSend() As String
            Get
                Return Me.pFileNameSend
            End Get
            Set(ByVal Value As String)
                Me.pFileNameSend = Value
            End Set
        End Property


    End Class
End Class
