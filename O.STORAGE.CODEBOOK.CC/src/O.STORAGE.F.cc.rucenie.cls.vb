Imports O.VAR
Imports O.VAR.myOLEDB
Imports System.Data.OleDb
Imports O.SS


Imports System
Imports System.Timers
Imports System.Exception
Imports System.Threading
Imports System.Diagnostics
Partial Public Class CC_RUCENIE
    Inherits cMain
    ''' <summary>
    ''' Shared buffer for SQL text that every member overwrites before use; ADD and FILL also write
    ''' it to the debug output when they fail.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' One command object serves every member, so each method resets CommandText and, where it
    ''' binds placeholders, clears Parameters first; two calls running at the same time on one
    ''' instance would overwrite each other's text and parameters.
    ''' </summary>
    Public prikaz As New Command
    ''' <summary>
    ''' Declared without a type, so it holds whatever the caller passes, a String from the first
    ''' constructor; every query that filters on the id binds it as a positional parameter.
    ''' </summary>
    Public ID_RUCENIE
    ''' <summary>
    ''' The cached column values are typed Object rather than String so they can hold DBNull.Value
    ''' as loaded by FILL; the getters turn DBNull into Nothing on read.
    ''' </summary>
    Private sNAZOV
    Private sPOZN1
    Private sPOZN2
    Private sPOZN3
    Private sPOZN4
    ''' <summary>
    ''' Binds the instance to one record id and to the codebook connections; no database access
    ''' happens until a property or method is called.
    ''' </summary>
    Public Sub New(ByVal x_ID_RUCENIE As String)
        ID_RUCENIE = x_ID_RUCENIE
        prikaz.ConnectionLocal = VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' Leaves ID_RUCENIE as Nothing, so the caller must assign it before using any member that
    ''' filters on the id, such as FILL, UPDATE, DELETE() or the property accessors.
    ''' </summary>
    Public Sub New()
        prikaz.ConnectionLocal = VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = VAR.Connect.ConnectionServer
    End Sub
    Public Property NAZOV As String
        Get
            ' With FLUSH on, the getter reads through to the database and refreshes the cache;
            ' with it off, it returns whatever the cache holds from FILL or from an earlier set.
            If FLUSH Then
                strSQL = " SELECT NAZOV FROM C_RUCENIE"
                strSQL += " WHERE "
                strSQL += " ID_RUCENIE = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_RUCENIE)
                ' Any failure in the query is swallowed and leaves the cache as Nothing, so a
                ' caller cannot tell a database error from a NULL column.
                Try
                    sNAZOV = prikaz.ExecuteScalar
                    If sNAZOV Is DBNull.Value Then sNAZOV = Nothing
                Catch
                    sNAZOV = Nothing
                End Try
            End If
            ' Catches DBNull placed in the cache by FILL, which assigns DataRow items directly
            ' without converting them.
            If sNAZOV Is DBNull.Value Then sNAZOV = Nothing
            ' When UseHtmlEncoding is on, the stored text is passed back through
            ' html.ConvertToHTML_back before it is returned; otherwise the raw string is returned.
            If UseHtmlEncoding = True Then
                Return html.ConvertToHTML_back(CStr(sNAZOV), True)
            Else
                Return CStr(sNAZOV)
            End If
        End Get
        Set(ByVal value As String)
            ' With FLUSH on, the new value goes straight to the row and STAMP_TICKS gets the
            ' current Date.Now.Ticks; sNAZOV itself is not updated, so a read with FLUSH off
            ' afterwards still returns the old cached value.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDbParameter
                Dim pStamp As New OleDbParameter
                strSQL = "UPDATE C_RUCENIE"
                ' OleDb placeholders are positional, so the parameters must be added in the order
                ' value, stamp, id to match the three question marks.
                strSQL += " SET NAZOV = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_RUCENIE = ?"
                prikaz.CommandText = strSQL
                ' Traced: for Nothing, IsDBNull(Nothing) is False, the inner test is True and its
                ' negation False, so DBNull.Value is written; any non-Nothing string, including
                ' "", is written as itself.
                If Not (value Is Nothing AndAlso IsDBNull(value) = False) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If
                pStamp.Value = Date.Now.Ticks
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(pStamp)
                AddIdParameter(ID_RUCENIE)
                prikaz.ExecuteNonQuery()
            Else
                ' Without FLUSH the value is only cached; ADD, UPDATE or NAZOVOnThread persist it
                ' later.
                If value Is Nothing Then
                    sNAZOV = Nothing
                Else
                    sNAZOV = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same read-through and write-through scheme as NAZOV, applied to column POZN1, including the
    ''' STAMP_TICKS update on a flushed set.
    ''' </summary>
    Public Property POZN1 As String
        Get
            If FLUSH Then
                strSQL = " SELECT POZN1 FROM C_RUCENIE"
                strSQL += " WHERE "
                strSQL += " ID_RUCENIE = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_RUCENIE)
                Try
                    sPOZN1 = prikaz.ExecuteScalar
                    If sPOZN1 Is DBNull.Value Then sPOZN1 = Nothing
                Catch
                    sPOZN1 = Nothing
                End Try
            End If
            If sPOZN1 Is DBNull.Value Then sPOZN1 = Nothing
            If UseHtmlEncoding = True Then
                Return html.ConvertToHTML_back(CStr(sPOZN1), True)
            Else
                Return CStr(sPOZN1)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDbParameter
                Dim pStamp As New OleDbParameter
                strSQL = "UPDATE C_RUCENIE"
                strSQL += " SET POZN1 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_RUCENIE = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso IsDBNull(value) = False) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If
                pStamp.Value = Date.Now.Ticks
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(pStamp)
                AddIdParameter(ID_RUCENIE)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sPOZN1 = Nothing
                Else
                    sPOZN1 = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same scheme as NAZOV, applied to column POZN2.
    ''' </summary>
    Public Property POZN2 As String
        Get
            If FLUSH Then
                strSQL = " SELECT POZN2 FROM C_RUCENIE"
                strSQL += " WHERE "
                strSQL += " ID_RUCENIE = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_RUCENIE)
                Try
                    sPOZN2 = prikaz.ExecuteScalar
                    If sPOZN2 Is DBNull.Value Then sPOZN2 = Nothing
                Catch
                    sPOZN2 = Nothing
                End Try
            End If
            If sPOZN2 Is DBNull.Value Then sPOZN2 = Nothing
            If UseHtmlEncoding = True Then
                Return html.ConvertToHTML_back(CStr(sPOZN2), True)
            Else
                Return CStr(sPOZN2)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDbParameter
                Dim pStamp As New OleDbParameter
                strSQL = "UPDATE C_RUCENIE"
                strSQL += " SET POZN2 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_RUCENIE = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso IsDBNull(value) = False) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If
                pStamp.Value = Date.Now.Ticks
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(pStamp)
                AddIdParameter(ID_RUCENIE)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sPOZN2 = Nothing
                Else
                    sPOZN2 = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same scheme as NAZOV, applied to column POZN3.
    ''' </summary>
    Public Property POZN3 As String
        Get
            If FLUSH Then
                strSQL = " SELECT POZN3 FROM C_RUCENIE"
                strSQL += " WHERE "
                strSQL += " ID_RUCENIE = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_RUCENIE)
                Try
                    sPOZN3 = prikaz.ExecuteScalar
                    If sPOZN3 Is DBNull.Value Then sPOZN3 = Nothing
                Catch
                    sPOZN3 = Nothing
                End Try
            End If
            If sPOZN3 Is DBNull.Value Then sPOZN3 = Nothing
            If UseHtmlEncoding = True Then
                Return html.ConvertToHTML_back(CStr(sPOZN3), True)
            Else
                Return CStr(sPOZN3)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDbParameter
                Dim pStamp As New OleDbParameter
                strSQL = "UPDATE C_RUCENIE"
                strSQL += " SET POZN3 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_RUCENIE = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso IsDBNull(value) = False) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If
                pStamp.Value = Date.Now.Ticks
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(pStamp)
                AddIdParameter(ID_RUCENIE)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sPOZN3 = Nothing
                Else
                    sPOZN3 = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same scheme as NAZOV, applied to column POZN4.
    ''' </summary>
    Public Property POZN4 As String
        Get
            If FLUSH Then
                strSQL = " SELECT POZN4 FROM C_RUCENIE"
                strSQL += " WHERE "
                strSQL += " ID_RUCENIE = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_RUCENIE)
                Try
                    sPOZN4 = prikaz.ExecuteScalar
                    If sPOZN4 Is DBNull.Value Then sPOZN4 = Nothing
                Catch
                    sPOZN4 = Nothing
                End Try
            End If
            If sPOZN4 Is DBNull.Value Then sPOZN4 = Nothing
            If UseHtmlEncoding = True Then
                Return html.ConvertToHTML_back(CStr(sPOZN4), True)
            Else
                Return CStr(sPOZN4)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDbParameter
                Dim pStamp As New OleDbParameter
                strSQL = "UPDATE C_RUCENIE"
                strSQL += " SET POZN4 = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_RUCENIE = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso IsDBNull(value) = False) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If
                pStamp.Value = Date.Now.Ticks
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(pStamp)
                AddIdParameter(ID_RUCENIE)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sPOZN4 = Nothing
                Else
                    sPOZN4 = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' In normal mode it returns MAX(ID_RUCENIE); in eMode.DeviceNew it instead derives a new
    ''' negative id from the current minimum.
    ''' </summary>
    Public ReadOnly Property maxID_RUCENIE As Integer
        Get
            strSQL = " SELECT max(ID_RUCENIE)"
            strSQL += " FROM C_RUCENIE"
            prikaz.CommandText = strSQL
            Try
                ' The max query set above is replaced here. Example: a minimum of 5 gives 3, which
                ' is forced to -2; a minimum of -4 gives -6. Successive DeviceNew ids therefore
                ' step down by two and never reach zero or above.
                If O.VAR.SharedVariables.Mode = eMode.DeviceNew Then
                    strSQL = " SELECT min(ID_RUCENIE)"
                    strSQL += " FROM C_RUCENIE"
                    prikaz.CommandText = strSQL
                    Dim ret As Integer = prikaz.ExecuteScalar
                    ret = ret - 2
                    If ret >= 0 Then ret = -2
                    Return ret
                End If
                Return prikaz.ExecuteScalar()
            Catch
                Debug.Write(Err.Description)
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns MIN(ID_RUCENIE); on failure the Get ends without a Return, so VB yields the Integer
    ''' default 0.
    ''' </summary>
    Public ReadOnly Property minID_RUCENIE As Integer
        Get
            strSQL = " SELECT min(ID_RUCENIE)"
            strSQL += " FROM C_RUCENIE"
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar()
            Catch
                Debug.Write(Err.Description)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Default property, so an instance can be indexed as obj(condition). The condition is appended
    ''' as written after WHERE, and because the table is aliased a, it may refer to a.ID_RUCENIE; an
    ''' empty string counts every row. A failure falls through to 0, as in minID_RUCENIE.
    ''' </summary>
    Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            strSQL = " SELECT count(*) "
            strSQL += " FROM C_RUCENIE a "
            If con <> "" Then strSQL += " WHERE " & con
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar()
            Catch
                Debug.Write(Err.Description)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Takes no parameters so it can serve as a thread start routine; marking the thread as
    ''' background keeps it from holding the process open.
    ''' </summary>
    Public Sub NAZOVOnThread()
        Thread.CurrentThread.IsBackground = True
        ' FLUSH is forced on only for the setter call, so the cached value is written to the
        ' database with a fresh STAMP_TICKS, and then the caller's setting is restored; any code
        ' reading FLUSH during that window sees True.
        Dim saveFlush As Boolean = FLUSH
        FLUSH = True
        NAZOV = sNAZOV
        FLUSH = saveFlush
    End Sub

    ''' <summary>
    ''' Same flushing pattern as NAZOVOnThread, writing the cached POZN1.
    ''' </summary>
    Public Sub POZN1OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim saveFlush As Boolean = FLUSH
        FLUSH = True
        POZN1 = sPOZN1
        FLUSH = saveFlush
    End Sub

    ''' <summary>
    ''' Same flushing pattern as NAZOVOnThread, writing the cached POZN2.
    ''' </summary>
    Public Sub POZN2OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim saveFlush As Boolean = FLUSH
        FLUSH = True
        POZN2 = sPOZN2
        FLUSH = saveFlush
    End Sub

    ''' <summary>
    ''' Same flushing pattern as NAZOVOnThread, writing the cached POZN3.
    ''' </summary>
    Public Sub POZN3OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim saveFlush As Boolean = FLUSH
        FLUSH = True
        POZN3 = sPOZN3
        FLUSH = saveFlush
    End Sub

    ''' <summary>
    ''' Same flushing pattern as NAZOVOnThread, writing the cached POZN4.
    ''' </summary>
    Public Sub POZN4OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim saveFlush As Boolean = FLUSH
        FLUSH = True
        POZN4 = sPOZN4
        FLUSH = saveFlush
    End Sub

    ''' <summary>
    ''' Clones the source row under destinationID with a single INSERT ... SELECT; STAMP_TICKS is
    ''' not copied.
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        strSQL = " INSERT INTO C_RUCENIE(NAZOV, POZN1, POZN2, POZN3, POZN4, ID_RUCENIE)"
        strSQL += " SELECT NAZOV, POZN1, POZN2, POZN3, POZN4, ? FROM C_RUCENIE"
        strSQL += "  WHERE ID_RUCENIE = ?"
        Try
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            ' The destination is bound first because its placeholder sits in the select list,
            ' ahead of the WHERE placeholder for the source. If the source id does not exist, zero
            ' rows are inserted and True is still returned; only an exception yields False.
            AddIdParameter(destinationID)
            AddIdParameter(sourceID)
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes the row for this instance's ID_RUCENIE and returns True whenever the statement runs,
    ''' even if no row matched.
    ''' </summary>
    Public Function DELETE() As Boolean
        strSQL = " DELETE FROM C_RUCENIE"
        strSQL += " WHERE " & " ID_RUCENIE = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_RUCENIE)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The parameter shadows the field, so this overload deletes the given id and leaves the
    ''' instance's own id unused.
    ''' </summary>
    Public Function DELETE(ByVal ID_RUCENIE As String) As Boolean
        strSQL = " DELETE FROM C_RUCENIE"
        strSQL += " WHERE " & " ID_RUCENIE = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_RUCENIE)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes every row of C_RUCENIE; exceptions are swallowed and reported as False.
    ''' </summary>
    Public Function DELETEALL() As Boolean
        strSQL = "DELETE FROM C_RUCENIE"
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inserts the five cached values, as set with FLUSH off or loaded by FILL, as a new row keyed
    ''' by ID_RUCENIE.
    ''' </summary>
    Public Function ADD() As Boolean
        prikaz.Parameters.Clear()
        Dim newNAZOV As New OleDbParameter
        Dim newPOZN1 As New OleDbParameter
        Dim newPOZN2 As New OleDbParameter
        Dim newPOZN3 As New OleDbParameter
        Dim newPOZN4 As New OleDbParameter

        Dim newID_RUCENIE As New OleDbParameter

        strSQL = " INSERT INTO C_RUCENIE(NAZOV, POZN1, POZN2, POZN3, POZN4, ID_RUCENIE)"
        strSQL += " VALUES (?, ?, ?, ?, ?, ?)"
        prikaz.CommandText = strSQL

        ' Nothing becomes DBNull.Value, and a DBNull already in the cache passes through as
        ' itself, so both end up as SQL NULL.
        If Not (sNAZOV Is Nothing AndAlso IsDBNull(sNAZOV) = False) Then
            newNAZOV.Value = sNAZOV
        Else
            newNAZOV.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(newNAZOV)

        If Not (sPOZN1 Is Nothing AndAlso IsDBNull(sPOZN1) = False) Then
            newPOZN1.Value = sPOZN1
        Else
            newPOZN1.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(newPOZN1)

        If Not (sPOZN2 Is Nothing AndAlso IsDBNull(sPOZN2) = False) Then
            newPOZN2.Value = sPOZN2
        Else
            newPOZN2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(newPOZN2)

        If Not (sPOZN3 Is Nothing AndAlso IsDBNull(sPOZN3) = False) Then
            newPOZN3.Value = sPOZN3
        Else
            newPOZN3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(newPOZN3)

        If Not (sPOZN4 Is Nothing AndAlso IsDBNull(sPOZN4) = False) Then
            newPOZN4.Value = sPOZN4
        Else
            newPOZN4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(newPOZN4)

        ' Bound directly rather than through AddIdParameter, with the same effect; it must stay
        ' last to match the sixth placeholder.
        newID_RUCENIE.Value = ID_RUCENIE
        prikaz.Parameters.Add(newID_RUCENIE)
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
    ''' Loads the five columns of this instance's row into the cache, so that later reads with FLUSH
    ''' off, ADD, UPDATE and the OnThread methods work on those values.
    ''' </summary>
    Public Function FILL() As Boolean
        strSQL = " SELECT NAZOV, POZN1, POZN2, POZN3, POZN4, ID_RUCENIE FROM C_RUCENIE"
        ' This first CommandText is replaced once the WHERE clause has been appended.
        prikaz.CommandText = strSQL
        strSQL += " WHERE "
        strSQL += " ID_RUCENIE = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_RUCENIE)
        myDao.SelectCommand = prikaz
        Dim DATA As New DataTable
        ' Fill runs outside the Try, so a query failure propagates to the caller; only errors
        ' while copying the values return False.
        myDao.Fill(DATA)
        Try
            ' If several rows match, the last one wins; if none match, the cache keeps its
            ' previous values and True is still returned.
            For i As Integer = 0 To DATA.Rows.Count - 1
                sNAZOV = DATA.Rows(i).Item("NAZOV")
                sPOZN1 = DATA.Rows(i).Item("POZN1")
                sPOZN2 = DATA.Rows(i).Item("POZN2")
                sPOZN3 = DATA.Rows(i).Item("POZN3")
                sPOZN4 = DATA.Rows(i).Item("POZN4")
            Next
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes all five cached values to the row in one statement; unlike the property setters it
    ''' leaves STAMP_TICKS unchanged, and it returns True even when no row has the id.
    ''' </summary>
    Public Function UPDATE() As Boolean
        prikaz.Parameters.Clear()
        Dim newNAZOV As New OleDbParameter
        Dim newPOZN1 As New OleDbParameter
        Dim newPOZN2 As New OleDbParameter
        Dim newPOZN3 As New OleDbParameter
        Dim newPOZN4 As New OleDbParameter
        strSQL = " UPDATE C_RUCENIE"
        strSQL += " SET  NAZOV=?,POZN1=?,POZN2=?,POZN3=?,POZN4=?"
        strSQL += " WHERE " & " ID_RUCENIE = ?"
        prikaz.CommandText = strSQL
        If Not (sNAZOV Is Nothing AndAlso IsDBNull(sNAZOV) = False) Then
            newNAZOV.Value = sNAZOV
        Else
            newNAZOV.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(newNAZOV)
        If Not (sPOZN1 Is Nothing AndAlso IsDBNull(sPOZN1) = False) Then
            newPOZN1.Value = sPOZN1
        Else
            newPOZN1.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(newPOZN1)
        If Not (sPOZN2 Is Nothing AndAlso IsDBNull(sPOZN2) = False) Then
            newPOZN2.Value = sPOZN2
        Else
            newPOZN2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(newPOZN2)
        If Not (sPOZN3 Is Nothing AndAlso IsDBNull(sPOZN3) = False) Then
            newPOZN3.Value = sPOZN3
        Else
            newPOZN3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(newPOZN3)
        If Not (sPOZN4 Is Nothing AndAlso IsDBNull(sPOZN4) = False) Then
            newPOZN4.Value = sPOZN4
        Else
            newPOZN4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(newPOZN4)
        ' The id goes last to match the WHERE placeholder that follows the five SET placeholders.
        AddIdParameter(ID_RUCENIE)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The parameter shadows the field. A database failure also returns False, so it looks the same
    ''' as a missing id.
    ''' </summary>
    Public Function EXISTS(ByVal ID_RUCENIE As String) As Boolean
        strSQL = " SELECT count(ID_RUCENIE) from C_RUCENIE"
        strSQL += " WHERE "
        strSQL += " ID_RUCENIE = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_RUCENIE)
        Try
            Dim n As Integer = prikaz.ExecuteScalar
            If n > 0 Then
                Return True
            Else
                Return False
            End If
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns all rows with non-negative ids in id order, which leaves out rows carrying the
    ''' negative ids produced in DeviceNew mode. The table is always passed through
    ''' html.ConvertTableHTML_back, whatever UseHtmlEncoding says.
    ''' </summary>
    Public Function SELECTDATA() As DataTable
        strSQL = "SELECT NAZOV, POZN1, POZN2, POZN3, POZN4, ID_RUCENIE FROM C_RUCENIE"
        strSQL += "  WHERE ID_RUCENIE>-1"
        strSQL += "  ORDER BY ID_RUCENIE"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim FOUND As New DataTable
        myDao.Fill(FOUND)
        html.ConvertTableHTML_back(FOUND, True)
        Return FOUND
    End Function

    ''' <summary>
    ''' Thread start wrapper around DELETE(); the Boolean result is discarded, so a failure shows
    ''' only in the debug output.
    ''' </summary>
    Public Sub DELETEOnThread()
        Thread.CurrentThread.IsBackground = True
        DELETE()
    End Sub


    ''' <summary>
    ''' Thread start wrapper around ADD(); its result is discarded in the same way.
    ''' </summary>
    Public Sub ADDOnThread()
        Thread.CurrentThread.IsBackground = True
        ADD()
    End Sub

    ''' <summary>
    ''' Thread start wrapper around UPDATE(); its result is discarded in the same way.
    ''' </summary>
    Public Sub UPDATEOnThread()
        Thread.CurrentThread.IsBackground = True
        UPDATE()
    End Sub

    ''' <summary>
    ''' Appends an unnamed parameter; because placeholders bind by position, the calls must come in
    ''' the same order as the question marks they fill.
    ''' </summary>
    Private Sub AddIdParameter(ByVal id As Object)
        Dim pId As New OleDbParameter
        pId.Value = id
        prikaz.Parameters.Add(pId)
    End Sub

End Class
