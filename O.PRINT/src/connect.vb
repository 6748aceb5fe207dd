' Opens and caches two shared Jet OLE DB connections: one to a print database at a fixed path, and
' one to an OA database under the working directory. Each read-only property calls its Open
' function only while its cached field is Nothing. Each Open function builds a connection string
' from the provider, credentials and path, opens the connection, and stores both. On failure a
' message box appears and Nothing is returned, so the cache stays empty.
Imports System.Data.OleDb
 
Public Class connect
 
    Private Shared pOledbConnPrint As OleDbConnection
    Private Shared pOledbConnOA As OleDbConnection
    Private Shared _MyConStringPrint As String
    Private Shared _MyConStringOA As String
    Private Shared provider As String = "Microsoft.Jet.OLEDB.4.0"
    Private Shared dataPrint As String = "c:\Office Assistant\Data\print.mdb"
    ''' <summary>
    ''' The path is fixed once, when the shared fields are initialized, so later changes to the
    ''' working directory do not move it.
    ''' </summary>
    Private Shared dataOA As String = System.Environment.CurrentDirectory & "\Data\OA.mdb"
    Private Shared userPrint As String = ""
    Private Shared passwordPrint As String = ""
    Private Shared userOA As String = ""
    Private Shared passwordOA As String = ""
 
    Public Shared ReadOnly Property OledbConnPrint() As OleDbConnection
        Get
            ' Lazy creation: the connection opens on the first read. If opening fails, the field
            ' stays Nothing, so each later read retries and may show the error box again.
            If pOledbConnPrint Is Nothing Then
                OpenPrint() 'create the print connection object
            End If
            Return pOledbConnPrint
        End Get
    End Property
 
    Public Shared ReadOnly Property OledbConnOA() As OleDbConnection
        Get
            If pOledbConnOA Is Nothing Then
                OpenOA() 'create the OA connection object
            End If
            Return pOledbConnOA
        End Get
    End Property

    ''' <summary>
    ''' Setting this only changes the stored text, because OpenPrint never reads it and overwrites
    ''' it with the string it builds.
    ''' </summary>
    Public Shared Property MyConStringPrint() As String
        Get
            Return _MyConStringPrint
        End Get
        Set(ByVal Value As String)
            _MyConStringPrint = Value
        End Set
    End Property
 
    Public Shared Function OpenPrint() As OleDbConnection
        Try
            Dim con As New OleDbConnection
            Dim stringcon As String
            If con.State = ConnectionState.Closed Then
                stringcon = "Provider=" & provider
                stringcon = stringcon & ";Password=" & passwordPrint
                ' Share Deny None lets other processes open the same database file while this
                ' connection holds it.
                stringcon = stringcon & ";Mode=Share Deny None"
                stringcon = stringcon & ";User ID=" & userPrint
                stringcon = stringcon & ";Data Source=" & dataPrint
                con.ConnectionString = stringcon
                con.Open()
            Else
            End If
            ' Store the open connection so the property returns it from now on. Calling OpenPrint
            ' again directly replaces the cached connection with a new one.
            _MyConStringPrint = con.ConnectionString
            pOledbConnPrint = con
            Return con
        Catch Ex As Exception
            ' The error is not rethrown, so callers get Nothing and must check for it before use.
            MsgBox(Ex.Message, MsgBoxStyle.OkOnly, "Connection to the database failed.")
            Return Nothing
        End Try
    End Function
 
    Public Shared Function OpenOA() As OleDbConnection
        Try
            Dim con As New OleDbConnection
            Dim stringcon As String
            If con.State = ConnectionState.Closed Then
                stringcon = "Provider=" & provider
                stringcon = stringcon & ";Password=" & passwordOA
                stringcon = stringcon & ";Mode=Share Deny None"
                stringcon = stringcon & ";User ID=" & userOA
                stringcon = stringcon & ";Data Source=" & dataOA
                con.ConnectionString = stringcon
                con.Open()
            Else
            End If
            ' Same steps as OpenPrint, using the OA database path and its own credential fields.
            _MyConStringOA = con.ConnectionString
            pOledbConnOA = con
            Return con
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.OkOnly, "Connection to the database failed.")
            Return Nothing
        End Try
    End Function
 
End Class
