' Maps one META_OBJECT row, keyed by ID_META, onto an object with one property and one backing
' field per column, and runs every statement through the single command prikaz with positional ?
' parameters. While FLUSH is true, each property get runs its own SELECT and each set runs a
' one-column UPDATE that also stamps STAMP_TICKS; while it is false, the properties only read and
' write the backing fields. In the batch path, FILL loads all fields from the row, the properties
' edit them, and ADD or UPDATE writes them back in one statement. The ...OnThread subs push one
' cached field to the database by switching FLUSH on around a single set, while maxID_META,
' minID_META, RecordCount, EXISTS, COPY, DELETEALL and the DELETE overloads work on the table as a
' whole or on other keys.
Option Explicit On
Imports System.Data.SqlClient
Imports O.VAR
Imports O.SS

Namespace CCORE
    ''' <summary>
    ''' Each instance stands for one row: ID_META picks the row, the s-prefixed Object fields cache
    ''' its columns, and prikaz is the one command that every member reuses. Each member replaces
    ''' the command's text and parameter list, so two members of one instance running at once would
    ''' overwrite each other's statement.
    ''' </summary>
    Public Class CMETA_OBJECT
        Inherits cMain


        ''' <summary>
        ''' Holds the SQL text most recently built by any member and is rebuilt on every call; ADD
        ''' and FILL write it to the debug output when their statement fails.
        ''' </summary>
        Public strSQL As String
        ''' <summary>
        ''' Shared by every member: each one sets CommandText before executing, and the keyed ones
        ''' also clear and refill Parameters. Both constructors copy the local and server
        ''' connections from O.VAR.Connect into it.
        ''' </summary>
        Public prikaz As New myOLEDB.Command
        ''' <summary>
        ''' Row key, declared without a type, so it holds whatever the constructor or a caller
        ''' assigns, normally the String from New(x_ID_META). Every keyed statement binds it at call
        ''' time through AddID_METAParameter, so changing it retargets later gets, sets, FILL, ADD,
        ''' UPDATE and DELETE.
        ''' </summary>
        Public ID_META
        ''' <summary>
        ''' Binds the instance to a row key before wiring the connections. No database call happens
        ''' here, so a key with no row is only noticed by later members.
        ''' </summary>
        Public Sub New(ByVal x_ID_META As String)
            ID_META = x_ID_META
            prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
            prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
        End Sub
        ''' <summary>
        ''' Leaves ID_META as Nothing, so a caller must assign it before any member that binds the
        ''' key. The table-wide members maxID_META, minID_META, RecordCount, DELETEALL and
        ''' SELECTDATA do not bind it.
        ''' </summary>
        Public Sub New()
            prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
            prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
        End Sub

        ''' <summary>
        ''' Appends the key as an unnamed parameter, so it binds to whichever ? comes next in the
        ''' statement. Callers add it after the value parameters because WHERE ID_META = ? is the
        ''' last placeholder in every keyed statement, and COPY calls it twice to bind two different
        ''' keys.
        ''' </summary>
        Private Sub AddID_METAParameter(ByVal value As Object)
            Dim sparID_META As New System.Data.OleDb.OleDbParameter
            sparID_META.Value = value
            prikaz.Parameters.Add(sparID_META)
        End Sub

        ''' <summary>
        ''' Cache for METAFILE, typed Object so it can hold Nothing, DBNull.Value as copied by FILL,
        ''' or a String. The getter, ADD, UPDATE and METAFILEOnThread all read it.
        ''' </summary>
        Private sMETAFILE
        Public Property METAFILE() As String
            Get
                ' With FLUSH on, each get re-queries the column and overwrites the cache, so the
                ' value returned is the current database value rather than what FILL loaded
                ' earlier.
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METAFILE FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    ' Any failure of the scalar query is swallowed and leaves the cache Nothing,
                    ' so a lost connection reads the same as a NULL column.
                    Try
                        sMETAFILE = prikaz.ExecuteScalar()
                        If sMETAFILE Is System.DBNull.Value Then sMETAFILE = Nothing
                    Catch
                        sMETAFILE = Nothing
                    End Try
                End If


                ' Needed for the FLUSH-off path: FILL stores DBNull.Value straight from the
                ' DataRow, and this line turns it into Nothing before it is returned or converted.
                If sMETAFILE Is System.DBNull.Value Then sMETAFILE = Nothing

                ' The ConvertToHTML_back conversion is applied only on the way out. Setters, ADD
                ' and UPDATE store the string exactly as given, so stored text passes through the
                ' conversion on every read but never on write.
                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETAFILE, True) 'vrati string z tabulky
                Else
                    Return sMETAFILE
                End If
            End Get
            Set(ByVal value As String)
                ' With FLUSH on, the new value goes straight to the row in its own UPDATE and the
                ' cache is left untouched. After a flushed set, sMETAFILE still holds the older
                ' value, and a later FLUSH-off get, ADD or UPDATE would use that older value.
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    ' The three ? placeholders bind by position: first the new value, then the
                    ' STAMP_TICKS value, then the key. That is the order of the Parameters.Add
                    ' calls below.
                    strSQL += " SET METAFILE = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Because value is a String, IsDBNull is false for it, so in effect Nothing is
                    ' written as NULL and anything else is written as text. Setting "" stores an
                    ' empty string, while setting Nothing stores NULL.
                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    ' Every flushed set stamps the row with the local clock in 100-nanosecond
                    ' ticks, so STAMP_TICKS moves forward whichever column changed. ADD and UPDATE
                    ' never write this column.
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    ' Unlike the getter, this call sits outside any Try, so a failed write reaches
                    ' the caller as an exception. An ID_META that matches no row updates nothing.
                    prikaz.ExecuteNonQuery()
                Else
                    ' With FLUSH off, the set only changes the cache; nothing reaches the database
                    ' until ADD, UPDATE or METAFILEOnThread runs.
                    If value Is Nothing Then
                        sMETAFILE = Nothing
                    Else
                        sMETAFILE = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METATYPE, with the same three possible contents as sMETAFILE: Nothing,
        ''' DBNull.Value from FILL, or a String.
        ''' </summary>
        Private sMETATYPE
        Public Property METATYPE() As String
            Get
                ' Same read-through as METAFILE: with FLUSH on, a fresh SELECT replaces the cache
                ' on every get, and the ID_META current at call time picks the row.
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METATYPE FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETATYPE = prikaz.ExecuteScalar()
                        If sMETATYPE Is System.DBNull.Value Then sMETATYPE = Nothing
                    Catch
                        sMETATYPE = Nothing
                    End Try
                End If


                ' Covers a DBNull.Value left by FILL when the query above did not run because
                ' FLUSH is off.
                If sMETATYPE Is System.DBNull.Value Then sMETATYPE = Nothing

                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETATYPE, True) 'vrati string z tabulky
                Else
                    Return sMETATYPE
                End If
            End Get
            Set(ByVal value As String)
                ' A flushed set writes METATYPE and STAMP_TICKS for the current key only, and the
                ' cached sMETATYPE keeps its earlier content.
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METATYPE = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Worked case: setting "x" sends the text x, and setting Nothing sends
                    ' DBNull.Value, so the column becomes NULL.
                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    ' Errors from this write propagate to the caller; the getter's Try does not
                    ' cover the setter.
                    prikaz.ExecuteNonQuery()
                Else
                    If value Is Nothing Then
                        sMETATYPE = Nothing
                    Else
                        sMETATYPE = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METAVERSION. FILL may leave DBNull.Value in it, and every reader below turns
        ''' that into Nothing or NULL.
        ''' </summary>
        Private sMETAVERSION
        Public Property METAVERSION() As String
            Get
                ' Read-through when FLUSH is on; a swallowed error and a NULL column both end up
                ' as Nothing.
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METAVERSION FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETAVERSION = prikaz.ExecuteScalar()
                        If sMETAVERSION Is System.DBNull.Value Then sMETAVERSION = Nothing
                    Catch
                        sMETAVERSION = Nothing
                    End Try
                End If


                If sMETAVERSION Is System.DBNull.Value Then sMETAVERSION = Nothing

                ' With UseHtmlEncoding on, even a Nothing cache is handed to ConvertToHTML_back,
                ' so what comes back for NULL depends on that routine.
                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETAVERSION, True) 'vrati string z tabulky
                Else
                    Return sMETAVERSION
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    ' The parameter order must stay value, ticks, key to match the SET list
                    ' followed by the WHERE clause.
                    strSQL += " SET METAVERSION = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' Cached path: a later UPDATE sends sMETAVERSION as it stands, and ADD sends
                    ' it as the METAVERSION of the new row.
                    If value Is Nothing Then
                        sMETAVERSION = Nothing
                    Else
                        sMETAVERSION = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METADATETIME. It holds a DateTime after a cached set, DBNull.Value or a date
        ''' after FILL, or Nothing when never loaded.
        ''' </summary>
        Private sMETADATETIME
        Public Property METADATETIME() As DateTime
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METADATETIME FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETADATETIME = prikaz.ExecuteScalar()
                        ' A NULL column becomes Nothing here, which the DateTime return type then
                        ' turns into DateTime.MinValue.
                        If sMETADATETIME Is System.DBNull.Value Then sMETADATETIME = Nothing
                    Catch
                        sMETADATETIME = Nothing
                    End Try
                End If


                If sMETADATETIME Is System.DBNull.Value Then sMETADATETIME = Nothing

                ' Converting Nothing to DateTime gives the type's default value. A NULL column, a
                ' failed query and a never-loaded cache therefore all read as DateTime.MinValue,
                ' and callers cannot tell them apart from a stored MinValue.
                Return sMETADATETIME
            End Get
            Set(ByVal value As DateTime)
                ' A DateTime argument can never be Nothing, so a flushed set always writes a real
                ' date; this property has no way to store NULL.
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_DATETIME As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METADATETIME = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Convert.ToDateTime on a value that is already a DateTime returns it
                    ' unchanged. The date and the tick stamp bind before the key.
                    sparPARAMETER_DATETIME.Value = System.Convert.ToDateTime(value) 'Value is desired value...
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_DATETIME)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' A cached set stores a DateTime, so from then on UPDATE sends this date
                    ' instead of NULL, and ADD sends it instead of DateTime.MinValue.
                    sMETADATETIME = System.Convert.ToDateTime(value) 'Value is desired value...

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METACREATOR. Like the other text caches, FILL can leave DBNull.Value here, and
        ''' the getter, ADD and UPDATE each map that to Nothing or NULL.
        ''' </summary>
        Private sMETACREATOR
        Public Property METACREATOR() As String
            Get
                ' Each FLUSH-on get is its own round trip, so reading many columns this way costs
                ' one SELECT apiece, whereas FILL loads them all in one.
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METACREATOR FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETACREATOR = prikaz.ExecuteScalar()
                        If sMETACREATOR Is System.DBNull.Value Then sMETACREATOR = Nothing
                    Catch
                        sMETACREATOR = Nothing
                    End Try
                End If


                If sMETACREATOR Is System.DBNull.Value Then sMETACREATOR = Nothing

                ' The conversion runs after the NULL check, so ConvertToHTML_back receives Nothing
                ' rather than DBNull.Value for an empty column.
                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETACREATOR, True) 'vrati string z tabulky
                Else
                    Return sMETACREATOR
                End If
            End Get
            Set(ByVal value As String)
                ' FLUSH on: one UPDATE for this column and STAMP_TICKS. This write does not
                ' refresh the cache.
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METACREATOR = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    If value Is Nothing Then
                        sMETACREATOR = Nothing
                    Else
                        ' Convert.ToString of a String returns the same text, so the cache now
                        ' holds a plain String that ADD or UPDATE will send.
                        sMETACREATOR = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METAEDITOR, filled by FILL, by FLUSH-off sets, or by FLUSH-on gets.
        ''' </summary>
        Private sMETAEDITOR
        Public Property METAEDITOR() As String
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METAEDITOR FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        ' With FLUSH on, the freshly read value also replaces the cache, so a
                        ' later FLUSH-off get returns it without a query.
                        sMETAEDITOR = prikaz.ExecuteScalar()
                        If sMETAEDITOR Is System.DBNull.Value Then sMETAEDITOR = Nothing
                    Catch
                        sMETAEDITOR = Nothing
                    End Try
                End If


                If sMETAEDITOR Is System.DBNull.Value Then sMETAEDITOR = Nothing

                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETAEDITOR, True) 'vrati string z tabulky
                Else
                    Return sMETAEDITOR
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METAEDITOR = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Nothing becomes NULL and any other string is written as text; the key
                    ' parameter is still added last.
                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' FLUSH off: a Nothing value clears the cache so that ADD and UPDATE send NULL
                    ' for METAEDITOR.
                    If value Is Nothing Then
                        sMETAEDITOR = Nothing
                    Else
                        sMETAEDITOR = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METANOTE1. METANOTE1 through METANOTE4 are four text columns handled the same
        ''' way, differing only in the column named in each statement.
        ''' </summary>
        Private sMETANOTE1
        Public Property METANOTE1() As String
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METANOTE1 FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        ' The scalar comes back as whatever type the provider gives for the
                        ' column; the String return type converts it when it is returned.
                        sMETANOTE1 = prikaz.ExecuteScalar()
                        If sMETANOTE1 Is System.DBNull.Value Then sMETANOTE1 = Nothing
                    Catch
                        sMETANOTE1 = Nothing
                    End Try
                End If


                If sMETANOTE1 Is System.DBNull.Value Then sMETANOTE1 = Nothing

                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETANOTE1, True) 'vrati string z tabulky
                Else
                    Return sMETANOTE1
                End If
            End Get
            Set(ByVal value As String)
                ' Writing one note column touches only that column and STAMP_TICKS; the other
                ' notes and all the caches stay as they were.
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METANOTE1 = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' Only the cache changes here, so reading METANOTE1 again with FLUSH off
                    ' returns this value even though the row still has the old one.
                    If value Is Nothing Then
                        sMETANOTE1 = Nothing
                    Else
                        sMETANOTE1 = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METANOTE2, with the same Nothing, DBNull.Value or String contents as the other
        ''' note caches.
        ''' </summary>
        Private sMETANOTE2
        Public Property METANOTE2() As String
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METANOTE2 FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETANOTE2 = prikaz.ExecuteScalar()
                        If sMETANOTE2 Is System.DBNull.Value Then sMETANOTE2 = Nothing
                    Catch
                        sMETANOTE2 = Nothing
                    End Try
                End If


                If sMETANOTE2 Is System.DBNull.Value Then sMETANOTE2 = Nothing

                ' The returned text is converted only when UseHtmlEncoding is on; otherwise the
                ' getter returns the raw column value, or Nothing for NULL.
                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETANOTE2, True) 'vrati string z tabulky
                Else
                    Return sMETANOTE2
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METANOTE2 = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Worked case: an empty string is not Nothing, so it is written as an empty
                    ' string rather than NULL.
                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' Deferred set; UPDATE or METANOTE2OnThread is what carries it to the row.
                    If value Is Nothing Then
                        sMETANOTE2 = Nothing
                    Else
                        sMETANOTE2 = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        Private sMETANOTE3
        Public Property METANOTE3() As String
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METANOTE3 FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        ' With FLUSH on, this replaces any value FILL or a cached set left in
                        ' sMETANOTE3.
                        sMETANOTE3 = prikaz.ExecuteScalar()
                        If sMETANOTE3 Is System.DBNull.Value Then sMETANOTE3 = Nothing
                    Catch
                        sMETANOTE3 = Nothing
                    End Try
                End If


                ' A DBNull.Value loaded by FILL becomes Nothing here when FLUSH is off and no
                ' query ran.
                If sMETANOTE3 Is System.DBNull.Value Then sMETANOTE3 = Nothing

                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETANOTE3, True) 'vrati string z tabulky
                Else
                    Return sMETANOTE3
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METANOTE3 = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        ' The value binds to the first ? in SET METANOTE3 = ?, the tick stamp to
                        ' the second, and the key to the one in WHERE.
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    If value Is Nothing Then
                        sMETANOTE3 = Nothing
                    Else
                        sMETANOTE3 = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        Private sMETANOTE4
        Public Property METANOTE4() As String
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METANOTE4 FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        ' A failed query below leaves sMETANOTE4 Nothing, so any earlier cached
                        ' note is lost by a FLUSH-on get that fails.
                        sMETANOTE4 = prikaz.ExecuteScalar()
                        If sMETANOTE4 Is System.DBNull.Value Then sMETANOTE4 = Nothing
                    Catch
                        sMETANOTE4 = Nothing
                    End Try
                End If


                If sMETANOTE4 Is System.DBNull.Value Then sMETANOTE4 = Nothing

                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETANOTE4, True) 'vrati string z tabulky
                Else
                    Return sMETANOTE4
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METANOTE4 = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Same mapping as the other text setters: Nothing becomes DBNull.Value, and
                    ' everything else goes through Convert.ToString.
                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    ' A single-row UPDATE keyed by the current ID_META; it does not check whether
                    ' the row exists.
                    prikaz.ExecuteNonQuery()
                Else
                    If value Is Nothing Then
                        sMETANOTE4 = Nothing
                    Else
                        sMETANOTE4 = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METACREATEDATE. When it is unset, ADD sends DateTime.MinValue and UPDATE sends
        ''' NULL.
        ''' </summary>
        Private sMETACREATEDATE
        Public Property METACREATEDATE() As DateTime
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METACREATEDATE FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETACREATEDATE = prikaz.ExecuteScalar()
                        If sMETACREATEDATE Is System.DBNull.Value Then sMETACREATEDATE = Nothing
                    Catch
                        sMETACREATEDATE = Nothing
                    End Try
                End If


                If sMETACREATEDATE Is System.DBNull.Value Then sMETACREATEDATE = Nothing

                ' Nothing becomes DateTime.MinValue on return, so a missing or NULL creation date
                ' reads as MinValue.
                Return sMETACREATEDATE
            End Get
            Set(ByVal value As DateTime)
                ' A flushed set always writes a real date; no path through this property stores
                ' NULL.
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_DATETIME As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METACREATEDATE = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    sparPARAMETER_DATETIME.Value = System.Convert.ToDateTime(value) 'Value is desired value...
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_DATETIME)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' Stores a DateTime in the cache, after which ADD and UPDATE both send this
                    ' date.
                    sMETACREATEDATE = System.Convert.ToDateTime(value) 'Value is desired value...

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METAUPDATEDATE. Nothing in this class fills it automatically; flushed sets
        ''' advance STAMP_TICKS, not this column.
        ''' </summary>
        Private sMETAUPDATEDATE
        Public Property METAUPDATEDATE() As DateTime
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METAUPDATEDATE FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETAUPDATEDATE = prikaz.ExecuteScalar()
                        If sMETAUPDATEDATE Is System.DBNull.Value Then sMETAUPDATEDATE = Nothing
                    Catch
                        sMETAUPDATEDATE = Nothing
                    End Try
                End If


                If sMETAUPDATEDATE Is System.DBNull.Value Then sMETAUPDATEDATE = Nothing

                ' Reads as DateTime.MinValue whenever the cache holds Nothing, including after a
                ' failed FLUSH-on query.
                Return sMETAUPDATEDATE
            End Get
            Set(ByVal value As DateTime)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_DATETIME As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METAUPDATEDATE = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' The date binds first, the clock ticks second and the key last, matching the
                    ' statement built above.
                    sparPARAMETER_DATETIME.Value = System.Convert.ToDateTime(value) 'Value is desired value...
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_DATETIME)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' Cached set only; METAUPDATEDATEOnThread or UPDATE writes it later.
                    sMETAUPDATEDATE = System.Convert.ToDateTime(value) 'Value is desired value...

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METATICKS, a caller-supplied Long kept apart from the STAMP_TICKS column that
        ''' flushed sets fill from the clock.
        ''' </summary>
        Private sMETATICKS
        Public Property METATICKS() As Long
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METATICKS FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETATICKS = prikaz.ExecuteScalar()
                        If sMETATICKS Is System.DBNull.Value Then sMETATICKS = Nothing
                    Catch
                        sMETATICKS = Nothing
                    End Try
                End If


                If sMETATICKS Is System.DBNull.Value Then sMETATICKS = Nothing

                ' Nothing converts to 0 for the Long return, so a NULL METATICKS reads as 0.
                Return sMETATICKS
            End Get
            Set(ByVal value As Long)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    ' Despite its name, sparPARAMETER_DATETIME carries the Long value for
                    ' METATICKS here.
                    Dim sparPARAMETER_DATETIME As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METATICKS = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Convert.ToInt64 of a Long is the same number. METATICKS and STAMP_TICKS are
                    ' written in one statement but come from different sources: the argument and
                    ' the clock.
                    sparPARAMETER_DATETIME.Value = System.Convert.ToInt64(value) 'Value is desired value...
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_DATETIME)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' After this, sMETATICKS is a Long, never Nothing, so ADD and UPDATE send the
                    ' number instead of NULL.
                    sMETATICKS = System.Convert.ToInt64(value) 'Value is desired value...

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METADIR, holding Nothing, DBNull.Value from FILL, or a String.
        ''' </summary>
        Private sMETADIR
        Public Property METADIR() As String
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METADIR FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETADIR = prikaz.ExecuteScalar()
                        If sMETADIR Is System.DBNull.Value Then sMETADIR = Nothing
                    Catch
                        sMETADIR = Nothing
                    End Try
                End If


                If sMETADIR Is System.DBNull.Value Then sMETADIR = Nothing

                ' Conversion on read only: the text stored by the setter or ADD is what the column
                ' holds.
                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETADIR, True) 'vrati string z tabulky
                Else
                    Return sMETADIR
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METADIR = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Nothing is written as NULL and other text as given; the key binds last.
                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' Deferred until ADD, UPDATE or METADIROnThread.
                    If value Is Nothing Then
                        sMETADIR = Nothing
                    Else
                        sMETADIR = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METAFILEORIG, with the same handling as the other text columns.
        ''' </summary>
        Private sMETAFILEORIG
        Public Property METAFILEORIG() As String
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METAFILEORIG FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        ' A NULL column is normalised to Nothing immediately, so the cache never
                        ' keeps DBNull.Value from this query.
                        sMETAFILEORIG = prikaz.ExecuteScalar()
                        If sMETAFILEORIG Is System.DBNull.Value Then sMETAFILEORIG = Nothing
                    Catch
                        sMETAFILEORIG = Nothing
                    End Try
                End If


                If sMETAFILEORIG Is System.DBNull.Value Then sMETAFILEORIG = Nothing

                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETAFILEORIG, True) 'vrati string z tabulky
                Else
                    Return sMETAFILEORIG
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METAFILEORIG = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Worked case: setting Nothing turns METAFILEORIG into NULL, and setting ""
                    ' leaves an empty string in it.
                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' FLUSH off: only the cache changes, and ADD or UPDATE will send Nothing as
                    ' NULL.
                    If value Is Nothing Then
                        sMETAFILEORIG = Nothing
                    Else
                        sMETAFILEORIG = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for METADIRORIG, read by the getter, ADD, UPDATE and METADIRORIGOnThread.
        ''' </summary>
        Private sMETADIRORIG
        Public Property METADIRORIG() As String
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT METADIRORIG FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETADIRORIG = prikaz.ExecuteScalar()
                        If sMETADIRORIG Is System.DBNull.Value Then sMETADIRORIG = Nothing
                    Catch
                        sMETADIRORIG = Nothing
                    End Try
                End If


                ' Converts a DBNull.Value left by FILL to Nothing before the optional conversion
                ' or return.
                If sMETADIRORIG Is System.DBNull.Value Then sMETADIRORIG = Nothing

                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETADIRORIG, True) 'vrati string z tabulky
                Else
                    Return sMETADIRORIG
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET METADIRORIG = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Same Nothing-to-NULL mapping as every text setter in this class.
                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' Cached value only; the row is unchanged until a later write.
                    If value Is Nothing Then
                        sMETADIRORIG = Nothing
                    Else
                        sMETADIRORIG = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for ID_PERSON. It holds Nothing until loaded, DBNull.Value or the column value
        ''' after FILL, and an Int32 after a cached set.
        ''' </summary>
        Private sID_PERSON
        Public Property ID_PERSON() As Int32
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT ID_PERSON FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sID_PERSON = prikaz.ExecuteScalar()
                        If sID_PERSON Is System.DBNull.Value Then sID_PERSON = Nothing
                    Catch
                        sID_PERSON = Nothing
                    End Try
                End If


                If sID_PERSON Is System.DBNull.Value Then sID_PERSON = Nothing

                ' Nothing converts to 0 for the Int32 return, so a NULL ID_PERSON, a failed query
                ' and an unloaded cache all read as 0.
                Return sID_PERSON
            End Get
            Set(ByVal value As Int32)
                ' An Int32 argument cannot be Nothing, so a flushed set always writes a number,
                ' never NULL.
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_INT32 As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET ID_PERSON = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Convert.ToInt32 of an Int32 is the same number; it binds before the tick
                    ' stamp and the key.
                    sparPARAMETER_INT32.Value = System.Convert.ToInt32(value) 'Value is desired value...
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_INT32)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' The cache now holds an Int32, so ADD and UPDATE send this number, 0
                    ' included, instead of NULL.
                    sID_PERSON = Convert.ToInt32(value) 'Value is desired value...

                End If

            End Set
        End Property

        ''' <summary>
        ''' Cache for META_SPECIAL_FOLDER, the last of the cached columns and the last data column
        ''' in ADD and UPDATE.
        ''' </summary>
        Private sMETA_SPECIAL_FOLDER
        Public Property META_SPECIAL_FOLDER() As String
            Get
                If FLUSH Then
                    'Select case command
                    strSQL = " SELECT META_SPECIAL_FOLDER FROM META_OBJECT"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL
                    prikaz.Parameters.Clear()
                    AddID_METAParameter(ID_META)

                    Try
                        sMETA_SPECIAL_FOLDER = prikaz.ExecuteScalar()
                        If sMETA_SPECIAL_FOLDER Is System.DBNull.Value Then sMETA_SPECIAL_FOLDER = Nothing
                    Catch
                        sMETA_SPECIAL_FOLDER = Nothing
                    End Try
                End If


                If sMETA_SPECIAL_FOLDER Is System.DBNull.Value Then sMETA_SPECIAL_FOLDER = Nothing

                ' The conversion applies to the read value only when UseHtmlEncoding is on.
                If UseHtmlEncoding Then
                    Return O.SS.html.ConvertToHTML_back(sMETA_SPECIAL_FOLDER, True) 'vrati string z tabulky
                Else
                    Return sMETA_SPECIAL_FOLDER
                End If
            End Get
            Set(ByVal value As String)
                If FLUSH Then
                    prikaz.Parameters.Clear()
                    Dim sparPARAMETER_STRING As New System.Data.OleDb.OleDbParameter
                    Dim sparSTAMP_TICKS As New System.Data.OleDb.OleDbParameter


                    'Flush to database... 
                    strSQL = "UPDATE META_OBJECT"
                    strSQL += " SET META_SPECIAL_FOLDER = ?,STAMP_TICKS=?"
                    strSQL += " WHERE "
                    strSQL += " ID_META = ?"
                    prikaz.CommandText = strSQL

                    ' Nothing goes out as NULL and other text as given.
                    If value IsNot Nothing OrElse IsDBNull(value) Then
                        sparPARAMETER_STRING.Value = System.Convert.ToString(value) 'Value is desired value...
                    Else
                        sparPARAMETER_STRING.Value = System.DBNull.Value
                    End If
                    sparSTAMP_TICKS.Value = System.DateTime.Now.Ticks
                    prikaz.Parameters.Add(sparPARAMETER_STRING)
                    prikaz.Parameters.Add(sparSTAMP_TICKS)
                    AddID_METAParameter(ID_META)
                    prikaz.ExecuteNonQuery()
                Else
                    ' With FLUSH off, the value waits in the cache for ADD, UPDATE or
                    ' META_SPECIAL_FOLDEROnThread.
                    If value Is Nothing Then
                        sMETA_SPECIAL_FOLDER = Nothing
                    Else
                        sMETA_SPECIAL_FOLDER = Convert.ToString(value) 'Value is desired value...
                    End If

                End If

            End Set
        End Property
        ''' <summary>
        ''' In server mode, returns the largest ID_META. In LOCAL mode, returns a negative number
        ''' two below the smallest ID_META, capped at -2. An empty table yields DBNull, whose
        ''' conversion to Integer throws, so the Catch returns 0. This getter does not clear
        ''' Parameters before executing.
        ''' </summary>
        Public ReadOnly Property maxID_META() As Integer
            Get
                'select case command
                strSQL = " SELECT max(ID_META)"
                strSQL += " FROM META_OBJECT"
                prikaz.CommandText = strSQL
                Try
                    ' SharedVariables.Mode picks the branch; the LOCAL branch replaces the max
                    ' query set above with a min query before anything executes.
                    If O.VAR.SharedVariables.Mode = eMode.LOCAL Then
                        strSQL = " SELECT min(ID_META)"
                        strSQL += " FROM META_OBJECT"
                        prikaz.CommandText = strSQL
                        Dim min_meta As Integer = prikaz.ExecuteScalar
                        ' Worked: a smallest key of 10 gives 8, -4 gives -6, and -2 gives -4.
                        min_meta = min_meta - 2
                        ' Forces the result below zero: any min_meta of 0 or more becomes -2, so
                        ' the LOCAL branch only returns negative values, and SELECTDATA's
                        ' ID_META>-1 filter leaves such rows out.
                        If min_meta >= 0 Then min_meta = -2
                        Return min_meta
                    Else
                        ' Returns the max itself, converted to Integer on return; this getter adds
                        ' nothing to it.
                        Return prikaz.ExecuteScalar
                    End If
                Catch
                    ' Any failure, including the DBNull from an empty table, is written to the
                    ' debug output and reported as 0.
                    Debug.Write(Err.Description)
                    Return 0
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Smallest ID_META in the table. When the query fails, the Catch falls through to the end
        ''' of the getter, which returns 0, the default Integer.
        ''' </summary>
        Public ReadOnly Property minID_META() As Integer
            Get
                Try
                    'Select case command
                    strSQL = " SELECT min(ID_META)"
                    strSQL += " FROM META_OBJECT"
                    prikaz.CommandText = strSQL
                    Return prikaz.ExecuteScalar
                Catch
                    Debug.Write(Err.Description)
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Default property, so obj("...") counts rows; con is pasted verbatim as the WHERE text
        ''' and may refer to columns through the alias a. Worked: obj("a.ID_PERSON = 3") runs SELECT
        ''' count(*) FROM META_OBJECT a WHERE a.ID_PERSON = 3. A failure returns 0.
        ''' </summary>
        Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
            Get
                Try
                    'Select case command
                    strSQL = " SELECT count(*) "
                    strSQL += " FROM META_OBJECT a "
                    ' An empty con drops the WHERE clause and counts every row. Nothing compares
                    ' equal to "" in VB, so a Nothing con does the same.
                    If con <> "" Then
                        strSQL += " WHERE " & con & ""
                    End If
                    prikaz.CommandText = strSQL
                    Return prikaz.ExecuteScalar
                Catch
                    Debug.Write(Err.Description)
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Runs as a parameterless thread entry point. It marks the thread as background so it does
        ''' not keep the process alive, turns FLUSH on so the METAFILE setter writes to the row,
        ''' passes it the cached sMETAFILE, and then puts FLUSH back. FLUSH is instance-wide, so
        ''' other members of this instance see it on while the write runs.
        ''' </summary>
        Public Sub METAFILEOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            ' Saved so the caller's FLUSH setting survives: a FLUSH-on instance stays on, and a
            ' FLUSH-off one returns to caching.
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            ' A cached Nothing reaches the setter as Nothing and is written as NULL; the cache
            ' itself is left as it was.
            METAFILE = sMETAFILE
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Writes sMETATYPE to the row with a fresh STAMP_TICKS, restoring FLUSH afterwards.
        ''' </summary>
        Public Sub METATYPEOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METATYPE = sMETATYPE
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Pushes the cached METAVERSION to the row the same way; a DBNull.Value cache reaches the
        ''' String setter through conversion.
        ''' </summary>
        Public Sub METAVERSIONOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METAVERSION = sMETAVERSION
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' A never-loaded cache (Nothing) converts to DateTime.MinValue and is written as that
        ''' date. A DBNull.Value left by FILL cannot convert to DateTime and makes the assignment
        ''' throw.
        ''' </summary>
        Public Sub METADATETIMEOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METADATETIME = sMETADATETIME
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Writes the cached METACREATOR and stamps STAMP_TICKS on the current row.
        ''' </summary>
        Public Sub METACREATOROnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METACREATOR = sMETACREATOR
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Writes the cached METAEDITOR; Nothing in the cache clears the column to NULL.
        ''' </summary>
        Public Sub METAEDITOROnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METAEDITOR = sMETAEDITOR
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Flushes METANOTE1 alone, leaving the other columns of the row untouched.
        ''' </summary>
        Public Sub METANOTE1OnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METANOTE1 = sMETANOTE1
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Flushes METANOTE2 alone with a new tick stamp.
        ''' </summary>
        Public Sub METANOTE2OnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METANOTE2 = sMETANOTE2
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Flushes METANOTE3 alone with a new tick stamp.
        ''' </summary>
        Public Sub METANOTE3OnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METANOTE3 = sMETANOTE3
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Flushes METANOTE4 alone with a new tick stamp.
        ''' </summary>
        Public Sub METANOTE4OnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METANOTE4 = sMETANOTE4
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Same date conversion as METADATETIMEOnThread: Nothing is written as DateTime.MinValue.
        ''' </summary>
        Public Sub METACREATEDATEOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METACREATEDATE = sMETACREATEDATE
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Writes the cached METAUPDATEDATE, converted to DateTime by the setter's parameter type.
        ''' </summary>
        Public Sub METAUPDATEDATEOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METAUPDATEDATE = sMETAUPDATEDATE
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Nothing converts to 0 for the Long setter, so an unloaded cache writes 0 to METATICKS.
        ''' </summary>
        Public Sub METATICKSOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METATICKS = sMETATICKS
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Writes the cached METADIR to the current row.
        ''' </summary>
        Public Sub METADIROnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METADIR = sMETADIR
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Writes the cached METAFILEORIG to the current row.
        ''' </summary>
        Public Sub METAFILEORIGOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METAFILEORIG = sMETAFILEORIG
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Writes the cached METADIRORIG to the current row.
        ''' </summary>
        Public Sub METADIRORIGOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            METADIRORIG = sMETADIRORIG
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Nothing becomes 0 through the Int32 setter, so an unloaded cache writes 0 rather than
        ''' NULL.
        ''' </summary>
        Public Sub ID_PERSONOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            ID_PERSON = sID_PERSON
            FLUSH = pREVflush

        End Sub
        ''' <summary>
        ''' Writes the cached META_SPECIAL_FOLDER, the last of the per-column thread helpers.
        ''' </summary>
        Public Sub META_SPECIAL_FOLDEROnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            Dim pREVflush As Boolean = FLUSH
            FLUSH = True
            META_SPECIAL_FOLDER = sMETA_SPECIAL_FOLDER
            FLUSH = pREVflush

        End Sub

        ''' <summary>
        ''' Duplicates the sourceID row under destinationID with one INSERT ... SELECT; STAMP_TICKS
        ''' is not among the copied columns, and Me.ID_META is not used. It returns True whenever
        ''' the statement runs, even if sourceID matches no row and nothing is inserted, and any
        ''' exception gives False.
        ''' </summary>
        Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
            strSQL = " INSERT INTO META_OBJECT(METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER, ID_META)"
            strSQL += " SELECT METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER, ? FROM META_OBJECT"
            strSQL += "  WHERE ID_META = ?"
            Try
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                ' The destination key binds first because its ? sits in the SELECT list, ahead of
                ' the WHERE placeholder that takes sourceID. Worked: COPY("5", "9") inserts a row
                ' keyed 9 that holds row 5's values.
                AddID_METAParameter(destinationID)
                AddID_METAParameter(sourceID)
                prikaz.ExecuteNonQuery()
                Return True
            Catch ex As Exception

                Return False
            End Try
        End Function

        ''' <summary>
        ''' Deletes the row keyed by the current ID_META. A key with no row deletes nothing and
        ''' still returns True, and an exception is logged and returns False.
        ''' </summary>
        Public Overloads Function DELETE(ByVal UseSession As Boolean) As Boolean
            strSQL = " DELETE FROM META_OBJECT"
            strSQL += " WHERE "
            strSQL += " ID_META = ?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddID_METAParameter(ID_META)
            Try
                prikaz.ExecuteNonQuery()
                Return True
            Catch
                Debug.WriteLine(Err.Description)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Parameterless form used by DELETEOnThread; it behaves the same as DELETE(False).
        ''' </summary>
        Public Overloads Function DELETE() As Boolean

            Return DELETE(False)

        End Function
        ''' <summary>
        ''' Deletes another key without moving the instance: the argument replaces Me.ID_META only
        ''' for the inner DELETE(False) call. Overload resolution sends a String argument here and a
        ''' Boolean to the form above, so DELETE("5") and DELETE(False) do different things.
        ''' </summary>
        Public Overloads Function DELETE(ByVal ID_META As String) As Boolean
            Dim prevID_META = Me.ID_META
            Me.ID_META = ID_META
            Try
                Return DELETE(False)
            Finally
                ' Finally restores the key even when the inner call throws, so later gets and sets
                ' still target the original row.
                Me.ID_META = prevID_META
            End Try
        End Function
        ''' <summary>
        ''' Deletes every row of META_OBJECT, since the statement has no WHERE clause. It returns
        ''' True on success and False on any exception.
        ''' </summary>
        Public Function DELETEALL() As Boolean
            strSQL = "DELETE FROM META_OBJECT"
            Try
                prikaz.CommandText = strSQL
                prikaz.ExecuteNonQuery()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Shorthand for ADD(False); ADDOnThread calls this form.
        ''' </summary>
        Public Overloads Function ADD() As Boolean
            Return ADD(False)
        End Function
        ''' <summary>
        ''' Inserts a new row from the cached fields plus ID_META in one statement, whatever FLUSH
        ''' is. The fields must already hold the wanted values from FILL or from FLUSH-off sets,
        ''' because a flushed set leaves its field unchanged.
        ''' </summary>
        Public Overloads Function ADD(ByVal UseSession As Boolean) As Boolean

            prikaz.Parameters.Clear()

            Dim sparID_META As New System.Data.OleDb.OleDbParameter

            Dim sparMETAFILE As New System.Data.OleDb.OleDbParameter

            Dim sparMETATYPE As New System.Data.OleDb.OleDbParameter

            Dim sparMETAVERSION As New System.Data.OleDb.OleDbParameter

            Dim sparMETADATETIME As New System.Data.OleDb.OleDbParameter

            Dim sparMETACREATOR As New System.Data.OleDb.OleDbParameter

            Dim sparMETAEDITOR As New System.Data.OleDb.OleDbParameter

            Dim sparMETANOTE1 As New System.Data.OleDb.OleDbParameter

            Dim sparMETANOTE2 As New System.Data.OleDb.OleDbParameter

            Dim sparMETANOTE3 As New System.Data.OleDb.OleDbParameter

            Dim sparMETANOTE4 As New System.Data.OleDb.OleDbParameter

            Dim sparMETACREATEDATE As New System.Data.OleDb.OleDbParameter

            Dim sparMETAUPDATEDATE As New System.Data.OleDb.OleDbParameter

            Dim sparMETATICKS As New System.Data.OleDb.OleDbParameter

            Dim sparMETADIR As New System.Data.OleDb.OleDbParameter

            Dim sparMETAFILEORIG As New System.Data.OleDb.OleDbParameter

            Dim sparMETADIRORIG As New System.Data.OleDb.OleDbParameter

            Dim sparID_PERSON As New System.Data.OleDb.OleDbParameter

            Dim sparMETA_SPECIAL_FOLDER As New System.Data.OleDb.OleDbParameter

            ' This column order fixes the order of the Parameters.Add calls below: eighteen data
            ' columns, then ID_META last, matching the final of the nineteen ? placeholders.
            strSQL = "INSERT INTO META_OBJECT(METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER, ID_META)"
            strSQL += " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
            prikaz.CommandText = strSQL

            ' The field is sent as it stands when it holds text or DBNull.Value, and as
            ' DBNull.Value when it is Nothing, so an unset text column is inserted as NULL.
            If Not sMETAFILE Is Nothing OrElse IsDBNull(sMETAFILE) Then
                sparMETAFILE.Value = sMETAFILE
            Else
                sparMETAFILE.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETAFILE)

            If Not sMETATYPE Is Nothing OrElse IsDBNull(sMETATYPE) Then
                sparMETATYPE.Value = sMETATYPE
            Else
                sparMETATYPE.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETATYPE)

            If Not sMETAVERSION Is Nothing OrElse IsDBNull(sMETAVERSION) Then
                sparMETAVERSION.Value = sMETAVERSION
            Else
                sparMETAVERSION.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETAVERSION)

            ' Dates are read from the fields, whatever FLUSH is, and an unset date is sent as
            ' DateTime.MinValue rather than NULL.
            If sMETADATETIME Is System.DBNull.Value Then sMETADATETIME = Nothing
            sparMETADATETIME.Value = CDate(sMETADATETIME)
            ' Sets the parameter type to OleDbType.Date explicitly instead of leaving it to be
            ' inferred from the value.
            sparMETADATETIME.OleDbType = OleDb.OleDbType.Date
            prikaz.Parameters.Add(sparMETADATETIME)


            If Not sMETACREATOR Is Nothing OrElse IsDBNull(sMETACREATOR) Then
                sparMETACREATOR.Value = sMETACREATOR
            Else
                sparMETACREATOR.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETACREATOR)

            If Not sMETAEDITOR Is Nothing OrElse IsDBNull(sMETAEDITOR) Then
                sparMETAEDITOR.Value = sMETAEDITOR
            Else
                sparMETAEDITOR.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETAEDITOR)

            If Not sMETANOTE1 Is Nothing OrElse IsDBNull(sMETANOTE1) Then
                sparMETANOTE1.Value = sMETANOTE1
            Else
                sparMETANOTE1.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETANOTE1)

            If Not sMETANOTE2 Is Nothing OrElse IsDBNull(sMETANOTE2) Then
                sparMETANOTE2.Value = sMETANOTE2
            Else
                sparMETANOTE2.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETANOTE2)

            If Not sMETANOTE3 Is Nothing OrElse IsDBNull(sMETANOTE3) Then
                sparMETANOTE3.Value = sMETANOTE3
            Else
                sparMETANOTE3.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETANOTE3)

            If Not sMETANOTE4 Is Nothing OrElse IsDBNull(sMETANOTE4) Then
                sparMETANOTE4.Value = sMETANOTE4
            Else
                sparMETANOTE4.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETANOTE4)


            ' Same field path as METADATETIME.
            If sMETACREATEDATE Is System.DBNull.Value Then sMETACREATEDATE = Nothing
            sparMETACREATEDATE.Value = CDate(sMETACREATEDATE)
            sparMETACREATEDATE.OleDbType = OleDb.OleDbType.Date
            prikaz.Parameters.Add(sparMETACREATEDATE)

            If sMETAUPDATEDATE Is System.DBNull.Value Then sMETAUPDATEDATE = Nothing
            sparMETAUPDATEDATE.Value = CDate(sMETAUPDATEDATE)
            sparMETAUPDATEDATE.OleDbType = OleDb.OleDbType.Date
            prikaz.Parameters.Add(sparMETAUPDATEDATE)

            ' METATICKS goes out with whatever type the cache holds: a Long after a cached set, or
            ' the column's own value after FILL.
            If Not sMETATICKS Is Nothing OrElse IsDBNull(sMETATICKS) Then
                sparMETATICKS.Value = sMETATICKS
            Else
                sparMETATICKS.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETATICKS)

            If Not sMETADIR Is Nothing OrElse IsDBNull(sMETADIR) Then
                sparMETADIR.Value = sMETADIR
            Else
                sparMETADIR.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETADIR)

            If Not sMETAFILEORIG Is Nothing OrElse IsDBNull(sMETAFILEORIG) Then
                sparMETAFILEORIG.Value = sMETAFILEORIG
            Else
                sparMETAFILEORIG.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETAFILEORIG)

            If Not sMETADIRORIG Is Nothing OrElse IsDBNull(sMETADIRORIG) Then
                sparMETADIRORIG.Value = sMETADIRORIG
            Else
                sparMETADIRORIG.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETADIRORIG)

            ' An ID_PERSON that was never loaded or set is inserted as NULL, while one set through
            ' the property with FLUSH off is an Int32 and is inserted as that number, 0 included.
            If Not sID_PERSON Is Nothing OrElse IsDBNull(sID_PERSON) Then
                sparID_PERSON.Value = sID_PERSON
            Else
                sparID_PERSON.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparID_PERSON)

            If Not sMETA_SPECIAL_FOLDER Is Nothing OrElse IsDBNull(sMETA_SPECIAL_FOLDER) Then
                sparMETA_SPECIAL_FOLDER.Value = sMETA_SPECIAL_FOLDER
            Else
                sparMETA_SPECIAL_FOLDER.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETA_SPECIAL_FOLDER)


            ' The key binds last, matching ID_META at the end of the column list; ADD does not
            ' call EXISTS first.
            sparID_META.Value = ID_META
            prikaz.Parameters.Add(sparID_META)

            ' Failures are logged along with the SQL text and returned as False.
            Try
                prikaz.ExecuteNonQuery()
                Return True
            Catch
                Debug.WriteLine(Err.Description)
                Debug.WriteLine(strSQL)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Loads the row for the current ID_META into every cache field in one query, without
        ''' touching FLUSH; later FLUSH-off gets then return these values.
        ''' </summary>
        Public Function FILL() As Boolean

            'Select case command
            strSQL = " SELECT METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER, ID_META FROM META_OBJECT"
            prikaz.CommandText = strSQL
            strSQL += " WHERE "
            strSQL += " ID_META = ?"
            ' Only this second assignment, which includes the WHERE clause, is what the adapter
            ' runs.
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddID_METAParameter(ID_META)


            ' myDao runs prikaz as its select command, so the key parameter added just above is
            ' the one it binds.
            myDao.SelectCommand = prikaz
            Dim dt As New DataTable
            Dim ixr As Integer

            ' Fill runs before the Try, so a failing query surfaces as an exception here instead
            ' of as the False return below.
            myDao.Fill(dt)
            Try

                ' Zero rows leave every field untouched and still return True, so a missing key
                ' keeps whatever the instance had cached before; with more than one row, the last
                ' one wins. NULL columns arrive as DBNull.Value, which the getters, ADD and UPDATE
                ' each handle.
                For ixr = 0 To dt.Rows.Count - 1
                    sMETAFILE = dt.Rows(ixr).Item("METAFILE")
                    sMETATYPE = dt.Rows(ixr).Item("METATYPE")
                    sMETAVERSION = dt.Rows(ixr).Item("METAVERSION")
                    sMETADATETIME = dt.Rows(ixr).Item("METADATETIME")
                    sMETACREATOR = dt.Rows(ixr).Item("METACREATOR")
                    sMETAEDITOR = dt.Rows(ixr).Item("METAEDITOR")
                    sMETANOTE1 = dt.Rows(ixr).Item("METANOTE1")
                    sMETANOTE2 = dt.Rows(ixr).Item("METANOTE2")
                    sMETANOTE3 = dt.Rows(ixr).Item("METANOTE3")
                    sMETANOTE4 = dt.Rows(ixr).Item("METANOTE4")
                    sMETACREATEDATE = dt.Rows(ixr).Item("METACREATEDATE")
                    sMETAUPDATEDATE = dt.Rows(ixr).Item("METAUPDATEDATE")
                    sMETATICKS = dt.Rows(ixr).Item("METATICKS")
                    sMETADIR = dt.Rows(ixr).Item("METADIR")
                    sMETAFILEORIG = dt.Rows(ixr).Item("METAFILEORIG")
                    sMETADIRORIG = dt.Rows(ixr).Item("METADIRORIG")
                    sID_PERSON = dt.Rows(ixr).Item("ID_PERSON")
                    sMETA_SPECIAL_FOLDER = dt.Rows(ixr).Item("META_SPECIAL_FOLDER")
                Next
                ' True means the rows were copied, not that a row was found.
                Return True
            Catch
                Debug.WriteLine(Err.Description)
                Debug.WriteLine(strSQL)
                Return False
            End Try

        End Function
        ''' <summary>
        ''' Shorthand for UPDATE(False); UPDATEOnThread calls this form.
        ''' </summary>
        Public Overloads Function UPDATE() As Boolean

            Return UPDATE(False)

        End Function
        ''' <summary>
        ''' Rewrites all eighteen data columns of the current row from the cache fields in one
        ''' statement, whatever FLUSH is, so any field never loaded or set is written as NULL. Run
        ''' FILL first, or set every field, to keep the other columns.
        ''' </summary>
        Public Overloads Function UPDATE(ByVal UseSession As Boolean) As Boolean
            prikaz.Parameters.Clear()

            Dim sparMETAFILE As New System.Data.OleDb.OleDbParameter

            Dim sparMETATYPE As New System.Data.OleDb.OleDbParameter

            Dim sparMETAVERSION As New System.Data.OleDb.OleDbParameter

            Dim sparMETADATETIME As New System.Data.OleDb.OleDbParameter

            Dim sparMETACREATOR As New System.Data.OleDb.OleDbParameter

            Dim sparMETAEDITOR As New System.Data.OleDb.OleDbParameter

            Dim sparMETANOTE1 As New System.Data.OleDb.OleDbParameter

            Dim sparMETANOTE2 As New System.Data.OleDb.OleDbParameter

            Dim sparMETANOTE3 As New System.Data.OleDb.OleDbParameter

            Dim sparMETANOTE4 As New System.Data.OleDb.OleDbParameter

            Dim sparMETACREATEDATE As New System.Data.OleDb.OleDbParameter

            Dim sparMETAUPDATEDATE As New System.Data.OleDb.OleDbParameter

            Dim sparMETATICKS As New System.Data.OleDb.OleDbParameter

            Dim sparMETADIR As New System.Data.OleDb.OleDbParameter

            Dim sparMETAFILEORIG As New System.Data.OleDb.OleDbParameter

            Dim sparMETADIRORIG As New System.Data.OleDb.OleDbParameter

            Dim sparID_PERSON As New System.Data.OleDb.OleDbParameter

            Dim sparMETA_SPECIAL_FOLDER As New System.Data.OleDb.OleDbParameter


            strSQL = " UPDATE META_OBJECT"
            strSQL += " SET "
            ' The ? order here is the order of the Add calls below, with the WHERE key added last
            ' by AddID_METAParameter.
            strSQL += " METAFILE=?,METATYPE=?,METAVERSION=?,METADATETIME=?,METACREATOR=?,METAEDITOR=?,METANOTE1=?,METANOTE2=?,METANOTE3=?,METANOTE4=?,METACREATEDATE=?,METAUPDATEDATE=?,METATICKS=?,METADIR=?,METAFILEORIG=?,METADIRORIG=?,ID_PERSON=?,META_SPECIAL_FOLDER=?"
            strSQL += " WHERE "
            strSQL += " ID_META = ?"
            prikaz.CommandText = strSQL

            If Not sMETAFILE Is Nothing OrElse IsDBNull(sMETAFILE) Then
                sparMETAFILE.Value = sMETAFILE
            Else
                sparMETAFILE.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETAFILE)

            If Not sMETATYPE Is Nothing OrElse IsDBNull(sMETATYPE) Then
                sparMETATYPE.Value = sMETATYPE
            Else
                sparMETATYPE.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETATYPE)

            If Not sMETAVERSION Is Nothing OrElse IsDBNull(sMETAVERSION) Then
                sparMETAVERSION.Value = sMETAVERSION
            Else
                sparMETAVERSION.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETAVERSION)

            ' Unlike ADD, an unset date goes out as NULL rather than DateTime.MinValue.
            If Not sMETADATETIME Is Nothing OrElse IsDBNull(sMETADATETIME) Then
                sparMETADATETIME.Value = sMETADATETIME
            Else
                sparMETADATETIME.Value = System.DBNull.Value
            End If
            sparMETADATETIME.OleDbType = OleDb.OleDbType.Date
            prikaz.Parameters.Add(sparMETADATETIME)

            If Not sMETACREATOR Is Nothing OrElse IsDBNull(sMETACREATOR) Then
                sparMETACREATOR.Value = sMETACREATOR
            Else
                sparMETACREATOR.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETACREATOR)

            If Not sMETAEDITOR Is Nothing OrElse IsDBNull(sMETAEDITOR) Then
                sparMETAEDITOR.Value = sMETAEDITOR
            Else
                sparMETAEDITOR.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETAEDITOR)

            If Not sMETANOTE1 Is Nothing OrElse IsDBNull(sMETANOTE1) Then
                sparMETANOTE1.Value = sMETANOTE1
            Else
                sparMETANOTE1.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETANOTE1)

            If Not sMETANOTE2 Is Nothing OrElse IsDBNull(sMETANOTE2) Then
                sparMETANOTE2.Value = sMETANOTE2
            Else
                sparMETANOTE2.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETANOTE2)

            If Not sMETANOTE3 Is Nothing OrElse IsDBNull(sMETANOTE3) Then
                sparMETANOTE3.Value = sMETANOTE3
            Else
                sparMETANOTE3.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETANOTE3)

            If Not sMETANOTE4 Is Nothing OrElse IsDBNull(sMETANOTE4) Then
                sparMETANOTE4.Value = sMETANOTE4
            Else
                sparMETANOTE4.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETANOTE4)

            If Not sMETACREATEDATE Is Nothing OrElse IsDBNull(sMETACREATEDATE) Then
                sparMETACREATEDATE.Value = sMETACREATEDATE
            Else
                sparMETACREATEDATE.Value = System.DBNull.Value
            End If
            sparMETACREATEDATE.OleDbType = OleDb.OleDbType.Date
            prikaz.Parameters.Add(sparMETACREATEDATE)

            If Not sMETAUPDATEDATE Is Nothing OrElse IsDBNull(sMETAUPDATEDATE) Then
                sparMETAUPDATEDATE.Value = sMETAUPDATEDATE
            Else
                sparMETAUPDATEDATE.Value = System.DBNull.Value
            End If
            sparMETAUPDATEDATE.OleDbType = OleDb.OleDbType.Date
            prikaz.Parameters.Add(sparMETAUPDATEDATE)

            If Not sMETATICKS Is Nothing OrElse IsDBNull(sMETATICKS) Then
                sparMETATICKS.Value = sMETATICKS
            Else
                sparMETATICKS.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETATICKS)

            If Not sMETADIR Is Nothing OrElse IsDBNull(sMETADIR) Then
                sparMETADIR.Value = sMETADIR
            Else
                sparMETADIR.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETADIR)

            If Not sMETAFILEORIG Is Nothing OrElse IsDBNull(sMETAFILEORIG) Then
                sparMETAFILEORIG.Value = sMETAFILEORIG
            Else
                sparMETAFILEORIG.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETAFILEORIG)

            If Not sMETADIRORIG Is Nothing OrElse IsDBNull(sMETADIRORIG) Then
                sparMETADIRORIG.Value = sMETADIRORIG
            Else
                sparMETADIRORIG.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETADIRORIG)

            If Not sID_PERSON Is Nothing OrElse IsDBNull(sID_PERSON) Then
                sparID_PERSON.Value = sID_PERSON
            Else
                sparID_PERSON.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparID_PERSON)

            If Not sMETA_SPECIAL_FOLDER Is Nothing OrElse IsDBNull(sMETA_SPECIAL_FOLDER) Then
                sparMETA_SPECIAL_FOLDER.Value = sMETA_SPECIAL_FOLDER
            Else
                sparMETA_SPECIAL_FOLDER.Value = System.DBNull.Value
            End If
            prikaz.Parameters.Add(sparMETA_SPECIAL_FOLDER)

            ' The key must be the final parameter because its ? follows all eighteen SET
            ' placeholders.
            AddID_METAParameter(ID_META)

            ' A key with no row updates nothing and returns True; exceptions are logged and return
            ' False.
            Try
                prikaz.ExecuteNonQuery()
                Return True
            Catch
                Debug.WriteLine(Err.Description)
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Checks any key, not only this instance's: the ID_META parameter shadows the field, so
        ''' Me.ID_META is neither read nor changed.
        ''' </summary>
        Public Function EXISTS(ByVal ID_META As String) As Boolean

            'Select case command
            strSQL = " SELECT count(ID_META) from META_OBJECT"
            strSQL += " WHERE "
            strSQL += " ID_META = ?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddID_METAParameter(ID_META)
            Try
                ' count returns 0 or more, so any matching row gives True; a failed query is
                ' logged and reads as not existing.
                Dim Exist As Integer = prikaz.ExecuteScalar
                If Exist > 0 Then
                    Return True
                Else
                    Return False
                End If
            Catch
                Debug.WriteLine(Err.Description)
                Return False
            End Try

        End Function


        Public Function SELECTDATA() As DataTable
            ' Returns every row with ID_META of 0 or more, ordered by key; rows with negative
            ' keys, the kind LOCAL-mode maxID_META yields, are left out.
            strSQL = "SELECT METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER, ID_META FROM META_OBJECT"
            'Select case command
            strSQL += "  WHERE ID_META>-1"
            strSQL += "  ORDER BY ID_META"
            prikaz.CommandText = strSQL


            myDao.SelectCommand = prikaz

            Dim dt As New DataTable
            myDao.Fill(dt)
            ' Every cell of the table is passed through ConvertTableHTML_back regardless of
            ' UseHtmlEncoding, unlike the property getters, which check it.
            html.ConvertTableHTML_back(dt, True)
            Return dt
        End Function

        ''' <summary>
        ''' Thread entry point that deletes the current row. Unlike the per-column helpers, it
        ''' leaves FLUSH alone because DELETE always goes to the database, and it discards the True
        ''' or False result.
        ''' </summary>
        Public Sub DELETEOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            DELETE()

        End Sub
        ''' <summary>
        ''' Inserts the cached fields on a background thread. The Boolean result is dropped, so a
        ''' failure is only visible in the debug output.
        ''' </summary>
        Public Sub ADDOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            ADD()

        End Sub
        ''' <summary>
        ''' Writes all cached fields to the current row on a background thread, dropping the result
        ''' in the same way as ADDOnThread.
        ''' </summary>
        Public Sub UPDATEOnThread()
            System.Threading.Thread.CurrentThread.IsBackground = True
            UPDATE()

        End Sub
    End Class
End Namespace
