' Lazily opens and caches shared database connections: one OLE DB connection to a Jet file under
' the current directory's DATA folder, a second to another Jet file there, and an ODBC connection
' built from a settings string. Each getter opens its connection on first use while the cached
' field is Nothing, and each command getter binds its single shared command object to that
' connection before returning it. All state is Shared, so every caller in the process uses the
' same connections and commands. Open failures show a message box and return Nothing, leaving the
' cache empty so the next access retries.
#Region "IMPORTs"
Imports System.Data.OleDb
Imports System.Data.Odbc
#End Region



''' <summary>
''' Connects to our database
''' </summary>
''' <remarks></remarks>
Public Class connect

	''' <summary>
	''' Cached main connection; stays Nothing until Open succeeds or the Connection setter assigns
	''' one, and nothing in this class closes it.
	''' </summary>
	Private Shared pOledbConn As OleDbConnection
	Private Shared pOledbConnCiselnik As OleDbConnection
	Private Shared pOdbcConn As OdbcConnection

	Private Shared provider As String = "Microsoft.Jet.OLEDB.4.0"
	''' <summary>
	''' Relative path joined to Environment.CurrentDirectory only when a connection opens, so the
	''' file found depends on the working directory at that moment.
	''' </summary>
	Private Shared data As String = "DATA\\IJAV.mdb"
	Private Shared dataCiselnik As String = "DATA\\cMain.mdb"
	''' <summary>
	''' Read once from settings when the type initializes; later settings changes do not reach this
	''' field.
	''' </summary>
	Private Shared password As String = My.MySettings.Default.DatabasePassword
	Private Shared user As String = "Admin"
	''' <summary>
	''' One command per database is shared by all callers, so CommandText and parameters left by one
	''' caller are still set for the next.
	''' </summary>
	Private Shared pprikaz As New OleDbCommand
	Private Shared pprikazCiselnik As New OleDbCommand
	Private Shared pOdbcPrikaz As New OdbcCommand

	Private Shared _MyConString As String = My.MySettings.Default.MyConString

	''' <summary>
	''' Starts at -1 until assigned; it is separate from SharedVariables.UserID.
	''' </summary>
	Private Shared pUserID As Integer = -1


	''' <summary>
	''' Rebinds on every call; if Open failed, the command's Connection is set to Nothing and the
	''' command is still returned.
	''' </summary>
	Public Shared ReadOnly Property Command() As OleDbCommand
		Get
			If pOledbConn Is Nothing Then Open()
			pprikaz.Connection = pOledbConn
			Return pprikaz
		End Get
	End Property


	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets the ODBC connection, opening it when needed
	''' </summary>
	'''
	''' <remarks>
	''' </remarks>
	''' ----------------------------------------------------------------------------
	Public Shared ReadOnly Property OdbcConnection() As OdbcConnection
		Get
			If pOdbcConn Is Nothing Then OpenODBC()
			Return pOdbcConn
		End Get
	End Property


	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Gets the ODBC Command
	''' </summary>
	'''
	''' <remarks>
	''' </remarks>
	''' ----------------------------------------------------------------------------
	Public Shared ReadOnly Property OdbcCommand() As OdbcCommand
		Get
			If pOdbcConn Is Nothing Then OpenODBC()
			pOdbcPrikaz.Connection = pOdbcConn
			Return pOdbcPrikaz
		End Get
	End Property


	Public Shared ReadOnly Property CommandCiselnik() As OleDbCommand
		Get
			If pOledbConnCiselnik Is Nothing Then OpenCiselnik()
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
   ''' Assigning Nothing makes the next get call Open again, which creates a fresh connection.
   ''' </summary>
   Public Shared Property Connection() As OleDbConnection
     Set(ByVal Value As OleDbConnection)
       pOledbConn = Value
     End Set
     Get
       If pOledbConn Is Nothing Then Open()
       Return pOledbConn
     End Get
   End Property

   Public Shared Property ConnectionCiselnik() As OleDbConnection
     Set(ByVal Value As OleDbConnection)
       pOledbConnCiselnik = Value
     End Set
     Get
       If pOledbConnCiselnik Is Nothing Then OpenCiselnik()
       Return pOledbConnCiselnik
     End Get
   End Property

   ''' <summary>
   ''' Same lazy open as the ConnectionCiselnik getter, without a setter.
   ''' </summary>
   Public Shared ReadOnly Property OledbConnCiselnik() As OleDbConnection
     Get
       If pOledbConnCiselnik Is Nothing Then OpenCiselnik()
       Return pOledbConnCiselnik
     End Get
   End Property

   Public Shared ReadOnly Property OledbConn() As OleDbConnection
     Get
       If pOledbConn Is Nothing Then Open()
       Return pOledbConn
     End Get
   End Property


	''' ----------------------------------------------------------------------------
	''' <summary>
	''' this is the connection string to the MySQL Database.
	''' </summary>
	'''
	''' <remarks>
	''' You must override this variable with the appropriate settings
	''' </remarks>
	''' ----------------------------------------------------------------------------
	Public Shared Property MyConString() As String
		Get
			Return _MyConString
		End Get
		Set(ByVal Value As String)
			' Only a later OpenODBC call uses the new value; an already cached ODBC connection
			' keeps its old string.
			_MyConString = Value
		End Set
	End Property


	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Opens the ODBC Connection to the MySQL database
	''' </summary>
	'''
	''' <remarks>
	''' </remarks>
	''' ----------------------------------------------------------------------------
	Public Shared Function OpenODBC() As OdbcConnection

		' Each call creates and opens a new connection and replaces the cached reference;
		' ConnectionTimeout is in seconds, so a connection attempt gives up after 10.
		Try
			Dim pConn As New OdbcConnection(_MyConString)
			pConn.ConnectionTimeout = 10
			pConn.Open()
			pOdbcConn = pConn
			Return pOdbcConn
		Catch
			' pOdbcConn is left unchanged on failure, so a Nothing cache makes the next getter try
			' again.
			MsgBox(Err.Description, MsgBoxStyle.OkOnly, Nothing)
			Return Nothing
		End Try

	End Function


   ''' <summary>
   ''' Because pConn is created just above, its State is always Closed and the connection string is
   ''' always built; success caches it in pOledbConn.
   ''' </summary>
   Public Shared Function Open() As OleDbConnection

     Try

       Dim ImisDirName As String
       Dim strDataBase As String
       Dim pConn As New OleDbConnection
       Dim pconnstr As String

       ImisDirName = Environment.CurrentDirectory & "\" & data
       strDataBase = ImisDirName

       If pConn.State = ConnectionState.Closed Then
         pconnstr = "Provider=" & provider
         pconnstr = pconnstr & ";Password=" & password
         pconnstr = pconnstr & ";Mode=Share Deny None" ''allows other instances freedom
         pconnstr = pconnstr & ";User ID=" & user
         pconnstr = pconnstr & ";Data Source=" & strDataBase
         pConn.ConnectionString = pconnstr
         pConn.Open()
         pOledbConn = pConn
       Else


       End If

       Return pConn

     Catch ex As Exception
       ' The exception message is shown with this caption and Nothing is returned; callers using
       ' the getters then receive Nothing.
       MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Connection to the database failed.")
       Return Nothing
     End Try

   End Function


   ''' <summary>
   ''' Unlike Open, passes the password as the Jet database password with Persist Security Info and
   ''' sends no User ID or share mode.
   ''' </summary>
   Public Shared Function OpenCiselnik() As OleDbConnection

     Try

       Dim ImisDirName As String
       Dim strDataBase As String
       Dim pConn As New OleDbConnection
       Dim pconnstr As String

       ImisDirName = Environment.CurrentDirectory & "\" & dataCiselnik
       strDataBase = ImisDirName

       If pConn.State = ConnectionState.Closed Then
         pconnstr = "Provider=" & provider
         pconnstr = pconnstr & ";Data Source=" & strDataBase
         pconnstr = pconnstr & ";Persist Security Info=True"
         pconnstr = pconnstr & ";Jet OLEDB:Database Password=" & password
         pConn.ConnectionString = pconnstr
         pConn.Open()
         pOledbConnCiselnik = pConn
       Else


       End If

       Return pConn

     Catch ex As Exception
       MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Connection to the database failed.")
       Return Nothing
     End Try

   End Function

   ''' ----------------------------------------------------------------------------
   ''' <summary>
   ''' Returns the XML Folder
   ''' </summary>
   ''' 
   ''' <remarks>
   ''' </remarks>
   ''' ----------------------------------------------------------------------------
   Public Shared ReadOnly Property XMLFolder() As String
     Get
       ' Recomputed on each call from the current directory, with no trailing separator.
       Return Environment.CurrentDirectory & "\" & "config"
     End Get
   End Property

 End Class
