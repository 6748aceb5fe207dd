' Holds the program's shared database connections: an ODBC link to a server, and two OLE DB links
' to .mdb files in the DATA folder under the current directory, one for local data and one for the
' ciselnik file. Connection properties open their connection lazily on first read and cache it in
' a shared field. The Open methods build the connection string, open the connection and store it.
' SharedVariables.Mode decides which side is used: the server is skipped in Offline and
' OfflinePernament, and the local file is skipped in Online. Failures are reported in a message
' box instead of being thrown.
Option Strict On
Option Explicit On 
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Environment
Public Class Connect

    Private Shared pConnLocal As OleDbConnection
    Private Shared pOledbConnCiselnik As OleDbConnection
    Private Shared pConnServer As OdbcConnection
    Private Shared provider As String = "Microsoft.Jet.OLEDB.4.0"
    ''' <summary>
    ''' Both paths are fixed from the current directory when the class is first used, so a later
    ''' change of directory does not move them.
    ''' </summary>
    Private Shared pDataLocal As String = CurrentDirectory & "\DATA\OA.mdb"
    Private Shared DataCiselnik As String = CurrentDirectory & "\DATA\cMain.mdb"
    Private Shared password As String = ""
    Private Shared user As String = ""
    Private Shared passwordCiselnik As String = "<database-password>"
    Private Shared userCiselnik As String = "Admin"
    Private Shared _ConnectionStringServer As String = ""

    Private Shared pUserID As Integer = -1

    Public Shared Property DataLocal() As String
        Get
            Return pDataLocal
        End Get
        Set(ByVal value As String)
            pDataLocal = value
        End Set
    End Property
    Public Shared ReadOnly Property ConnectionServer() As OdbcConnection
        Get
            Dim success As Boolean
            If SharedVariables.Mode <> eMode.Offline And SharedVariables.Mode <> eMode.OfflinePernament Then

                ' The connection is opened only when the field is Nothing, so a cached connection
                ' that has since closed is returned as it is. If opening fails, the field stays
                ' Nothing and so does the result.
                If pConnServer Is Nothing Then OpenConnectionServer(success)
                Return pConnServer

            Else

                Return Nothing

            End If

        End Get
    End Property
    Public Shared Property ConnectionLocal() As OleDbConnection
        Get

            ' Every mode except Online uses the local file.
            If SharedVariables.Mode <> eMode.Online Then

                If pConnLocal Is Nothing Then OpenConnectionLocal()
                Return pConnLocal
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As OleDbConnection)
            pConnLocal = Value
        End Set
    End Property
    Public Shared Property ConnectionCiselnik() As OleDbConnection
        Get
            If pOledbConnCiselnik Is Nothing Then OpenCiselnik()
            Return pOledbConnCiselnik
        End Get
        Set(ByVal value As OleDbConnection)
            pOledbConnCiselnik = value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same lazy open as ConnectionCiselnik, but has no setter.
    ''' </summary>
    Public Shared ReadOnly Property OledbConnCiselnik() As OleDbConnection
        Get
            If pOledbConnCiselnik Is Nothing Then OpenCiselnik()
            Return pOledbConnCiselnik
        End Get
    End Property
    Public Shared Property ConnectionStringServer() As String
        Get
            Return _ConnectionStringServer
        End Get
        Set(ByVal Value As String)
            _ConnectionStringServer = Value
        End Set
    End Property
    
    ''' <summary>
    ''' The value is a file path, not a full connection string. Setting it replaces the path and at
    ''' once opens a new local connection on that path.
    ''' </summary>
    Public Shared Property ConnectionStringLocal() As String
        Get
            Return DataLocal
        End Get
        Set(ByVal value As String)
            DataLocal = value
            OpenConnectionLocal()

        End Set
    End Property
    ''' <summary>
    ''' Needs an earlier successful open, because the field is Nothing before that and the call
    ''' would throw.
    ''' </summary>
    Public Shared Sub CloseConnectionServer()

        pConnServer.Close()

    End Sub
    Public Shared Sub CloseConnectionLocal()

        pConnLocal.Close()

    End Sub
    ''' <summary>
    ''' Reuses the cached connection only while it is Open, and otherwise opens a new one with a
    ''' 100-second timeout. Success is True for a real connection, or when the user answers Yes in
    ''' the catch block, which switches Mode to Offline and returns Nothing. In DesignMode no
    ''' question is shown and Success keeps the caller's value.
    ''' </summary>
    Public Shared Function OpenConnectionServer(ByRef Success As Boolean) As OdbcConnection
        If SharedVariables.Mode <> eMode.Offline And SharedVariables.Mode <> eMode.OfflinePernament Then

            Try
                If pConnServer Is Nothing OrElse pConnServer.State <> ConnectionState.Open Then
                    Dim Connection As New OdbcConnection(_ConnectionStringServer)
                    Connection.ConnectionTimeout = 100
                    Connection.Open()
                    pConnServer = Connection
                    Success = True
                    Return Connection
                Else
                    Success = True
                    Return pConnServer
                End If
            Catch
                If SharedVariables.DesignMode = False Then
                    Dim msg As MsgBoxResult = MsgBox("Nepodarilo sa pripojiť na databázu." + vbCrLf + " Spustiť aplikáciu v off-line režime?", _
                           MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "OA")
                    If msg = MsgBoxResult.Yes Then
                        SharedVariables.Mode = eMode.Offline
                        Success = True
                    Else
                        Success = False
                    End If
                End If
            End Try
        End If
        ' Reached on failure and in the offline modes. In the offline modes Success is not written
        ' at all.
        Return Nothing
    End Function
    Public Shared Function OpenConnectionLocal() As System.Data.OleDb.OleDbConnection
        If SharedVariables.Mode = eMode.Online Then

            Return Nothing
        Else
            Try
                Dim oledbConn As New OleDbConnection
                ' A newly created connection is always Closed, so this branch always runs.
                If oledbConn.State = ConnectionState.Closed Then
                    Dim ConnString As String = "Provider=" + provider
                    ConnString = ConnString + ";Password=" + password
                    ' Share Deny None lets other processes open the same file while this one has
                    ' it open.
                    ConnString = ConnString + ";Mode=Share Deny None"
                    ConnString = ConnString + ";User ID=" + user
                   
                    ConnString = ConnString + ";Data Source=" + DataLocal

                    oledbConn.ConnectionString = ConnString

                    oledbConn.Open()

                    ' The cache is updated only after Open succeeds, so a failed attempt leaves
                    ' the earlier connection in place.
                    pConnLocal = oledbConn
                Else
                End If
                Return oledbConn
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message, "Connection to the database failed.")
                Return Nothing
            End Try
        End If
    End Function

    Public Shared Function OpenCiselnik() As System.Data.OleDb.OleDbConnection
        Try

            ' This local name hides the DataLocal property, so the ciselnik file is always used
            ' and the path set through DataLocal never is.
            Dim DataLocal As String = DataCiselnik

            Dim oledbConn As New OleDbConnection
            If oledbConn.State = ConnectionState.Closed Then
                Dim ConnString As String = "Provider=" + provider
                ConnString = ConnString + ";Data Source=" + DataLocal
                ConnString = ConnString + ";Persist Security Info=True"
                ' Unlike the local connection, this one authenticates with the Jet database
                ' password key and does not use the user and password fields.
                ConnString = ConnString + ";Jet OLEDB:Database Password=" + passwordCiselnik

                oledbConn.ConnectionString = ConnString

                oledbConn.Open()

                pOledbConnCiselnik = oledbConn
            Else
            End If
            Return oledbConn
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, "Connection to the database failed.")
            Return Nothing

        End Try
    End Function
    Public Shared ReadOnly Property XMLFolder() As String
        Get
            ' Built from the current directory on each read.
            Return CurrentDirectory & "\" & "config"
        End Get
    End Property
End Class  
