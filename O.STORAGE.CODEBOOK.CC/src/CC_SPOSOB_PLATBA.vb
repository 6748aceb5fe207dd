Imports System.Data.OleDb

Partial Public Class CC_SPOSOB_PLATBA
    Inherits cMain

#Region "Variables"
    ''' <summary>
    ''' Holds the SQL text last built by any member; ADD and FILL write it to debug output when they
    ''' fail, so it shows the statement that broke.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' One command object serves every member of the instance. Each member therefore sets
    ''' CommandText again, and members that bind ? clear Parameters before adding their own. Two
    ''' threads using one instance at the same time share this object.
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command
    ''' <summary>
    ''' The cache fields are untyped, so they can hold Nothing, a DBNull copied by FILL, or a value.
    ''' FILL and the setters with FLUSH off fill them; ADD, UPDATE and the OnThread methods read
    ''' them.
    ''' </summary>
    Private sN_SPOSOB_PLATBA
    Private sPOZN
    Private sZRUS
    Private sSTAMP_TIME
    Private sSTAMP_USER
    Private sID_PERSON
    ''' <summary>
    ''' Only FILL and the STAMP_TICKS getter set this; ADD and UPDATE write whatever it holds at
    ''' that moment.
    ''' </summary>
    Private sSTAMP_TICKS
#End Region
    ''' <summary>
    ''' The key is stored as given. Both constructors point the command at the local codebook
    ''' connection and at the server connection, with IsCodebook set.
    ''' </summary>
    Public Sub New(ByVal x_ID_SPOSOB_PLATBA As String)
        ID_SPOSOB_PLATBA = x_ID_SPOSOB_PLATBA
        prikaz.ConnectionLocal = O.Var.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = O.Var.Connect.ConnectionServer
    End Sub
    Public Sub New()
        prikaz.ConnectionLocal = O.Var.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = O.Var.Connect.ConnectionServer
    End Sub

#Region "Property"

    ''' <summary>
    ''' Key of the row that every single-row member reads or writes. As an Object it is bound with
    ''' the type the caller supplied, a String when set by the constructor.
    ''' </summary>
    Public ID_SPOSOB_PLATBA As Object

    Public Property N_SPOSOB_PLATBA() As String
        Get
            ' With FLUSH set, each read queries the row for the current key; otherwise the cached
            ' value is returned. A missing row or a failed query leaves Nothing.
            If FLUSH Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT N_SPOSOB_PLATBA FROM C_SPOSOB_PLATBA"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                Try
                    sN_SPOSOB_PLATBA = prikaz.ExecuteScalar

                    If sN_SPOSOB_PLATBA Is System.DBNull.Value Then
                        sN_SPOSOB_PLATBA = Nothing
                    End If

                Catch
                    sN_SPOSOB_PLATBA = Nothing
                End Try
            End If

            ' Also catches a DBNull cached by FILL, which copies column values as they are.
            If sN_SPOSOB_PLATBA Is System.DBNull.Value Then
                sN_SPOSOB_PLATBA = Nothing
            End If
            ' The HTML conversion runs only on the value returned; the cache and the database keep
            ' the stored text.
            If UseHtmlEncoding Then
                Return SS.Html.ConvertToHTML_back(sN_SPOSOB_PLATBA, True)
            End If
            Return sN_SPOSOB_PLATBA
        End Get
        Set(ByVal Value As String)
            ' With FLUSH set, the setter writes straight to the row and stamps STAMP_TICKS with
            ' the current local ticks, but leaves the cache as it was. Otherwise it only caches
            ' the value for ADD or UPDATE. An exception from ExecuteNonQuery is not caught here.
            If (FLUSH = True) Then
                prikaz.Parameters.Clear()
                Dim paraN_SPOSOB_PLATBA As New OleDbParameter
                Dim paraSTAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE C_SPOSOB_PLATBA"
                strSQL = strSQL & " SET N_SPOSOB_PLATBA = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL

                ' A Nothing string is sent as NULL; any other text, an empty string included, is
                ' sent as it is.
                If Not Value Is Nothing OrElse IsDBNull(Value) Then
                    paraN_SPOSOB_PLATBA.Value = Value
                Else
                    paraN_SPOSOB_PLATBA.Value = DBNull.Value
                End If
                paraSTAMP_TICKS.Value = DateTime.Now.Ticks
                ' OLE DB binds ? placeholders by position, so the value, the stamp and the key are
                ' added in the order they appear in the SQL.
                prikaz.Parameters.Add(paraN_SPOSOB_PLATBA)
                prikaz.Parameters.Add(paraSTAMP_TICKS)
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                prikaz.ExecuteNonQuery()
            Else
                If Value Is Nothing Then
                    sN_SPOSOB_PLATBA = Nothing
                Else
                    sN_SPOSOB_PLATBA = Value
                End If
            End If
        End Set
    End Property

    Public Property POZN() As String
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT POZN FROM C_SPOSOB_PLATBA"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                Try
                    sPOZN = prikaz.ExecuteScalar

                    If sPOZN Is System.DBNull.Value Then
                        sPOZN = Nothing
                    End If

                Catch
                    sPOZN = Nothing
                End Try
            End If

            If sPOZN Is System.DBNull.Value Then
                sPOZN = Nothing
            End If
            If UseHtmlEncoding Then
                Return SS.Html.ConvertToHTML_back(sPOZN, True)
            End If
            Return sPOZN
        End Get
        Set(ByVal Value As String)
            If (FLUSH = True) Then
                prikaz.Parameters.Clear()
                Dim paraPOZN As New OleDbParameter
                Dim paraSTAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE C_SPOSOB_PLATBA"
                strSQL = strSQL & " SET POZN = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL

                If Not Value Is Nothing OrElse IsDBNull(Value) Then
                    paraPOZN.Value = Value
                Else
                    paraPOZN.Value = DBNull.Value
                End If
                paraSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(paraPOZN)
                prikaz.Parameters.Add(paraSTAMP_TICKS)
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                prikaz.ExecuteNonQuery()
            Else
                If Value Is Nothing Then
                    sPOZN = Nothing
                Else
                    sPOZN = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' As an Integer property, a Nothing from a missing row, a NULL column or a failed query comes
    ''' back as 0, so a stored 0 and no row look the same.
    ''' </summary>
    Public Property ZRUS() As Integer
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT ZRUS FROM C_SPOSOB_PLATBA"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                Try
                    sZRUS = prikaz.ExecuteScalar

                    If sZRUS Is System.DBNull.Value Then
                        sZRUS = Nothing
                    End If

                Catch
                    sZRUS = Nothing
                End Try
            End If

            If sZRUS Is System.DBNull.Value Then
                sZRUS = Nothing
            End If
            Return sZRUS
        End Get
        Set(ByVal Value As Integer)
            If (FLUSH = True) Then
                prikaz.Parameters.Clear()
                Dim paraZRUS As New OleDbParameter
                Dim paraSTAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE C_SPOSOB_PLATBA"
                strSQL = strSQL & " SET ZRUS = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL

                ' The value is always written as given, so 0 is stored as 0 and never as NULL.
                If (True) Then
                    paraZRUS.Value = Value
                Else
                    paraZRUS.Value = DBNull.Value
                End If
                paraSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(paraZRUS)
                prikaz.Parameters.Add(paraSTAMP_TICKS)
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                prikaz.ExecuteNonQuery()
            Else
                If False Then
                    sZRUS = Nothing
                Else
                    sZRUS = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A missing row, a NULL column or a failed query leaves Nothing, which this DateTime property
    ''' returns as the default DateTime.
    ''' </summary>
    Public Property STAMP_TIME() As DateTime
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT STAMP_TIME FROM C_SPOSOB_PLATBA"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                Try
                    sSTAMP_TIME = prikaz.ExecuteScalar

                    If sSTAMP_TIME Is System.DBNull.Value Then
                        sSTAMP_TIME = Nothing
                    End If

                Catch
                    sSTAMP_TIME = Nothing
                End Try
            End If

            If sSTAMP_TIME Is System.DBNull.Value Then
                sSTAMP_TIME = Nothing
            End If
            Return sSTAMP_TIME
        End Get
        Set(ByVal Value As DateTime)
            If (FLUSH = True) Then
                prikaz.Parameters.Clear()
                Dim paraSTAMP_TIME As New OleDbParameter
                Dim paraSTAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE C_SPOSOB_PLATBA"
                strSQL = strSQL & " SET STAMP_TIME = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL


                ' A DateTime cannot be Nothing, so the value is sent without a NULL check.
                paraSTAMP_TIME.Value = Value
                paraSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(paraSTAMP_TIME)
                prikaz.Parameters.Add(paraSTAMP_TICKS)
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                prikaz.ExecuteNonQuery()
            Else

                sSTAMP_TIME = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as ZRUS: Nothing reads as 0 and the setter always writes the given Integer.
    ''' </summary>
    Public Property STAMP_USER() As Integer
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT STAMP_USER FROM C_SPOSOB_PLATBA"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                Try
                    sSTAMP_USER = prikaz.ExecuteScalar

                    If sSTAMP_USER Is System.DBNull.Value Then
                        sSTAMP_USER = Nothing
                    End If

                Catch
                    sSTAMP_USER = Nothing
                End Try
            End If

            If sSTAMP_USER Is System.DBNull.Value Then
                sSTAMP_USER = Nothing
            End If
            Return sSTAMP_USER
        End Get
        Set(ByVal Value As Integer)
            If (FLUSH = True) Then
                prikaz.Parameters.Clear()
                Dim paraSTAMP_USER As New OleDbParameter
                Dim paraSTAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE C_SPOSOB_PLATBA"
                strSQL = strSQL & " SET STAMP_USER = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL

                If (True) Then
                    paraSTAMP_USER.Value = Value
                Else
                    paraSTAMP_USER.Value = DBNull.Value
                End If
                paraSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(paraSTAMP_USER)
                prikaz.Parameters.Add(paraSTAMP_TICKS)
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                prikaz.ExecuteNonQuery()
            Else
                If False Then
                    sSTAMP_USER = Nothing
                Else
                    sSTAMP_USER = Value
                End If
            End If
        End Set
    End Property

    Public Property ID_PERSON() As Integer
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                strSQL = " SELECT ID_PERSON FROM C_SPOSOB_PLATBA"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                Try
                    sID_PERSON = prikaz.ExecuteScalar

                    If sID_PERSON Is System.DBNull.Value Then
                        sID_PERSON = Nothing
                    End If

                Catch
                    sID_PERSON = Nothing
                End Try
            End If

            If sID_PERSON Is System.DBNull.Value Then
                sID_PERSON = Nothing
            End If
            Return sID_PERSON
        End Get
        Set(ByVal Value As Integer)
            If (FLUSH = True) Then
                prikaz.Parameters.Clear()
                Dim paraID_PERSON As New OleDbParameter
                Dim paraSTAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE C_SPOSOB_PLATBA"
                strSQL = strSQL & " SET ID_PERSON = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
                prikaz.CommandText = strSQL

                If (True) Then
                    paraID_PERSON.Value = Value
                Else
                    paraID_PERSON.Value = DBNull.Value
                End If
                paraSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(paraID_PERSON)
                prikaz.Parameters.Add(paraSTAMP_TICKS)
                prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
                prikaz.ExecuteNonQuery()
            Else
                If False Then
                    sID_PERSON = Nothing
                Else
                    sID_PERSON = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not read from the database: each read takes the current local time in ticks and also stores
    ''' it in the cache, so a later ADD or UPDATE writes that time instead of the value FILL loaded.
    ''' </summary>
    Public ReadOnly Property STAMP_TICKS() As Long
        Get
            sSTAMP_TICKS = DateTime.Now.Ticks
            Return sSTAMP_TICKS
        End Get
    End Property

    ''' <summary>
    ''' Gives the highest key normally; in TEST mode it derives a negative key from the lowest one
    ''' instead.
    ''' </summary>
    Public ReadOnly Property maxID_SPOSOB_PLATBA() As Integer
        Get

            strSQL = " SELECT max(ID_SPOSOB_PLATBA)"
            strSQL = strSQL & " FROM C_SPOSOB_PLATBA"
            prikaz.CommandText = strSQL
            Try
                ' In TEST mode the result is two below the lowest key and never zero or positive.
                ' For example, a minimum of 1 gives -1, which becomes -2, and a minimum of -2
                ' gives -4.
                If O.Var.SharedVariables.Mode = O.Var.eMode.Test Then
                    strSQL = " SELECT min(ID_SPOSOB_PLATBA)"
                    strSQL = strSQL & " FROM C_SPOSOB_PLATBA"
                    prikaz.CommandText = strSQL

                    Dim tmp As Integer = prikaz.ExecuteScalar
                    tmp -= 2
                    If tmp >= 0 Then
                        tmp = -2
                    End If
                    Return tmp
                Else
                    Return prikaz.ExecuteScalar
                End If

            Catch
                ' Any failure returns 0. On an empty table the aggregate returns DBNull, whose
                ' conversion to Integer fails inside the Try, so that case also gives 0.
                Debug.Write(Err.Description)
                Return 0
            End Try

        End Get
    End Property

    ''' <summary>
    ''' On error the Catch returns nothing, so the getter falls through and yields 0, as it does for
    ''' an empty table.
    ''' </summary>
    Public ReadOnly Property minID_SPOSOB_PLATBA() As Integer
        Get

            strSQL = " SELECT min(ID_SPOSOB_PLATBA)"
            strSQL = strSQL & " FROM C_SPOSOB_PLATBA"
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)
            End Try

        End Get
    End Property


    ''' <summary>
    ''' con is appended as written after WHERE and may use the alias a; an empty string counts every
    ''' row. On error the getter returns 0.
    ''' </summary>
    Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get

            strSQL = " SELECT count(*) "
            strSQL = strSQL & " FROM C_SPOSOB_PLATBA a "
            If con <> "" Then
                strSQL &= " WHERE " & con
            End If
            prikaz.CommandText = strSQL

            Try
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)
            End Try

        End Get
    End Property


    ''' <summary>
    ''' Writes the cached name on a background thread, which does not keep the process alive, so a
    ''' write still running at exit can be cut off. FLUSH is forced on for the write and restored
    ''' afterwards.
    ''' </summary>
    Public Sub N_SPOSOB_PLATBAOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim f As Boolean = FLUSH
        FLUSH = True
        ' The cached value goes through the setter, so the row gets it together with a fresh
        ' STAMP_TICKS, while the cache itself stays unchanged.
        N_SPOSOB_PLATBA = sN_SPOSOB_PLATBA
        FLUSH = f
    End Sub

    Public Sub POZNOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim f As Boolean = FLUSH
        FLUSH = True
        POZN = sPOZN
        FLUSH = f
    End Sub

    ''' <summary>
    ''' The Integer setter turns a cached Nothing into 0, so that is what gets written.
    ''' </summary>
    Public Sub ZRUSOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim f As Boolean = FLUSH
        FLUSH = True
        ZRUS = sZRUS
        FLUSH = f
    End Sub

    Public Sub STAMP_TIMEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim f As Boolean = FLUSH
        FLUSH = True
        ' A cached Nothing reaches the setter as the default DateTime and is written as that date.
        STAMP_TIME = sSTAMP_TIME
        FLUSH = f
    End Sub

    Public Sub STAMP_USEROnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim f As Boolean = FLUSH
        FLUSH = True
        STAMP_USER = sSTAMP_USER
        FLUSH = f
    End Sub

    Public Sub ID_PERSONOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim f As Boolean = FLUSH
        FLUSH = True
        ID_PERSON = sID_PERSON
        FLUSH = f
    End Sub

#End Region

#Region "Function"

    ''' <summary>
    ''' The key is bound unconverted, so the type the caller passed decides how the provider binds
    ''' it.
    ''' </summary>
    Private Function IdParameter(ByVal value As Object) As OleDbParameter
        Dim para As New OleDbParameter
        para.Value = value
        Return para
    End Function

    ''' <summary>
    ''' Copies every column of sourceID, STAMP_TICKS included, into a new row keyed destinationID.
    ''' Returns True even when no source row exists, since inserting zero rows raises no error, and
    ''' False on any exception.
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        strSQL = " INSERT INTO C_SPOSOB_PLATBA(N_SPOSOB_PLATBA, POZN, ZRUS, STAMP_TIME, STAMP_USER, ID_PERSON, STAMP_TICKS, ID_SPOSOB_PLATBA)"
        strSQL += " SELECT N_SPOSOB_PLATBA, POZN, ZRUS, STAMP_TIME, STAMP_USER, ID_PERSON, STAMP_TICKS, ? FROM C_SPOSOB_PLATBA"
        strSQL += "  WHERE ID_SPOSOB_PLATBA = ?"

        prikaz.Parameters.Clear()
        ' The destination goes first because its placeholder comes before the one in WHERE.
        prikaz.Parameters.Add(IdParameter(destinationID))
        prikaz.Parameters.Add(IdParameter(sourceID))

        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Deletes the row for the current key; True means the statement ran, even if no row matched.
    ''' </summary>
    Public Function DELETE() As Boolean
        prikaz.Parameters.Clear()
        strSQL = " DELETE FROM C_SPOSOB_PLATBA"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' The parameter shadows the field, so this overload deletes the given key and leaves the
    ''' instance key alone.
    ''' </summary>
    Public Function DELETE(ByVal ID_SPOSOB_PLATBA As String) As Boolean
        prikaz.Parameters.Clear()
        strSQL = " DELETE FROM C_SPOSOB_PLATBA"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Removes every row of the table without a condition; False only when the statement fails.
    ''' </summary>
    Public Function DELETEALL() As Boolean
        strSQL = "DELETE FROM C_SPOSOB_PLATBA"
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception

            Return False
        End Try
    End Function


    ''' <summary>
    ''' Inserts the cached fields as a new row under the current key. The column list puts the key
    ''' last, so its parameter is added last.
    ''' </summary>
    Public Function ADD() As Boolean
        prikaz.Parameters.Clear()
        Dim paraID_SPOSOB_PLATBA As New OleDbParameter
        Dim paraN_SPOSOB_PLATBA As New OleDbParameter
        Dim paraPOZN As New OleDbParameter
        Dim paraZRUS As New OleDbParameter
        Dim paraSTAMP_TIME As New OleDbParameter
        ' STAMP_TIME is typed as Date explicitly so the provider binds it as a date rather than
        ' inferring the type.
        paraSTAMP_TIME.OleDbType = OleDbType.Date
        Dim paraSTAMP_USER As New OleDbParameter
        Dim paraID_PERSON As New OleDbParameter
        Dim paraSTAMP_TICKS As New OleDbParameter


        strSQL = " INSERT INTO C_SPOSOB_PLATBA(N_SPOSOB_PLATBA, POZN, ZRUS, STAMP_TIME, STAMP_USER, ID_PERSON, STAMP_TICKS, ID_SPOSOB_PLATBA)"
        strSQL = strSQL & " VALUES (?, ?, ?, ?, ?, ?, ?, ?)"

        prikaz.CommandText = strSQL

        ' A cached Nothing is sent as NULL; a DBNull cached by FILL passes straight through, which
        ' is also NULL.
        If Not sN_SPOSOB_PLATBA Is Nothing OrElse IsDBNull(sN_SPOSOB_PLATBA) Then
            paraN_SPOSOB_PLATBA.Value = sN_SPOSOB_PLATBA
        Else
            paraN_SPOSOB_PLATBA.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraN_SPOSOB_PLATBA)


        If Not sPOZN Is Nothing OrElse IsDBNull(sPOZN) Then
            paraPOZN.Value = sPOZN
        Else
            paraPOZN.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraPOZN)


        If Not sZRUS Is Nothing OrElse IsDBNull(sZRUS) Then
            paraZRUS.Value = sZRUS
        Else
            paraZRUS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraZRUS)


        ' DBNull becomes the default DateTime, and Convert.ToDateTime turns Nothing into the same
        ' value, so this column never receives NULL from ADD.
        paraSTAMP_TIME.Value = If(sSTAMP_TIME Is System.DBNull.Value, New DateTime, Convert.ToDateTime(sSTAMP_TIME))
        prikaz.Parameters.Add(paraSTAMP_TIME)


        If Not sSTAMP_USER Is Nothing OrElse IsDBNull(sSTAMP_USER) Then
            paraSTAMP_USER.Value = sSTAMP_USER
        Else
            paraSTAMP_USER.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraSTAMP_USER)


        If Not sID_PERSON Is Nothing OrElse IsDBNull(sID_PERSON) Then
            paraID_PERSON.Value = sID_PERSON
        Else
            paraID_PERSON.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraID_PERSON)


        ' If the STAMP_TICKS getter was read after FILL, this holds that read time and not the
        ' loaded one.
        If Not sSTAMP_TICKS Is Nothing OrElse IsDBNull(sSTAMP_TICKS) Then
            paraSTAMP_TICKS.Value = sSTAMP_TICKS
        Else
            paraSTAMP_TICKS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraSTAMP_TICKS)


        paraID_SPOSOB_PLATBA.Value = ID_SPOSOB_PLATBA
        prikaz.Parameters.Add(paraID_SPOSOB_PLATBA)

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
    ''' Loads the row for the current key into the cache. If no row matches, the cache is left as it
    ''' was and True is still returned.
    ''' </summary>
    Public Function FILL() As Boolean

        strSQL = " SELECT N_SPOSOB_PLATBA, POZN, ZRUS, STAMP_TIME, STAMP_USER, ID_PERSON, STAMP_TICKS, ID_SPOSOB_PLATBA FROM C_SPOSOB_PLATBA"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))
        myDao.SelectCommand = prikaz

        Dim dt As New DataTable
        Dim x As Integer
        ' Fill runs outside the Try, so a database error here reaches the caller as an exception
        ' instead of False.
        myDao.Fill(dt)
        Try
            ' If several rows share the key, the last one wins, because each pass overwrites the
            ' cache.
            For x = 0 To dt.Rows.Count - 1
                sN_SPOSOB_PLATBA = dt.Rows(x)("N_SPOSOB_PLATBA")
                sPOZN = dt.Rows(x)("POZN")
                sZRUS = dt.Rows(x)("ZRUS")
                sSTAMP_TIME = dt.Rows(x)("STAMP_TIME")
                sSTAMP_USER = dt.Rows(x)("STAMP_USER")
                sID_PERSON = dt.Rows(x)("ID_PERSON")
                sSTAMP_TICKS = dt.Rows(x)("STAMP_TICKS")
            Next
            Return True

        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Writes all cached fields back to the row for the current key in one statement, STAMP_TICKS
    ''' included, using the cached value rather than the current time. Returns True even when no row
    ''' matches.
    ''' </summary>
    Public Function UPDATE() As Boolean
        prikaz.Parameters.Clear()
        Dim paraUpdateN_SPOSOB_PLATBA As New OleDbParameter
        Dim paraUpdatePOZN As New OleDbParameter
        Dim paraUpdateZRUS As New OleDbParameter
        Dim paraUpdateSTAMP_TIME As New OleDbParameter
        Dim paraUpdateSTAMP_USER As New OleDbParameter
        Dim paraUpdateID_PERSON As New OleDbParameter
        Dim paraUpdateSTAMP_TICKS As New OleDbParameter

        strSQL = " UPDATE C_SPOSOB_PLATBA"
        strSQL = strSQL & " SET  N_SPOSOB_PLATBA=?,POZN=?,ZRUS=?,STAMP_TIME=?,STAMP_USER=?,ID_PERSON=?,STAMP_TICKS=?"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"


        prikaz.CommandText = strSQL

        If Not sN_SPOSOB_PLATBA Is Nothing OrElse IsDBNull(sN_SPOSOB_PLATBA) Then
            paraUpdateN_SPOSOB_PLATBA.Value = sN_SPOSOB_PLATBA
        Else
            paraUpdateN_SPOSOB_PLATBA.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraUpdateN_SPOSOB_PLATBA)


        If Not sPOZN Is Nothing OrElse IsDBNull(sPOZN) Then
            paraUpdatePOZN.Value = sPOZN
        Else
            paraUpdatePOZN.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraUpdatePOZN)


        If Not sZRUS Is Nothing OrElse IsDBNull(sZRUS) Then
            paraUpdateZRUS.Value = sZRUS
        Else
            paraUpdateZRUS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraUpdateZRUS)


        If Not sSTAMP_TIME Is Nothing OrElse IsDBNull(sSTAMP_TIME) Then
            paraUpdateSTAMP_TIME.Value = sSTAMP_TIME
        Else
            paraUpdateSTAMP_TIME.Value = DBNull.Value
        End If
        ' The Date type is set after the value, which may be DBNull; the provider binds it as a
        ' date either way.
        paraUpdateSTAMP_TIME.OleDbType = OleDbType.Date
        prikaz.Parameters.Add(paraUpdateSTAMP_TIME)


        If Not sSTAMP_USER Is Nothing OrElse IsDBNull(sSTAMP_USER) Then
            paraUpdateSTAMP_USER.Value = sSTAMP_USER
        Else
            paraUpdateSTAMP_USER.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraUpdateSTAMP_USER)


        If Not sID_PERSON Is Nothing OrElse IsDBNull(sID_PERSON) Then
            paraUpdateID_PERSON.Value = sID_PERSON
        Else
            paraUpdateID_PERSON.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraUpdateID_PERSON)


        If Not sSTAMP_TICKS Is Nothing OrElse IsDBNull(sSTAMP_TICKS) Then
            paraUpdateSTAMP_TICKS.Value = sSTAMP_TICKS
        Else
            paraUpdateSTAMP_TICKS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(paraUpdateSTAMP_TICKS)
        ' The key parameter is added last because its placeholder is in WHERE, after the seven in
        ' SET.
        prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))

        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' A failed query reports False, the same as a missing key.
    ''' </summary>
    Public Function EXISTS(ByVal ID_SPOSOB_PLATBA As String) As Boolean

        prikaz.Parameters.Clear()
        strSQL = " SELECT count(ID_SPOSOB_PLATBA) from C_SPOSOB_PLATBA"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_SPOSOB_PLATBA = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Add(IdParameter(ID_SPOSOB_PLATBA))

        Try
            Dim Exist As Integer = prikaz.ExecuteScalar()

            ' Counting keeps this from depending on which row comes back; any count above zero,
            ' duplicates included, means True.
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


    ''' <summary>
    ''' Returns every listed row ordered by key. Fill errors are not caught.
    ''' </summary>
    Public Function SELECTDATA() As DataTable

        strSQL = "SELECT N_SPOSOB_PLATBA, POZN, ZRUS, STAMP_TIME, STAMP_USER, ID_PERSON, STAMP_TICKS, ID_SPOSOB_PLATBA FROM C_SPOSOB_PLATBA"
        ' Only keys above -1 are listed, so the negative keys handed out in TEST mode stay out of
        ' this table.
        strSQL = strSQL & "  WHERE ID_SPOSOB_PLATBA>-1"
        strSQL = strSQL & "  ORDER BY ID_SPOSOB_PLATBA"

        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim dt As New DataTable
        myDao.Fill(dt)
        ' The whole table goes through the HTML conversion, matching what the string getters do
        ' when UseHtmlEncoding is set.
        SS.Html.ConvertTableHTML_back(dt)
        Return dt
    End Function

    ''' <summary>
    ''' These wrappers mark the calling thread as background and then run the plain method; its
    ''' Boolean result is discarded, so a failure on the thread goes unnoticed by the caller.
    ''' </summary>
    Public Sub DELETEOnThread()

        System.Threading.Thread.CurrentThread.IsBackground = True
        DELETE()

    End Sub

    Public Sub ADDOnThread()

        System.Threading.Thread.CurrentThread.IsBackground = True
        ADD()

    End Sub

    Public Sub UPDATEOnThread()

        System.Threading.Thread.CurrentThread.IsBackground = True
        UPDATE()

    End Sub

#End Region

End Class
