Imports MAIN.VAR
Imports System.IO

Public Class cFavorities
    Private pNote As String
    Private pPath As String
    Private pURL As String
    Private pHash As String
    Private fileXML As String

    Public Sub New()
        ' The path is fixed at construction, so every method reads and writes the same file.
        fileXML = SharedVariables.ApplicationDir & "config\favorities.xml"
    End Sub

    Public Sub CreateXML()
        ' An existing file is left untouched, so repeated calls never duplicate or reset the
        ' default row.
        If File.Exists(fileXML) = False Then
            Dim objDs As New DataSet
            Dim objRow As DataRow
            Dim objTable As New DataTable
            Dim templatePath As String

            Dim url As String = "http://203.0.113.10/WebServiceSUM/Service1.asmx"
            templatePath = SharedVariables.ApplicationDir & "RTU\TEMPLATE_SUM_config.xml"

            objTable.TableName = "Favorities"
            objDs.DataSetName = "Configuration"

            objTable.Columns.Add("Note")
            objTable.Columns.Add("Path")
            objTable.Columns.Add("Url")
            objTable.Columns.Add("Hash")

            objRow = objTable.NewRow
            objTable.Rows.Add(objRow)

            objTable.Rows.Item(0).Item("Note") = "LORVATRO_SUM"
            objTable.Rows.Item(0).Item("Path") = templatePath
            ' Column lookup by name falls back to a case-insensitive match, so "URL" finds the
            ' "Url" column created above.
            objTable.Rows.Item(0).Item("URL") = url
            ' The hash is the URL string's integer hash stored as text, and LoadFromXML compares
            ' rows against that text.
            objTable.Rows.Item(0).Item("Hash") = url.GetHashCode()

            objDs.Tables.Add(objTable)
            objDs.WriteXml(fileXML)
        End If
    End Sub
    ''' <summary>
    ''' Check never returns False, because each missing value throws instead. StoreToXML calls it
    ''' outside its Try block, so the exception reaches StoreToXML's caller rather than the message
    ''' box.
    ''' </summary>
    Private Function Check() As Boolean
        If pHash Is Nothing Then
            Throw New Exception("Hash code is missing")
        End If
        If pNote Is Nothing Then
            Throw New Exception("Note is missing")
        End If
        If pPath Is Nothing Then
            Throw New Exception("Path is missing")
        End If
        If pURL Is Nothing Then
            Throw New Exception("URL is missing")
        End If
        Return True
    End Function
    Public Function StoreToXML() As Boolean
        If (Check()) = False Then Return False
        Try
            Dim objDs As New DataSet
            Dim objRow As DataRow
            Dim objTable As DataTable
            objDs.ReadXml(fileXML)

            objTable = objDs.Tables.Item("Favorities")

            objRow = objTable.NewRow

            objRow.Item("Note") = pNote
            objRow.Item("Path") = pPath
            objRow.Item("URL") = pURL
            ' pHash is required by Check, but the stored Hash column is computed again from pURL
            ' here.
            objRow.Item("Hash") = pURL.GetHashCode

            objTable.Rows.Add(objRow)

            ' The whole data set, old rows plus the new one, is written back over the file.
            objDs.WriteXml(fileXML)
        Catch
            MsgBox(Err.Description)
            Return False
        End Try
        Return True
    End Function
    Public Function LoadFromXML(ByVal Hash As String) As Boolean
        Try
            Dim objDs As New DataSet
            Dim objRow As DataRow
            Dim objTable As DataTable
            objDs.ReadXml(fileXML)

            objTable = objDs.Tables.Item("Favorities")
            For Each objRow In objTable.Rows
                ' All rows are scanned without stopping, so when several rows share the hash the
                ' last one wins. When none match, the properties keep their earlier values and the
                ' function still returns True, and pHash is never updated here.
                If objRow.Item("Hash") = Hash Then
                    pNote = CStr(objRow.Item("Note"))
                    pPath = CStr(objRow.Item("Path"))
                    pURL = CStr(objRow.Item("URL"))
                End If
            Next
        Catch
            MsgBox(Err.Description)
            Return False
        End Try
        Return True
    End Function
    ReadOnly Property getHash() As String
        Get
            ' Converts the URL's integer hash to a String, the same text the stored rows hold.
            ' This throws when URL is Nothing.
            Return pURL.GetHashCode
        End Get
    End Property
    Public Property Hash() As String
        Get
            Return pHash
        End Get
        Set(ByVal Value As String)
            pHash = Value
        End Set
    End Property
    Public Property Note() As String
        Get
            Return pNote
        End Get
        Set(ByVal Value As String)
            pNote = Value
        End Set
    End Property
    Public Property Path() As String
        Get
            Return pPath
        End Get
        Set(ByVal Value As String)
            pPath = Value
        End Set
    End Property
    Public Property URL() As String
        Get
            Return pURL
        End Get
        Set(ByVal Value As String)
            pURL = Value
        End Set
    End Property
End Class
