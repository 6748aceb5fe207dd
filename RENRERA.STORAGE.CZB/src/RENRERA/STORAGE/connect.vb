' Keeps process-wide database connections and commands in shared fields: a main OleDb connection
' to the .mdb file named by Data, a second OleDb connection to DATA\cMain.mdb, and an ODBC
' connection built from MyConString. Each getter opens its connection on first access through
' Open, OpenCiselnik or OpenODBC. Those methods store the opened connection back into the shared
' field. A failed open shows a message box and leaves the field Nothing, so the next access tries
' again. Command getters give every caller the same command object per connection.
Imports RENRERA.STORAGE.CZB
Namespace Global.RENRERA.STORAGE
Public Class connect
#Region "PLNE MENENA PROMENNA CONNECTION CONNECTIONTOCISELNIK"
    ''' <summary>
    ''' Shared by every caller in the process. Assigning through Connection replaces it, and setting
    ''' it to Nothing makes the next getter open a fresh one.
    ''' </summary>
    Private Shared pOledbConn As System.Data.OleDb.OleDbConnection
    Private Shared pOledbConnCiselnik As OleDb.OleDbConnection
#End Region
#Region "MENENE PROMENNE"
    '///////////////////////////////////////////////////////////    
    Private Shared provider As String = "Microsoft.Jet.OLEDB.4.0"
    ''' <summary>
    ''' Resolved against the current directory when Open runs. Changing it through Data has no
    ''' effect on a connection that is already cached.
    ''' </summary>
    Private Shared pData As String = "DATA\cm.mdb"
    Private Shared dataCiselnik As String = "DATA\cMain.mdb"
    Private Shared password As String = ""
    Private Shared user As String = "Admin"
#End Region
#Region "PLNE MENENE PROMENNE COMMAND COMMANDTOCISELNIK"
    ''' <summary>
    ''' The same instance is returned to every caller of Command, so CommandText and Parameters left
    ''' by one caller are what the next caller finds unless it overwrites them.
    ''' </summary>
    Private Shared pprikaz As New OleDb.OleDbCommand
    Private Shared pprikazCiselnik As New OleDb.OleDbCommand
#End Region
#Region "ODBC"
    Private Shared pOdbcConn As System.Data.Odbc.OdbcConnection
    Private Shared pOdbcPrikaz As New System.Data.Odbc.OdbcCommand
    ''' <summary>
    ''' Read only by OpenODBC. Changing it through MyConString affects the next open, not a
    ''' connection already stored in pOdbcConn.
    ''' </summary>
    Private Shared _MyConString As String = "DRIVER={MySQL ODBC 3.51 Driver};" & _
                    "SERVER=localhost;DATABASE=zb;" & _
                    "UID=root;PASSWORD=YOUR_PASSWORD;OPTION=3"

#End Region

#Region "GET USER ID"
    ''' <summary>
    ''' Holds -1 until a caller assigns a user id.
    ''' </summary>
    Private Shared pUserID As Integer = -1
    Public Shared Property UserID() As Integer
    	Set(ByVal Value As Integer)
    pUserID = Value
    End Set
    	Get
    		Return pUserID
        End Get
    End Property

#End Region

#Region "GET DATA"
    Public Shared Property Data() As String
    	Set(ByVal Value As String)
    pData = Value
    End Set
    	Get
    		Return pData
        End Get
    End Property
#End Region

#Region "GET COMMAND"
    Public Shared ReadOnly Property Command() As OleDb.OleDbCommand
        Get
            ' Opens only when nothing is cached. If Open fails, pOledbConn stays Nothing and the
            ' command is returned with no connection attached.
            If pOledbConn Is Nothing Then
                Open()
            End If
            pprikaz.Connection = pOledbConn
            Return pprikaz
        End Get
    End Property
#End Region

#Region "GET ODBC COMMAND"
    Public Shared ReadOnly Property OdbcConnection() As System.Data.Odbc.OdbcConnection
        Get
            If pOdbcConn Is Nothing Then
                OpenODBC()
            End If
            Return pOdbcConn
        End Get
    End Property
    Public Shared ReadOnly Property OdbcCommand() As System.Data.Odbc.OdbcCommand
        Get
            If pOdbcConn Is Nothing Then
                OpenODBC()
            End If
            pOdbcPrikaz.Connection = pOdbcConn
            Return pOdbcPrikaz
        End Get
    End Property
#End Region

#Region "GET COMMAND TO CISELNIK"
    Public Shared ReadOnly Property CommandCiselnik() As OleDb.OleDbCommand
        Get
            ' Same pattern as Command, but against the cMain.mdb connection and its own command
            ' object, so the two databases never share a command.
            If pOledbConnCiselnik Is Nothing Then
                OpenCiselnik()
            End If
            pprikazCiselnik.Connection = pOledbConnCiselnik
            Return pprikazCiselnik
        End Get
    End Property
#End Region
#Region "SET GET CONNECTIONTOCISELNIK"
    ''' <summary>
    ''' The setter lets a caller install or clear the connection. The getter reopens only when the
    ''' field is Nothing, not when a stored connection has been closed.
    ''' </summary>
    Public Shared Property ConnectionCiselnik() As OleDb.OleDbConnection
        Set(ByVal Value As OleDb.OleDbConnection)
            pOledbConnCiselnik = Value
        End Set
        Get
            If pOledbConnCiselnik Is Nothing Then
                OpenCiselnik()
            End If
            Return pOledbConnCiselnik
        End Get
    End Property
#End Region
#Region "SET GET CONNECTION"
    Public Shared Property Connection() As OleDb.OleDbConnection
        Set(ByVal Value As OleDb.OleDbConnection)
            pOledbConn = Value
        End Set
        Get
            If pOledbConn Is Nothing Then
                Open()
            End If
            Return pOledbConn
        End Get
    End Property
#End Region

    Public Shared ReadOnly Property OledbConnCiselnik() As OleDb.OleDbConnection
        Get
            If pOledbConnCiselnik Is Nothing Then
                OpenCiselnik()
            End If
            Return pOledbConnCiselnik
        End Get
    End Property
    Public Shared ReadOnly Property OledbConn() As OleDb.OleDbConnection
        Get
            If pOledbConn Is Nothing Then
                Open()
            End If
            Return pOledbConn
        End Get
    End Property
    Public Shared Property MyConString() As String
    	Set(ByVal Value As String)
    _MyConString = Value
    End Set
    	Get
    		Return _MyConString
        End Get
    End Property


#Region "VYTVORENI CONECTION MYODBCCON"
    ''' <summary>
    ''' Each call opens a new connection and replaces pOdbcConn. On failure the error text is shown,
    ''' Nothing is returned, and pOdbcConn keeps its previous value.
    ''' </summary>
    Public Shared Function OpenODBC() As System.Data.Odbc.OdbcConnection
        Try
            Dim tOdbcCon As New System.Data.Odbc.OdbcConnection(_MyConString)
            tOdbcCon.ConnectionTimeout = 10
            tOdbcCon.Open()
            pOdbcConn = tOdbcCon
            Return tOdbcCon
        Catch
            MsgBox(Err().Description)
            Return Nothing
        End Try
    End Function
#End Region
#Region "OPEN CISELNIK"
    Public Shared Function OpenCiselnik() As System.Data.OleDb.OleDbConnection
        Try
            ' Example: with current directory C:\App the file opened is C:\App\DATA\cMain.mdb.
            Dim currentpath As String = System.Environment.CurrentDirectory & "\" & dataCiselnik
            Dim tOleDb As New System.Data.OleDb.OleDbConnection
            ' A freshly constructed connection is always Closed, so the build-and-open branch is
            ' the one that runs.
            If tOleDb.State = ConnectionState.Closed Then
                Dim ConnectionString As String = "Provider=" & provider
                ConnectionString &= ";Data Source=" & currentpath
                ConnectionString &= ";Persist Security Info=True"
                ' Uses the Jet database-password key, unlike Open, which passes User ID and
                ' Password.
                ConnectionString &= ";Jet OLEDB:Database Password=" & password
                tOleDb.ConnectionString = ConnectionString
                tOleDb.Open()
                '---uloz connection do sdilene promenne
                pOledbConnCiselnik = tOleDb
            Else
            End If
            Return tOleDb
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Connection to the database failed.")
            Return Nothing
        End Try
    End Function
#End Region
#Region "OPEN"
    Public Shared Function Open() As System.Data.OleDb.OleDbConnection
        Try
            ' Reads the Data property, so a file name set there before the first open is the one
            ' used.
            Dim currentpath As String = System.Environment.CurrentDirectory & "\" & Data
            Dim tOleDb As New System.Data.OleDb.OleDbConnection
            If tOleDb.State = ConnectionState.Closed Then
                Dim ConnectionString As String = "Provider=" & provider
                ConnectionString &= ";Password=" & password
                ' Share Deny None lets other processes open the same .mdb file at the same time.
                ConnectionString &= ";Mode=Share Deny None"
                ConnectionString &= ";User ID=" & user
                ConnectionString &= ";Data Source=" & currentpath
                tOleDb.ConnectionString = ConnectionString
                tOleDb.Open()
                '---uloz connection do sdilene promenne
                pOledbConn = tOleDb
            Else
            End If
            Return tOleDb
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Connection to the database failed.")
            Return Nothing
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Rebuilt from the current directory on every read, so it follows any change of current
    ''' directory during the run.
    ''' </summary>
    Public Shared ReadOnly Property XMLFolder() As String
        Get
            Return System.Environment.CurrentDirectory & "\" & "config"
        End Get
    End Property
End Class
End Namespace
