Imports O.STORAGE.CODEBOOK.CC
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports O.VAR.myOLEDB

Namespace Global.O.STORAGE.CODEBOOK
    Public Class connect
        ''' <summary>
        ''' These stay Nothing until a getter or setter runs; Open and OpenCiselnik assign them only
        ''' after Open() succeeds.
        ''' </summary>
        Private Shared pOledbConn As OleDbConnection,
                    pOledbConnCiselnik As OleDbConnection
        Private Shared pOdbcConn As OdbcConnection
        ''' <summary>
        ''' Both OLE DB connection strings use this provider.
        ''' </summary>
        Private Shared provider As String = "Microsoft.Jet.OLEDB.4.0"
        ''' <summary>
        ''' These paths are relative: they are joined to Environment.CurrentDirectory at open time,
        ''' so the file used depends on the working directory at first access.
        ''' </summary>
        Private Shared data As String = "DATA\\IJAV.mdb"
        Private Shared dataCiselnik As String = "DATA\\cMain.mdb"
        ''' <summary>
        ''' Read once from settings when the class initialises; both OLE DB connection strings use
        ''' it, each under a different keyword.
        ''' </summary>
        Private Shared password As String = My.Settings.DatabasePassword
        Private Shared user As String = "Admin"
        ''' <summary>
        ''' There is one command instance per connection for the whole process; getters only reset
        ''' Connection, so CommandText and Parameters left by one caller remain for the next.
        ''' </summary>
        Private Shared pprikaz As New OleDbCommand
        Private Shared pprikazCiselnik As New OleDbCommand
        Private Shared pOdbcPrikaz As New OdbcCommand
        Private Shared _MyConString As String = My.Settings.MyConString
        ''' <summary>
        ''' Stays -1 until a caller sets it.
        ''' </summary>
        Private Shared pUserID As Integer = -1

        ''' <summary>
        ''' Opens the main connection on first use; if Open fails, the command returned has a
        ''' Nothing connection.
        ''' </summary>
        Public Shared ReadOnly Property Command() As OleDbCommand
            Get
                If pOledbConn Is Nothing Then Call Open()
                pprikaz.Connection = pOledbConn
                Return pprikaz
            End Get
        End Property
        Public Shared ReadOnly Property OdbcConnection() As OdbcConnection
            Get
                If pOdbcConn Is Nothing Then Call OpenODBC()
                Return pOdbcConn
            End Get
        End Property

        Public Shared ReadOnly Property OdbcCommand() As OdbcCommand
            Get
                If pOdbcConn Is Nothing Then Call OpenODBC()
                pOdbcPrikaz.Connection = pOdbcConn
                Return pOdbcPrikaz
            End Get
        End Property

        Public Shared ReadOnly Property CommandCiselnik() As OleDbCommand
            Get
                If pOledbConnCiselnik Is Nothing Then Call OpenCiselnik()
                pprikazCiselnik.Connection = pOledbConnCiselnik
                Return pprikazCiselnik
            End Get
        End Property
        Public Shared Property UserID() As Integer
            Get
                Return pUserID
            End Get
            Set(ByVal Value As Integer)
                pUserID = Value
            End Set
        End Property
        ''' <summary>
        ''' Setting this replaces the stored connection without closing the old one; setting Nothing
        ''' makes the next get open a fresh one.
        ''' </summary>
        Public Shared Property Connection() As OleDbConnection
            Get
                If pOledbConn Is Nothing Then Call Open()
                Return pOledbConn
            End Get
            Set(ByVal Value As OleDbConnection)
                pOledbConn = Value
            End Set
        End Property
        Public Shared Property ConnectionCiselnik() As OleDbConnection
            Get
                If pOledbConnCiselnik Is Nothing Then Call OpenCiselnik()
                Return pOledbConnCiselnik
            End Get
            Set(ByVal Value As OleDbConnection)
                pOledbConnCiselnik = Value
            End Set
        End Property
        Public Shared ReadOnly Property OledbConnCiselnik() As OleDbConnection
            Get
                If pOledbConnCiselnik Is Nothing Then Call OpenCiselnik()
                Return pOledbConnCiselnik
            End Get
        End Property
        Public Shared ReadOnly Property OledbConn() As OleDbConnection
            Get
                If pOledbConn Is Nothing Then Call Open()
                Return pOledbConn
            End Get
        End Property
        ''' <summary>
        ''' A new value only affects later OpenODBC calls; a stored ODBC connection keeps being
        ''' returned.
        ''' </summary>
        Public Shared Property MyConString() As String
            Set(ByVal Value As String)
                _MyConString = Value
            End Set
            Get
                Return _MyConString
            End Get
        End Property
        ''' <summary>
        ''' Each call opens a new connection with a 10-second timeout and overwrites the stored one
        ''' without closing it; on failure the stored field is left unchanged.
        ''' </summary>
        Public Shared Function OpenODBC() As OdbcConnection

            Try

                Dim lDatabase As OdbcConnection = New OdbcConnection(_MyConString)
                lDatabase.ConnectionTimeout = 10
                lDatabase.Open()
                pOdbcConn = lDatabase
                Return lDatabase

            Catch
                MsgBox(Err.Description)
                Return Nothing
            End Try
        End Function


        Public Shared Function Open() As OleDbConnection

            Dim pOledbConn1 As OleDbConnection
            Dim pConnectionString As String

            Try
                Dim dir As String = Environment.CurrentDirectory + "\" + data
                pOledbConn1 = New OleDbConnection()
                ' A freshly created OleDbConnection is Closed, so this branch always runs.
                If pOledbConn1.State = ConnectionState.Closed Then

                    pConnectionString = "Provider=" + provider
                    'Databalse password
                    pConnectionString = pConnectionString + ";Password=" + password
                    'Exclusive Connection False
                    pConnectionString = pConnectionString + ";Mode=Share Deny None"
                    'User
                    pConnectionString = pConnectionString + ";User ID=" + user
                    'Database
                    pConnectionString = pConnectionString + ";Data Source=" + dir

                    pOledbConn1.ConnectionString = pConnectionString
                    pOledbConn1.Open()
                    pOledbConn = pOledbConn1
                Else
                End If
                Return pOledbConn1

            Catch ex As Exception
                MsgBox(ex.Message, , "Connection to the database failed.")
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Unlike Open, this passes the password as the Jet database password with Persist Security
        ''' Info=True and sets no user ID or share mode.
        ''' </summary>
        Public Shared Function OpenCiselnik() As OleDbConnection

            Dim pOledbConnCiselnik1 As OleDbConnection
            Dim pConnectionString As String

            Try
                Dim dir As String = Environment.CurrentDirectory + "\" + dataCiselnik
                pOledbConnCiselnik1 = New OleDbConnection()
                If pOledbConnCiselnik1.State = ConnectionState.Closed Then

                    pConnectionString = "Provider=" + provider

                    'Database
                    pConnectionString = pConnectionString + ";Data Source=" + dir
                    pConnectionString = pConnectionString + ";Persist Security Info=True"
                    pConnectionString = pConnectionString + ";Jet OLEDB:Database Password=" + password

                    pOledbConnCiselnik1.ConnectionString = pConnectionString
                    pOledbConnCiselnik1.Open()
                    pOledbConnCiselnik = pOledbConnCiselnik1
                Else
                End If
                Return pOledbConnCiselnik1

            Catch ex As Exception
                MsgBox(ex.Message, , "Connection to the database failed.")
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Recomputed on each call, so it follows later changes of the working directory.
        ''' </summary>
        Public Shared ReadOnly Property XMLFolder() As String
            Get
                Return Environment.CurrentDirectory + "\" + "config"
            End Get
        End Property

    End Class
End Namespace
