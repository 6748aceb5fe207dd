' Maps one row of the C_POMER table, keyed by ID_POMER, onto an object whose five text columns,
' ID_PERSON and STAMP_TICKS are reached through properties, and adds row-level insert, copy,
' update, delete, count and lookup queries. Every statement runs through the single shared prikaz
' command with positional ? parameters. For that reason each member first clears the parameter
' list and then adds values in exactly the order the markers appear in its SQL. The inherited
' FLUSH flag chooses the mode. When it is True, every property read or write goes straight to the
' database. When it is False, properties only touch private cache fields, which FILL loads and
' which ADD or UPDATE write back. The OnThread subs push one cached value, or run ADD, UPDATE or
' DELETE, as background-thread entry points.
Partial Public Class CC_POMER
    Inherits O.STORAGE.CODEBOOK.cMain
    ''' <summary>
    ''' Holds the text of the most recent statement built by any member; it is rebuilt from scratch
    ''' before each use, and ADD and FILL echo it to the debug output when they fail.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' Single command object reused by every member; because its parameters are positional,
    ''' leftover values from an earlier statement would shift the ? markers, which is why each
    ''' member starts with Parameters.Clear.
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command
    ''' <summary>
    ''' Key of the row this instance stands for; it is typed Object and bound as-is by
    ''' AddIdParameter, so the string given to the constructor is sent without conversion.
    ''' </summary>
    Public ID_POMER As Object
    ''' <summary>
    ''' Binds the instance to one row and points the shared command at the codebook and server
    ''' connections taken from O.VAR.Connect, flagging it with IsCodebook.
    ''' </summary>
    Public Sub New(ByVal x_ID_POMER As String)
        ID_POMER = x_ID_POMER
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' Same connection setup without a key; ID_POMER stays Nothing until assigned, so members that
    ''' call AddIdParameter should run only after it is set.
    ''' </summary>
    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' Appends ID_POMER as an unnamed positional parameter; callers add it last because WHERE
    ''' ID_POMER = ? holds the final marker in every statement that uses it.
    ''' </summary>
    Private Sub AddIdParameter()
        Dim par_ID As New Data.OleDb.OleDbParameter
        par_ID.Value = ID_POMER
        prikaz.Parameters.Add(par_ID)
    End Sub

    ''' <summary>
    ''' Cache for NAZOV, used when FLUSH is False; FILL may leave DBNull in it, which the getter
    ''' turns into Nothing.
    ''' </summary>
    Private sNAZOV
    Public Property NAZOV() As String
        Get
            ' With FLUSH on, the column is reread for this row on every access, and any exception
            ' during the read is swallowed and gives Nothing.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT NAZOV FROM C_POMER"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                AddIdParameter()
                Try
                    sNAZOV = prikaz.ExecuteScalar
                    If sNAZOV Is DBNull.Value Then sNAZOV = Nothing
                Catch
                    sNAZOV = Nothing
                End Try
            End If
            ' Repeated for the cached path, where FILL may have stored DBNull directly in the
            ' field.
            If sNAZOV Is DBNull.Value Then sNAZOV = Nothing
            ' The HTML conversion is applied only to the returned value; neither the cache nor the
            ' database is changed by it.
            If UseHtmlEncoding = True Then
                Return O.SS.html.ConvertToHTML_back(CStr(sNAZOV), True)
            Else
                Return CStr(sNAZOV)
            End If

        End Get
        Set(ByVal value As String)
            ' With FLUSH on, the column is written at once and STAMP_TICKS is refreshed in the
            ' same UPDATE; the cache field is not touched, so a later cached read can differ from
            ' the database.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim par01 As New Data.OleDb.OleDbParameter
                Dim par_sys_update_time As New Data.OleDb.OleDbParameter
                strSQL = "UPDATE C_POMER"
                strSQL += " SET NAZOV = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                ' Nothing becomes DBNull, so the column is set to NULL; an empty string is not
                ' Nothing under the Is test and is stored as an empty string.
                If Not (value Is Nothing And Not IsDBNull(value)) Then
                    par01.Value = value
                Else
                    par01.Value = DBNull.Value
                End If
                ' Parameters go in as value, timestamp, then key, matching the three ? markers in
                ' order; Date.Now.Ticks counts local time in 100-nanosecond units.
                par_sys_update_time.Value = Date.Now.Ticks
                prikaz.Parameters.Add(par01)
                prikaz.Parameters.Add(par_sys_update_time)
                AddIdParameter()
                prikaz.ExecuteNonQuery()
            Else
                ' With FLUSH off, only the cache changes; ADD, UPDATE or NAZOVOnThread must run
                ' afterwards to persist it.
                If value Is Nothing Then
                    sNAZOV = Nothing
                Else
                    sNAZOV = value
                    Return
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for POZN1, filled by FILL or by the setter while FLUSH is False; it is read, converted
    ''' and written exactly as the NAZOV cache is.
    ''' </summary>
    Private sPOZN1
    Public Property POZN1() As String
        Get
            ' Direct read of POZN1 for this row; a failed query gives Nothing, as for NAZOV.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT POZN1 FROM C_POMER"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                AddIdParameter()
                Try
                    sPOZN1 = prikaz.ExecuteScalar
                    If sPOZN1 Is DBNull.Value Then sPOZN1 = Nothing
                Catch
                    sPOZN1 = Nothing
                End Try
            End If
            If sPOZN1 Is DBNull.Value Then sPOZN1 = Nothing
            If UseHtmlEncoding = True Then
                Return O.SS.html.ConvertToHTML_back(CStr(sPOZN1), True)
            Else
                Return CStr(sPOZN1)
            End If

        End Get
        Set(ByVal value As String)
            ' Direct write of POZN1 plus a fresh STAMP_TICKS; parameter order follows the SET and
            ' WHERE markers.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim par01 As New Data.OleDb.OleDbParameter
                Dim par_sys_update_time As New Data.OleDb.OleDbParameter
                strSQL = "UPDATE C_POMER"
                strSQL += " SET POZN1 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing And Not IsDBNull(value)) Then
                    par01.Value = value
                Else
                    par01.Value = DBNull.Value
                End If
                par_sys_update_time.Value = Date.Now.Ticks
                prikaz.Parameters.Add(par01)
                prikaz.Parameters.Add(par_sys_update_time)
                AddIdParameter()
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sPOZN1 = Nothing
                Else
                    sPOZN1 = value
                    Return
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for POZN2, following the same FLUSH-dependent rules as the other text columns.
    ''' </summary>
    Private sPOZN2
    Public Property POZN2() As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT POZN2 FROM C_POMER"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                AddIdParameter()
                Try
                    sPOZN2 = prikaz.ExecuteScalar
                    If sPOZN2 Is DBNull.Value Then sPOZN2 = Nothing
                Catch
                    sPOZN2 = Nothing
                End Try
            End If
            If sPOZN2 Is DBNull.Value Then sPOZN2 = Nothing
            If UseHtmlEncoding = True Then
                Return O.SS.html.ConvertToHTML_back(CStr(sPOZN2), True)
            Else
                Return CStr(sPOZN2)
            End If

        End Get
        Set(ByVal value As String)
            ' Nothing is sent as NULL here too; the cached POZN2 is left unchanged by this direct
            ' write.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim par01 As New Data.OleDb.OleDbParameter
                Dim par_sys_update_time As New Data.OleDb.OleDbParameter
                strSQL = "UPDATE C_POMER"
                strSQL += " SET POZN2 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing And Not IsDBNull(value)) Then
                    par01.Value = value
                Else
                    par01.Value = DBNull.Value
                End If
                par_sys_update_time.Value = Date.Now.Ticks
                prikaz.Parameters.Add(par01)
                prikaz.Parameters.Add(par_sys_update_time)
                AddIdParameter()
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sPOZN2 = Nothing
                Else
                    sPOZN2 = value
                    Return
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for POZN3, with the same DBNull-to-Nothing handling on read.
    ''' </summary>
    Private sPOZN3
    Public Property POZN3() As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT POZN3 FROM C_POMER"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                AddIdParameter()
                Try
                    sPOZN3 = prikaz.ExecuteScalar
                    If sPOZN3 Is DBNull.Value Then sPOZN3 = Nothing
                Catch
                    sPOZN3 = Nothing
                End Try
            End If
            If sPOZN3 Is DBNull.Value Then sPOZN3 = Nothing
            If UseHtmlEncoding = True Then
                Return O.SS.html.ConvertToHTML_back(CStr(sPOZN3), True)
            Else
                Return CStr(sPOZN3)
            End If

        End Get
        Set(ByVal value As String)
            ' Writes POZN3 and the timestamp in one statement, keyed by this instance's ID_POMER.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim par01 As New Data.OleDb.OleDbParameter
                Dim par_sys_update_time As New Data.OleDb.OleDbParameter
                strSQL = "UPDATE C_POMER"
                strSQL += " SET POZN3 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing And Not IsDBNull(value)) Then
                    par01.Value = value
                Else
                    par01.Value = DBNull.Value
                End If
                par_sys_update_time.Value = Date.Now.Ticks
                prikaz.Parameters.Add(par01)
                prikaz.Parameters.Add(par_sys_update_time)
                AddIdParameter()
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sPOZN3 = Nothing
                Else
                    sPOZN3 = value
                    Return
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for POZN4; ADD and UPDATE bind it after POZN3 and before ID_PERSON.
    ''' </summary>
    Private sPOZN4
    Public Property POZN4() As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT POZN4 FROM C_POMER"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                AddIdParameter()
                Try
                    sPOZN4 = prikaz.ExecuteScalar
                    If sPOZN4 Is DBNull.Value Then sPOZN4 = Nothing
                Catch
                    sPOZN4 = Nothing
                End Try
            End If
            If sPOZN4 Is DBNull.Value Then sPOZN4 = Nothing
            If UseHtmlEncoding = True Then
                Return O.SS.html.ConvertToHTML_back(CStr(sPOZN4), True)
            Else
                Return CStr(sPOZN4)
            End If

        End Get
        Set(ByVal value As String)
            ' Same direct write as the other text columns, for POZN4.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim par01 As New Data.OleDb.OleDbParameter
                Dim par_sys_update_time As New Data.OleDb.OleDbParameter
                strSQL = "UPDATE C_POMER"
                strSQL += " SET POZN4 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing And Not IsDBNull(value)) Then
                    par01.Value = value
                Else
                    par01.Value = DBNull.Value
                End If
                par_sys_update_time.Value = Date.Now.Ticks
                prikaz.Parameters.Add(par01)
                prikaz.Parameters.Add(par_sys_update_time)
                AddIdParameter()
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sPOZN4 = Nothing
                Else
                    sPOZN4 = value
                    Return
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for ID_PERSON; after a cached set it holds a boxed Integer, while after FILL it holds
    ''' whatever the column contained, possibly DBNull.
    ''' </summary>
    Private sID_PERSON
    Public Property ID_PERSON() As Integer
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT ID_PERSON FROM C_POMER"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                AddIdParameter()
                Try
                    sID_PERSON = prikaz.ExecuteScalar
                    If sID_PERSON Is DBNull.Value Then sID_PERSON = Nothing
                Catch
                    sID_PERSON = Nothing
                End Try
            End If
            If sID_PERSON Is DBNull.Value Then sID_PERSON = Nothing
            ' CInt of Nothing is 0, so a NULL column, a missing row or a failed read all come back
            ' as 0 and cannot be told apart from a stored 0.
            Return CInt(sID_PERSON)

        End Get
        Set(ByVal value As Integer)
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim par01 As New Data.OleDb.OleDbParameter
                Dim par_sys_update_time As New Data.OleDb.OleDbParameter
                strSQL = "UPDATE C_POMER"
                strSQL += " SET ID_PERSON = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL &= " ID_POMER = ?"
                prikaz.CommandText = strSQL
                ' An Integer argument can never be Nothing, so only the first branch runs and this
                ' setter always binds a number rather than NULL.
                If True Then
                    par01.Value = value
                Else
                    par01.Value = DBNull.Value
                End If
                par_sys_update_time.Value = Date.Now.Ticks
                prikaz.Parameters.Add(par01)
                prikaz.Parameters.Add(par_sys_update_time)
                AddIdParameter()
                prikaz.ExecuteNonQuery()
            Else
                ' Likewise only the Else branch runs, so the cache always receives the integer.
                If False Then
                    sID_PERSON = Nothing
                Else
                    sID_PERSON = value
                    Return
                End If
            End If
        End Set
    End Property

        ''' <summary>
        ''' Cache for the timestamp; ADD and UPDATE write whatever it holds, sending NULL while it
        ''' is still Nothing, until FILL or a read of STAMP_TICKS sets it.
        ''' </summary>
        Private sSTAMP_TICKS
        Public ReadOnly Property STAMP_TICKS() As Long
            Get
                ' Every read replaces the cache with the current ticks instead of returning the
                ' stored column, so reading STAMP_TICKS just before ADD or UPDATE makes them stamp
                ' the row with that moment.
                sSTAMP_TICKS = Date.Now.Ticks
                Return CLng(sSTAMP_TICKS)
            End Get
        End Property
        ''' <summary>
        ''' Returns the largest key, except in RFC mode, where it derives a negative key below the
        ''' smallest existing one.
        ''' </summary>
        Public ReadOnly Property maxID_POMER() As Integer
            Get
                prikaz.Parameters.Clear()
                strSQL = " SELECT max(ID_POMER)"
                strSQL += " FROM C_POMER"
                prikaz.CommandText = strSQL
                Try
                    ' RFC example: a smallest key of 5 gives 3, which is not negative, so -2 is
                    ' returned; a smallest key of -4 gives -6, which is returned as is. In this
                    ' mode the result is therefore at most -2.
                    If O.VAR.SharedVariables.Mode = O.VAR.eMode.RFC Then
                        strSQL = " SELECT min(ID_POMER)"
                        strSQL += " FROM C_POMER"
                        prikaz.CommandText = strSQL
                        Dim i As Integer
                        i = CInt(prikaz.ExecuteScalar)
                        i = i - 2
                        If i >= 0 Then i = -2
                        Return i
                    Else
                        Return CInt(prikaz.ExecuteScalar)
                    End If
                Catch
                    Debug.Write(Err.Description)
                    ' Nothing converts to 0 for an Integer, so failures, including an empty table
                    ' whose max or min is NULL and fails CInt, return 0.
                    Return Nothing
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Smallest key in the table; on an exception the getter ends without a Return and so
        ''' yields the Integer default 0.
        ''' </summary>
        Public ReadOnly Property minID_POMER() As Integer
            Get
                prikaz.Parameters.Clear()
                strSQL = " SELECT min(ID_POMER)"
                strSQL += " FROM C_POMER"
                prikaz.CommandText = strSQL
                Try
                    Return CInt(prikaz.ExecuteScalar)
                Catch
                    Debug.Write(Err.Description)
                End Try
            End Get
        End Property
    ''' <summary>
    ''' Default indexed property, so obj("a.ID_PERSON = 3") counts matching rows; the text is pasted
    ''' verbatim after WHERE and can refer to the table through alias a. An empty string, or
    ''' Nothing, which VB compares equal to "", counts all rows, and on error the result stays 0.
    ''' </summary>
    Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
            Get
                prikaz.Parameters.Clear()
                strSQL = " SELECT count(*) "
                strSQL += " FROM C_POMER a "
                If con <> "" Then strSQL += " WHERE " & con
                prikaz.CommandText = strSQL
                Try
                    RecordCount = CInt(prikaz.ExecuteScalar)
                Catch
                    Debug.Write(Err.Description)
                End Try
            End Get
        End Property
    ''' <summary>
    ''' Thread entry that writes the cached NAZOV to the database: the thread is made background so
    ''' it does not keep the process alive, FLUSH is forced on so the setter runs its UPDATE, and
    ''' then FLUSH is restored. FLUSH is instance state, so other members see it as True while this
    ''' runs, and an exception from the setter skips the restore.
    ''' </summary>
    Public Sub NAZOVOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim b As Boolean = FLUSH
        FLUSH = True
        NAZOV = CStr(sNAZOV)
        FLUSH = b
    End Sub
    ''' <summary>
    ''' Same save-flush-restore sequence for POZN1; a cache holding Nothing writes NULL.
    ''' </summary>
    Public Sub POZN1OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim b As Boolean = FLUSH
        FLUSH = True
        POZN1 = CStr(sPOZN1)
        FLUSH = b
    End Sub
    ''' <summary>
    ''' Same sequence for POZN2.
    ''' </summary>
    Public Sub POZN2OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim b As Boolean = FLUSH
        FLUSH = True
        POZN2 = CStr(sPOZN2)
        FLUSH = b
    End Sub
    ''' <summary>
    ''' Same sequence for POZN3.
    ''' </summary>
    Public Sub POZN3OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim b As Boolean = FLUSH
        FLUSH = True
        POZN3 = CStr(sPOZN3)
        FLUSH = b
    End Sub
    ''' <summary>
    ''' Same sequence for POZN4.
    ''' </summary>
    Public Sub POZN4OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim b As Boolean = FLUSH
        FLUSH = True
        POZN4 = CStr(sPOZN4)
        FLUSH = b
    End Sub
    Public Sub ID_PERSONOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim b As Boolean = FLUSH
        FLUSH = True
        ' A cache still holding Nothing converts to 0, so the column is written as 0 rather than
        ' NULL.
        ID_PERSON = CInt(sID_PERSON)
        FLUSH = b
    End Sub
    ''' <summary>
    ''' Duplicates the source row under destinationID with INSERT ... SELECT, copying every other
    ''' column, STAMP_TICKS included, unchanged.
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        prikaz.Parameters.Clear()
        Dim par_destination As New Data.OleDb.OleDbParameter
        Dim par_source As New Data.OleDb.OleDbParameter
        strSQL = " INSERT INTO C_POMER(NAZOV, POZN1, POZN2, POZN3, POZN4, ID_PERSON, STAMP_TICKS, ID_POMER)"
        strSQL += " SELECT NAZOV, POZN1, POZN2, POZN3, POZN4, ID_PERSON, STAMP_TICKS, ? FROM C_POMER"
        strSQL += "  WHERE ID_POMER = ?"
        par_destination.Value = destinationID
        par_source.Value = sourceID
        ' The destination is added first because its ? sits in the SELECT list, ahead of the WHERE
        ' marker for the source; a missing source inserts nothing and still returns True, while
        ' any exception returns False.
        prikaz.Parameters.Add(par_destination)
        prikaz.Parameters.Add(par_source)
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes this instance's row; True means the statement ran, not that a row existed.
    ''' </summary>
    Public Function DELETE() As Boolean
        prikaz.Parameters.Clear()
        strSQL = " DELETE FROM C_POMER"
        strSQL &= " WHERE  ID_POMER = ?"
        prikaz.CommandText = strSQL
        AddIdParameter()
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The parameter ID_POMER shadows the field, so this overload deletes the given key and leaves
    ''' the instance's own key alone.
    ''' </summary>
    Public Function DELETE(ByVal ID_POMER As String) As Boolean
        prikaz.Parameters.Clear()
        Dim par_ID_POMER As New Data.OleDb.OleDbParameter
        strSQL = " DELETE FROM C_POMER"
        strSQL &= " WHERE  ID_POMER = ?"
        prikaz.CommandText = strSQL
        par_ID_POMER.Value = ID_POMER
        prikaz.Parameters.Add(par_ID_POMER)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' There is no WHERE clause, so every row of C_POMER is removed.
    ''' </summary>
    Public Function DELETEALL() As Boolean
        prikaz.Parameters.Clear()
        strSQL = "DELETE FROM C_POMER"
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts a new row from the cache fields, so values must first be set with FLUSH off or
    ''' loaded by FILL; cache fields never set go in as NULL.
    ''' </summary>
    Public Function ADD() As Boolean
        prikaz.Parameters.Clear()
        Dim par_ID_POMER_A1 As New Data.OleDb.OleDbParameter
        Dim par_NAZOV_A2 As New Data.OleDb.OleDbParameter
        Dim par_POZN1_A3 As New Data.OleDb.OleDbParameter
        Dim par_POZN2_A4 As New Data.OleDb.OleDbParameter
        Dim par_POZN3_A5 As New Data.OleDb.OleDbParameter
        Dim par_POZN4_A6 As New Data.OleDb.OleDbParameter
        Dim par_ID_PERSON_A7 As New Data.OleDb.OleDbParameter
        Dim par_STAMP_TICKS_A8 As New Data.OleDb.OleDbParameter
        strSQL = " INSERT INTO C_POMER(NAZOV, POZN1, POZN2, POZN3, POZN4, ID_PERSON, STAMP_TICKS, ID_POMER)"
        strSQL += " VALUES (?, ?, ?, ?, ?, ?, ?, ?)"
        prikaz.CommandText = strSQL
        ' Same Nothing-to-DBNull mapping as the setters, and DBNull loaded by FILL passes through
        ' unchanged.
        If Not (sNAZOV Is Nothing And Not IsDBNull(sNAZOV)) Then
            par_NAZOV_A2.Value = sNAZOV
        Else
            par_NAZOV_A2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_NAZOV_A2)
        If Not (sPOZN1 Is Nothing And Not IsDBNull(sPOZN1)) Then
            par_POZN1_A3.Value = sPOZN1
        Else
            par_POZN1_A3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_POZN1_A3)
        If Not (sPOZN2 Is Nothing And Not IsDBNull(sPOZN2)) Then
            par_POZN2_A4.Value = sPOZN2
        Else
            par_POZN2_A4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_POZN2_A4)
        If Not (sPOZN3 Is Nothing And Not IsDBNull(sPOZN3)) Then
            par_POZN3_A5.Value = sPOZN3
        Else
            par_POZN3_A5.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_POZN3_A5)
        If Not (sPOZN4 Is Nothing And Not IsDBNull(sPOZN4)) Then
            par_POZN4_A6.Value = sPOZN4
        Else
            par_POZN4_A6.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_POZN4_A6)
        If Not (sID_PERSON Is Nothing And Not IsDBNull(sID_PERSON)) Then
            par_ID_PERSON_A7.Value = sID_PERSON
        Else
            par_ID_PERSON_A7.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_ID_PERSON_A7)
        If Not (sSTAMP_TICKS Is Nothing And Not IsDBNull(sSTAMP_TICKS)) Then
            par_STAMP_TICKS_A8.Value = sSTAMP_TICKS
        Else
            par_STAMP_TICKS_A8.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_STAMP_TICKS_A8)
        ' The key parameter, though declared first, is added last to match ID_POMER's place at the
        ' end of the column list.
        par_ID_POMER_A1.Value = ID_POMER
        prikaz.Parameters.Add(par_ID_POMER_A1)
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
    ''' Loads this row's columns into the cache fields; with no matching row they keep their
    ''' previous values and True is still returned, and if several rows match, the last one wins.
    ''' </summary>
    Public Function FILL() As Boolean
        prikaz.Parameters.Clear()
        strSQL = " SELECT NAZOV, POZN1, POZN2, POZN3, POZN4, ID_PERSON, STAMP_TICKS, ID_POMER FROM C_POMER"
        prikaz.CommandText = strSQL
        strSQL += " WHERE "
        strSQL &= " ID_POMER = ?"
        ' This replaces the earlier CommandText with the version that has the WHERE clause.
        prikaz.CommandText = strSQL
        AddIdParameter()
        myDao.SelectCommand = prikaz
        Dim i As Integer
        Dim dta As New DataTable
        ' Fill runs outside the Try, so an error from it reaches the caller instead of returning
        ' False.
        myDao.Fill(dta)
        Try
            For i = 0 To dta.Rows.Count - 1
                sNAZOV = dta.Rows(i).Item("NAZOV")
                sPOZN1 = dta.Rows(i).Item("POZN1")
                sPOZN2 = dta.Rows(i).Item("POZN2")
                sPOZN3 = dta.Rows(i).Item("POZN3")
                sPOZN4 = dta.Rows(i).Item("POZN4")
                sID_PERSON = dta.Rows(i).Item("ID_PERSON")
                ' ID_POMER is selected but not copied back, so the instance keeps its own key; any
                ' of these values may be DBNull.
                sSTAMP_TICKS = dta.Rows(i).Item("STAMP_TICKS")
            Next
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Overwrites every column of this row from the cache, so any cache field never set or loaded
    ''' turns its column into NULL.
    ''' </summary>
    Public Function UPDATE() As Boolean
        prikaz.Parameters.Clear()
        Dim par_NAZOV_A2 As New Data.OleDb.OleDbParameter
        Dim par_POZN1_A3 As New Data.OleDb.OleDbParameter
        Dim par_POZN2_A4 As New Data.OleDb.OleDbParameter
        Dim par_POZN3_A5 As New Data.OleDb.OleDbParameter
        Dim par_POZN4_A6 As New Data.OleDb.OleDbParameter
        Dim par_ID_PERSON_A7 As New Data.OleDb.OleDbParameter
        Dim par_STAMP_TICKS_A8 As New Data.OleDb.OleDbParameter
        strSQL = " UPDATE C_POMER"
        strSQL += " SET  NAZOV=?,POZN1=?,POZN2=?,POZN3=?,POZN4=?,ID_PERSON=?,STAMP_TICKS=?"
        strSQL &= " WHERE  ID_POMER = ?"
        prikaz.CommandText = strSQL
        If Not (sNAZOV Is Nothing And Not IsDBNull(sNAZOV)) Then
            par_NAZOV_A2.Value = sNAZOV
        Else
            par_NAZOV_A2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_NAZOV_A2)
        If Not (sPOZN1 Is Nothing And Not IsDBNull(sPOZN1)) Then
            par_POZN1_A3.Value = sPOZN1
        Else
            par_POZN1_A3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_POZN1_A3)
        If Not (sPOZN2 Is Nothing And Not IsDBNull(sPOZN2)) Then
            par_POZN2_A4.Value = sPOZN2
        Else
            par_POZN2_A4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_POZN2_A4)
        If Not (sPOZN3 Is Nothing And Not IsDBNull(sPOZN3)) Then
            par_POZN3_A5.Value = sPOZN3
        Else
            par_POZN3_A5.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_POZN3_A5)
        If Not (sPOZN4 Is Nothing And Not IsDBNull(sPOZN4)) Then
            par_POZN4_A6.Value = sPOZN4
        Else
            par_POZN4_A6.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_POZN4_A6)
        If Not (sID_PERSON Is Nothing And Not IsDBNull(sID_PERSON)) Then
            par_ID_PERSON_A7.Value = sID_PERSON
        Else
            par_ID_PERSON_A7.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_ID_PERSON_A7)
        If Not (sSTAMP_TICKS Is Nothing And Not IsDBNull(sSTAMP_TICKS)) Then
            par_STAMP_TICKS_A8.Value = sSTAMP_TICKS
        Else
            par_STAMP_TICKS_A8.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(par_STAMP_TICKS_A8)
        ' The key is added last, for the WHERE marker that follows the seven SET markers.
        AddIdParameter()
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same shadowing as DELETE(String); a count above zero means the key exists, and any error is
    ''' reported as False.
    ''' </summary>
    Public Function EXISTS(ByVal ID_POMER As String) As Boolean
        Dim i As Integer
        prikaz.Parameters.Clear()
        Dim par_ID_POMER As New Data.OleDb.OleDbParameter
        strSQL = " SELECT count(ID_POMER) from C_POMER"
        strSQL &= " WHERE  ID_POMER = ?"
        prikaz.CommandText = strSQL
        par_ID_POMER.Value = ID_POMER
        prikaz.Parameters.Add(par_ID_POMER)
        Try
            i = CInt(prikaz.ExecuteScalar)
            If i > 0 Then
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
        prikaz.Parameters.Clear()
        strSQL = "SELECT NAZOV, POZN1, POZN2, POZN3, POZN4, ID_PERSON, STAMP_TICKS, ID_POMER FROM C_POMER"
        ' Only non-negative keys are listed, so rows keyed by the negative values maxID_POMER
        ' produces in RFC mode are left out.
        strSQL += "  WHERE ID_POMER>-1"
        strSQL += "  ORDER BY ID_POMER"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim dta As New DataTable
        myDao.Fill(dta)
        ' The conversion is applied to the returned table whatever UseHtmlEncoding holds, unlike
        ' the property getters.
        O.SS.html.ConvertTableHTML_back(dta, True)
        Return dta
    End Function
    ''' <summary>
    ''' Background-thread entries for DELETE, ADD and UPDATE; their Boolean results are discarded,
    ''' so failures show only in the debug output those methods write.
    ''' </summary>
    Public Sub DELETEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        DELETE()
    End Sub
    Public Sub ADDOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        ADD()
    End Sub
    Public Sub UPDATEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        UPDATE()
    End Sub
End Class
