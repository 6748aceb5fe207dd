Imports O.SS
Imports O.VAR.SharedVariables

Imports sys = System

''' <summary>
''' myOLEDB groups a Command and a DataAdapter. Each holds a local OLE DB object and a server ODBC
''' object, and SharedVariables.Mode decides which of the two is used.
''' </summary>
Public Class myOLEDB
    ''' <summary>
    ''' Parameters live only on the local command. MapingParameters rebuilds the server command's
    ''' parameters from them, so parameters added directly to CommandServer are discarded on the
    ''' next mapped call.
    ''' </summary>
    Public Class Command
        ''' <summary>
        ''' OLE DB half of the pair. It receives the text after the LENGTH to LEN rewrite, and it
        ''' holds the one parameter collection that callers fill.
        ''' </summary>
        Private CmdLocal As OleDb.OleDbCommand
        ''' <summary>
        ''' ODBC half of the pair. It keeps the unrewritten text, and MapingParameters rebuilds its
        ''' parameters from CmdLocal before each server call.
        ''' </summary>
        Private CmdServer As Odbc.OdbcCommand
        ''' <summary>
        ''' Unmodified text as last assigned; the CommandText getter and Clone read it back from
        ''' here.
        ''' </summary>
        Private pCommandText As String
        ''' <summary>
        ''' When True, a failure breaks into an attached debugger and rethrows. When False, the two
        ''' NonQuery methods swallow the error, while the scalar and reader methods still rethrow.
        ''' </summary>
        Private pCanstop As Boolean = True
        ''' <summary>
        ''' Codebook commands always run against the local database, whatever Mode is.
        ''' </summary>
        Private pIsCodebook As Boolean = False
        ''' <summary>
        ''' CommandText stays Nothing here, so Clone on such a command throws until CommandText is
        ''' set.
        ''' </summary>
        Public Sub New()
            ' No connection is attached here, so the caller must set ConnectionLocal or
            ' ConnectionServer before executing.
            CmdLocal = New OleDb.OleDbCommand()
            CmdServer = New Odbc.OdbcCommand()
        End Sub
        ''' <summary>
        ''' Read by ExecuteNonQuery and ExecuteScalar to force local execution. DataAdapter reads it
        ''' from its select command to decide how the other commands are wired.
        ''' </summary>
        Property IsCodebook() As Boolean
            Get
                Return pIsCodebook
            End Get
            Set(ByVal Value As Boolean)
                pIsCodebook = Value
            End Set
        End Property

        '------------------------------------------------------
        Public Sub New(ByVal CmdText As String)
            ' Both commands start with empty text so that the CommandText setter below can fill
            ' them, applying the rewrite only to the local one.
            CmdLocal = New OleDb.OleDbCommand("")
            CmdServer = New Odbc.OdbcCommand("")
            Me.CommandText = CmdText
        End Sub
        '------------------------------------------------------
        Public Sub New(ByVal CmdText As String, ByVal connection As OleDb.OleDbConnection)
            ' The local command gets the given connection with no transaction.
            CmdLocal = New OleDb.OleDbCommand("", connection)
            ' The server command is bound to Connect.ConnectionServer in every mode, not only in
            ' Online or Mixed.
            CmdServer = New Odbc.OdbcCommand("", Connect.ConnectionServer)
            Me.CommandText = CmdText
        End Sub
        '------------------------------------------------------
        Public Sub New(ByVal CmdText As String, ByVal Connection As OleDb.OleDbConnection, ByVal Transaction As OleDb.OleDbTransaction)
            ' The transaction applies only to the local command; the server command runs outside
            ' it.
            CmdLocal = New OleDb.OleDbCommand("", Connection, Transaction)
            CmdServer = New Odbc.OdbcCommand("", Connect.ConnectionServer)
            Me.CommandText = CmdText
        End Sub

        ''' <summary>
        ''' Mixed wires both connections; a codebook command only ever gets the local one.
        ''' </summary>
        Private Sub ConnectCommand()
            ' The codebook check comes before any Mode test, so a codebook command is wired
            ' locally even in Online mode.
            If IsCodebook = False Then
                If Mode = eMode.Mixed Then
                    CmdServer.Connection = Connect.ConnectionServer
                    CmdLocal.Connection = Connect.ConnectionLocal
                ElseIf Mode = eMode.Offline Or Mode = eMode.OfflinePernament Then
                    CmdLocal.Connection = Connect.ConnectionLocal
                ElseIf Mode = eMode.Online Then
                    CmdServer.Connection = Connect.ConnectionServer
                End If
            Else
                CmdLocal.Connection = Connect.ConnectionLocal
            End If
        End Sub

        '------------------------------------------------------
        Property CanStop As Boolean
            Get
                Return (pCanstop)
            End Get
            Set(ByVal value As Boolean)
                pCanstop = value
            End Set
        End Property
        '------------------------------------------------------
        Public ReadOnly Property CommandLocal() As OleDb.OleDbCommand
            Get
                Return (CmdLocal)
            End Get
        End Property
        '------------------------------------------------------
        Public ReadOnly Property CommandServer() As Odbc.OdbcCommand
            Get
                Return (CmdServer)
            End Get
        End Property
        '------------------------------------------------------
        Public Function ExecuteNonQueryServer() As Int32
            ' Runs on the server whatever Mode and IsCodebook are, after copying the local
            ' parameters across.
            Try
                MapingParameters()
                ExecuteNonQueryServer = CmdServer.ExecuteNonQuery()
            Catch
                ' The logged text is the local one, after the LENGTH to LEN rewrite.
                Debug.WriteLine("(ExecuteNonQuery) ERROR - " + CmdLocal.CommandText)
                Debug.WriteLine(Err.Description)
                ' With CanStop False the exception is dropped, and the function returns its
                ' default value 0.
                If pCanstop Then
                    Debugger.Break()
                    Throw Err.GetException
                End If
            End Try
        End Function
        '------------------------------------------------------
        Public Function ExecuteNonQuery() As Int32
            ' Starts at 0, which is also the result when Mode is 5, 6, 7 or 8, since no branch
            ' below runs a command then.
            Dim Ret As Int32
            Try
                If IsCodebook = False Then
                    ' Mixed writes locally first and repeats on the server only if rows changed.
                    ' An UPDATE hitting 3 local rows returns 3, then the server count replaces it;
                    ' one hitting 0 local rows skips the server and returns 0.
                    If Mode = eMode.Mixed Then
                        Ret = CmdLocal.ExecuteNonQuery
                        If Ret > 0 Then
                            MapingParameters()
                            ' If this server call fails after the local one succeeded, the local
                            ' change stays; with CanStop False the function returns 0.
                            Ret = CmdServer.ExecuteNonQuery()
                        End If
                    ElseIf Mode = eMode.Online Then
                        MapingParameters()
                        Ret = CmdServer.ExecuteNonQuery()
                    ElseIf Mode = eMode.Offline Or Mode = eMode.OfflinePernament Then
                        ' Offline modes and all OfflinePernament aliases only touch the local
                        ' database.
                        Ret = CmdLocal.ExecuteNonQuery()
                    End If
                Else
                    Ret = CmdLocal.ExecuteNonQuery()
                End If
                ExecuteNonQuery = Ret
            Catch
                Debug.WriteLine("(ExecuteNonQuery) ERROR - " + CmdLocal.CommandText)
                Debug.WriteLine(Err.Description)
                If pCanstop Then
                    Debugger.Break()
                    Throw Err.GetException
                End If
            End Try
        End Function
        '------------------------------------------------------
        Public Sub ExecuteNonQueryThreadServer()
            ' Fire-and-forget: the caller gets no result, no row count and no exception back from
            ' the started thread.
            Dim MyThread As System.Threading.Thread
            MyThread = New Threading.Thread(AddressOf ExecuteNonQueryThreadProcServer)
            ' The thread name is set to the local command text so the thread can be told apart
            ' while debugging.
            MyThread.Name = CmdLocal.CommandText
            MyThread.Start() 'Spustenie podprocesu
        End Sub
        '------------------------------------------------------
        '------------------------------------------------------
        Private Sub ExecuteNonQueryThreadProcServer()
            ' Marked background so the thread does not keep the process alive on exit.
            Threading.Thread.CurrentThread.IsBackground = True
            Try
                MapingParameters()
                CmdServer.ExecuteNonQuery()
            Catch
                ' An exception left on this thread would end the process, so it is only logged.
                Debug.WriteLine("(ExecuteNonQueryThreadServer) ERROR - " + CmdServer.CommandText)
                Debug.WriteLine(Err.Description)
            End Try
        End Sub
        '------------------------------------------------------
        Private Sub MapingParameters()
            ' Index-based so that idx addresses the same parameter in both collections; this holds
            ' because the server collection is cleared just before.
            Dim idx As Int32
            ' Clearing first keeps repeated calls from appending duplicate parameters.
            CmdServer.Parameters.Clear()
            ' An empty local collection leaves the server command with no parameters, because the
            ' loop runs 0 To -1.
            For idx = 0 To CmdLocal.Parameters.Count - 1
                ' Only name and mapped type are given here. Direction, Size, Precision and Scale
                ' of the local parameter are not carried over to the server one.
                CmdServer.Parameters.Add(CmdLocal.Parameters(idx).ParameterName, MapingParametersType(CmdLocal.Parameters(idx)))
                ' Value is assigned after Add, reading the parameter back by the same index.
                CmdServer.Parameters(idx).Value = CmdLocal.Parameters(idx).Value
                ' With UseHtmlEncoding on, every non-null value but a byte array (binary data)
                ' passes through CStr before encoding, so numbers, dates and booleans reach the
                ' server as strings. The local command keeps the unencoded values.
                If (Not CmdServer.Parameters(idx).Value Is Nothing) AndAlso (CmdServer.Parameters(idx).Value IsNot DBNull.Value) AndAlso Not TypeOf CmdServer.Parameters(idx).Value Is Byte() AndAlso SharedVariables.UseHtmlEncoding Then
                    ' Example: an Integer 42 becomes the string "42" and is then passed through
                    ' ConvertToHTML_. Nothing, DBNull and Byte() values skip this step.
                    CmdServer.Parameters(idx).Value = html.ConvertToHTML_(CStr(CmdServer.Parameters(idx).Value))
                End If
            Next
        End Sub
        '------------------------------------------------------
        Private Function MapingParametersType(ByVal inParameter As OleDb.OleDbParameter) As Odbc.OdbcType
            ' Maps by OleDbType through an If chain. Boolean goes as Int, Currency and VarWChar as
            ' Text, and Date and DBTimeStamp both as DateTime. A type not in the chain gets the
            ' enum's default value, since nothing is assigned.
            If inParameter.OleDbType = OleDb.OleDbType.BigInt Then
                MapingParametersType = Odbc.OdbcType.BigInt
            ElseIf inParameter.OleDbType = OleDb.OleDbType.Binary Then
                MapingParametersType = Odbc.OdbcType.Binary
            ElseIf inParameter.OleDbType = OleDb.OleDbType.VarBinary Then
                MapingParametersType = Odbc.OdbcType.VarBinary
            ElseIf inParameter.OleDbType = OleDb.OleDbType.Boolean Then
                ' Boolean parameters reach the server as integers, not as a bit type.
                MapingParametersType = Odbc.OdbcType.Int
            ElseIf inParameter.OleDbType = OleDb.OleDbType.Currency Then
                ' Currency values are sent as text, so the server receives a string form of the
                ' amount.
                MapingParametersType = Odbc.OdbcType.Text
            ElseIf inParameter.OleDbType = OleDb.OleDbType.Date Or inParameter.OleDbType = OleDb.OleDbType.DBTimeStamp Then
                MapingParametersType = Odbc.OdbcType.DateTime
            ElseIf inParameter.OleDbType = OleDb.OleDbType.Decimal Then
                MapingParametersType = Odbc.OdbcType.Decimal
            ElseIf inParameter.OleDbType = OleDb.OleDbType.Double Then
                MapingParametersType = Odbc.OdbcType.Double
            ElseIf inParameter.OleDbType = OleDb.OleDbType.Char Then
                MapingParametersType = Odbc.OdbcType.Char
            ElseIf inParameter.OleDbType = OleDb.OleDbType.Integer Then
                MapingParametersType = Odbc.OdbcType.Int
            ElseIf inParameter.OleDbType = OleDb.OleDbType.Numeric Then
                MapingParametersType = Odbc.OdbcType.Numeric
            ElseIf inParameter.OleDbType = OleDb.OleDbType.VarChar Then
                MapingParametersType = Odbc.OdbcType.VarChar
            ElseIf inParameter.OleDbType = OleDb.OleDbType.VarWChar Then
                ' VarWChar maps to Text, while fixed WChar maps to NChar and LongVarWChar to NText
                ' below.
                MapingParametersType = Odbc.OdbcType.Text
            ElseIf inParameter.OleDbType = OleDb.OleDbType.SmallInt Then
                MapingParametersType = Odbc.OdbcType.SmallInt
            ElseIf inParameter.OleDbType = OleDb.OleDbType.TinyInt Or inParameter.OleDbType = OleDb.OleDbType.UnsignedTinyInt Then
                MapingParametersType = Odbc.OdbcType.TinyInt
            ElseIf inParameter.OleDbType = OleDb.OleDbType.Single Then
                MapingParametersType = Odbc.OdbcType.Real
            ElseIf inParameter.OleDbType = OleDb.OleDbType.WChar Then
                MapingParametersType = Odbc.OdbcType.NChar
            ElseIf inParameter.OleDbType = OleDb.OleDbType.LongVarWChar Then
                MapingParametersType = Odbc.OdbcType.NText
            End If
        End Function
        '------------------------------------------------------
        Public Function ExecuteScalar() As Object
            ' Nothing is the result when no branch runs, as for Mode 5 to 8 on a non-codebook
            ' command.
            ExecuteScalar = Nothing
            Try
                If IsCodebook = False Then
                    If Mode = eMode.Mixed Then
                        ' Mixed reads the scalar from the local database only, unlike
                        ' ExecuteNonQuery, which writes to both.
                        ExecuteScalar = CmdLocal.ExecuteScalar
                    ElseIf Mode = eMode.Online Then
                        MapingParameters()
                        ExecuteScalar = CmdServer.ExecuteScalar
                    ElseIf Mode = eMode.Offline Or Mode = eMode.OfflinePernament Then
                        ExecuteScalar = CmdLocal.ExecuteScalar
                    End If
                Else
                    ExecuteScalar = CmdLocal.ExecuteScalar
                End If
            Catch
                ' Here the break comes before logging, and the exception is rethrown whatever
                ' CanStop is.
                If pCanstop Then Debugger.Break()
                Debug.WriteLine("(ExecuteScalar) ERROR - " + CmdLocal.CommandText)
                Debug.WriteLine(Err.Description)
                Throw Err.GetException
            End Try
        End Function
        '------------------------------------------------------
        Public Function ExecuteScalarServer() As Object
            ' Always the server, regardless of Mode and IsCodebook.
            ExecuteScalarServer = Nothing
            Try
                MapingParameters()
                ExecuteScalarServer = CmdServer.ExecuteScalar
            Catch
                If pCanstop Then Debugger.Break()
                Debug.WriteLine("(ExecuteScalar) ERROR - " + CmdLocal.CommandText)
                Debug.WriteLine(Err.Description)
                Throw Err.GetException
            End Try
        End Function
        '------------------------------------------------------
        Public Function ExecuteReaderServer() As Odbc.OdbcDataReader
            ' The returned reader is open on the ODBC connection; the caller must close it before
            ' that connection can run another command.
            ExecuteReaderServer = Nothing
            Try
                MapingParameters()
                ExecuteReaderServer = CmdServer.ExecuteReader
            Catch
                If pCanstop Then Debugger.Break()
                Debug.WriteLine("(ExecuteReader) ERROR - " + CmdLocal.CommandText)
                Debug.WriteLine(Err.Description)
                Throw Err.GetException
            End Try
        End Function
        '------------------------------------------------------
        Public Function ExecuteReader() As OleDb.OleDbDataReader
            ExecuteReader = Nothing
            ' Online mode is refused before the Try, even for codebook commands, so nothing is
            ' logged; reads in Online mode go through DataAdapter.Fill instead. In Mixed mode the
            ' reader is local.
            If Mode = eMode.Online Then Throw New Exception("Nie je definovany reader pre odbc spojenie na server!!!, treba pouzit tabulku")
            Try
                ' Mixed, Offline, OfflinePernament and modes 5 to 8 all read locally here.
                ExecuteReader = CmdLocal.ExecuteReader()
            Catch
                If pCanstop Then Debugger.Break()
                Debug.WriteLine("(ExecuteReader) ERROR - " + CmdLocal.CommandText)
                Debug.WriteLine(Err.Description)
                Throw Err.GetException
            End Try
        End Function
        '------------------------------------------------------
        Public Property ConnectionLocal() As OleDb.OleDbConnection
            Get
                ' Reads and writes the local command's connection directly; the server side has
                ' its own property below.
                Return (CmdLocal.Connection)
            End Get
            Set(ByVal Value As OleDb.OleDbConnection)
                CmdLocal.Connection = Value
            End Set
        End Property
        '------------------------------------------------------
        Public Property ConnectionServer() As Odbc.OdbcConnection
            Get
                Return (CmdServer.Connection)
            End Get
            Set(ByVal Value As Odbc.OdbcConnection)
                CmdServer.Connection = Value
            End Set
        End Property
        '------------------------------------------------------
        Public Property Transaction() As OleDb.OleDbTransaction
            Get
                ' Only the local transaction is exposed; the server command never gets one here.
                Return (CmdLocal.Transaction)
            End Get
            Set(ByVal Value As OleDb.OleDbTransaction)
                CmdLocal.Transaction = Value
            End Set
        End Property
        '------------------------------------------------------
        Public Sub Prepare()
            ' Only the local command is prepared; server calls run unprepared.
            CmdLocal.Prepare()
        End Sub
        '------------------------------------------------------
        Public Property CommandText() As String
            Get
                Return (pCommandText)
            End Get
            Set(ByVal Value As String)
                ' Value must not be Nothing, because Replace is called on it.
                Dim CmdText As String
                ' Only the local text is rewritten. Replace is case-sensitive and ignores word
                ' boundaries: "SELECT LENGTH(Name)" becomes "SELECT LEN(Name)", lowercase "length"
                ' is left as is, and a column MAXLENGTH becomes MAXLEN. The server command and the
                ' getter keep the original text.
                CmdText = Value.Replace("LENGTH", "LEN")
                CmdLocal.CommandText = CmdText
                CmdServer.CommandText = Value
                pCommandText = Value
            End Set
        End Property
        '------------------------------------------------------
        Public ReadOnly Property Parameters() As OleDb.OleDbParameterCollection
            Get
                ' Callers add OleDbParameter objects here. The server side receives mapped copies
                ' at call time, not these objects.
                Return (CmdLocal.Parameters)
            End Get
        End Property
        '------------------------------------------------------
        Public Function GetColumnNames() As String()
            ' Builds the names from GetColumns, so it needs a working connection and a valid
            ' select text.
            Dim Columns() As DataColumn
            Dim Rec As Int32
            Columns = GetColumns()
            ' With no columns this gives a zero-length array, because ReDim to -1 creates an empty
            ' array and the loop below runs 0 To -1.
            ReDim GetColumnNames(Columns.Length - 1)
            For Rec = 0 To GetColumnNames.GetUpperBound(0)
                GetColumnNames(Rec) = Columns(Rec).ColumnName
            Next Rec
        End Function
        '------------------------------------------------------
        Public Function GetColumns() As DataColumn()
            ' A temporary adapter built with the parameterless constructor, so only the
            ' SelectCommand setter below wires anything into it.
            Dim DataAdapter As New myOLEDB.DataAdapter
            ' Assigned without cloning, so the schema reflects this command's current text and
            ' parameters.
            DataAdapter.SelectCommand = Me
            Dim DataTable As New DataTable
            ' FillSchema always uses the local adapter, and the setter wires that adapter only for
            ' Mixed, Offline and OfflinePernament modes or codebook commands. Only column
            ' definitions are read, no rows.
            DataAdapter.FillSchema(DataTable, SchemaType.Mapped)
            ReDim GetColumns(DataTable.Columns.Count - 1)
            Dim Col As Int32
            For Col = 0 To DataTable.Columns.Count - 1
                GetColumns(Col) = DataTable.Columns(Col)
            Next Col
        End Function
        '------------------------------------------------------
        '------------------------------------------------------
        '------------------------------------------------------
        '------------------------------------------------------
        Private Function CloneParameter(ByVal Parameter As OleDb.OleDbParameter) As OleDb.OleDbParameter
            ' A new parameter object is built so the clone's collection holds its own parameters;
            ' an OleDbParameter already in one collection cannot be added to another.
            CloneParameter = New OleDb.OleDbParameter()
            ' DbType and OleDbType are linked on OleDbParameter, so the order of these assignments
            ' matters (see below).
            CloneParameter.DbType = Parameter.DbType
            CloneParameter.Direction = Parameter.Direction
            ' Set after DbType, so OleDbType, which overrides the linked DbType, decides the final
            ' type.
            CloneParameter.OleDbType = Parameter.OleDbType
            CloneParameter.ParameterName = Parameter.ParameterName()
            CloneParameter.Precision = Parameter.Precision()
            CloneParameter.Scale = Parameter.Scale()
            CloneParameter.Size = Parameter.Size()
            CloneParameter.SourceColumn = Parameter.SourceColumn()
            CloneParameter.SourceVersion = Parameter.SourceVersion()
            ' Value is assigned last, after type, size, precision and scale are in place.
            CloneParameter.Value = Parameter.Value()
        End Function
        '------------------------------------------------------
        Public Function Clone() As myOLEDB.Command
            ' Setting CommandText on the new command reapplies the LENGTH rewrite from the
            ' original text, so both halves match the source command.
            Clone = New myOLEDB.Command
            Clone.CommandText = CommandText
            ' Connections are shared with the source command, not duplicated.
            Clone.ConnectionLocal = ConnectionLocal
            Clone.ConnectionServer = ConnectionServer
            Clone.IsCodebook = IsCodebook
            Clone.CanStop = CanStop
            ' The transaction is set after ConnectionLocal, so the clone's local command ends up
            ' with the same connection and transaction pair as the source.
            Clone.Transaction = Transaction
            Dim Par As OleDb.OleDbParameter
            ' Each parameter is copied through CloneParameter, so later changes to the source's
            ' parameters do not reach the clone.
            For Each Par In Parameters
                Clone.Parameters.Add(CloneParameter(Par))
            Next Par
        End Function
    End Class
    '------------------------------------------------------
    '------------------------------------------------------
    '------------------------------------------------------
    Public Class DataAdapter
        ''' <summary>
        ''' Pairs a local OLE DB adapter with a server ODBC adapter. Commands are wired to one or
        ''' both according to Mode at the moment each command property is set; changing Mode
        ''' afterwards does not rewire them.
        ''' </summary>
        Private DaLocal As OleDb.OleDbDataAdapter

        ''' <summary>
        ''' Delete, Insert and Update commands are stored as clones of what the caller passes.
        ''' MySelectCommand is the caller's own object unless a constructor made it.
        ''' </summary>
        Private MyDeleteCommand As Command
        Private MyInsertCommand As Command
        Private MyUpdateCommand As Command
        Private MySelectCommand As Command
        ''' <summary>
        ''' The server adapter only receives commands that the Mode branches in the setters assign
        ''' to it.
        ''' </summary>
        Private DaServer As Odbc.OdbcDataAdapter

        ''' <summary>
        ''' Only the local adapter is exposed.
        ''' </summary>
        Public ReadOnly Property da As OleDb.OleDbDataAdapter
            Get
                ' Callers reaching through this bypass all Mode handling and DesignMode checks.
                da = DaLocal
            End Get
        End Property
        ''' <summary>
        ''' No commands are set here. SelectCommand must be assigned before Delete, Insert or
        ''' Update, because their setters read MySelectCommand.IsCodebook.
        ''' </summary>
        Public Sub New()
            DaLocal = New OleDb.OleDbDataAdapter
            DaServer = New Odbc.OdbcDataAdapter
        End Sub
        ''' <summary>
        ''' Both adapters are built with both halves of the cloned command in every mode, bypassing
        ''' the Mode switch in SelectCommand. The clone keeps the server connection and IsCodebook.
        ''' </summary>
        Public Sub New(ByVal SelectCommand As Command)
            ' The clone is stored, so later edits to the passed command do not change this
            ' adapter's select.
            MySelectCommand = SelectCommand.Clone
            DaLocal = New OleDb.OleDbDataAdapter(MySelectCommand.CommandLocal)
            DaServer = New Odbc.OdbcDataAdapter(MySelectCommand.CommandServer)
        End Sub
        ''' <summary>
        ''' The select command is built from the text and connection; the server adapter gets its
        ''' server half, bound to Connect.ConnectionServer.
        ''' </summary>
        Public Sub New(ByVal SelectCommandText As String, ByVal SelectConnection As OleDb.OleDbConnection)
            ' DaLocal builds its own select command from the raw text, so its text has no LENGTH
            ' rewrite and does not share MySelectCommand's parameters.
            MySelectCommand = New Command(SelectCommandText, SelectConnection)
            DaLocal = New OleDb.OleDbDataAdapter(SelectCommandText, SelectConnection)
            ' IsCodebook stays False for this select, since the Command constructor never sets it.
            DaServer = New Odbc.OdbcDataAdapter(MySelectCommand.CommandServer)
        End Sub
        '-----------------------------------------------------------
        Public Property SelectCommand() As Command
            Get
                SelectCommand = MySelectCommand
            End Get
            Set(ByVal Value As Command)
                ' Stored without cloning, unlike the other commands. In Mixed mode only the local
                ' select is wired, so Fill reads locally.
                MySelectCommand = Value
                ' The codebook flag comes from the newly assigned command, not from any earlier
                ' one.
                If MySelectCommand.IsCodebook = False Then
                    If Mode = eMode.Mixed Then
                        DaLocal.SelectCommand = MySelectCommand.CommandLocal
                    ElseIf Mode = eMode.Offline Or Mode = eMode.OfflinePernament Then
                        DaLocal.SelectCommand = MySelectCommand.CommandLocal
                    ElseIf Mode = eMode.Online Then
                        ' Online wires only the server select. Modes 5 to 8 wire nothing, and any
                        ' select already on DaLocal stays in place.
                        DaServer.SelectCommand = MySelectCommand.CommandServer
                    End If
                Else
                    DaLocal.SelectCommand = MySelectCommand.CommandLocal
                End If
            End Set
        End Property
        '-----------------------------------------------------------
        Public Property DeleteCommand() As Command
            Get
                DeleteCommand = MyDeleteCommand
            End Get
            Set(ByVal Value As Command)
                ' SelectCommand must be set first, because its IsCodebook decides the wiring. Any
                ' error here is only written to debug output, so the delete command can stay unset
                ' without notice.
                Try
                    ' A Nothing Value fails on Clone; the error is caught below and the previous
                    ' delete command stays in DaLocal and DaServer.
                    MyDeleteCommand = Value.Clone
                    ' A MySelectCommand that is still Nothing throws here, and that error is
                    ' swallowed as well.
                    If MySelectCommand.IsCodebook = False Then
                        If Mode = eMode.Mixed Then
                            DaLocal.DeleteCommand = MyDeleteCommand.CommandLocal
                            DaServer.DeleteCommand = MyDeleteCommand.CommandServer
                        ElseIf Mode = eMode.Offline Or Mode = eMode.OfflinePernament Then
                            DaLocal.DeleteCommand = MyDeleteCommand.CommandLocal
                        ElseIf Mode = eMode.Online Then
                            DaServer.DeleteCommand = MyDeleteCommand.CommandServer
                        End If
                    Else
                        ' For codebook selects only the local delete command is wired, whatever
                        ' Mode is.
                        DaLocal.DeleteCommand = MyDeleteCommand.CommandLocal
                    End If
                Catch
                    Debug.WriteLine(Err.Description)
                End Try
            End Set
        End Property
        '-----------------------------------------------------------
        Public Property InsertCommand() As Command
            Get
                InsertCommand = MyInsertCommand
            End Get
            Set(ByVal Value As Command)
                ' As with DeleteCommand, SelectCommand must be set first, but errors here
                ' propagate.
                MyInsertCommand = Value.Clone
                ' With MySelectCommand still Nothing, this throws to the caller after
                ' MyInsertCommand has already been replaced.
                If MySelectCommand.IsCodebook = False Then
                    If Mode = eMode.Mixed Then
                        DaLocal.InsertCommand = MyInsertCommand.CommandLocal
                        DaServer.InsertCommand = MyInsertCommand.CommandServer
                    ElseIf Mode = eMode.Offline Or Mode = eMode.OfflinePernament Then
                        DaLocal.InsertCommand = MyInsertCommand.CommandLocal
                    ElseIf Mode = eMode.Online Then
                        DaServer.InsertCommand = MyInsertCommand.CommandServer
                    End If
                Else
                    DaLocal.InsertCommand = MyInsertCommand.CommandLocal
                End If
            End Set
        End Property
        '-----------------------------------------------------------
        Public Property UpdateCommand() As Command
            Get
                UpdateCommand = MyUpdateCommand
            End Get
            Set(ByVal Value As Command)
                ' Same order rule and wiring as InsertCommand: no Try, so a missing select command
                ' or a Nothing Value reaches the caller.
                MyUpdateCommand = Value.Clone
                If MySelectCommand.IsCodebook = False Then
                    If Mode = eMode.Mixed Then
                        DaLocal.UpdateCommand = MyUpdateCommand.CommandLocal
                        DaServer.UpdateCommand = MyUpdateCommand.CommandServer
                    ElseIf Mode = eMode.Offline Or Mode = eMode.OfflinePernament Then
                        DaLocal.UpdateCommand = MyUpdateCommand.CommandLocal
                    ElseIf Mode = eMode.Online Then
                        DaServer.UpdateCommand = MyUpdateCommand.CommandServer
                    End If
                Else
                    ' Codebook selects get only the local update command in every mode.
                    DaLocal.UpdateCommand = MyUpdateCommand.CommandLocal
                End If
            End Set
        End Property
        '-----------------------------------------------------------
        '-----------------------------------------------------------
        Public Overloads Function Fill(ByVal DataTable As DataTable, ByVal ADODBRecordSet As Object) As Int32
            ' While DesignMode is True, every Fill and Update returns -1 without touching a
            ' database; DesignMode starts as True.
            If SharedVariables.DesignMode Then Return -1
            Try
                ' This OleDbDataAdapter overload copies rows from the given ADO Recordset object
                ' and runs no select command.
                Return (DaLocal.Fill(DataTable, ADODBRecordSet))
            Catch
                ' The Catch adds no handling of its own; it throws the same exception object
                ' again.
                Throw Err.GetException
            End Try
        End Function
        '-----------------------------------------------------------
        Public Overloads Function Fill(ByVal DataSet As DataSet, _
        ByVal ADODBRecordSet As Object, _
        ByVal srcTable As String) As Int32
            ' Same DesignMode rule: returns -1 and leaves DataSet untouched.
            If SharedVariables.DesignMode Then Return -1
            Try
                ' The ADO Recordset is loaded into the table named srcTable in DataSet.
                Return (DaLocal.Fill(DataSet, ADODBRecordSet, srcTable))
            Catch
                Throw Err.GetException
            End Try
        End Function
        '-----------------------------------------------------------
        Public Overloads Function Fill(ByRef DataTable As DataTable) As Int32
            ' Online uses the server adapter; Mixed, Offline and OfflinePernament fill from the
            ' local one. Codebook selects always fill locally.
            If SharedVariables.DesignMode Then Return -1
            Try
                ' The codebook flag of the current select command decides the adapter, so the
                ' select command must be set before Fill.
                If MySelectCommand.IsCodebook = False Then
                    If Mode = eMode.Online Then
                        ' The server adapter has a select command only if SelectCommand was set in
                        ' Online mode or a constructor supplied one.
                        Return (DaServer.Fill(DataTable))
                    Else
                        ' Modes 5 to 8 also land here, on the local adapter.
                        Return (DaLocal.Fill(DataTable))
                    End If
                Else
                    Return (DaLocal.Fill(DataTable))
                End If
            Catch
                Throw Err.GetException
            End Try
        End Function
        '-----------------------------------------------------------
        Public Overloads Function Fill(ByVal DataSet As DataSet) As Int32
            ' Mirrors Fill(DataTable), but fills the DataSet's default table mapping.
            If SharedVariables.DesignMode Then Return -1
            Try
                If MySelectCommand.IsCodebook = False Then
                    If Mode = eMode.Online Then
                        Return (DaServer.Fill(DataSet))
                    Else
                        Return (DaLocal.Fill(DataSet))
                    End If
                Else
                    Return (DaLocal.Fill(DataSet))
                End If
            Catch
                Throw Err.GetException
            End Try
        End Function
        '-----------------------------------------------------------
        Public Overloads Function Fill(ByVal DataSet As DataSet, _
        ByVal srcTable As String) As Int32
            If SharedVariables.DesignMode Then Return -1
            Try
                ' Always local, whatever Mode is. In Online mode the local adapter has a select
                ' command only if this adapter was built with a command or a command text.
                Return (DaLocal.Fill(DataSet, srcTable))
            Catch
                Throw Err.GetException
            End Try
        End Function
        '-----------------------------------------------------------
        Public Overloads Function Fill(ByVal DataSet As DataSet, _
            ByVal StartRecord As Int32, _
            ByVal MaxRecords As Int32, _
            ByVal srcTable As String) As Int32
            If SharedVariables.DesignMode Then Return -1
            Try
                ' The usual adapter paging: skips StartRecord rows, then loads up to MaxRecords; a
                ' MaxRecords of 0 loads all remaining rows.
                Return (DaLocal.Fill(DataSet, StartRecord, MaxRecords, srcTable))
            Catch
                Throw Err.GetException
            End Try
        End Function
        '-----------------------------------------------------------
        Public Overloads Function Update(ByVal DataSet As DataSet) As Int32
            ' Every Update overload runs only the local adapter's commands; the server commands
            ' wired in Mixed or Online mode are not run here.
            If SharedVariables.DesignMode Then Return -1
            Try
                ' The local adapter chooses its Insert, Update or Delete command per row from
                ' RowState and returns the number of rows it updated.
                Update = DaLocal.Update(DataSet)
            Catch
                Throw Err.GetException
            End Try
        End Function
        '-----------------------------------------------------------
        Public Overloads Function Update(ByVal DataRows() As DataRow) As Int32
            If SharedVariables.DesignMode Then Return -1
            Try
                ' Only the given rows are sent, each through the local command that matches its
                ' RowState.
                Update = DaLocal.Update(DataRows)
            Catch
                Throw Err.GetException
            End Try
        End Function
        '-----------------------------------------------------------
        Public Overloads Function Update(ByVal DataTable As DataTable) As Int32
            If SharedVariables.DesignMode Then Return -1
            Try
                ' Same local-only path as the DataSet overload, applied to one table.
                Update = DaLocal.Update(DataTable)
            Catch
                Throw Err.GetException
            End Try
        End Function
        '-----------------------------------------------------------
        Public Overloads Function Update(ByVal DataSet As DataSet, _
        ByVal srcTable As String) As Int32
            If SharedVariables.DesignMode Then Return -1
            Try
                ' srcTable selects which table mapping in DataSet is written back.
                Update = DaLocal.Update(DataSet, srcTable)
            Catch
                Throw Err.GetException
            End Try
        End Function
        '-----------------------------------------------------------
        Public Overloads Function FillSchema(ByVal DataTable As DataTable, ByVal SchemaType As sys.Data.SchemaType) As sys.Data.DataTable
            ' No DesignMode check here, and the schema is always read locally.
            FillSchema = DaLocal.FillSchema(DataTable, SchemaType)
        End Function
        ''' <summary>
        ''' Local, with no DesignMode check, like the overload above.
        ''' </summary>
        Public Overloads Function FillSchema(ByVal DataSet As DataSet, ByVal SchemaType As sys.Data.SchemaType) As sys.Data.DataTable()
            FillSchema = DaLocal.FillSchema(DataSet, SchemaType)
        End Function
        ''' <summary>
        ''' Reads the schema into the table that srcTable maps to in dataSet.
        ''' </summary>
        Public Overloads Function FillSchema(ByVal dataSet As DataSet, ByVal SchemaType As sys.Data.SchemaType, ByVal srcTable As String) As sys.Data.DataTable()
            FillSchema = DaLocal.FillSchema(dataSet, SchemaType, srcTable)
        End Function
    End Class
    '------------------------------------------------------
    '------------------------------------------------------
    '------------------------------------------------------
    '------------------------------------------------------
    Public Enum eAction
        ''' <summary>
        ''' Members take the implicit values 0 and 1 in declaration order.
        ''' </summary>
        [ODBC]
        [OLEDB]
    End Enum
    ''' <summary>
    ''' Like eAction, the members get implicit values 0 and 1 in declaration order.
    ''' </summary>
    Public Enum enFillType
        [Insert]
        [Update]
    End Enum
End Class
