' Reads and writes single columns of one ZB_LIBARY_MONEY row, the row whose ID_MONEY equals the
' instance's ID_MONEY, through the shared command prikaz and the shared strSQL field. When FLUSH
' is true, a getter runs its own SELECT and caches the result in the matching backing field, and a
' setter runs an UPDATE that also stamps STAMP_TICKS. When FLUSH is false, the accessors only read
' or write the backing fields. Each accessor resets prikaz's text and parameters before it runs,
' so ID_MONEY and a ready command must be in place before any flushed access.
Imports ZB.COMMON
Imports ZB.COMMON.BASE
Imports O.VAR.myOLEDB
Partial Public Class CZB_LIBARY_MONEY
    Inherits cMain



    ''' <summary>
    ''' Text column NOTE2. With FLUSH on, each read goes to the table. With FLUSH off, the value
    ''' lives only in sNOTE2.
    ''' </summary>
    Public Property NOTE2 As String
        Get
            ' A flushed read always re-queries and overwrites sNOTE2, so the cached copy is
            ' refreshed on every flushed get.
            If FLUSH Then
                strSQL = " SELECT NOTE2 FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                ' Old parameters from whichever accessor ran last are removed first. Otherwise the
                ' single positional "?" would bind to a stale value.
                prikaz.Parameters.Clear()
                Dim myParmId As New OleDb.OleDbParameter
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParmId)


                ' Any failure is swallowed here and the getter returns Nothing. When no row
                ' matches ID_MONEY, ExecuteScalar also returns Nothing, so a missing row and a
                ' NULL column look the same to the caller.
                Try
                    sNOTE2 = prikaz.ExecuteScalar
                    If IsDBNull(sNOTE2) Then sNOTE2 = Nothing
                Catch
                    sNOTE2 = Nothing
                End Try
            End If

            ' This check runs in both modes, so a DBNull held in the backing field never reaches
            ' the caller, even when no query was made.
            If IsDBNull(sNOTE2) Then sNOTE2 = Nothing

            ' Conversion happens only on the way out. Setters store and write the raw value, so
            ' with UseHtmlEncoding on, the value read back can differ from the value that was set.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(CStr(sNOTE2), True)
            Else
                Return sNOTE2
            End If

        End Get
        Set(ByVal value As String)

            ' A flushed write goes straight to the table and leaves sNOTE2 as it was. The next
            ' flushed get reads the new value back from the table.
            If FLUSH Then


                prikaz.Parameters.Clear()
                Dim myParm As New OleDb.OleDbParameter
                Dim myParmStamp_Ticks As New OleDb.OleDbParameter
                Dim myParmId As New OleDb.OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                ' Every column write also refreshes the row's STAMP_TICKS, so any change to NOTE2
                ' moves the stamp.
                strSQL += " SET NOTE2 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                ' Example: value = Nothing makes the inner And true (IsDBNull(Nothing) is False),
                ' so the whole test is false and NULL is written. Example: value = "" is not
                ' Nothing by reference, so an empty string is written, not NULL.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then

                    myParm.Value = value
                Else
                    myParm.Value = DBNull.Value
                End If


                ' The stamp is taken from DateTime.Now at write time, in local-time ticks, and not
                ' through the STAMP_TICKS property.
                myParmStamp_Ticks.Value = DateTime.Now.Ticks
                myParmId.Value = ID_MONEY
                ' OleDb binds "?" markers by position, so these Adds must stay in SET-then-WHERE
                ' order: value, stamp, id. Swapping the last two would match against the stamp
                ' instead of ID_MONEY.
                prikaz.Parameters.Add(myParm)
                prikaz.Parameters.Add(myParmStamp_Ticks)
                prikaz.Parameters.Add(myParmId)
                ' The affected-row count is ignored, so an ID_MONEY with no row fails silently.
                ' Unlike the getter, exceptions from this call are not caught and reach the
                ' caller.
                prikaz.ExecuteNonQuery()
            Else
                ' Without FLUSH nothing touches the database. Both branches store the incoming
                ' value, Nothing included.
                If value Is Nothing Then
                    sNOTE2 = Nothing
                Else
                    sNOTE2 = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same read/write scheme as NOTE2, applied to column NOTE3 and backing field sNOTE3.
    ''' </summary>
    Public Property NOTE3 As String
        Get
            If FLUSH Then
                strSQL = " SELECT NOTE3 FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim myParmId As New OleDb.OleDbParameter
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParmId)


                Try
                    ' The cache is overwritten even when the query fails, so an error wipes any
                    ' earlier sNOTE3 value.
                    sNOTE3 = prikaz.ExecuteScalar
                    If IsDBNull(sNOTE3) Then sNOTE3 = Nothing
                Catch
                    sNOTE3 = Nothing
                End Try
            End If

            If IsDBNull(sNOTE3) Then sNOTE3 = Nothing

            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(CStr(sNOTE3), True)
            Else
                Return sNOTE3
            End If

        End Get
        Set(ByVal value As String)

            If FLUSH Then


                prikaz.Parameters.Clear()
                Dim myParm As New OleDb.OleDbParameter
                Dim myParmStamp_Ticks As New OleDb.OleDbParameter
                Dim myParmId As New OleDb.OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET NOTE3 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                ' Same mapping as NOTE2: only Nothing becomes NULL.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then

                    myParm.Value = value
                Else
                    myParm.Value = DBNull.Value
                End If


                myParmStamp_Ticks.Value = DateTime.Now.Ticks
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParm)
                prikaz.Parameters.Add(myParmStamp_Ticks)
                prikaz.Parameters.Add(myParmId)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sNOTE3 = Nothing
                Else
                    sNOTE3 = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same scheme as NOTE2, on column NOTE4 with backing field sNOTE4.
    ''' </summary>
    Public Property NOTE4 As String
        Get
            If FLUSH Then
                strSQL = " SELECT NOTE4 FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim myParmId As New OleDb.OleDbParameter
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParmId)


                Try
                    sNOTE4 = prikaz.ExecuteScalar
                    If IsDBNull(sNOTE4) Then sNOTE4 = Nothing
                Catch
                    sNOTE4 = Nothing
                End Try
            End If

            ' A failed or empty flushed read and an unset cache both end up as Nothing here.
            If IsDBNull(sNOTE4) Then sNOTE4 = Nothing

            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(CStr(sNOTE4), True)
            Else
                Return sNOTE4
            End If

        End Get
        Set(ByVal value As String)

            If FLUSH Then


                prikaz.Parameters.Clear()
                Dim myParm As New OleDb.OleDbParameter
                Dim myParmStamp_Ticks As New OleDb.OleDbParameter
                Dim myParmId As New OleDb.OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET NOTE4 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then

                    myParm.Value = value
                Else
                    myParm.Value = DBNull.Value
                End If


                ' Every flushed NOTE4 write gets a fresh timestamp, even when the value is
                ' unchanged.
                myParmStamp_Ticks.Value = DateTime.Now.Ticks
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParm)
                prikaz.Parameters.Add(myParmStamp_Ticks)
                prikaz.Parameters.Add(myParmId)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sNOTE4 = Nothing
                Else
                    sNOTE4 = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Never reads the table. Each get overwrites sSTAMP_TICKS with the current local time in
    ''' 100-nanosecond ticks, so two reads one millisecond apart differ by about 10,000.
    ''' </summary>
    ReadOnly Property STAMP_TICKS As Long
        Get
            sSTAMP_TICKS = DateTime.Now.Ticks
            Return sSTAMP_TICKS
        End Get
    End Property
    ''' <summary>
    ''' Integer column. There is no HTML conversion step, and NULL cannot be represented in the
    ''' return value.
    ''' </summary>
    Public Property ID_PERSON As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT ID_PERSON FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim myParmId As New OleDb.OleDbParameter
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParmId)


                Try
                    ' A NULL column, a missing row or a failed query all leave the field at
                    ' Nothing. The Integer return below then turns that into 0, so a caller cannot
                    ' tell 0 from "no value".
                    sID_PERSON = prikaz.ExecuteScalar
                    If IsDBNull(sID_PERSON) Then sID_PERSON = Nothing
                Catch
                    sID_PERSON = Nothing
                End Try
            End If

            If IsDBNull(sID_PERSON) Then sID_PERSON = Nothing

            Return sID_PERSON

        End Get
        Set(ByVal value As Integer)

            If FLUSH Then


                prikaz.Parameters.Clear()
                Dim myParm As New OleDb.OleDbParameter
                Dim myParmStamp_Ticks As New OleDb.OleDbParameter
                Dim myParmId As New OleDb.OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET ID_PERSON = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                ' The condition is constant, so the integer is always written and NULL is never
                ' stored. A value of 0 is written as 0.
                If 1 = 1 Then

                    myParm.Value = value
                Else
                    myParm.Value = DBNull.Value
                End If


                ' Same positional order as the text setters: value, stamp, then ID_MONEY for the
                ' WHERE.
                myParmStamp_Ticks.Value = DateTime.Now.Ticks
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParm)
                prikaz.Parameters.Add(myParmStamp_Ticks)
                prikaz.Parameters.Add(myParmId)
                prikaz.ExecuteNonQuery()
            Else
                ' The constant false condition means the non-flush branch always caches the given
                ' integer.
                If 1 = 0 Then
                    sID_PERSON = Nothing
                Else
                    sID_PERSON = value
                End If
            End If
        End Set
    End Property



    ''' <summary>
    ''' Text column RESOURCE_FILE1, handled like NOTE2: a flushed read re-queries, and an unflushed
    ''' read returns sRESOURCE_FILE1.
    ''' </summary>
    Public Property RESOURCE_FILE1 As String
        Get
            If FLUSH Then
                strSQL = " SELECT RESOURCE_FILE1 FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim myParmId As New OleDb.OleDbParameter
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParmId)


                Try
                    sRESOURCE_FILE1 = prikaz.ExecuteScalar
                    If IsDBNull(sRESOURCE_FILE1) Then sRESOURCE_FILE1 = Nothing
                Catch
                    sRESOURCE_FILE1 = Nothing
                End Try
            End If

            If IsDBNull(sRESOURCE_FILE1) Then sRESOURCE_FILE1 = Nothing

            If UseHtmlEncoding Then
                ' CStr is applied before conversion because the backing field is filled straight
                ' from ExecuteScalar's object result.
                Return O.SS.html.ConvertToHTML_back(CStr(sRESOURCE_FILE1), True)
            Else
                Return sRESOURCE_FILE1
            End If

        End Get
        Set(ByVal value As String)

            If FLUSH Then


                prikaz.Parameters.Clear()
                Dim myParm As New OleDb.OleDbParameter
                Dim myParmStamp_Ticks As New OleDb.OleDbParameter
                Dim myParmId As New OleDb.OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET RESOURCE_FILE1 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                ' Nothing becomes NULL in the column. Any other string, empty included, is written
                ' as given.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then

                    myParm.Value = value
                Else
                    myParm.Value = DBNull.Value
                End If


                myParmStamp_Ticks.Value = DateTime.Now.Ticks
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParm)
                prikaz.Parameters.Add(myParmStamp_Ticks)
                prikaz.Parameters.Add(myParmId)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sRESOURCE_FILE1 = Nothing
                Else
                    sRESOURCE_FILE1 = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' QUALITY is handled as free text with no range check, so any string value is passed to the
    ''' table unchanged.
    ''' </summary>
    Public Property QUALITY As String
        Get
            If FLUSH Then
                strSQL = " SELECT QUALITY FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim myParmId As New OleDb.OleDbParameter
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParmId)


                Try
                    ' A query error is swallowed, and QUALITY then reads as Nothing, the same as a
                    ' NULL column.
                    sQUALITY = prikaz.ExecuteScalar
                    If IsDBNull(sQUALITY) Then sQUALITY = Nothing
                Catch
                    sQUALITY = Nothing
                End Try
            End If

            If IsDBNull(sQUALITY) Then sQUALITY = Nothing

            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(CStr(sQUALITY), True)
            Else
                Return sQUALITY
            End If

        End Get
        Set(ByVal value As String)

            If FLUSH Then


                prikaz.Parameters.Clear()
                Dim myParm As New OleDb.OleDbParameter
                Dim myParmStamp_Ticks As New OleDb.OleDbParameter
                Dim myParmId As New OleDb.OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET QUALITY = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then

                    myParm.Value = value
                Else
                    myParm.Value = DBNull.Value
                End If


                ' Writing QUALITY also moves the row's STAMP_TICKS, like every other setter.
                myParmStamp_Ticks.Value = DateTime.Now.Ticks
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParm)
                prikaz.Parameters.Add(myParmStamp_Ticks)
                prikaz.Parameters.Add(myParmId)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sQUALITY = Nothing
                Else
                    sQUALITY = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Column RESOURCE_FILE2 with the same flushed and cached behaviour as RESOURCE_FILE1.
    ''' </summary>
    Public Property RESOURCE_FILE2 As String
        Get
            If FLUSH Then
                strSQL = " SELECT RESOURCE_FILE2 FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim myParmId As New OleDb.OleDbParameter
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParmId)


                Try
                    sRESOURCE_FILE2 = prikaz.ExecuteScalar
                    If IsDBNull(sRESOURCE_FILE2) Then sRESOURCE_FILE2 = Nothing
                Catch
                    sRESOURCE_FILE2 = Nothing
                End Try
            End If

            If IsDBNull(sRESOURCE_FILE2) Then sRESOURCE_FILE2 = Nothing

            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(CStr(sRESOURCE_FILE2), True)
            Else
                Return sRESOURCE_FILE2
            End If

        End Get
        Set(ByVal value As String)

            If FLUSH Then


                prikaz.Parameters.Clear()
                Dim myParm As New OleDb.OleDbParameter
                Dim myParmStamp_Ticks As New OleDb.OleDbParameter
                Dim myParmId As New OleDb.OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET RESOURCE_FILE2 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                ' strSQL is a shared field, so the text built here replaces whatever the previous
                ' accessor left in it.
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then

                    myParm.Value = value
                Else
                    myParm.Value = DBNull.Value
                End If


                myParmStamp_Ticks.Value = DateTime.Now.Ticks
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParm)
                prikaz.Parameters.Add(myParmStamp_Ticks)
                prikaz.Parameters.Add(myParmId)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sRESOURCE_FILE2 = Nothing
                Else
                    sRESOURCE_FILE2 = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Column RESOURCE_FILE3, backing field sRESOURCE_FILE3, following the same pattern.
    ''' </summary>
    Public Property RESOURCE_FILE3 As String
        Get
            If FLUSH Then
                strSQL = " SELECT RESOURCE_FILE3 FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim myParmId As New OleDb.OleDbParameter
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParmId)


                Try
                    sRESOURCE_FILE3 = prikaz.ExecuteScalar
                    If IsDBNull(sRESOURCE_FILE3) Then sRESOURCE_FILE3 = Nothing
                Catch
                    sRESOURCE_FILE3 = Nothing
                End Try
            End If

            If IsDBNull(sRESOURCE_FILE3) Then sRESOURCE_FILE3 = Nothing

            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(CStr(sRESOURCE_FILE3), True)
            Else
                Return sRESOURCE_FILE3
            End If

        End Get
        Set(ByVal value As String)

            If FLUSH Then


                prikaz.Parameters.Clear()
                Dim myParm As New OleDb.OleDbParameter
                Dim myParmStamp_Ticks As New OleDb.OleDbParameter
                Dim myParmId As New OleDb.OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET RESOURCE_FILE3 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then

                    myParm.Value = value
                Else
                    myParm.Value = DBNull.Value
                End If


                myParmStamp_Ticks.Value = DateTime.Now.Ticks
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParm)
                prikaz.Parameters.Add(myParmStamp_Ticks)
                prikaz.Parameters.Add(myParmId)
                ' An exception here leaves sRESOURCE_FILE3 unchanged, because the flushed setter
                ' never writes the cache.
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sRESOURCE_FILE3 = Nothing
                Else
                    sRESOURCE_FILE3 = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Column RESOURCE_FILE4, backing field sRESOURCE_FILE4.
    ''' </summary>
    Public Property RESOURCE_FILE4 As String
        Get
            If FLUSH Then
                strSQL = " SELECT RESOURCE_FILE4 FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim myParmId As New OleDb.OleDbParameter
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParmId)


                Try
                    sRESOURCE_FILE4 = prikaz.ExecuteScalar
                    If IsDBNull(sRESOURCE_FILE4) Then sRESOURCE_FILE4 = Nothing
                Catch
                    sRESOURCE_FILE4 = Nothing
                End Try
            End If

            If IsDBNull(sRESOURCE_FILE4) Then sRESOURCE_FILE4 = Nothing

            If UseHtmlEncoding Then
                ' With encoding on, a Nothing field still goes through CStr and the conversion
                ' call. The result then depends on how ConvertToHTML_back handles Nothing.
                Return O.SS.html.ConvertToHTML_back(CStr(sRESOURCE_FILE4), True)
            Else
                Return sRESOURCE_FILE4
            End If

        End Get
        Set(ByVal value As String)

            If FLUSH Then


                prikaz.Parameters.Clear()
                Dim myParm As New OleDb.OleDbParameter
                Dim myParmStamp_Ticks As New OleDb.OleDbParameter
                Dim myParmId As New OleDb.OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET RESOURCE_FILE4 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then

                    myParm.Value = value
                Else
                    myParm.Value = DBNull.Value
                End If


                myParmStamp_Ticks.Value = DateTime.Now.Ticks
                myParmId.Value = ID_MONEY
                prikaz.Parameters.Add(myParm)
                prikaz.Parameters.Add(myParmStamp_Ticks)
                prikaz.Parameters.Add(myParmId)
                ' No row check is made, so a write to a row that does not exist returns normally
                ' and changes nothing.
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sRESOURCE_FILE4 = Nothing
                Else
                    sRESOURCE_FILE4 = value
                End If
            End If
        End Set
    End Property
End Class
