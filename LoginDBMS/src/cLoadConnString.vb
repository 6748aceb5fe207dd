' Reads database connection settings from an XML file and turns them into a key=value connection
' string. LoadConnectionString loads the file into a DataSet and scans its "Connection" table for
' a row marked as default. Most of that row's fields are decoded through html.ConvertToHTML_back
' before being stored in the private fields. The DBMS* properties expose those fields, which keep
' the loaded values after the call.
Imports MAIN.UI
Imports MAIN.VAR
Imports O.SS
Imports O.PRINT

Public Class cLoadConnString
    Dim myTable As New Data.DataTable
    ''' <summary>
    ''' Each call to LoadConnectionString replaces Ds and myTable with the contents of the file just
    ''' read.
    ''' </summary>
    Dim Ds As New DataSet
    Private user As String = ""
    Private passwd As String = ""
    Private driver As String = ""
    Private server As String = ""
    Private database As String = ""
    Private options As String = ""
    Private description As String = ""

    Property DBMSUser() As String
        Get
            Return user
        End Get
        Set(ByVal Value As String)
            user = Value
        End Set
    End Property
    Property DBMSPasswd() As String
        Get
            Return passwd
        End Get
        Set(ByVal Value As String)
            passwd = Value
        End Set
    End Property
    Property DBMSDriver() As String
        Get
            Return driver
        End Get
        Set(ByVal Value As String)
            driver = Value
        End Set
    End Property
    Property DBMSServer() As String
        Get
            Return server
        End Get
        Set(ByVal Value As String)
            server = Value
        End Set
    End Property
    Property DBMSDatabase() As String
        Get
            Return database
        End Get
        Set(ByVal Value As String)
            database = Value
        End Set
    End Property
    Property DBMSOptions() As String
        Get
            Return options
        End Get
        Set(ByVal Value As String)
            options = Value
        End Set
    End Property
    Property DBMSDescription() As String
        Get
            Return description
        End Get
        Set(ByVal Value As String)
            description = Value
        End Set
    End Property
    'load the connection String from db file
    Public Function LoadConnectionString(ByVal FileName As String) As String
        Dim Loaded As Boolean = False
        Dim dataRow As DataRow
        Dim type As String = ""
        'Read in the xml file
        Ds = New DataSet
        Ds.ReadXml(FileName)
        myTable = Ds.Tables("Connection")
        ' Every row whose Default is 1 overwrites the fields, so when several rows qualify the
        ' last one wins.
        For Each dataRow In myTable.Rows
            ' A row that throws, for example on a missing column or a value that cannot convert,
            ' is skipped without setting Loaded. Fields assigned before the failure keep their new
            ' values.
            Try
                If Convert.ToInt16(dataRow("Default")) = 1 Then
                    user = html.ConvertToHTML_back(CStr(dataRow("Login")), True)
                    passwd = html.ConvertToHTML_back(CStr(dataRow("Password")), True)
                    driver = html.ConvertToHTML_back(CStr(dataRow("Driver")), True)
                    server = html.ConvertToHTML_back(CStr(dataRow("Server")), True)
                    database = html.ConvertToHTML_back(CStr(dataRow("Database")), True)
                    description = html.ConvertToHTML_back(CStr(dataRow("Description")), True)
                    ' Option and Type are copied as stored, without the decoding applied to the
                    ' other columns.
                    options = CStr(dataRow("Option"))
                    type = CStr(dataRow("Type"))
                    Loaded = True
                End If
            Catch
            End Try
        Next

        ' If no row qualified, the result is Nothing and the fields keep their earlier values.
        If Loaded = False Then
            Return Nothing
        End If

        ' For example, driver D, server S, database B, user U, password P and option 3 give
        ' "DRIVER=D;SERVER=S;DATABASE=B;UID=U;PASSWORD=P;OPTION=3".
        Return "DRIVER=" & driver & ";SERVER=" & server & ";DATABASE=" & database & ";UID=" & user & ";PASSWORD=" & passwd & ";OPTION=" & options.ToString
    End Function
End Class
