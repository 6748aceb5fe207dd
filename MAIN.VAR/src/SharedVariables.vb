' Keeps process-wide settings in shared properties backed by private shared fields, so every part
' of the program reads and writes the same values without creating an instance. Most properties
' simply store and return a value. A few compute on each read: the screen scale factors, the
' application directory with a trailing backslash, and the email read from config\registration.xml
' under ApplicationDir. Assigning Argument trims it and runs Parse straight away, which fills
' StartParameter, SendFileOriginal and SendFile from the first three bracketed groups, so those
' three change only after Argument is set.
Imports System.Globalization
Imports System.Resources
Imports System.Windows.Forms
Public Class SharedVariables
    Private Shared pRm As ResourceManager

    ''' <summary>
    ''' No default is set, so this returns Nothing until a caller assigns a ResourceManager.
    ''' </summary>
    Shared Property Rm() As ResourceManager
        Get
            Return pRm
        End Get
        Set(ByVal Value As ResourceManager)
            pRm = Value
        End Set
    End Property

    Private Shared pCulture As CultureInfo
    Shared Property Culture() As CultureInfo
        Get
            Return pCulture
        End Get
        Set(ByVal Value As CultureInfo)
            pCulture = Value
        End Set
    End Property

    Enum enmModules
        IJAV = 0
        ISTRO = 1
    End Enum
    Private Shared pModules As enmModules = enmModules.IJAV
    Shared Property Modules() As enmModules
        Get
            Return pModules
        End Get
        Set(ByVal Value As enmModules)
            pModules = Value
        End Set
    End Property
    Enum eProgramType
        js = 0
        zb = 1
    End Enum
    Private Shared enmProgramType As eProgramType = eProgramType.js
    Shared Property ProgramType() As eProgramType
        Get
            Return enmProgramType
        End Get
        Set(ByVal Value As eProgramType)
            enmProgramType = Value
        End Set
    End Property
    ''' <summary>
    ''' Vertical scale factor, recomputed on every read as the actual primary screen height over the
    ''' 800-pixel design height; a 1080-pixel screen gives 1080 / 800 = 1.35. VB's / on two Integers
    ''' yields a Double, so the fraction is kept.
    ''' </summary>
    Shared ReadOnly Property sP2() As Double
        Get
            psP2 = sHactual / sHdeveloper
            Return psP2
        End Get
    End Property
    Private Shared psP1 As Double = 1
    ''' <summary>
    ''' Horizontal scale factor, computed like sP2 from widths; a 1920-pixel screen gives 1920 /
    ''' 1280 = 1.5.
    ''' </summary>
    Shared ReadOnly Property sP1() As Double
        Get
            psP1 = sWactual / sWdeveloper
            Return psP1
        End Get
    End Property
    ''' <summary>
    ''' Screen bounds are captured once, when the class is first initialized, so a later resolution
    ''' change does not alter sP1 or sP2.
    ''' </summary>
    Private Shared sWactual As Integer = Screen.PrimaryScreen.Bounds.Width
    Private Shared sHactual As Integer = Screen.PrimaryScreen.Bounds.Height

    Private Shared sWdeveloper As Integer = 1280
    Private Shared sHdeveloper As Integer = 800

    Private Shared psP2 As Double = 1
    Private Shared pBuild As Integer
    Shared Property Build() As Integer
        Get
            Return pBuild
        End Get
        Set(ByVal Value As Integer)
            pBuild = Value
        End Set
    End Property
    Private Shared pStorageDirectory As String
    Shared Property StorageDirectory() As String
        Get
            Return pStorageDirectory
        End Get
        Set(ByVal Value As String)
            pStorageDirectory = Value
        End Set
    End Property
    Private Shared pRevision As Integer
    Shared Property Revision() As Integer
        Get
            Return pRevision
        End Get
        Set(ByVal Value As Integer)
            pRevision = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty string so the getter's Replace calls have a string to work on even if
    ''' nothing was ever assigned.
    ''' </summary>
    Private Shared pStartParameter As String = ""
    Shared Property StartParameter() As String
        Get
            ' Brackets are stripped again on read, and the stripped text is written back to the
            ' field.
            pStartParameter = pStartParameter.Replace("[", "")
            pStartParameter = pStartParameter.Replace("]", "")
            Return pStartParameter
        End Get
        Set(ByVal Value As String)
            pStartParameter = Value
            pStartParameter = pStartParameter.Replace("[", "")
            pStartParameter = pStartParameter.Replace("]", "")
        End Set
    End Property
    ''' <summary>
    ''' Reads the first row of the first table in registration.xml and returns its TXTEMAIL column.
    ''' If reading that column fails, a message box shows the error.
    ''' </summary>
    Shared ReadOnly Property UserMail() As String
        Get
            Dim dr As DataRow
            Dim ds As New DataSet
            If System.IO.File.Exists(ApplicationDir & "config\registration.xml") = True Then
                ds.ReadXml(ApplicationDir & "config\registration.xml")
                dr = ds.Tables.Item(0).Rows(0)
                Try
                    Return dr(UCase("txtemail"))
                Catch
                    MsgBox("Couldn't read email field " & Err.Description, MsgBoxStyle.Exclamation, Nothing)
                End Try

            End If
            ds.Clear()
            ds.Dispose()
            ' Assigning to the property name sets the return value. It is reached when the file is
            ' missing or the column read failed, so callers get Nothing in those cases.
            UserMail = Nothing
        End Get
    End Property

    Private Shared pApplicationShortCut As String = "XML"
    Shared Property ApplicationShortCut() As String
        Get
            Return pApplicationShortCut
        End Get
        Set(ByVal value As String)
            pApplicationShortCut = value
        End Set
    End Property

    Private Shared pFreeMonth As Integer = 3
    Shared Property FreeMonth() As Integer
        Get
            Return pFreeMonth
        End Get
        Set(ByVal value As Integer)
            pFreeMonth = value
        End Set
    End Property

    Private Shared pAdmin As Boolean
    Shared Property Admin() As Boolean
        Get
            Return pAdmin
        End Get
        Set(ByVal Value As Boolean)
            pAdmin = Value
        End Set
    End Property
    ''' <summary>
    ''' Fixed name that cannot be changed at run time.
    ''' </summary>
    Shared ReadOnly Property ApplicationService() As String
        Get
            Return "XMLTransmitterPRO listener"
        End Get
    End Property

    Private Shared pApplicationName As String
    Shared Property ApplicationName() As String
        Get
            Return pApplicationName
        End Get
        Set(ByVal Value As String)
            pApplicationName = Value
        End Set
    End Property
    Private Shared pApplicationNameEXE As String
    Shared Property ApplicationNameEXE() As String
        Get
            Return pApplicationNameEXE
        End Get
        Set(ByVal Value As String)
            pApplicationNameEXE = Value
        End Set
    End Property
    Private Shared pVersionMinor As Integer
    Shared Property VersionMinor() As Integer
        Get
            Return pVersionMinor
        End Get
        Set(ByVal Value As Integer)
            pVersionMinor = Value
        End Set
    End Property
    Private Shared pVersionMajor As Integer
    Shared Property VersionMajor() As Integer
        Get
            Return pVersionMajor
        End Get
        Set(ByVal Value As Integer)
            pVersionMajor = Value
        End Set
    End Property
    ''' <summary>
    ''' Initial value is the folder holding the executing assembly.
    ''' </summary>
    Private Shared pApplicationDir As String = System.IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly.Location)
    Shared Property ApplicationDir() As String
        Get
            ' Appends a backslash when one is missing and stores the result, so callers can append
            ' relative paths such as config\registration.xml directly.
            If pApplicationDir.Chars(pApplicationDir.Length - 1) <> "\" Then
                pApplicationDir = pApplicationDir & "\"
            End If
            Return pApplicationDir
        End Get
        Set(ByVal Value As String)
            pApplicationDir = Value
        End Set
    End Property
    Shared ReadOnly Property HomePage() As String
        Get
            Return "http://www.vendor.example"
        End Get
    End Property
    Shared ReadOnly Property email() As String
        Get
            Return "info@vendor.example"
        End Get
    End Property
    Private Shared pLicenceName As String = "XMLTR"
    Shared Property LicenceName() As String
        Get
            ' Joins the stored name with the version numbers without separators; with VersionMajor
            ' 2 and VersionMinor 5 this returns XMLTR25.
            Return pLicenceName & VersionMajor & VersionMinor
        End Get
        Set(ByVal Value As String)
            pLicenceName = Value
        End Set
    End Property
    Private Shared pStartUP As Boolean = False
    Shared Property StartUP() As Boolean
        Get
            Return pStartUP
        End Get
        Set(ByVal Value As Boolean)
            pStartUP = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads the same field as UserMail but shows no message box. It returns "unregistred" when the
    ''' column read fails and Nothing when the file does not exist.
    ''' </summary>
    Shared ReadOnly Property customerEMAIL() As String
        Get
            Dim dr As DataRow
            Dim ds As New DataSet
            If System.IO.File.Exists(ApplicationDir & "config\registration.xml") = True Then
                ds.ReadXml(ApplicationDir & "config\registration.xml")
                dr = ds.Tables.Item(0).Rows(0)
                Try
                    customerEMAIL = dr(UCase("txtemail"))
                Catch ex As Exception
                    customerEMAIL = "unregistred"
                End Try
            Else
                customerEMAIL = Nothing
            End If
        End Get
    End Property



    Private Shared pArgument As String = Nothing
    Shared Property Argument() As String
        Get
            Return pArgument
        End Get
        Set(ByVal Value As String)
            pArgument = Value
            pArgument = pArgument.Trim
            ' Every assignment reparses. Groups missing from the new argument leave their
            ' properties at their earlier values.
            Call Parse()
        End Set
    End Property

    ''' <summary>
    ''' Walks the argument one character at a time. A "[" opens a group and increments groupCount.
    ''' The "[" is appended to pText because ind is set before the append, while the closing "]" is
    ''' not appended. When the closing "]" is reached, the collected text goes to the property
    ''' matching the current group count. For "[start] [a.xml] [b.xml]" this sets StartParameter to
    ''' start, SendFileOriginal to a.xml and SendFile to b.xml. Text outside brackets is ignored.
    ''' The setters remove the leading "[".
    ''' </summary>
    Private Shared Function Parse() As Boolean
        Dim pLen As Integer
        Dim groupCount As Integer
        Dim pText As String = ""
        Dim ind As Boolean = False
        groupCount = 0
        pLen = pArgument.Length - 1
        For i As Integer = 0 To pLen
            If pArgument(i) = "[" Then
                ind = True
                groupCount = groupCount + 1
            End If
            If pArgument(i) = "]" Then
                ind = False
            End If
            If ind = True Then
                pText += pArgument(i)
            End If
            ' pText is non-empty with ind False only at the closing "]", because it is cleared
            ' right after assignment. A "[" inside an open group still counts, so "[a[b]" sets
            ' SendFileOriginal to ab and leaves StartParameter unchanged.
            If ind = False And groupCount = 1 And pText <> "" Then
                StartParameter = pText
                pText = ""
            End If
            If ind = False And groupCount = 2 And pText <> "" Then
                SendFileOriginal = pText
                pText = ""
            End If
            If ind = False And groupCount = 3 And pText <> "" Then
                SendFile = pText
                pText = ""
                ' Stops after the third group, so any further groups are never read.
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Stays Nothing until Parse reaches a third group or a caller assigns it.
    ''' </summary>
    Private Shared pSendFile As String = Nothing
    Shared Property SendFile() As String
        Get
            Return pSendFile
        End Get
        Set(ByVal Value As String)
            ' Brackets are removed on assignment, which also drops the leading "[" that Parse
            ' includes in the collected text.
            pSendFile = Value
            pSendFile = pSendFile.Replace("[", "")
            pSendFile = pSendFile.Replace("]", "")
        End Set
    End Property

    Private Shared pConfigFile As String = Nothing
    Shared Property ConfigFile() As String
        Get
            Return pConfigFile
        End Get
        Set(ByVal Value As String)
            pConfigFile = Value
        End Set

    End Property
    Private Shared pSendFileOriginal As String
    Shared Property SendFileOriginal() As String
        Get
            Return pSendFileOriginal
        End Get
        Set(ByVal Value As String)
            ' Strips brackets the same way as SendFile, for the second group that Parse passes in.
            pSendFileOriginal = Value
            pSendFileOriginal = pSendFileOriginal.Replace("[", "")
            pSendFileOriginal = pSendFileOriginal.Replace("]", "")
        End Set
    End Property

End Class
