' Maps one row of the META_OBJECT_SQL_HISTORY table, keyed by ID_SQL, onto an object with seven
' data columns, and runs all of its work through one shared OleDb command. FLUSH picks one of two
' modes for every column property. With FLUSH set, the getter queries that single column and the
' setter updates it at once, together with a fresh STAMP_TICKS. Without it, both touch only a
' private cache field. FILL loads the cache from the row, and ADD or UPDATE write the whole cache
' back, so the usual order is: set ID_SQL, fill or assign fields, then add or update. The OnThread
' subs wrap single writes as background thread entry points, and the remaining members count,
' copy, delete, test and list rows.
Imports O.SS.html
Imports O.VAR.SharedVariables
Imports O.VAR
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbConnection
Imports System.Reflection.Assembly
Imports O.SS
Imports System.Threading

Namespace CCORE


    ''' <summary>
    ''' Objekt META_OBJECT_SQL_HISTORY
    ''' </summary>
    Public Class CMETA_OBJECT_SQL_HISTORY
        Inherits cMain

        ''' <summary>
        ''' Holds the text of the most recent statement built by any member; ADD and FILL print it
        ''' to debug output when they fail.
        ''' </summary>
        Public strSQL As String
        ''' <summary>
        ''' Every member reuses this one command, rewriting CommandText and usually clearing
        ''' Parameters first, so two calls running at once on the same instance would overwrite each
        ''' other's statement and parameters.
        ''' </summary>
        Public prikaz As New O.VAR.myOLEDB.Command
        ''' <summary>
        ''' Key of the row this instance maps. It is untyped, and every key-based statement binds it
        ''' through AddIdParameter.
        ''' </summary>
        Public ID_SQL


        ''' <summary>
        ''' Binds the instance to one row key and gives the command both the local and the server
        ''' connection from the shared Connect settings.
        ''' </summary>
        Sub New(ByVal x_ID_SQL As String)
            Me.ID_SQL = x_ID_SQL
            Me.prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal

            Me.prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer

        End Sub

        ''' <summary>
        ''' Wires the same connections but leaves ID_SQL unset, so assign it before FILL, DELETE,
        ''' UPDATE or any property access while FLUSH is on.
        ''' </summary>
        Sub New()


            Me.prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal

            Me.prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer

        End Sub

        ''' <summary>
        ''' OleDb binds '?' placeholders by position, not by name, and every key-based statement
        ''' here ends with ID_SQL = ?, so this must be called after all other parameters have been
        ''' added.
        ''' </summary>
        Private Sub AddIdParameter()
            Dim paKey As New System.Data.OleDb.OleDbParameter
            paKey.Value = Me.ID_SQL
            Me.prikaz.Parameters.Add(paKey)
        End Sub

        ''' <summary>
        ''' Cache for XSQL. It holds whatever FILL read, including DBNull, until a getter turns
        ''' DBNull into Nothing.
        ''' </summary>
        Private sXSQL
        Public Property XSQL() As String
            Get
                ' With FLUSH set, each read goes to the database and the result also replaces the
                ' cache.
                If FLUSH Then

                    ' Cleared so that parameters left over from the previous statement on the
                    ' shared command do not take the place of the single ID placeholder.
                    Me.prikaz.Parameters.Clear()
                    Me.strSQL = " SELECT XSQL FROM META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    AddIdParameter()
                    Try
                        ' ExecuteScalar gives Nothing when no row has this key and DBNull when the
                        ' column is NULL; both end up as Nothing.
                        Me.sXSQL = prikaz.ExecuteScalar
                        If Me.sXSQL Is DBNull.Value Then Me.sXSQL = Nothing
                    Catch
                        ' Any query failure is swallowed and reads as Nothing, so a caller cannot
                        ' tell a missing row from a database error.
                        Me.sXSQL = Nothing
                    End Try

                End If
                ' Needed for the non-FLUSH path, where FILL may have left DBNull in the cache.
                If Me.sXSQL Is DBNull.Value Then Me.sXSQL = Nothing
                ' Stored text is decoded from its HTML form only when UseHtmlEncoding is on;
                ' otherwise the raw stored text is returned.
                If UseHtmlEncoding Then
                    Return ConvertToHTML_back(Me.sXSQL, True)
                Else
                    Return Me.sXSQL
                End If
            End Get
            Set(ByVal value As String)
                ' With FLUSH set, the new value goes straight to the database and the cache is
                ' left as it was; otherwise only the cache changes, and ADD or UPDATE persist it
                ' later.
                If FLUSH Then
                    Me.prikaz.Parameters.Clear()

                    Dim paID_SQL As New System.Data.OleDb.OleDbParameter
                    Dim paSTAMP_TICKS As New System.Data.OleDb.OleDbParameter

                    Me.strSQL = "UPDATE META_OBJECT_SQL_HISTORY"


                    ' Every single-column write also stamps STAMP_TICKS, which ADD and UPDATE
                    ' never touch.
                    Me.strSQL += " SET XSQL = ?,STAMP_TICKS=?"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    ' Nothing is sent as DBNull so the column becomes NULL; any other value is
                    ' sent as its string form.
                    If value Is Nothing OrElse IsDBNull(value) Then

                        paID_SQL.Value = DBNull.Value
                    Else
                        paID_SQL.Value = Convert.ToString(value)
                    End If


                    ' DateTime.Now.Ticks counts 100-nanosecond intervals of local time, so later
                    ' writes get larger stamps unless the system clock moves back.
                    paSTAMP_TICKS.Value = DateTime.Now.Ticks

                    ' Added in placeholder order: new value, then stamp, then the key from
                    ' AddIdParameter.
                    Me.prikaz.Parameters.Add(paID_SQL)
                    Me.prikaz.Parameters.Add(paSTAMP_TICKS)
                    AddIdParameter()


                    ' Unlike the getter, this has no Try, so a database error here propagates to
                    ' the caller.
                    Me.prikaz.ExecuteNonQuery()

                Else
                    ' Cache-only path: nothing reaches the database until ADD or UPDATE runs.
                    If value Is Nothing Then
                        Me.sXSQL = Nothing

                    Else
                        Me.sXSQL = Convert.ToString(value)
                    End If

                End If
            End Set
        End Property

        ''' <summary>
        ''' Cache for XDATE; FILL may leave DBNull here.
        ''' </summary>
        Private sXDATE
        Public Property XDATE() As Date
            Get
                If FLUSH Then

                    Me.prikaz.Parameters.Clear()
                    Me.strSQL = " SELECT XDATE FROM META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    AddIdParameter()
                    Try
                        Me.sXDATE = prikaz.ExecuteScalar
                        If Me.sXDATE Is DBNull.Value Then Me.sXDATE = Nothing
                    Catch
                        Me.sXDATE = Nothing
                    End Try

                End If
                ' Returning Nothing as Date yields the default Date value, so a NULL or missing
                ' XDATE reads as that default instead of failing.
                If Me.sXDATE Is DBNull.Value Then Me.sXDATE = Nothing
                Return Me.sXDATE
            End Get
            Set(ByVal value As Date)
                ' Date is a value type, so value is never Nothing here and this setter never sets
                ' XDATE to NULL.
                If FLUSH Then
                    Me.prikaz.Parameters.Clear()

                    Dim paID_SQL As New System.Data.OleDb.OleDbParameter
                    Dim paSTAMP_TICKS As New System.Data.OleDb.OleDbParameter

                    Me.strSQL = "UPDATE META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " SET XDATE = ?,STAMP_TICKS=?"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL

                    ' The same date is sent that was passed in; Convert.ToDateTime adds no change
                    ' for a Date argument.
                    paID_SQL.Value = Convert.ToDateTime(value)
                    paSTAMP_TICKS.Value = DateTime.Now.Ticks
                    Me.prikaz.Parameters.Add(paID_SQL)
                    Me.prikaz.Parameters.Add(paSTAMP_TICKS)
                    AddIdParameter()

                    Me.prikaz.ExecuteNonQuery()

                Else
                    ' Cache-only path, stored as Date for later ADD or UPDATE.
                    Me.sXDATE = Convert.ToDateTime(value)

                End If
            End Set
        End Property

        ''' <summary>
        ''' Cache for STAMP_TIME, raw from FILL until read.
        ''' </summary>
        Private sSTAMP_TIME
        Public Property STAMP_TIME() As Long
            Get
                If FLUSH Then

                    Me.prikaz.Parameters.Clear()
                    Me.strSQL = " SELECT STAMP_TIME FROM META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    AddIdParameter()
                    Try
                        Me.sSTAMP_TIME = prikaz.ExecuteScalar
                        If Me.sSTAMP_TIME Is DBNull.Value Then Me.sSTAMP_TIME = Nothing
                    Catch
                        Me.sSTAMP_TIME = Nothing
                    End Try

                End If
                If Me.sSTAMP_TIME Is DBNull.Value Then Me.sSTAMP_TIME = Nothing
                ' Nothing converts to 0 as a Long, so a NULL, missing or unreadable STAMP_TIME
                ' reads as 0.
                Return Me.sSTAMP_TIME
            End Get
            Set(ByVal value As Long)
                If FLUSH Then
                    Me.prikaz.Parameters.Clear()

                    Dim paID_SQL As New System.Data.OleDb.OleDbParameter
                    Dim paSTAMP_TICKS As New System.Data.OleDb.OleDbParameter

                    Me.strSQL = "UPDATE META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " SET STAMP_TIME = ?,STAMP_TICKS=?"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL

                    ' STAMP_TIME is set from the caller's value, while STAMP_TICKS beside it
                    ' always gets the current ticks.
                    paID_SQL.Value = Convert.ToInt64(value)
                    paSTAMP_TICKS.Value = DateTime.Now.Ticks
                    Me.prikaz.Parameters.Add(paID_SQL)
                    Me.prikaz.Parameters.Add(paSTAMP_TICKS)
                    AddIdParameter()

                    Me.prikaz.ExecuteNonQuery()

                Else
                    ' Cache-only path; the Long is kept until ADD or UPDATE writes it.
                    Me.sSTAMP_TIME = Convert.ToInt64(value)

                End If
            End Set
        End Property

        Private sPOZN1
        ''' <summary>
        ''' Follows the same two FLUSH paths as XSQL: a direct single-column query or update, or the
        ''' cache only, with HTML decoding on read when UseHtmlEncoding is on.
        ''' </summary>
        Public Property POZN1() As String
            Get
                If FLUSH Then

                    Me.prikaz.Parameters.Clear()
                    Me.strSQL = " SELECT POZN1 FROM META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    AddIdParameter()
                    Try
                        Me.sPOZN1 = prikaz.ExecuteScalar
                        If Me.sPOZN1 Is DBNull.Value Then Me.sPOZN1 = Nothing
                    Catch
                        Me.sPOZN1 = Nothing
                    End Try

                End If
                If Me.sPOZN1 Is DBNull.Value Then Me.sPOZN1 = Nothing
                If UseHtmlEncoding Then
                    Return ConvertToHTML_back(Me.sPOZN1, True)
                Else
                    Return Me.sPOZN1
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    Me.prikaz.Parameters.Clear()

                    Dim paID_SQL As New System.Data.OleDb.OleDbParameter
                    Dim paSTAMP_TICKS As New System.Data.OleDb.OleDbParameter

                    Me.strSQL = "UPDATE META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " SET POZN1 = ?,STAMP_TICKS=?"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    ' A Nothing value clears the column to NULL; anything else is stored as text.
                    If value Is Nothing OrElse IsDBNull(value) Then

                        paID_SQL.Value = DBNull.Value
                    Else
                        paID_SQL.Value = Convert.ToString(value)
                    End If


                    paSTAMP_TICKS.Value = DateTime.Now.Ticks

                    Me.prikaz.Parameters.Add(paID_SQL)
                    Me.prikaz.Parameters.Add(paSTAMP_TICKS)
                    AddIdParameter()


                    Me.prikaz.ExecuteNonQuery()

                Else
                    If value Is Nothing Then
                        Me.sPOZN1 = Nothing

                    Else
                        Me.sPOZN1 = Convert.ToString(value)
                    End If

                End If
            End Set
        End Property

        Private sPOZN2
        ''' <summary>
        ''' Same read and write paths as POZN1, against column POZN2.
        ''' </summary>
        Public Property POZN2() As String
            Get
                If FLUSH Then

                    Me.prikaz.Parameters.Clear()
                    Me.strSQL = " SELECT POZN2 FROM META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    AddIdParameter()
                    Try
                        Me.sPOZN2 = prikaz.ExecuteScalar
                        If Me.sPOZN2 Is DBNull.Value Then Me.sPOZN2 = Nothing
                    Catch
                        Me.sPOZN2 = Nothing
                    End Try

                End If
                If Me.sPOZN2 Is DBNull.Value Then Me.sPOZN2 = Nothing
                If UseHtmlEncoding Then
                    Return ConvertToHTML_back(Me.sPOZN2, True)
                Else
                    Return Me.sPOZN2
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    Me.prikaz.Parameters.Clear()

                    Dim paID_SQL As New System.Data.OleDb.OleDbParameter
                    Dim paSTAMP_TICKS As New System.Data.OleDb.OleDbParameter

                    Me.strSQL = "UPDATE META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " SET POZN2 = ?,STAMP_TICKS=?"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    ' Nothing becomes DBNull so the stored POZN2 is NULL.
                    If value Is Nothing OrElse IsDBNull(value) Then

                        paID_SQL.Value = DBNull.Value
                    Else
                        paID_SQL.Value = Convert.ToString(value)
                    End If


                    paSTAMP_TICKS.Value = DateTime.Now.Ticks

                    Me.prikaz.Parameters.Add(paID_SQL)
                    Me.prikaz.Parameters.Add(paSTAMP_TICKS)
                    AddIdParameter()


                    Me.prikaz.ExecuteNonQuery()

                Else
                    If value Is Nothing Then
                        Me.sPOZN2 = Nothing

                    Else
                        Me.sPOZN2 = Convert.ToString(value)
                    End If

                End If
            End Set
        End Property

        Private sPOZN3
        ''' <summary>
        ''' Same read and write paths as POZN1, against column POZN3.
        ''' </summary>
        Public Property POZN3() As String
            Get
                If FLUSH Then

                    Me.prikaz.Parameters.Clear()
                    Me.strSQL = " SELECT POZN3 FROM META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    AddIdParameter()
                    Try
                        Me.sPOZN3 = prikaz.ExecuteScalar
                        If Me.sPOZN3 Is DBNull.Value Then Me.sPOZN3 = Nothing
                    Catch
                        Me.sPOZN3 = Nothing
                    End Try

                End If
                If Me.sPOZN3 Is DBNull.Value Then Me.sPOZN3 = Nothing
                If UseHtmlEncoding Then
                    Return ConvertToHTML_back(Me.sPOZN3, True)
                Else
                    Return Me.sPOZN3
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    Me.prikaz.Parameters.Clear()

                    Dim paID_SQL As New System.Data.OleDb.OleDbParameter
                    Dim paSTAMP_TICKS As New System.Data.OleDb.OleDbParameter

                    Me.strSQL = "UPDATE META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " SET POZN3 = ?,STAMP_TICKS=?"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    If value Is Nothing OrElse IsDBNull(value) Then

                        paID_SQL.Value = DBNull.Value
                    Else
                        paID_SQL.Value = Convert.ToString(value)
                    End If


                    paSTAMP_TICKS.Value = DateTime.Now.Ticks

                    Me.prikaz.Parameters.Add(paID_SQL)
                    Me.prikaz.Parameters.Add(paSTAMP_TICKS)
                    AddIdParameter()


                    Me.prikaz.ExecuteNonQuery()

                Else
                    If value Is Nothing Then
                        Me.sPOZN3 = Nothing

                    Else
                        Me.sPOZN3 = Convert.ToString(value)
                    End If

                End If
            End Set
        End Property

        Private sPOZN4
        ''' <summary>
        ''' Same read and write paths as POZN1, against column POZN4.
        ''' </summary>
        Public Property POZN4() As String
            Get
                If FLUSH Then

                    Me.prikaz.Parameters.Clear()
                    Me.strSQL = " SELECT POZN4 FROM META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    AddIdParameter()
                    Try
                        Me.sPOZN4 = prikaz.ExecuteScalar
                        If Me.sPOZN4 Is DBNull.Value Then Me.sPOZN4 = Nothing
                    Catch
                        Me.sPOZN4 = Nothing
                    End Try

                End If
                If Me.sPOZN4 Is DBNull.Value Then Me.sPOZN4 = Nothing
                If UseHtmlEncoding Then
                    Return ConvertToHTML_back(Me.sPOZN4, True)
                Else
                    Return Me.sPOZN4
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    Me.prikaz.Parameters.Clear()

                    Dim paID_SQL As New System.Data.OleDb.OleDbParameter
                    Dim paSTAMP_TICKS As New System.Data.OleDb.OleDbParameter

                    Me.strSQL = "UPDATE META_OBJECT_SQL_HISTORY"


                    Me.strSQL += " SET POZN4 = ?,STAMP_TICKS=?"


                    Me.strSQL += " WHERE "

                    Me.strSQL += " ID_SQL = ?"
                    Me.prikaz.CommandText = Me.strSQL
                    If value Is Nothing OrElse IsDBNull(value) Then

                        paID_SQL.Value = DBNull.Value
                    Else
                        paID_SQL.Value = Convert.ToString(value)
                    End If


                    paSTAMP_TICKS.Value = DateTime.Now.Ticks

                    Me.prikaz.Parameters.Add(paID_SQL)
                    Me.prikaz.Parameters.Add(paSTAMP_TICKS)
                    AddIdParameter()


                    Me.prikaz.ExecuteNonQuery()

                Else
                    If value Is Nothing Then
                        Me.sPOZN4 = Nothing

                    Else
                        Me.sPOZN4 = Convert.ToString(value)
                    End If

                End If
            End Set
        End Property

        ''' <summary>
        ''' Normally returns the largest ID_SQL. In ExportProducts mode it returns a key two below
        ''' the smallest (or -2 when that is not negative), and SELECTDATA leaves such keys out with its
        ''' ID_SQL&gt;-1 filter. On an empty table the aggregate is NULL, the conversion to Integer
        ''' fails, and 0 is returned.
        ''' </summary>
        ReadOnly Property maxID_SQL() As Integer
            Get

                ' The max query is prepared first but executed only outside ExportProducts mode;
                ' in that mode the min query below replaces it.
                Me.strSQL = " SELECT max(ID_SQL)"
                Me.strSQL += " FROM META_OBJECT_SQL_HISTORY"
                Me.prikaz.CommandText = Me.strSQL
                Try

                    If Mode = eMode.ExportProducts Then
                        Dim newID As Integer
                        Me.strSQL = " SELECT min(ID_SQL)"
                        Me.strSQL += " FROM META_OBJECT_SQL_HISTORY"
                        Me.prikaz.CommandText = Me.strSQL
                        newID = Me.prikaz.ExecuteScalar
                        ' Example: a smallest key of 5 gives 3, which is not negative, so -2 is
                        ' returned; a smallest key of -4 gives -6, which is returned as is.
                        newID = newID - 2
                        If newID >= 0 Then
                            newID = -2
                        End If
                        Return newID
                    End If

                    Return Me.prikaz.ExecuteScalar
                Catch
                    Debug.Write(Err.Description)
                    Return 0
                End Try

            End Get
        End Property

        ''' <summary>
        ''' Returns the smallest key. On an empty table the NULL result fails the Integer
        ''' conversion, the Catch logs it, and the property runs off its end, returning the Integer
        ''' default 0.
        ''' </summary>
        ReadOnly Property minID_SQL() As Integer
            Get

                Me.strSQL = " SELECT min(ID_SQL)"
                Me.strSQL += " FROM META_OBJECT_SQL_HISTORY"
                Me.prikaz.CommandText = Me.strSQL
                Try
                    Return Me.prikaz.ExecuteScalar
                Catch
                    Debug.Write(Err.Description)
                End Try

            End Get
        End Property

        ''' <summary>
        ''' Counts rows, optionally filtered by con. The text of con is appended verbatim after
        ''' WHERE and may use the table alias a, for example "a.ID_SQL &gt; 0". An empty string
        ''' counts every row, and a failure returns 0.
        ''' </summary>
        Public ReadOnly Property RecordCount(ByVal con As String) As Integer
            Get
                Me.strSQL = " SELECT count(*) "
                Me.strSQL += " FROM META_OBJECT_SQL_HISTORY a "
                If con <> "" Then
                    Me.strSQL += " WHERE " & con
                End If
                Me.prikaz.CommandText = Me.strSQL
                Try
                    Return Me.prikaz.ExecuteScalar
                Catch
                    Debug.Write(Err.Description)
                End Try

            End Get
        End Property

        ''' <summary>
        ''' Thread entry point. It marks the thread as background so it cannot keep the process
        ''' alive, then turns FLUSH on so the XSQL setter writes the cached value to the database,
        ''' then restores the previous FLUSH.
        ''' </summary>
        Sub XSQLOnThread()
            Thread.CurrentThread.IsBackground = True
            Dim oldFlush As Boolean
            oldFlush = FLUSH
            FLUSH = True
            ' Pushes the cached value through the FLUSH branch, so the row gets this value plus a
            ' fresh STAMP_TICKS.
            Me.XSQL = Me.sXSQL
            FLUSH = oldFlush
        End Sub

        ''' <summary>
        ''' Same pattern as XSQLOnThread, persisting the cached XDATE.
        ''' </summary>
        Sub XDATEOnThread()
            Thread.CurrentThread.IsBackground = True
            Dim oldFlush As Boolean
            oldFlush = FLUSH
            FLUSH = True
            ' A Nothing cache converts to the default Date value, and that is what gets written.
            Me.XDATE = Me.sXDATE
            FLUSH = oldFlush
        End Sub

        ''' <summary>
        ''' Same pattern, persisting the cached STAMP_TIME.
        ''' </summary>
        Sub STAMP_TIMEOnThread()
            Thread.CurrentThread.IsBackground = True
            Dim oldFlush As Boolean
            oldFlush = FLUSH
            FLUSH = True
            ' A Nothing cache converts to 0, so the row's STAMP_TIME becomes 0.
            Me.STAMP_TIME = Me.sSTAMP_TIME
            FLUSH = oldFlush
        End Sub

        ''' <summary>
        ''' Same pattern for POZN1; a Nothing cache clears the column to NULL.
        ''' </summary>
        Sub POZN1OnThread()
            Thread.CurrentThread.IsBackground = True
            Dim oldFlush As Boolean
            oldFlush = FLUSH
            FLUSH = True
            Me.POZN1 = Me.sPOZN1
            FLUSH = oldFlush
        End Sub

        ''' <summary>
        ''' Same pattern for POZN2.
        ''' </summary>
        Sub POZN2OnThread()
            Thread.CurrentThread.IsBackground = True
            Dim oldFlush As Boolean
            oldFlush = FLUSH
            FLUSH = True
            Me.POZN2 = Me.sPOZN2
            FLUSH = oldFlush
        End Sub

        ''' <summary>
        ''' Same pattern for POZN3.
        ''' </summary>
        Sub POZN3OnThread()
            Thread.CurrentThread.IsBackground = True
            Dim oldFlush As Boolean
            oldFlush = FLUSH
            FLUSH = True
            Me.POZN3 = Me.sPOZN3
            FLUSH = oldFlush
        End Sub

        ''' <summary>
        ''' Same pattern for POZN4.
        ''' </summary>
        Sub POZN4OnThread()
            Thread.CurrentThread.IsBackground = True
            Dim oldFlush As Boolean
            oldFlush = FLUSH
            FLUSH = True
            Me.POZN4 = Me.sPOZN4
            FLUSH = oldFlush
        End Sub


        ''' <summary>
        ''' Copies every data column of the row keyed by sourceID into a new row keyed by
        ''' destinationID, using one INSERT ... SELECT. Nothing is read into this object and the
        ''' cache stays untouched.
        ''' </summary>
        Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean

            Me.prikaz.Parameters.Clear()

            Dim paDestinationID As New System.Data.OleDb.OleDbParameter
            Dim paSourceID As New System.Data.OleDb.OleDbParameter

            Me.strSQL = " INSERT INTO META_OBJECT_SQL_HISTORY(XSQL, XDATE, STAMP_TIME, POZN1, POZN2, POZN3, POZN4, ID_SQL)"
            Me.strSQL += " SELECT XSQL, XDATE, STAMP_TIME, POZN1, POZN2, POZN3, POZN4, ? FROM META_OBJECT_SQL_HISTORY"
            Me.strSQL += "  WHERE ID_SQL = ?"

            ' The destination is added first because its placeholder sits in the SELECT list,
            ' ahead of the source placeholder in WHERE.
            paDestinationID.Value = destinationID
            paSourceID.Value = sourceID
            Me.prikaz.Parameters.Add(paDestinationID)
            Me.prikaz.Parameters.Add(paSourceID)

            Try
                Me.prikaz.CommandText = Me.strSQL
                Me.prikaz.ExecuteNonQuery()
                ' A missing source inserts no row and still returns True; only a database error
                ' returns False.
                Return True
            Catch ex As Exception
                Return (False)
            End Try

        End Function


#Region "Generovane Funkcie Pre Tabulku META_OBJECT_SQL_HISTORY"


        ''' <summary>
        ''' Deletes the row keyed by this instance's ID_SQL. It returns True even when no row
        ''' matched and False on any database error.
        ''' </summary>
        Public Function DELETE(ByVal UseSession As Boolean) As Boolean
            Me.strSQL = " DELETE FROM META_OBJECT_SQL_HISTORY"


            Me.strSQL += " WHERE  ID_SQL = ?"
            Me.prikaz.Parameters.Clear()
            AddIdParameter()
            Me.prikaz.CommandText = Me.strSQL

            Try
                Me.prikaz.ExecuteNonQuery()

                Return (True)
            Catch
                Debug.WriteLine(Err.Description)
                Return (False)
            End Try

        End Function

        ''' <summary>
        ''' Uses the instance's own ID_SQL.
        ''' </summary>
        Public Function DELETE() As Boolean
            Return DELETE(False)
        End Function

        ''' <summary>
        ''' Deletes another key through the same path by swapping it into ID_SQL; Finally puts the
        ''' old key back even if DELETE throws.
        ''' </summary>
        Public Function DELETE(ByVal ID_SQL As String) As Boolean
            Dim oldID = Me.ID_SQL
            Me.ID_SQL = ID_SQL
            Try
                Return DELETE(False)
            Finally
                Me.ID_SQL = oldID
            End Try
        End Function

        Public Function DELETEALL() As Boolean
            ' No WHERE clause, so every row in the table is removed.
            Me.strSQL = "DELETE FROM META_OBJECT_SQL_HISTORY"
            Try
                Me.prikaz.CommandText = Me.strSQL
                Me.prikaz.ExecuteNonQuery()
                Return True

            Catch ex As Exception

                ' Any error is reported only as False, with no debug output.
                Return (False)
            End Try

        End Function

        Public Function ADD() As Boolean
            Return ADD(False)
        End Function

        ''' <summary>
        ''' Inserts a new row from the cached fields and ID_SQL, so the values written are those
        ''' assigned while FLUSH was off or loaded by FILL.
        ''' </summary>
        Public Function ADD(ByVal UseSession As Boolean) As Boolean


            Me.prikaz.Parameters.Clear()


            Dim paID_SQL As New System.Data.OleDb.OleDbParameter

            Dim paXSQL As New System.Data.OleDb.OleDbParameter

            Dim paXDATE As New System.Data.OleDb.OleDbParameter

            Dim paSTAMP_TIME As New System.Data.OleDb.OleDbParameter

            Dim paPOZN1 As New System.Data.OleDb.OleDbParameter

            Dim paPOZN2 As New System.Data.OleDb.OleDbParameter

            Dim paPOZN3 As New System.Data.OleDb.OleDbParameter

            Dim paPOZN4 As New System.Data.OleDb.OleDbParameter

            ' The column list fixes the parameter order below; ID_SQL is last, so it must be added
            ' last.
            Me.strSQL = "INSERT INTO META_OBJECT_SQL_HISTORY(XSQL, XDATE, STAMP_TIME, POZN1, POZN2, POZN3, POZN4, ID_SQL)"

            Me.strSQL += " VALUES (?, ?, ?, ?, ?, ?, ?, ?)"

            Me.prikaz.CommandText = Me.strSQL

            ' Nothing cache values become DBNull; DBNull and any other value pass through
            ' unchanged.
            If Not Me.sXSQL Is Nothing OrElse IsDBNull(Me.sXSQL) Then
                paXSQL.Value = Me.sXSQL

            Else
                paXSQL.Value = DBNull.Value

            End If

            Me.prikaz.Parameters.Add(paXSQL)

            ' Unlike the other columns, a missing date is never sent as NULL: both Nothing and
            ' DBNull become the default Date value through CDate.
            paXDATE.Value = CDate(If(IsDBNull(Me.sXDATE), Nothing, Me.sXDATE))

            ' Typed explicitly so the provider binds a date rather than inferring the type from
            ' the value.
            paXDATE.OleDbType = OleDb.OleDbType.Date
            Me.prikaz.Parameters.Add(paXDATE)

            If Not Me.sSTAMP_TIME Is Nothing OrElse IsDBNull(Me.sSTAMP_TIME) Then
                paSTAMP_TIME.Value = Me.sSTAMP_TIME

            Else
                paSTAMP_TIME.Value = DBNull.Value

            End If

            Me.prikaz.Parameters.Add(paSTAMP_TIME)

            If Not Me.sPOZN1 Is Nothing OrElse IsDBNull(Me.sPOZN1) Then
                paPOZN1.Value = Me.sPOZN1

            Else
                paPOZN1.Value = DBNull.Value

            End If

            Me.prikaz.Parameters.Add(paPOZN1)

            If Not Me.sPOZN2 Is Nothing OrElse IsDBNull(Me.sPOZN2) Then
                paPOZN2.Value = Me.sPOZN2

            Else
                paPOZN2.Value = DBNull.Value

            End If

            Me.prikaz.Parameters.Add(paPOZN2)

            If Not Me.sPOZN3 Is Nothing OrElse IsDBNull(Me.sPOZN3) Then
                paPOZN3.Value = Me.sPOZN3

            Else
                paPOZN3.Value = DBNull.Value

            End If

            Me.prikaz.Parameters.Add(paPOZN3)

            If Not Me.sPOZN4 Is Nothing OrElse IsDBNull(Me.sPOZN4) Then
                paPOZN4.Value = Me.sPOZN4

            Else
                paPOZN4.Value = DBNull.Value

            End If

            Me.prikaz.Parameters.Add(paPOZN4)

            ' ID_SQL is added last to match its place at the end of the column list.
            paID_SQL.Value = Me.ID_SQL

            Me.prikaz.Parameters.Add(paID_SQL)


            Try
                ' Errors are written to debug output along with the statement and reported as
                ' False.
                Me.prikaz.ExecuteNonQuery()
                Return True
            Catch
                Debug.WriteLine(Err.Description)
                Debug.WriteLine(Me.strSQL)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Loads the row for ID_SQL into the cache fields without HTML decoding. Values are stored
        ''' raw, including DBNull, which the getters later turn into Nothing.
        ''' </summary>
        Public Function FILL() As Boolean
            Me.strSQL = " SELECT XSQL, XDATE, STAMP_TIME, POZN1, POZN2, POZN3, POZN4, ID_SQL FROM META_OBJECT_SQL_HISTORY"

            Me.prikaz.CommandText = Me.strSQL
            Me.strSQL += " WHERE "
            Me.strSQL += " ID_SQL = ?"
            ' Only this final CommandText, with the WHERE clause, is used by the adapter.
            Me.prikaz.CommandText = Me.strSQL
            Me.prikaz.Parameters.Clear()
            AddIdParameter()

            Me.myDao.SelectCommand = Me.prikaz
            Dim dt As New DataTable
            ' Fill runs outside the Try, so a failing query throws to the caller instead of
            ' returning False.
            Me.myDao.Fill(dt)

            Try
                Dim i As Integer
                ' With no matching row the loop does nothing, the cache keeps its old values, and
                ' True is still returned; with several rows the last one wins.
                For i = 0 To dt.Rows.Count - 1
                    Me.sXSQL = dt.Rows(i).Item("XSQL")
                    Me.sXDATE = dt.Rows(i).Item("XDATE")
                    Me.sSTAMP_TIME = dt.Rows(i).Item("STAMP_TIME")
                    Me.sPOZN1 = dt.Rows(i).Item("POZN1")
                    Me.sPOZN2 = dt.Rows(i).Item("POZN2")
                    Me.sPOZN3 = dt.Rows(i).Item("POZN3")
                    Me.sPOZN4 = dt.Rows(i).Item("POZN4")
                Next
                Return True
            Catch
                Debug.WriteLine(Err.Description)
                Debug.WriteLine(Me.strSQL)
                Return (False)
            End Try

        End Function

        Public Function UPDATE() As Boolean
            ' Same as UPDATE(True); UseSession does not change the statement.
            Return (UPDATE(False))
        End Function

        ''' <summary>
        ''' Writes all seven cached fields back to the row for ID_SQL in one statement, leaving
        ''' STAMP_TICKS unchanged, and returns True even if no row matched.
        ''' </summary>
        Public Function UPDATE(ByVal UseSession As Boolean) As Boolean
            Me.prikaz.Parameters.Clear()


            Dim paXSQL As New System.Data.OleDb.OleDbParameter

            Dim paXDATE As New System.Data.OleDb.OleDbParameter

            Dim paSTAMP_TIME As New System.Data.OleDb.OleDbParameter

            Dim paPOZN1 As New System.Data.OleDb.OleDbParameter

            Dim paPOZN2 As New System.Data.OleDb.OleDbParameter

            Dim paPOZN3 As New System.Data.OleDb.OleDbParameter

            Dim paPOZN4 As New System.Data.OleDb.OleDbParameter

            Me.strSQL = " UPDATE META_OBJECT_SQL_HISTORY"

            Me.strSQL += " SET  "

            Me.strSQL += "XSQL=?,XDATE=?,STAMP_TIME=?,POZN1=?,POZN2=?,POZN3=?,POZN4=?"


            Me.strSQL += " WHERE  ID_SQL = ?"
            Me.prikaz.CommandText = Me.strSQL
            If Not Me.sXSQL Is Nothing OrElse IsDBNull(Me.sXSQL) Then
                paXSQL.Value = Me.sXSQL
            Else
                paXSQL.Value = DBNull.Value
            End If
            Me.prikaz.Parameters.Add(paXSQL)
            ' Unlike ADD, a Nothing date is sent here as NULL instead of the default Date.
            If Not Me.sXDATE Is Nothing OrElse IsDBNull(Me.sXDATE) Then
                paXDATE.Value = Me.sXDATE
            Else
                paXDATE.Value = DBNull.Value
            End If
            paXDATE.OleDbType = OleDb.OleDbType.Date
            Me.prikaz.Parameters.Add(paXDATE)
            If Not Me.sSTAMP_TIME Is Nothing OrElse IsDBNull(Me.sSTAMP_TIME) Then
                paSTAMP_TIME.Value = Me.sSTAMP_TIME
            Else
                paSTAMP_TIME.Value = DBNull.Value
            End If
            Me.prikaz.Parameters.Add(paSTAMP_TIME)
            If Not Me.sPOZN1 Is Nothing OrElse IsDBNull(Me.sPOZN1) Then
                paPOZN1.Value = Me.sPOZN1
            Else
                paPOZN1.Value = DBNull.Value
            End If
            Me.prikaz.Parameters.Add(paPOZN1)
            If Not Me.sPOZN2 Is Nothing OrElse IsDBNull(Me.sPOZN2) Then
                paPOZN2.Value = Me.sPOZN2
            Else
                paPOZN2.Value = DBNull.Value
            End If
            Me.prikaz.Parameters.Add(paPOZN2)
            If Not Me.sPOZN3 Is Nothing OrElse IsDBNull(Me.sPOZN3) Then
                paPOZN3.Value = Me.sPOZN3
            Else
                paPOZN3.Value = DBNull.Value
            End If
            Me.prikaz.Parameters.Add(paPOZN3)
            If Not Me.sPOZN4 Is Nothing OrElse IsDBNull(Me.sPOZN4) Then
                paPOZN4.Value = Me.sPOZN4
            Else
                paPOZN4.Value = DBNull.Value
            End If
            Me.prikaz.Parameters.Add(paPOZN4)
            ' The key goes last, matching WHERE ID_SQL = ? after the seven SET placeholders.
            AddIdParameter()
            Try
                Me.prikaz.ExecuteNonQuery()

                Return (True)
            Catch
                Debug.WriteLine(Err.Description)
                Return (False)
            End Try

        End Function

        ''' <summary>
        ''' Checks for a row with the given key without changing Me.ID_SQL. A query error also
        ''' returns False, so it cannot be told apart from absence.
        ''' </summary>
        Public Function EXISTS(ByVal ID_SQL As String) As Boolean
            Me.prikaz.Parameters.Clear()

            Dim paID_SQL As New System.Data.OleDb.OleDbParameter

            Me.strSQL = " SELECT count(ID_SQL) from META_OBJECT_SQL_HISTORY"
            Me.strSQL += " WHERE  ID_SQL = ?"

            Me.prikaz.CommandText = Me.strSQL

            paID_SQL.Value = ID_SQL
            Me.prikaz.Parameters.Add(paID_SQL)

            Try
                Dim PocetRiadkov As Integer

                PocetRiadkov = Me.prikaz.ExecuteScalar

                If PocetRiadkov > 0 Then
                    Return (True)
                Else
                    Return (False)
                End If

            Catch

                Debug.WriteLine(Err.Description)
                Return (False)
            End Try


        End Function
        ''' <summary>
        ''' Returns every row with a non-negative key, in ascending ID_SQL order, as a DataTable.
        ''' ConvertTableHTML_back decodes its text in place whether or not UseHtmlEncoding is on.
        ''' </summary>
        Public Function SELECTDATA() As DataTable

            Me.strSQL = "SELECT XSQL, XDATE, STAMP_TIME, POZN1, POZN2, POZN3, POZN4, ID_SQL FROM META_OBJECT_SQL_HISTORY"

            Me.strSQL += "  WHERE ID_SQL>-1"
            Me.strSQL += "  ORDER BY ID_SQL"
            Me.prikaz.CommandText = Me.strSQL
            Me.myDao.SelectCommand = Me.prikaz
            Dim dt As New DataTable
            Me.myDao.Fill(dt)
            ConvertTableHTML_back(dt, True)
            Return dt

        End Function


#End Region

        ''' <summary>
        ''' Thread entry points that run DELETE, ADD or UPDATE with their default arguments on a
        ''' background thread. Their Boolean results are discarded, so a failed write is not
        ''' reported to anyone.
        ''' </summary>
        Sub DELETEOnThread()
            Thread.CurrentThread.IsBackground = True
            Me.DELETE()
        End Sub

        Sub ADDOnThread()
            Thread.CurrentThread.IsBackground = True
            Me.ADD()
        End Sub

        Sub UPDATEOnThread()
            Thread.CurrentThread.IsBackground = True
            Me.UPDATE()
        End Sub


    End Class


End Namespace
