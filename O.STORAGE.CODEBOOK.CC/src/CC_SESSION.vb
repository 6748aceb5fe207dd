''' <summary>
''' Maps rows of the C_SESSION table, keyed by ID_SESSION, onto properties and CRUD functions that
''' all share one OleDb command. Each column property works in one of two modes, chosen by the
''' inherited FLUSH flag. When FLUSH is True, reading runs a single-column SELECT and writing runs a
''' single-column UPDATE that also stamps STAMP_TICKS. When it is False, both go through private
''' cached fields that FILL loads and that ADD or UPDATE write back in one statement, so the offline
''' sequence is to set properties with FLUSH False and then call ADD or UPDATE. The OnThread subs
''' take no arguments so they can serve as thread entry points; they either switch FLUSH on for one
''' write or call ADD, UPDATE or DELETE.
''' </summary>
Public Class CC_SESSION
    Inherits cMain

    ''' <summary>
    ''' Text of the statement most recently built; every member overwrites it before assigning
    ''' CommandText, and the catch blocks of ADD and FILL print it.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' The one command used by every member; its parameters bind by position to the ? placeholders,
    ''' so each member clears Parameters before adding its own in placeholder order.
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command
    ''' <summary>
    ''' Key of the row this instance stands for; AddIdSessionParameter, FILL, ADD, UPDATE and the
    ''' parameterless DELETE all bind it. The parameterless constructor leaves it Nothing.
    ''' </summary>
    Public ID_SESSION As Object
    ''' <summary>
    ''' Cached column values, written by the setters when FLUSH is False and by FILL, and read by
    ''' ADD, UPDATE and the OnThread subs; FILL can leave DBNull here, which the getters turn into
    ''' Nothing.
    ''' </summary>
    Private sID_PERSON As Object
    Private sNOTE1 As Object
    Private sNOTE2 As Object
    Private sNOTE3 As Object
    Private sNOTE4 As Object
    Private sDATE_START As Object
    Private sDATE_STOP As Object


    ''' <summary>
    ''' Binds this instance to one session key and points the command at the local codebook
    ''' connection and the server connection; the key is stored without checking that such a row
    ''' exists.
    ''' </summary>
    Sub New(ByVal x_ID_SESSION As String)
        ID_SESSION = x_ID_SESSION
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' Same connection setup without a key; ID_SESSION stays Nothing, so only members that take
    ''' their own key or none, such as SELECTDATA, RecordCount, EXISTS(id) and DELETE(id), are
    ''' meaningful until it is assigned.
    ''' </summary>
    Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' Appends ID_SESSION as the next positional parameter; callers add it last because WHERE
    ''' ID_SESSION = ? holds the final ? in each of their statements.
    ''' </summary>
    Private Sub AddIdSessionParameter()
        Dim ID_SESSION_PARAM As New System.Data.OleDb.OleDbParameter
        ID_SESSION_PARAM.Value = ID_SESSION
        prikaz.Parameters.Add(ID_SESSION_PARAM)
    End Sub

#Region "Class Properties"

    ''' <summary>
    ''' Reads or writes C_SESSION.ID_PERSON for the current key, live when FLUSH is True and through
    ''' sID_PERSON otherwise.
    ''' </summary>
    Property ID_PERSON() As Integer
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT ID_PERSON FROM C_SESSION"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"

                prikaz.CommandText = strSQL
                AddIdSessionParameter()

                ' Any query failure is swallowed and the getter yields Nothing, which the Integer
                ' return converts to 0, so a result of 0 looks the same as a NULL column or an
                ' error.
                Try
                    sID_PERSON = prikaz.ExecuteScalar
                    If sID_PERSON Is System.DBNull.Value Then sID_PERSON = Nothing
                Catch
                    sID_PERSON = Nothing

                End Try
            End If
            ' Repeated outside the FLUSH branch because a cached value set by FILL can still be
            ' DBNull.
            If sID_PERSON Is System.DBNull.Value Then sID_PERSON = Nothing
            Return sID_PERSON
        End Get
        Set(ByVal Value As Integer)

            ' A live write also stores the current tick count in STAMP_TICKS; parameters are added
            ' as value, ticks, key to match the three ? in SET-then-WHERE order.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim Param0 As New System.Data.OleDb.OleDbParameter
                Dim DATE_ADD_PARAM As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE C_SESSION"
                strSQL &= " SET " & "ID_PERSON = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"
                prikaz.CommandText = strSQL
                If True Then
                    Param0.Value = Value
                Else
                    Param0.Value = System.DBNull.Value
                End If
                ' Ticks count 100-nanosecond intervals, so a write one second later stores a stamp
                ' 10,000,000 higher.
                DATE_ADD_PARAM.Value = Date.Now.Ticks

                prikaz.Parameters.Add(Param0)
                prikaz.Parameters.Add(DATE_ADD_PARAM)
                AddIdSessionParameter()

                ' Runs immediately and is not wrapped in Try, so a failure reaches the caller of
                ' the setter.
                prikaz.ExecuteNonQuery()

            Else

                ' With FLUSH False nothing touches the database; the value waits in sID_PERSON for
                ' ADD, UPDATE or ID_PERSONOnThread.
                If False Then
                    sID_PERSON = Nothing
                Else
                    sID_PERSON = Value
                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' NOTE1 follows the same live-or-cached scheme as ID_PERSON; NOTE2 to NOTE4 below repeat it
    ''' for their own columns.
    ''' </summary>
    Property NOTE1() As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT NOTE1 FROM C_SESSION"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"

                prikaz.CommandText = strSQL
                AddIdSessionParameter()

                Try
                    sNOTE1 = prikaz.ExecuteScalar
                    If sNOTE1 Is System.DBNull.Value Then sNOTE1 = Nothing
                Catch
                    sNOTE1 = Nothing

                End Try
            End If
            If sNOTE1 Is System.DBNull.Value Then sNOTE1 = Nothing
            ' When the inherited UseHtmlEncoding flag is set, the text goes through
            ' ConvertToHTML_back before it is returned, for live and cached values alike.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sNOTE1, True)
            Else
                Return sNOTE1
            End If
        End Get
        Set(ByVal Value As String)

            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim Param0 As New System.Data.OleDb.OleDbParameter
                Dim DATE_ADD_PARAM As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_SESSION"
                strSQL &= " SET " & "NOTE1 = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"
                prikaz.CommandText = strSQL
                ' A Nothing value is sent as DBNull so the column becomes NULL; any other string
                ' is written as given.
                If Value IsNot Nothing OrElse IsDBNull(Value) Then
                    Param0.Value = Value
                Else
                    Param0.Value = System.DBNull.Value
                End If
                DATE_ADD_PARAM.Value = Date.Now.Ticks
                prikaz.Parameters.Add(Param0)
                prikaz.Parameters.Add(DATE_ADD_PARAM)
                AddIdSessionParameter()

                prikaz.ExecuteNonQuery()

            Else

                ' Offline, the string is cached exactly as passed, Nothing included; no HTML
                ' conversion is applied on the way in.
                If Value Is Nothing Then
                    sNOTE1 = Nothing
                Else
                    sNOTE1 = Value
                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' Same pattern as NOTE1, on column NOTE2 with cache sNOTE2.
    ''' </summary>
    Property NOTE2() As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT NOTE2 FROM C_SESSION"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"

                prikaz.CommandText = strSQL
                AddIdSessionParameter()

                Try
                    sNOTE2 = prikaz.ExecuteScalar
                    If sNOTE2 Is System.DBNull.Value Then sNOTE2 = Nothing
                Catch
                    sNOTE2 = Nothing

                End Try
            End If
            If sNOTE2 Is System.DBNull.Value Then sNOTE2 = Nothing
            ' As with NOTE1, the HTML conversion applies only when reading.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sNOTE2, True)
            Else
                Return sNOTE2
            End If
        End Get
        Set(ByVal Value As String)

            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim Param0 As New System.Data.OleDb.OleDbParameter
                Dim DATE_ADD_PARAM As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_SESSION"
                strSQL &= " SET " & "NOTE2 = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"
                prikaz.CommandText = strSQL
                If Value IsNot Nothing OrElse IsDBNull(Value) Then
                    Param0.Value = Value
                Else
                    Param0.Value = System.DBNull.Value
                End If
                DATE_ADD_PARAM.Value = Date.Now.Ticks
                prikaz.Parameters.Add(Param0)
                prikaz.Parameters.Add(DATE_ADD_PARAM)
                AddIdSessionParameter()

                prikaz.ExecuteNonQuery()

            Else

                If Value Is Nothing Then
                    sNOTE2 = Nothing
                Else
                    sNOTE2 = Value
                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' Same pattern as NOTE1, on column NOTE3 with cache sNOTE3.
    ''' </summary>
    Property NOTE3() As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT NOTE3 FROM C_SESSION"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"

                prikaz.CommandText = strSQL
                AddIdSessionParameter()

                Try
                    sNOTE3 = prikaz.ExecuteScalar
                    If sNOTE3 Is System.DBNull.Value Then sNOTE3 = Nothing
                Catch
                    sNOTE3 = Nothing

                End Try
            End If
            If sNOTE3 Is System.DBNull.Value Then sNOTE3 = Nothing
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sNOTE3, True)
            Else
                Return sNOTE3
            End If
        End Get
        Set(ByVal Value As String)

            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim Param0 As New System.Data.OleDb.OleDbParameter
                Dim DATE_ADD_PARAM As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_SESSION"
                strSQL &= " SET " & "NOTE3 = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"
                prikaz.CommandText = strSQL
                If Value IsNot Nothing OrElse IsDBNull(Value) Then
                    Param0.Value = Value
                Else
                    Param0.Value = System.DBNull.Value
                End If
                DATE_ADD_PARAM.Value = Date.Now.Ticks
                prikaz.Parameters.Add(Param0)
                prikaz.Parameters.Add(DATE_ADD_PARAM)
                AddIdSessionParameter()

                prikaz.ExecuteNonQuery()

            Else

                If Value Is Nothing Then
                    sNOTE3 = Nothing
                Else
                    sNOTE3 = Value
                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' Same pattern as NOTE1, on column NOTE4 with cache sNOTE4.
    ''' </summary>
    Property NOTE4() As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT NOTE4 FROM C_SESSION"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"

                prikaz.CommandText = strSQL
                AddIdSessionParameter()

                Try
                    sNOTE4 = prikaz.ExecuteScalar
                    If sNOTE4 Is System.DBNull.Value Then sNOTE4 = Nothing
                Catch
                    sNOTE4 = Nothing

                End Try
            End If
            If sNOTE4 Is System.DBNull.Value Then sNOTE4 = Nothing
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sNOTE4, True)
            Else
                Return sNOTE4
            End If
        End Get
        Set(ByVal Value As String)

            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim Param0 As New System.Data.OleDb.OleDbParameter
                Dim DATE_ADD_PARAM As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_SESSION"
                strSQL &= " SET " & "NOTE4 = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"
                prikaz.CommandText = strSQL
                If Value IsNot Nothing OrElse IsDBNull(Value) Then
                    Param0.Value = Value
                Else
                    Param0.Value = System.DBNull.Value
                End If
                DATE_ADD_PARAM.Value = Date.Now.Ticks
                prikaz.Parameters.Add(Param0)
                prikaz.Parameters.Add(DATE_ADD_PARAM)
                AddIdSessionParameter()

                prikaz.ExecuteNonQuery()

            Else

                If Value Is Nothing Then
                    sNOTE4 = Nothing
                Else
                    sNOTE4 = Value
                End If

            End If

        End Set
    End Property

    ''' <summary>
    ''' A NULL column or a failed query comes back as Nothing, which the Date return converts to the
    ''' default Date, 0001-01-01 00:00.
    ''' </summary>
    Property DATE_START() As Date
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT DATE_START FROM C_SESSION"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"

                prikaz.CommandText = strSQL
                AddIdSessionParameter()

                Try
                    sDATE_START = prikaz.ExecuteScalar
                    If sDATE_START Is System.DBNull.Value Then sDATE_START = Nothing
                Catch
                    sDATE_START = Nothing

                End Try
            End If
            If sDATE_START Is System.DBNull.Value Then sDATE_START = Nothing
            Return sDATE_START
        End Get
        Set(ByVal Value As Date)

            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim Param0 As New System.Data.OleDb.OleDbParameter
                Dim DATE_ADD_PARAM As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_SESSION"
                strSQL &= " SET " & "DATE_START = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"
                prikaz.CommandText = strSQL
                ' Date is a value type, so there is no NULL branch here; a live write always sends
                ' a real date.
                Param0.Value = Value
                DATE_ADD_PARAM.Value = Date.Now.Ticks
                prikaz.Parameters.Add(Param0)
                prikaz.Parameters.Add(DATE_ADD_PARAM)
                AddIdSessionParameter()

                prikaz.ExecuteNonQuery()

            Else

                ' Keeps a boxed Date in the cache; ADD and UPDATE later send it with
                ' OleDbType.Date.
                sDATE_START = Value

            End If

        End Set
    End Property

    ''' <summary>
    ''' Same behaviour as DATE_START, for column DATE_STOP and cache sDATE_STOP.
    ''' </summary>
    Property DATE_STOP() As Date
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT DATE_STOP FROM C_SESSION"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"

                prikaz.CommandText = strSQL
                AddIdSessionParameter()

                Try
                    sDATE_STOP = prikaz.ExecuteScalar
                    If sDATE_STOP Is System.DBNull.Value Then sDATE_STOP = Nothing
                Catch
                    sDATE_STOP = Nothing

                End Try
            End If
            If sDATE_STOP Is System.DBNull.Value Then sDATE_STOP = Nothing
            Return sDATE_STOP
        End Get
        Set(ByVal Value As Date)

            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim Param0 As New System.Data.OleDb.OleDbParameter
                Dim DATE_ADD_PARAM As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_SESSION"
                strSQL &= " SET " & "DATE_STOP = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " " & "ID_SESSION = ?"
                prikaz.CommandText = strSQL
                Param0.Value = Value
                DATE_ADD_PARAM.Value = Date.Now.Ticks
                prikaz.Parameters.Add(Param0)
                prikaz.Parameters.Add(DATE_ADD_PARAM)
                AddIdSessionParameter()

                prikaz.ExecuteNonQuery()

            Else

                sDATE_STOP = Value

            End If

        End Set
    End Property

    ''' <summary>
    ''' In non-server mode returns the highest ID_SESSION. In server mode the query is swapped for
    ''' min(ID_SESSION), and the result is that minimum minus 2, forced to -2 when not negative: min
    ''' 5 gives 3, then -2; min -4 gives -6. On error it returns 0.
    ''' </summary>
    ReadOnly Property maxID_SESSION() As Integer
        Get
            strSQL = " SELECT max(ID_SESSION)"
            strSQL &= " FROM C_SESSION"
            prikaz.CommandText = strSQL
            Try
                If (O.VAR.SharedVariables.Mode = O.VAR.eMode.Server) Then
                    Dim max As Integer
                    strSQL = " SELECT min(ID_SESSION)"
                    strSQL &= " FROM C_SESSION"
                    prikaz.CommandText = strSQL
                    max = prikaz.ExecuteScalar
                    max = max - 2
                    If max >= 0 Then max = -2
                    Return max
                Else
                    Return prikaz.ExecuteScalar
                End If
            Catch
                Debug.Write(Err.Description)
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Lowest ID_SESSION, or 0 when the query fails, because Exit Property returns the Integer
    ''' default.
    ''' </summary>
    ReadOnly Property minID_SESSION() As Integer
        Get
            strSQL = " SELECT min(ID_SESSION)"
            strSQL &= " FROM C_SESSION"
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)
                Exit Property
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Counts rows, appending con verbatim after WHERE; the table is aliased a so con can refer to
    ''' a.column. An empty con counts every row, and a failure returns 0.
    ''' </summary>
    ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            strSQL = " SELECT count(*) "
            strSQL &= " FROM C_SESSION a "
            If con <> "" Then
                strSQL &= " WHERE " & con
            End If
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)
                Exit Property
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Thread entry point: marks the thread as background so it does not keep the process alive,
    ''' forces FLUSH True so the setter below writes sID_PERSON to the database, then restores the
    ''' caller's FLUSH.
    ''' </summary>
    Sub ID_PERSONOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim FLUSH_TEMP As Boolean = FLUSH
        FLUSH = True
        ' sID_PERSON is an Object converted to Integer for the setter, so a Nothing cache is
        ' written as 0.
        Me.ID_PERSON = sID_PERSON
        FLUSH = FLUSH_TEMP
    End Sub

    ''' <summary>
    ''' Same for NOTE1: writes the cached sNOTE1 together with a fresh STAMP_TICKS.
    ''' </summary>
    Sub NOTE1OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim FLUSH_TEMP As Boolean = FLUSH
        FLUSH = True
        Me.NOTE1 = sNOTE1
        FLUSH = FLUSH_TEMP
    End Sub

    ''' <summary>
    ''' Same for NOTE2 and its cache sNOTE2.
    ''' </summary>
    Sub NOTE2OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim FLUSH_TEMP As Boolean = FLUSH
        FLUSH = True
        Me.NOTE2 = sNOTE2
        FLUSH = FLUSH_TEMP
    End Sub

    ''' <summary>
    ''' Same for NOTE3 and its cache sNOTE3.
    ''' </summary>
    Sub NOTE3OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim FLUSH_TEMP As Boolean = FLUSH
        FLUSH = True
        Me.NOTE3 = sNOTE3
        FLUSH = FLUSH_TEMP
    End Sub

    ''' <summary>
    ''' Same for NOTE4 and its cache sNOTE4.
    ''' </summary>
    Sub NOTE4OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim FLUSH_TEMP As Boolean = FLUSH
        FLUSH = True
        Me.NOTE4 = sNOTE4
        FLUSH = FLUSH_TEMP
    End Sub

    ''' <summary>
    ''' A Nothing cache converts to the default Date when passed to the setter, so that date is
    ''' written rather than NULL.
    ''' </summary>
    Sub DATE_STARTOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim FLUSH_TEMP As Boolean = FLUSH
        FLUSH = True
        Me.DATE_START = sDATE_START
        FLUSH = FLUSH_TEMP
    End Sub

    ''' <summary>
    ''' Same as DATE_STARTOnThread, for DATE_STOP.
    ''' </summary>
    Sub DATE_STOPOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim FLUSH_TEMP As Boolean = FLUSH
        FLUSH = True
        Me.DATE_STOP = sDATE_STOP
        FLUSH = FLUSH_TEMP
    End Sub

#End Region

#Region "Class Methods"

    ''' <summary>
    ''' Duplicates the source row under destinationID in one INSERT ... SELECT; the destination
    ''' parameter is added first because its ? sits in the select list, before the WHERE ?.
    ''' STAMP_TICKS is not among the copied columns. A missing source inserts nothing yet still
    ''' returns True; any exception returns False.
    ''' </summary>
    Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean

        prikaz.Parameters.Clear()
        Dim DESTINATION_PARAM As New System.Data.OleDb.OleDbParameter
        Dim SOURCE_PARAM As New System.Data.OleDb.OleDbParameter

        strSQL = " INSERT INTO C_SESSION(ID_PERSON, NOTE1, NOTE2, NOTE3, NOTE4, DATE_START, DATE_STOP, ID_SESSION)"

        strSQL &= " SELECT ID_PERSON, NOTE1, NOTE2, NOTE3, NOTE4, DATE_START, DATE_STOP, ? FROM C_SESSION"
        strSQL &= "  WHERE ID_SESSION = ?"

        DESTINATION_PARAM.Value = destinationID
        SOURCE_PARAM.Value = sourceID
        prikaz.Parameters.Add(DESTINATION_PARAM)
        prikaz.Parameters.Add(SOURCE_PARAM)

        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Deletes the row of the current ID_SESSION; True only means the statement ran, not that a row
    ''' was removed.
    ''' </summary>
    Function DELETE() As Boolean
        prikaz.Parameters.Clear()
        strSQL = " DELETE FROM C_SESSION"
        strSQL &= " WHERE " & " ID_SESSION = ?"
        prikaz.CommandText = strSQL
        AddIdSessionParameter()
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same delete for a given key; the parameter shadows the ID_SESSION field, which is left
    ''' unchanged.
    ''' </summary>
    Function DELETE(ByVal ID_SESSION As String) As Boolean
        prikaz.Parameters.Clear()
        Dim ID_SESSION_PARAM As New System.Data.OleDb.OleDbParameter
        strSQL = " DELETE FROM C_SESSION"
        strSQL &= " WHERE " & " ID_SESSION = ?"
        prikaz.CommandText = strSQL
        ID_SESSION_PARAM.Value = ID_SESSION
        prikaz.Parameters.Add(ID_SESSION_PARAM)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes every row of C_SESSION, with no WHERE clause; returns False on any exception.
    ''' </summary>
    Function DELETEALL() As Boolean
        strSQL = "DELETE FROM C_SESSION"
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one row built from the cached fields plus ID_SESSION, whatever FLUSH is. Parameters
    ''' are added in column-list order, ID_PERSON through DATE_STOP and then ID_SESSION, to match
    ''' the eight ?.
    ''' </summary>
    Function ADD() As Boolean

        prikaz.Parameters.Clear()

        Dim ID_SESSION_PARAM As New System.Data.OleDb.OleDbParameter
        Dim ID_PERSON_PARAM As New System.Data.OleDb.OleDbParameter
        Dim NOTE1_PARAM As New System.Data.OleDb.OleDbParameter
        Dim NOTE2_PARAM As New System.Data.OleDb.OleDbParameter
        Dim NOTE3_PARAM As New System.Data.OleDb.OleDbParameter
        Dim NOTE4_PARAM As New System.Data.OleDb.OleDbParameter
        Dim DATE_START_PARAM As New System.Data.OleDb.OleDbParameter
        Dim DATE_STOP_PARAM As New System.Data.OleDb.OleDbParameter


        strSQL = " INSERT INTO C_SESSION(ID_PERSON, NOTE1, NOTE2, NOTE3, NOTE4, DATE_START, DATE_STOP, ID_SESSION)"
        strSQL &= " VALUES (?, ?, ?, ?, ?, ?, ?, ?)"
        prikaz.CommandText = strSQL

        ' Nothing becomes DBNull, while DBNull left by FILL already passes the IsNot Nothing test
        ' and goes through unchanged, so both end up NULL.
        If sID_PERSON IsNot Nothing OrElse IsDBNull(sID_PERSON) Then
            ID_PERSON_PARAM.Value = sID_PERSON
        Else
            ID_PERSON_PARAM.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(ID_PERSON_PARAM)

        If sNOTE1 IsNot Nothing OrElse IsDBNull(sNOTE1) Then
            NOTE1_PARAM.Value = sNOTE1
        Else
            NOTE1_PARAM.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(NOTE1_PARAM)

        If sNOTE2 IsNot Nothing OrElse IsDBNull(sNOTE2) Then
            NOTE2_PARAM.Value = sNOTE2
        Else
            NOTE2_PARAM.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(NOTE2_PARAM)

        If sNOTE3 IsNot Nothing OrElse IsDBNull(sNOTE3) Then
            NOTE3_PARAM.Value = sNOTE3
        Else
            NOTE3_PARAM.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(NOTE3_PARAM)

        If sNOTE4 IsNot Nothing OrElse IsDBNull(sNOTE4) Then
            NOTE4_PARAM.Value = sNOTE4
        Else
            NOTE4_PARAM.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(NOTE4_PARAM)

        ' Read from the fields, whatever FLUSH is: a Nothing field becomes the default Date,
        ' so no DBNull reaches the DATE_START column here, unlike UPDATE.
        If sDATE_START Is System.DBNull.Value Then sDATE_START = Nothing
        DATE_START_PARAM.Value = CDate(sDATE_START)
        ' The parameter type is set explicitly rather than left to be inferred from the boxed
        ' value.
        DATE_START_PARAM.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(DATE_START_PARAM)

        If sDATE_STOP Is System.DBNull.Value Then sDATE_STOP = Nothing
        DATE_STOP_PARAM.Value = CDate(sDATE_STOP)
        DATE_STOP_PARAM.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(DATE_STOP_PARAM)

        ' The key goes last, matching ID_SESSION's last place in the INSERT column list.
        ID_SESSION_PARAM.Value = ID_SESSION
        prikaz.Parameters.Add(ID_SESSION_PARAM)

        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            ' The error and the SQL go only to debug output; the caller sees False.
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the row of ID_SESSION into the cached fields without changing FLUSH. Raw Item values
    ''' are stored, so NULL columns leave DBNull in the cache. With no matching row the fields keep
    ''' their old values and the result is still True; with several rows the last one wins.
    ''' </summary>
    Function FILL() As Boolean

        prikaz.Parameters.Clear()
        strSQL = " SELECT ID_PERSON, NOTE1, NOTE2, NOTE3, NOTE4, DATE_START, DATE_STOP, ID_SESSION FROM C_SESSION"
        prikaz.CommandText = strSQL
        strSQL &= " WHERE "
        strSQL &= " " & "ID_SESSION = ?"
        prikaz.CommandText = strSQL
        AddIdSessionParameter()
        myDao.SelectCommand = prikaz
        Dim dt As New DataTable
        ' Fill runs before the Try, so a database error here propagates to the caller instead of
        ' returning False.
        myDao.Fill(dt)
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                sID_PERSON = dt.Rows(i).Item("ID_PERSON")
                sNOTE1 = dt.Rows(i).Item("NOTE1")
                sNOTE2 = dt.Rows(i).Item("NOTE2")
                sNOTE3 = dt.Rows(i).Item("NOTE3")
                sNOTE4 = dt.Rows(i).Item("NOTE4")
                sDATE_START = dt.Rows(i).Item("DATE_START")
                sDATE_STOP = dt.Rows(i).Item("DATE_STOP")
            Next
            Return True
        Catch ex As Exception
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes all seven cached fields back to the row of ID_SESSION in one statement, without
    ''' touching STAMP_TICKS; parameters follow the SET list, with the key last.
    ''' </summary>
    Function UPDATE() As Boolean
        prikaz.Parameters.Clear()

        Dim ID_PERSON_PARAM As New System.Data.OleDb.OleDbParameter
        Dim NOTE1_PARAM As New System.Data.OleDb.OleDbParameter
        Dim NOTE2_PARAM As New System.Data.OleDb.OleDbParameter
        Dim NOTE3_PARAM As New System.Data.OleDb.OleDbParameter
        Dim NOTE4_PARAM As New System.Data.OleDb.OleDbParameter
        Dim DATE_START_PARAM As New System.Data.OleDb.OleDbParameter
        Dim DATE_STOP_PARAM As New System.Data.OleDb.OleDbParameter

        strSQL = " UPDATE C_SESSION"
        strSQL &= " SET " _
        & " ID_PERSON=?,NOTE1=?,NOTE2=?,NOTE3=?,NOTE4=?,DATE_START=?,DATE_STOP=?"
        strSQL &= " WHERE " & " ID_SESSION = ?"
        prikaz.CommandText = strSQL

        If sID_PERSON IsNot Nothing OrElse IsDBNull(sID_PERSON) Then
            ID_PERSON_PARAM.Value = sID_PERSON
        Else
            ID_PERSON_PARAM.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(ID_PERSON_PARAM)

        If sNOTE1 IsNot Nothing OrElse IsDBNull(sNOTE1) Then
            NOTE1_PARAM.Value = sNOTE1
        Else
            NOTE1_PARAM.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(NOTE1_PARAM)

        If sNOTE2 IsNot Nothing OrElse IsDBNull(sNOTE2) Then
            NOTE2_PARAM.Value = sNOTE2
        Else
            NOTE2_PARAM.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(NOTE2_PARAM)

        If sNOTE3 IsNot Nothing OrElse IsDBNull(sNOTE3) Then
            NOTE3_PARAM.Value = sNOTE3
        Else
            NOTE3_PARAM.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(NOTE3_PARAM)

        If sNOTE4 IsNot Nothing OrElse IsDBNull(sNOTE4) Then
            NOTE4_PARAM.Value = sNOTE4
        Else
            NOTE4_PARAM.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(NOTE4_PARAM)

        ' A date cache that is still Nothing, for example on an instance never filled or set, is
        ' written as NULL.
        If sDATE_START IsNot Nothing OrElse IsDBNull(sDATE_START) Then
            DATE_START_PARAM.Value = sDATE_START
        Else
            DATE_START_PARAM.Value = System.DBNull.Value
        End If
        DATE_START_PARAM.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(DATE_START_PARAM)

        If sDATE_STOP IsNot Nothing OrElse IsDBNull(sDATE_STOP) Then
            DATE_STOP_PARAM.Value = sDATE_STOP
        Else
            DATE_STOP_PARAM.Value = System.DBNull.Value
        End If
        DATE_STOP_PARAM.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(DATE_STOP_PARAM)
        AddIdSessionParameter()

        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Counts rows with the given key and returns True for one or more; a query failure also
    ''' returns False, so False does not prove the row is absent.
    ''' </summary>
    Function EXISTS(ByVal ID_SESSION As String) As Boolean

        prikaz.Parameters.Clear()
        Dim ID_SESSION_PARAM As New System.Data.OleDb.OleDbParameter
        strSQL = " SELECT count(ID_SESSION) from C_SESSION"
        strSQL &= " WHERE " & " ID_SESSION = ?"
        prikaz.CommandText = strSQL
        ID_SESSION_PARAM.Value = ID_SESSION
        prikaz.Parameters.Add(ID_SESSION_PARAM)
        Try
            Dim j As Integer = prikaz.ExecuteScalar
            If j > 0 Then Return True
            Return False
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns rows with ID_SESSION of 0 or more, sorted by key, after ConvertTableHTML_back is
    ''' applied to the whole table regardless of UseHtmlEncoding. Negative keys, the range
    ''' maxID_SESSION returns in server mode, are left out.
    ''' </summary>
    Function SELECTDATA() As DataTable
        strSQL = "SELECT ID_PERSON, NOTE1, NOTE2, NOTE3, NOTE4, DATE_START, DATE_STOP, ID_SESSION FROM C_SESSION"
        strSQL &= "  WHERE ID_SESSION>-1"
        strSQL &= "  ORDER BY ID_SESSION"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim dt As New DataTable
        myDao.Fill(dt)
        O.SS.html.ConvertTableHTML_back(dt, True)
        Return dt
    End Function

    ''' <summary>
    ''' Background-thread wrapper; the Boolean from DELETE is dropped, so a failure shows only in
    ''' debug output.
    ''' </summary>
    Sub DELETEOnThread()

        System.Threading.Thread.CurrentThread.IsBackground = True

        DELETE()

    End Sub

    ''' <summary>
    ''' Background-thread wrapper for ADD; its result is likewise dropped.
    ''' </summary>
    Sub ADDOnThread()

        System.Threading.Thread.CurrentThread.IsBackground = True

        ADD()

    End Sub

    ''' <summary>
    ''' Background-thread wrapper for UPDATE; its result is likewise dropped.
    ''' </summary>
    Sub UPDATEOnThread()

        System.Threading.Thread.CurrentThread.IsBackground = True

        UPDATE()

    End Sub

#End Region

End Class
