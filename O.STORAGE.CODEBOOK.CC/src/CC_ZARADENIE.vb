Imports System.Threading
Imports O.VAR.WEB

''' <summary>
''' CC_ZARADENIE
'''
''' </summary>
Public Class CC_ZARADENIE : Inherits cMain

    ''' <summary>
    ''' Binds the instance to one row key and points the shared command at the codebook connection
    ''' and the server connection. The key is stored as given and is later sent as the positional
    ''' key parameter of every per-row query.
    ''' </summary>
    Public Sub New(ByVal x_ID_ZARADENIE As String)
        ID_ZARADENIE = x_ID_ZARADENIE
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' Does the same connection setup but sets no key, so ID_ZARADENIE stays Nothing and
    ''' AddIdParameter sends DBNull. Under standard SQL a comparison with NULL is never true, so
    ''' per-row reads, updates and deletes match no row until a key is assigned.
    ''' </summary>
    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' Holds the last SQL text built by any member. ADD and FILL print it to the debug output when
    ''' they fail.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' Every member reuses this one command, which is why each clears Parameters before adding its
    ''' own. The ? placeholders are positional, so parameters must be added in the same order they
    ''' appear in the SQL text.
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command
    ''' <summary>
    ''' Untyped key of the row this instance reads and writes. Most per-row members use it through
    ''' AddIdParameter; ADD assigns it to its key parameter directly.
    ''' </summary>
    Public ID_ZARADENIE
    ''' <summary>
    ''' Untyped caches of the columns, filled by FILL or by the setters while FLUSH is False, and
    ''' read by ADD, UPDATE and the OnThread methods. FILL can leave DBNull in them, which is why
    ''' the getters, ADD and UPDATE check for DBNull as well as Nothing.
    ''' </summary>
    Private sNAZOV, sPOZN2, sPOZN1, sPOZN3, sPOZN4, sSKR, sID_PERSON, sSTAMP_TICKS
    ''' <summary>
    ''' With FLUSH True, every read queries the column for the current key and every write updates
    ''' it at once. With FLUSH False, both only use the cached field. The other column properties
    ''' below follow this same scheme.
    ''' </summary>
    Public Property NAZOV As String
        Get
            ' In live mode the cache is replaced by a fresh scalar. A missing row also yields
            ' Nothing, and any query failure is swallowed and turned into Nothing.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT NAZOV FROM C_ZARADENIE"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                AddIdParameter(ID_ZARADENIE)
                Try
                    sNAZOV = prikaz.ExecuteScalar
                    If sNAZOV Is DBNull.Value Then
                        sNAZOV = Nothing
                    End If
                Catch
                    sNAZOV = Nothing
                End Try
            End If
            ' This check is needed even when FLUSH is False, because FILL copies DBNull straight
            ' from the table into the cache.
            If sNAZOV Is DBNull.Value Then
                sNAZOV = Nothing
            End If
            ' Decoding is applied on every read and never stored, so the cache keeps the value
            ' exactly as it came from the database or the setter.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sNAZOV, True)
            Else
                Return sNAZOV
            End If
        End Get
        Set(value As String)
            ' A live write goes straight to the database and leaves sNAZOV unchanged, so a later
            ' read with FLUSH False still returns the old cached value.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim ppNAZOV As New OleDb.OleDbParameter
                Dim pSTAMP_TICKS As New OleDb.OleDbParameter
                strSQL = "UPDATE C_ZARADENIE"
                strSQL = strSQL & " SET NAZOV = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                ' Because value is a String, IsDBNull is False here and the test reduces to "not
                ' Nothing". Nothing is written as NULL, while an empty string is written as an
                ' empty string.
                If Not value Is Nothing Or IsDBNull(value) Then
                    ppNAZOV.Value = value
                Else
                    ppNAZOV.Value = DBNull.Value
                End If
                ' Every single-column write also restamps the row with the current DateTime ticks
                ' (100-nanosecond units), so STAMP_TICKS reflects the last change to any column.
                pSTAMP_TICKS.Value = Date.Now.Ticks
                ' The order matters: the column value, then the stamp, then the key appended by
                ' AddIdParameter, matching the three ? in the UPDATE text.
                prikaz.Parameters.Add(ppNAZOV)
                prikaz.Parameters.Add(pSTAMP_TICKS)
                AddIdParameter(ID_ZARADENIE)
                ' This call is not wrapped in Try, so a failed write raises to the caller, unlike
                ' the getter, which hides failures.
                prikaz.ExecuteNonQuery()
            Else
                ' In cached mode the value is only kept until ADD, UPDATE or NAZOVOnThread writes
                ' it out.
                If value Is Nothing Then
                    sNAZOV = Nothing
                Else
                    sNAZOV = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Uses the same read/write scheme as NAZOV, applied to column POZN2.
    ''' </summary>
    Public Property POZN2 As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT POZN2 FROM C_ZARADENIE"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                AddIdParameter(ID_ZARADENIE)
                Try
                    ' ExecuteScalar gives Nothing when no row has this key, so an unknown key
                    ' reads as Nothing, just like a NULL column.
                    sPOZN2 = prikaz.ExecuteScalar
                    If sPOZN2 Is DBNull.Value Then
                        sPOZN2 = Nothing
                    End If
                Catch
                    sPOZN2 = Nothing
                End Try
            End If
            If sPOZN2 Is DBNull.Value Then
                sPOZN2 = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sPOZN2, True)
            Else
                Return sPOZN2
            End If
        End Get
        Set(value As String)
            ' The live write restamps the row exactly as the NAZOV setter does; the cached sPOZN2
            ' is not touched.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim ppPOZN2 As New OleDb.OleDbParameter
                Dim pSTAMP_TICKS As New OleDb.OleDbParameter
                strSQL = "UPDATE C_ZARADENIE"
                strSQL = strSQL & " SET POZN2 = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                If Not value Is Nothing Or IsDBNull(value) Then
                    ppPOZN2.Value = value
                Else
                    ppPOZN2.Value = DBNull.Value
                End If
                pSTAMP_TICKS.Value = Date.Now.Ticks
                prikaz.Parameters.Add(ppPOZN2)
                prikaz.Parameters.Add(pSTAMP_TICKS)
                AddIdParameter(ID_ZARADENIE)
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
    ''' Uses the same scheme for column POZN1. The properties are declared in the column order used
    ''' by ADD, UPDATE and COPY.
    ''' </summary>
    Public Property POZN1 As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT POZN1 FROM C_ZARADENIE"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                AddIdParameter(ID_ZARADENIE)
                Try
                    sPOZN1 = prikaz.ExecuteScalar
                    If sPOZN1 Is DBNull.Value Then
                        sPOZN1 = Nothing
                    End If
                Catch
                    sPOZN1 = Nothing
                End Try
            End If
            If sPOZN1 Is DBNull.Value Then
                sPOZN1 = Nothing
            End If
            ' When UseHtmlEncoding is False, the raw cached text is returned, including any markup
            ' stored in the column.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sPOZN1, True)
            Else
                Return sPOZN1
            End If
        End Get
        Set(value As String)
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim ppPOZN1 As New OleDb.OleDbParameter
                Dim pSTAMP_TICKS As New OleDb.OleDbParameter
                strSQL = "UPDATE C_ZARADENIE"
                strSQL = strSQL & " SET POZN1 = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                If Not value Is Nothing Or IsDBNull(value) Then
                    ppPOZN1.Value = value
                Else
                    ppPOZN1.Value = DBNull.Value
                End If
                pSTAMP_TICKS.Value = Date.Now.Ticks
                prikaz.Parameters.Add(ppPOZN1)
                prikaz.Parameters.Add(pSTAMP_TICKS)
                AddIdParameter(ID_ZARADENIE)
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
    ''' Uses the same scheme for column POZN3.
    ''' </summary>
    Public Property POZN3 As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT POZN3 FROM C_ZARADENIE"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                AddIdParameter(ID_ZARADENIE)
                Try
                    sPOZN3 = prikaz.ExecuteScalar
                    If sPOZN3 Is DBNull.Value Then
                        sPOZN3 = Nothing
                    End If
                Catch
                    sPOZN3 = Nothing
                End Try
            End If
            If sPOZN3 Is DBNull.Value Then
                sPOZN3 = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sPOZN3, True)
            Else
                Return sPOZN3
            End If
        End Get
        Set(value As String)
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim ppPOZN3 As New OleDb.OleDbParameter
                Dim pSTAMP_TICKS As New OleDb.OleDbParameter
                strSQL = "UPDATE C_ZARADENIE"
                strSQL = strSQL & " SET POZN3 = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                ' Nothing becomes NULL, while any other string, including an empty one, is stored
                ' as given.
                If Not value Is Nothing Or IsDBNull(value) Then
                    ppPOZN3.Value = value
                Else
                    ppPOZN3.Value = DBNull.Value
                End If
                pSTAMP_TICKS.Value = Date.Now.Ticks
                prikaz.Parameters.Add(ppPOZN3)
                prikaz.Parameters.Add(pSTAMP_TICKS)
                AddIdParameter(ID_ZARADENIE)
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
    ''' Uses the same scheme for column POZN4.
    ''' </summary>
    Public Property POZN4 As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT POZN4 FROM C_ZARADENIE"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                AddIdParameter(ID_ZARADENIE)
                Try
                    sPOZN4 = prikaz.ExecuteScalar
                    If sPOZN4 Is DBNull.Value Then
                        sPOZN4 = Nothing
                    End If
                Catch
                    sPOZN4 = Nothing
                End Try
            End If
            If sPOZN4 Is DBNull.Value Then
                sPOZN4 = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sPOZN4, True)
            Else
                Return sPOZN4
            End If
        End Get
        Set(value As String)
            ' Both branches return nothing to the caller; only the live branch can raise, since
            ' ExecuteNonQuery runs outside a Try.
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim ppPOZN4 As New OleDb.OleDbParameter
                Dim pSTAMP_TICKS As New OleDb.OleDbParameter
                strSQL = "UPDATE C_ZARADENIE"
                strSQL = strSQL & " SET POZN4 = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                If Not value Is Nothing Or IsDBNull(value) Then
                    ppPOZN4.Value = value
                Else
                    ppPOZN4.Value = DBNull.Value
                End If
                pSTAMP_TICKS.Value = Date.Now.Ticks
                prikaz.Parameters.Add(ppPOZN4)
                prikaz.Parameters.Add(pSTAMP_TICKS)
                AddIdParameter(ID_ZARADENIE)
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
    ''' Uses the same scheme for column SKR.
    ''' </summary>
    Public Property SKR As String
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT SKR FROM C_ZARADENIE"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                AddIdParameter(ID_ZARADENIE)
                Try
                    sSKR = prikaz.ExecuteScalar
                    If sSKR Is DBNull.Value Then
                        sSKR = Nothing
                    End If
                Catch
                    sSKR = Nothing
                End Try
            End If
            If sSKR Is DBNull.Value Then
                sSKR = Nothing
            End If
            ' Decoding applies here as it does to every string column, so SKR is returned decoded
            ' whenever UseHtmlEncoding is set.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sSKR, True)
            Else
                Return sSKR
            End If
        End Get
        Set(value As String)
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim ppSKR As New OleDb.OleDbParameter
                Dim pSTAMP_TICKS As New OleDb.OleDbParameter
                strSQL = "UPDATE C_ZARADENIE"
                strSQL = strSQL & " SET SKR = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                If Not value Is Nothing Or IsDBNull(value) Then
                    ppSKR.Value = value
                Else
                    ppSKR.Value = DBNull.Value
                End If
                pSTAMP_TICKS.Value = Date.Now.Ticks
                prikaz.Parameters.Add(ppSKR)
                prikaz.Parameters.Add(pSTAMP_TICKS)
                AddIdParameter(ID_ZARADENIE)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sSKR = Nothing
                Else
                    sSKR = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' ID_PERSON is an Integer, so the getter returns 0 whenever the cache holds Nothing (a NULL
    ''' column, a missing row or a failed query). Callers cannot tell that 0 apart from a stored 0.
    ''' </summary>
    Public Property ID_PERSON As Integer
        Get
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT ID_PERSON FROM C_ZARADENIE"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                AddIdParameter(ID_ZARADENIE)
                Try
                    ' The scalar is kept as the provider's object, and conversion to Integer
                    ' happens only on return.
                    sID_PERSON = prikaz.ExecuteScalar
                    If sID_PERSON Is DBNull.Value Then
                        sID_PERSON = Nothing
                    End If
                Catch
                    sID_PERSON = Nothing
                End Try
            End If
            If sID_PERSON Is DBNull.Value Then
                sID_PERSON = Nothing
            End If
            ' Nothing converts to 0 here, while a stored value that cannot convert to Integer
            ' raises at this point.
            Return sID_PERSON
        End Get
        Set(value As Integer)
            If FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim ppID_PERSON As New OleDb.OleDbParameter
                Dim pSTAMP_TICKS As New OleDb.OleDbParameter
                strSQL = "UPDATE C_ZARADENIE"
                strSQL = strSQL & " SET ID_PERSON = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_ZARADENIE = ?"
                prikaz.CommandText = strSQL
                ' An Integer is never Nothing, so the value is always written as given and this
                ' setter cannot store NULL.
                If (True) Then
                    ppID_PERSON.Value = value
                Else
                    ppID_PERSON.Value = DBNull.Value
                End If
                pSTAMP_TICKS.Value = Date.Now.Ticks
                prikaz.Parameters.Add(ppID_PERSON)
                prikaz.Parameters.Add(pSTAMP_TICKS)
                AddIdParameter(ID_ZARADENIE)
                prikaz.ExecuteNonQuery()
            Else
                ' The cache likewise always takes the value, so a 0 set here is later written by
                ' ADD or UPDATE as 0, not NULL.
                If (False) Then
                    sID_PERSON = Nothing
                Else
                    sID_PERSON = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each read returns the current DateTime ticks and also stores them in sSTAMP_TICKS. Reading
    ''' this before ADD or UPDATE therefore makes them write the current time; otherwise they write
    ''' what FILL loaded, or NULL. Two reads one second apart differ by 10,000,000.
    ''' </summary>
    Public ReadOnly Property STAMP_TICKS As Long
        Get
            sSTAMP_TICKS = Date.Now.Ticks
            Return sSTAMP_TICKS
        End Get
    End Property
    ''' <summary>
    ''' Returns a key value derived from the table. On failure it returns 0, which includes an empty
    ''' table, where the scalar is DBNull and cannot convert to Integer.
    ''' </summary>
    Public ReadOnly Property maxID_ZARADENIE As Integer
        Get
            prikaz.Parameters.Clear()
            ' In the ODBC branch this text is replaced before anything runs.
            strSQL = " SELECT max(ID_ZARADENIE)"
            strSQL = strSQL & " FROM C_ZARADENIE"
            prikaz.CommandText = strSQL
            Try
                ' ODBC mode works down from the smallest key: minimum minus 2, capped at -2. A
                ' minimum of 5 gives 3, which is not negative, so the result is -2; a minimum of
                ' -4 gives -6.
                If O.VAR.SharedVariables.Mode = O.VAR.eMode.myOLEDB_ODBC Then
                    Dim vysledok As Integer
                    strSQL = " SELECT min(ID_ZARADENIE)"
                    strSQL = strSQL & " FROM C_ZARADENIE"
                    prikaz.CommandText = strSQL
                    vysledok = prikaz.ExecuteScalar
                    vysledok = vysledok - 2
                    If vysledok >= 0 Then
                        vysledok = -2
                    End If
                    Return vysledok
                Else
                    ' The scalar is converted to Integer on return; DBNull from an empty table
                    ' throws and lands in the Catch.
                    Return prikaz.ExecuteScalar()
                End If
            Catch
                Debug.Write(Err.Description)
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the smallest key. If the query or conversion fails, the Get ends without a Return
    ''' and yields the Integer default, 0.
    ''' </summary>
    Public ReadOnly Property minID_ZARADENIE As Integer
        Get
            prikaz.Parameters.Clear()
            strSQL = " SELECT min(ID_ZARADENIE)"
            strSQL = strSQL & " FROM C_ZARADENIE"
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar()
            Catch
                Debug.Write(Err.Description)
            End Try
        End Get
    End Property
#Region "Codebooks generator"
    ''' <summary>
    ''' Counts the rows of C_ZARADENIE, filtered by con, which is inserted as raw SQL after WHERE
    ''' and may refer to the table through alias a. On failure the Get falls through and returns 0.
    ''' </summary>
    Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            strSQL = " SELECT count(*) "
            strSQL = strSQL & " FROM C_ZARADENIE a "
            ' In VB, Nothing compares equal to "", so both an empty and a Nothing condition count
            ' every row.
            If con <> "" Then strSQL = strSQL & " WHERE " & con
            prikaz.Parameters.Clear()
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar()
            Catch
                Debug.Write(Err.Description)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Serves as a thread entry point. It marks the thread as background so it does not keep the
    ''' process alive, forces live mode, pushes the cached sNAZOV through the setter to the
    ''' database, then restores the caller's FLUSH. FLUSH is instance state, so other members of
    ''' this instance running meanwhile also see live mode.
    ''' </summary>
    Public Sub NAZOVOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim _ORIGINAL As Boolean = FLUSH
        FLUSH = True
        ' The untyped cache is converted to String on assignment to the property; a cached Nothing
        ' reaches the setter as Nothing and is written as NULL.
        NAZOV = sNAZOV
        FLUSH = _ORIGINAL
    End Sub
    ''' <summary>
    ''' Does the same as NAZOVOnThread for POZN2.
    ''' </summary>
    Public Sub POZN2OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim _ORIGINAL As Boolean = FLUSH
        FLUSH = True
        POZN2 = sPOZN2
        FLUSH = _ORIGINAL
    End Sub
    ''' <summary>
    ''' Does the same for POZN1.
    ''' </summary>
    Public Sub POZN1OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim _ORIGINAL As Boolean = FLUSH
        FLUSH = True
        POZN1 = sPOZN1
        FLUSH = _ORIGINAL
    End Sub
    ''' <summary>
    ''' Does the same for POZN3.
    ''' </summary>
    Public Sub POZN3OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim _ORIGINAL As Boolean = FLUSH
        FLUSH = True
        POZN3 = sPOZN3
        FLUSH = _ORIGINAL
    End Sub
    ''' <summary>
    ''' Does the same for POZN4.
    ''' </summary>
    Public Sub POZN4OnThread()
        Thread.CurrentThread.IsBackground = True
        Dim _ORIGINAL As Boolean = FLUSH
        FLUSH = True
        POZN4 = sPOZN4
        FLUSH = _ORIGINAL
    End Sub
    ''' <summary>
    ''' Does the same for SKR.
    ''' </summary>
    Public Sub SKROnThread()
        Thread.CurrentThread.IsBackground = True
        Dim _ORIGINAL As Boolean = FLUSH
        FLUSH = True
        SKR = sSKR
        FLUSH = _ORIGINAL
    End Sub
    ''' <summary>
    ''' A cached Nothing converts to 0 when passed to the Integer setter, so this writes 0 rather
    ''' than NULL.
    ''' </summary>
    Public Sub ID_PERSONOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim _ORIGINAL As Boolean = FLUSH
        FLUSH = True
        ID_PERSON = sID_PERSON
        FLUSH = _ORIGINAL
    End Sub
    ''' <summary>
    ''' Duplicates the row keyed sourceID under destinationID inside the database, copying every
    ''' other column, including the stored stamp, unchanged. If sourceID matches no row, nothing is
    ''' inserted and True is still returned; any error returns False.
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        strSQL = " INSERT INTO C_ZARADENIE(NAZOV, POZN2, POZN1, POZN3, POZN4, SKR, ID_PERSON, STAMP_TICKS, ID_ZARADENIE)"
        strSQL = strSQL & " SELECT NAZOV, POZN2, POZN1, POZN3, POZN4, SKR, ID_PERSON, STAMP_TICKS, ? FROM C_ZARADENIE"
        strSQL = strSQL & "  WHERE ID_ZARADENIE = ?"
        Try
            prikaz.Parameters.Clear()
            ' The destination ? comes first in the text (in the SELECT list) and the source ?
            ' second (in WHERE), so the parameters are added in that order.
            Dim pDestinationID As New OleDb.OleDbParameter
            ' A Nothing destination becomes an empty string, not NULL.
            pDestinationID.Value = If(destinationID, String.Empty)
            prikaz.Parameters.Add(pDestinationID)
            AddIdParameter(sourceID)
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes the row for this instance's key. True only means the statement ran, even if no row
    ''' matched.
    ''' </summary>
    Public Function DELETE() As Boolean
        prikaz.Parameters.Clear()
        strSQL = " DELETE FROM C_ZARADENIE"
        strSQL = strSQL & " WHERE  ID_ZARADENIE = ?"
        prikaz.CommandText = strSQL
        AddIdParameter(ID_ZARADENIE)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' This overload takes the key explicitly; the parameter shadows the field, so the instance key
    ''' is ignored and left unchanged.
    ''' </summary>
    Public Function DELETE(ByVal ID_ZARADENIE As String) As Boolean
        prikaz.Parameters.Clear()
        strSQL = " DELETE FROM C_ZARADENIE"
        strSQL = strSQL & " WHERE  ID_ZARADENIE = ?"
        prikaz.CommandText = strSQL
        AddIdParameter(ID_ZARADENIE)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes every row of C_ZARADENIE, negative keys included, with no filter. Any error returns
    ''' False.
    ''' </summary>
    Public Function DELETEALL() As Boolean
        prikaz.Parameters.Clear()
        strSQL = "DELETE FROM C_ZARADENIE"
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inserts one row built from the cached fields plus the current key. The stamp is written only
    ''' as the cache holds it, so reading STAMP_TICKS first is what stores the current time.
    ''' </summary>
    Public Function ADD() As Boolean
        prikaz.Parameters.Clear()
        Dim pID_ZARADENIE As New OleDb.OleDbParameter
        Dim pNAZOV As New OleDb.OleDbParameter
        Dim pPOZN2 As New OleDb.OleDbParameter
        Dim pPOZN1 As New OleDb.OleDbParameter
        Dim pPOZN3 As New OleDb.OleDbParameter
        Dim pPOZN4 As New OleDb.OleDbParameter
        Dim pSKR As New OleDb.OleDbParameter
        Dim pID_PERSON As New OleDb.OleDbParameter
        Dim pSTAMP_TICKS As New OleDb.OleDbParameter
        strSQL = " INSERT INTO C_ZARADENIE(NAZOV, POZN2, POZN1, POZN3, POZN4, SKR, ID_PERSON, STAMP_TICKS, ID_ZARADENIE)"
        strSQL = strSQL & " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)"
        prikaz.CommandText = strSQL
        ' This is True when the cache is not Nothing or is DBNull. Nothing becomes DBNull here and
        ' DBNull passes through unchanged, so both end up as NULL.
        If Not (sNAZOV Is Nothing And IsDBNull(sNAZOV) = False) Then
            pNAZOV.Value = sNAZOV
        Else
            pNAZOV.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pNAZOV)
        If Not (sPOZN2 Is Nothing And IsDBNull(sPOZN2) = False) Then
            pPOZN2.Value = sPOZN2
        Else
            pPOZN2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pPOZN2)
        If Not (sPOZN1 Is Nothing And IsDBNull(sPOZN1) = False) Then
            pPOZN1.Value = sPOZN1
        Else
            pPOZN1.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pPOZN1)
        If Not (sPOZN3 Is Nothing And IsDBNull(sPOZN3) = False) Then
            pPOZN3.Value = sPOZN3
        Else
            pPOZN3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pPOZN3)
        If Not (sPOZN4 Is Nothing And IsDBNull(sPOZN4) = False) Then
            pPOZN4.Value = sPOZN4
        Else
            pPOZN4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pPOZN4)
        If Not (sSKR Is Nothing And IsDBNull(sSKR) = False) Then
            pSKR.Value = sSKR
        Else
            pSKR.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pSKR)
        If Not (sID_PERSON Is Nothing And IsDBNull(sID_PERSON) = False) Then
            pID_PERSON.Value = sID_PERSON
        Else
            pID_PERSON.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pID_PERSON)
        If Not (sSTAMP_TICKS Is Nothing And IsDBNull(sSTAMP_TICKS) = False) Then
            pSTAMP_TICKS.Value = sSTAMP_TICKS
        Else
            pSTAMP_TICKS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pSTAMP_TICKS)
        ' The key is set directly rather than through AddIdParameter and is added last to match
        ' ID_ZARADENIE at the end of the column list.
        pID_ZARADENIE.Value = ID_ZARADENIE
        prikaz.Parameters.Add(pID_ZARADENIE)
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
    ''' Loads all cached fields for the current key with one SELECT. Fill runs outside the Try, so
    ''' connection or SQL failures raise; only errors while copying values return False.
    ''' </summary>
    Public Function FILL() As Boolean
        prikaz.Parameters.Clear()
        strSQL = " SELECT NAZOV, POZN2, POZN1, POZN3, POZN4, SKR, ID_PERSON, STAMP_TICKS, ID_ZARADENIE FROM C_ZARADENIE"
        ' This first CommandText is overwritten two lines below; only the text with WHERE is run.
        prikaz.CommandText = strSQL
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_ZARADENIE = ?"
        prikaz.CommandText = strSQL
        AddIdParameter(ID_ZARADENIE)
        myDao.SelectCommand = prikaz
        Dim dataTable As New DataTable
        myDao.Fill(dataTable)
        Try
            Dim irow As Integer
            ' If no row matches, the loop does nothing, the caches keep their earlier values and
            ' True is still returned. With several matches, the last row wins.
            For irow = 0 To dataTable.Rows.Count - 1
                ' Values are copied raw, so NULL columns leave DBNull in the caches, which the
                ' getters, ADD and UPDATE later map to Nothing or NULL.
                sNAZOV = dataTable.Rows(irow)("NAZOV")
                sPOZN2 = dataTable.Rows(irow)("POZN2")
                sPOZN1 = dataTable.Rows(irow)("POZN1")
                sPOZN3 = dataTable.Rows(irow)("POZN3")
                sPOZN4 = dataTable.Rows(irow)("POZN4")
                sSKR = dataTable.Rows(irow)("SKR")
                sID_PERSON = dataTable.Rows(irow)("ID_PERSON")
                sSTAMP_TICKS = dataTable.Rows(irow)("STAMP_TICKS")
            Next irow
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes all cached fields back to the current key's row in one statement, with the same NULL
    ''' handling as ADD. The key is added last, after the stamp, to match the WHERE placeholder.
    ''' </summary>
    Public Function UPDATE() As Boolean
        prikaz.Parameters.Clear()
        Dim pNAZOV As New OleDb.OleDbParameter
        Dim pPOZN2 As New OleDb.OleDbParameter
        Dim pPOZN1 As New OleDb.OleDbParameter
        Dim pPOZN3 As New OleDb.OleDbParameter
        Dim pPOZN4 As New OleDb.OleDbParameter
        Dim pSKR As New OleDb.OleDbParameter
        Dim pID_PERSON As New OleDb.OleDbParameter
        Dim pSTAMP_TICKS As New OleDb.OleDbParameter
        strSQL = " UPDATE C_ZARADENIE"
        strSQL = strSQL & " SET  NAZOV=?,POZN2=?,POZN1=?,POZN3=?,POZN4=?,SKR=?,ID_PERSON=?,STAMP_TICKS=?"
        strSQL = strSQL & " WHERE  ID_ZARADENIE = ?"
        prikaz.CommandText = strSQL
        If Not (sNAZOV Is Nothing And IsDBNull(sNAZOV) = False) Then
            pNAZOV.Value = sNAZOV
        Else
            pNAZOV.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pNAZOV)
        If Not (sPOZN2 Is Nothing And IsDBNull(sPOZN2) = False) Then
            pPOZN2.Value = sPOZN2
        Else
            pPOZN2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pPOZN2)
        If Not (sPOZN1 Is Nothing And IsDBNull(sPOZN1) = False) Then
            pPOZN1.Value = sPOZN1
        Else
            pPOZN1.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pPOZN1)
        If Not (sPOZN3 Is Nothing And IsDBNull(sPOZN3) = False) Then
            pPOZN3.Value = sPOZN3
        Else
            pPOZN3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pPOZN3)
        If Not (sPOZN4 Is Nothing And IsDBNull(sPOZN4) = False) Then
            pPOZN4.Value = sPOZN4
        Else
            pPOZN4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pPOZN4)
        If Not (sSKR Is Nothing And IsDBNull(sSKR) = False) Then
            pSKR.Value = sSKR
        Else
            pSKR.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pSKR)
        If Not (sID_PERSON Is Nothing And IsDBNull(sID_PERSON) = False) Then
            pID_PERSON.Value = sID_PERSON
        Else
            pID_PERSON.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pID_PERSON)
        ' The stamp also comes from the cache, so unless STAMP_TICKS was read or FILL ran, the row
        ' gets NULL or an older stamp.
        If Not (sSTAMP_TICKS Is Nothing And IsDBNull(sSTAMP_TICKS) = False) Then
            pSTAMP_TICKS.Value = sSTAMP_TICKS
        Else
            pSTAMP_TICKS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(pSTAMP_TICKS)
        AddIdParameter(ID_ZARADENIE)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when the count for the given key is above zero; the parameter shadows the
    ''' instance key. Errors also return False, so a failed query looks the same as a missing row.
    ''' </summary>
    Public Function EXISTS(ByVal ID_ZARADENIE As String) As Boolean
        prikaz.Parameters.Clear()
        strSQL = " SELECT count(ID_ZARADENIE) from C_ZARADENIE"
        strSQL = strSQL & " WHERE  ID_ZARADENIE = ?"
        prikaz.CommandText = strSQL
        AddIdParameter(ID_ZARADENIE)
        Try
            Dim pocet As Integer = prikaz.ExecuteScalar()
            If pocet > 0 Then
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
    ''' Returns the rows with keys greater than -1 in ascending key order, so negative keys are left
    ''' out, such as every value the ODBC branch of maxID_ZARADENIE yields. The whole table is
    ''' passed through ConvertTableHTML_back whatever UseHtmlEncoding holds.
    ''' </summary>
    Public Function SELECTDATA() As DataTable
        strSQL = "SELECT NAZOV, POZN2, POZN1, POZN3, POZN4, SKR, ID_PERSON, STAMP_TICKS, ID_ZARADENIE FROM C_ZARADENIE"
        strSQL = strSQL & "  WHERE ID_ZARADENIE>-1"
        strSQL = strSQL & "  ORDER BY ID_ZARADENIE"
        prikaz.Parameters.Clear()
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim dataTable As New DataTable
        myDao.Fill(dataTable)
        O.SS.html.ConvertTableHTML_back(dataTable, True)
        Return dataTable
    End Function
    ''' <summary>
    ''' Thread entry point that marks the thread as background and runs DELETE. The Boolean result
    ''' is discarded, so a failure shows only in the debug output.
    ''' </summary>
    Public Sub DELETEOnThread()
        Thread.CurrentThread.IsBackground = True
        DELETE()
    End Sub
    ''' <summary>
    ''' Thread entry point for ADD; its result is discarded the same way.
    ''' </summary>
    Public Sub ADDOnThread()
        Thread.CurrentThread.IsBackground = True
        ADD()
    End Sub
    ''' <summary>
    ''' Thread entry point for UPDATE; its result is discarded the same way.
    ''' </summary>
    Public Sub UPDATEOnThread()
        Thread.CurrentThread.IsBackground = True
        UPDATE()
    End Sub
    ''' <summary>
    ''' Builds the key parameter used by most queries: Nothing becomes DBNull and any other value is
    ''' passed as given. It is appended to the end of the current list, so callers add it after all
    ''' SET parameters.
    ''' </summary>
    Private Sub AddIdParameter(ByVal id As Object)
        Dim pID As New OleDb.OleDbParameter
        If id Is Nothing Then
            pID.Value = DBNull.Value
        Else
            pID.Value = id
        End If
        prikaz.Parameters.Add(pID)
    End Sub
#End Region
End Class
