' Maps one row of the C_JAZYK table, keyed by ID_JAZYK, onto an object, and runs every statement
' through the shared OLE DB command prikaz using positional ? parameters. The inherited FLUSH flag
' sets the mode of each column property. When it is set, a get reads that one column from the
' database and a set writes it back at once with a new STAMP_TICKS. When it is clear, both work
' only on the private cache fields. FILL loads every cache field from the row, ADD and UPDATE
' write the cached fields out as a whole row, and the OnThread subs push cached values or run ADD,
' UPDATE or DELETE as background thread entry points. Every call rewrites the shared prikaz,
' strSQL and caches, so calls on one instance must not overlap.
Partial Public Class CC_JAZYK
    Inherits cMain
    ''' <summary>
    ''' Holds the text of the last statement built; each method overwrites it, and ADD and FILL
    ''' print it to debug output when they fail.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' One command reused by every method. Methods that bind values clear its Parameters first,
    ''' then add values in the same order as the ? markers, because OLE DB binds by position.
    ''' </summary>
    Public prikaz As New VAR.myOLEDB.Command
#Region "Copy Template Strings"
    ''' <summary>
    ''' With FLUSH set, the getter runs a one-column SELECT for the current ID_JAZYK and stores the
    ''' result in sN_JAZYK. A NULL value, or any failure of the query, leaves Nothing in the cache
    ''' and the exception is swallowed.
    ''' </summary>
    Public Property N_JAZYK As String
        Get
            If FLUSH Then
                strSQL = " SELECT N_JAZYK FROM C_JAZYK"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                ' Clearing first means the single ? in the WHERE receives the ID and no values
                ' left over from an earlier call.
                prikaz.Parameters.Clear()
                AddIdParameter(ID_JAZYK)
                Try
                    sN_JAZYK = prikaz.ExecuteScalar
                    If sN_JAZYK Is DBNull.Value Then
                        sN_JAZYK = Nothing
                    End If
                Catch
                    sN_JAZYK = Nothing
                End Try
            End If
            ' This check sits outside the FLUSH branch because FILL copies DBNull straight into
            ' the cache. In cached mode this line is where that DBNull becomes Nothing.
            If sN_JAZYK Is DBNull.Value Then sN_JAZYK = Nothing
            ' With UseHtmlEncoding set, the stored text is passed through
            ' O.SS.html.ConvertToHTML_back before it is returned; the cache keeps the stored form.
            If UseHtmlEncoding Then : Return O.SS.html.ConvertToHTML_back(sN_JAZYK, True) : Else : Return sN_JAZYK : End If

        End Get
        Set(ByVal Value As String)
            ' With FLUSH set the write goes to the database at once. Without it only the cache
            ' changes, and nothing is stored until UPDATE, ADD or N_JAZYKOnThread runs.
            If FLUSH Then
                prikaz.Parameters.Clear()


                Dim myParam As New System.Data.OleDb.OleDbParameter
                Dim sTicks As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_JAZYK"

                ' Each direct column write also stamps the row with the current Date.Now.Ticks.
                ' The cached sSTAMP_TICKS is not updated.
                strSQL += " SET N_JAZYK = ?,STAMP_TICKS=?"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                ' Nothing becomes DBNull, so the column is set to NULL; any other string is passed
                ' as it is.
                If Not (Value Is Nothing AndAlso Not IsDBNull(Value)) Then
                    myParam.Value = Value
                Else
                    myParam.Value = System.DBNull.Value
                End If
                sTicks.Value = Date.Now.Ticks
                ' The Add order must match the ? markers: the new value, then the ticks, then the
                ' ID in the WHERE.
                prikaz.Parameters.Add(myParam)
                prikaz.Parameters.Add(sTicks)
                AddIdParameter(ID_JAZYK)
                ' Exceptions are not caught here, so a failed write reaches the caller of the
                ' setter, while the getter swallows failures.
                prikaz.ExecuteNonQuery()

            Else
                If Value Is Nothing Then : sN_JAZYK = Nothing : Else : sN_JAZYK = Value : End If

            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as N_JAZYK, applied to the POZN column and its cache sPOZN.
    ''' </summary>
    Public Property POZN As String
        Get
            If FLUSH Then
                strSQL = " SELECT POZN FROM C_JAZYK"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_JAZYK)
                Try
                    sPOZN = prikaz.ExecuteScalar
                    If sPOZN Is DBNull.Value Then
                        sPOZN = Nothing
                    End If
                Catch
                    sPOZN = Nothing
                End Try
            End If
            If sPOZN Is DBNull.Value Then sPOZN = Nothing
            If UseHtmlEncoding Then : Return O.SS.html.ConvertToHTML_back(sPOZN, True) : Else : Return sPOZN : End If

        End Get
        Set(ByVal Value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()


                Dim myParam As New System.Data.OleDb.OleDbParameter
                Dim sTicks As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_JAZYK"

                strSQL += " SET POZN = ?,STAMP_TICKS=?"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                If Not (Value Is Nothing AndAlso Not IsDBNull(Value)) Then
                    myParam.Value = Value
                Else
                    myParam.Value = System.DBNull.Value
                End If
                sTicks.Value = Date.Now.Ticks
                prikaz.Parameters.Add(myParam)
                prikaz.Parameters.Add(sTicks)
                AddIdParameter(ID_JAZYK)
                prikaz.ExecuteNonQuery()

            Else
                If Value Is Nothing Then : sPOZN = Nothing : Else : sPOZN = Value : End If

            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column following the same FLUSH pattern. The cache is an Object, so a NULL or failed
    ''' read stored as Nothing comes back from the getter as 0, and callers cannot tell NULL from
    ''' zero.
    ''' </summary>
    Public Property ZRUS As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT ZRUS FROM C_JAZYK"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_JAZYK)
                Try
                    sZRUS = prikaz.ExecuteScalar
                    If sZRUS Is DBNull.Value Then
                        sZRUS = Nothing
                    End If
                Catch
                    sZRUS = Nothing
                End Try
            End If
            If sZRUS Is DBNull.Value Then sZRUS = Nothing
            Return sZRUS

        End Get
        Set(ByVal Value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()


                Dim myParam As New System.Data.OleDb.OleDbParameter
                Dim sTicks As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_JAZYK"

                strSQL += " SET ZRUS = ?,STAMP_TICKS=?"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                ' An Integer Value can never be Nothing, so there is no DBNull branch and this
                ' setter never writes NULL.
                myParam.Value = Value
                sTicks.Value = Date.Now.Ticks
                prikaz.Parameters.Add(myParam)
                prikaz.Parameters.Add(sTicks)
                AddIdParameter(ID_JAZYK)
                prikaz.ExecuteNonQuery()
            Else
                sZRUS = Value

            End If
        End Set
    End Property
    ''' <summary>
    ''' When the column is NULL or the read fails, Nothing converts to Date's default value,
    ''' midnight on 1 January of year 1.
    ''' </summary>
    Public Property STAMP_TIME As Date
        Get
            If FLUSH Then
                strSQL = " SELECT STAMP_TIME FROM C_JAZYK"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_JAZYK)
                Try
                    sSTAMP_TIME = prikaz.ExecuteScalar
                    If sSTAMP_TIME Is DBNull.Value Then
                        sSTAMP_TIME = Nothing
                    End If
                Catch
                    sSTAMP_TIME = Nothing
                End Try
            End If
            If sSTAMP_TIME Is DBNull.Value Then sSTAMP_TIME = Nothing
            Return sSTAMP_TIME

        End Get
        Set(ByVal Value As Date)
            If FLUSH Then
                prikaz.Parameters.Clear()


                Dim myParam As New System.Data.OleDb.OleDbParameter
                Dim sTicks As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_JAZYK"

                strSQL += " SET STAMP_TIME = ?,STAMP_TICKS=?"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                ' Unlike ADD and UPDATE, this sets no OleDbType, so the parameter type is inferred
                ' from the Date value.
                myParam.Value = Value
                sTicks.Value = Date.Now.Ticks
                prikaz.Parameters.Add(myParam)
                prikaz.Parameters.Add(sTicks)
                AddIdParameter(ID_JAZYK)
                prikaz.ExecuteNonQuery()
            Else
                sSTAMP_TIME = Value

            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer column with the same rule as ZRUS: a NULL or failed read is returned as 0.
    ''' </summary>
    Public Property STAMP_USER As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT STAMP_USER FROM C_JAZYK"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_JAZYK)
                Try
                    sSTAMP_USER = prikaz.ExecuteScalar
                    If sSTAMP_USER Is DBNull.Value Then
                        sSTAMP_USER = Nothing
                    End If
                Catch
                    sSTAMP_USER = Nothing
                End Try
            End If
            If sSTAMP_USER Is DBNull.Value Then sSTAMP_USER = Nothing
            Return sSTAMP_USER

        End Get
        Set(ByVal Value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()


                Dim myParam As New System.Data.OleDb.OleDbParameter
                Dim sTicks As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_JAZYK"

                strSQL += " SET STAMP_USER = ?,STAMP_TICKS=?"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                myParam.Value = Value
                sTicks.Value = Date.Now.Ticks
                prikaz.Parameters.Add(myParam)
                prikaz.Parameters.Add(sTicks)
                AddIdParameter(ID_JAZYK)
                prikaz.ExecuteNonQuery()
            Else
                sSTAMP_USER = Value

            End If
        End Set
    End Property
    ''' <summary>
    ''' String column handled exactly like N_JAZYK, including the UseHtmlEncoding conversion on
    ''' read.
    ''' </summary>
    Public Property SKR As String
        Get
            If FLUSH Then
                strSQL = " SELECT SKR FROM C_JAZYK"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_JAZYK)
                Try
                    sSKR = prikaz.ExecuteScalar
                    If sSKR Is DBNull.Value Then
                        sSKR = Nothing
                    End If
                Catch
                    sSKR = Nothing
                End Try
            End If
            If sSKR Is DBNull.Value Then sSKR = Nothing
            If UseHtmlEncoding Then : Return O.SS.html.ConvertToHTML_back(sSKR, True) : Else : Return sSKR : End If

        End Get
        Set(ByVal Value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()


                Dim myParam As New System.Data.OleDb.OleDbParameter
                Dim sTicks As New System.Data.OleDb.OleDbParameter

                strSQL = "UPDATE C_JAZYK"

                strSQL += " SET SKR = ?,STAMP_TICKS=?"

                strSQL += " WHERE "
                strSQL += " ID_JAZYK = ?"

                prikaz.CommandText = strSQL
                If Not (Value Is Nothing AndAlso Not IsDBNull(Value)) Then
                    myParam.Value = Value
                Else
                    myParam.Value = System.DBNull.Value
                End If
                sTicks.Value = Date.Now.Ticks
                prikaz.Parameters.Add(myParam)
                prikaz.Parameters.Add(sTicks)
                AddIdParameter(ID_JAZYK)
                prikaz.ExecuteNonQuery()

            Else
                If Value Is Nothing Then : sSKR = Nothing : Else : sSKR = Value : End If

            End If
        End Set
    End Property
    ''' <summary>
    ''' Declared without a type, so it is an Object. Every ID-keyed statement for this instance
    ''' binds it through AddIdParameter.
    ''' </summary>
    Public ID_JAZYK
    ''' <summary>
    ''' The caches are untyped Objects, so they can hold DBNull from FILL as well as Nothing and
    ''' typed values. ADD and UPDATE send them as they are.
    ''' </summary>
    Private sN_JAZYK
    Private sPOZN
    Private sZRUS
    Private sSTAMP_TIME
    Private sSTAMP_USER
    Private sSKR
    ''' <summary>
    ''' Has no column property; only FILL and a read of STAMP_TICKS set it, and ADD and UPDATE write
    ''' it to the table.
    ''' </summary>
    Private sSTAMP_TICKS
#End Region

    ''' <summary>
    ''' Each read overwrites sSTAMP_TICKS with the current ticks, replacing what FILL loaded.
    ''' Reading it before ADD or UPDATE makes them write a fresh stamp; otherwise they write the
    ''' loaded value, or NULL if it was never set.
    ''' </summary>
    Public ReadOnly Property STAMP_TICKS() As Long
        Get
            sSTAMP_TICKS = Date.Now.Ticks
            Return sSTAMP_TICKS
        End Get
    End Property
    Public ReadOnly Property maxID_JAZYK As Integer
        Get

            strSQL = " SELECT max(ID_JAZYK)"
            strSQL += " FROM C_JAZYK"
            prikaz.CommandText = strSQL
            Try
                ' In DebugWithSampleData mode this returns an ID below every existing one: the
                ' minimum minus 2, held to at most -2. For example, a minimum of 5 gives 3 and
                ' then -2, and a minimum of -4 gives -6.
                If VAR.SharedVariables.Mode = VAR.eMode.DebugWithSampleData Then
                    Dim X As Integer
                    strSQL = " SELECT min(ID_JAZYK)"
                    strSQL += " FROM C_JAZYK"
                    prikaz.CommandText = strSQL
                    X = prikaz.ExecuteScalar
                    X -= 2

                    If X >= 0 Then X = -2

                    Return X
                End If

                ' Outside that mode the result is the highest existing ID.
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Lowest existing ID; a failure, including an empty table, falls through to 0.
    ''' </summary>
    Public ReadOnly Property minID_JAZYK As Integer
        Get

            strSQL = " SELECT min(ID_JAZYK)"
            strSQL += " FROM C_JAZYK"
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)

            End Try
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' As the Default property, instance(condition) returns a count. The con text is appended as
    ''' raw SQL after WHERE and can use the alias a. An empty string or Nothing (VB compares Nothing
    ''' equal to "") counts every row, and a failure gives 0.
    ''' </summary>
    Public ReadOnly Default Property RecordCount(ByVal con As String) As Integer
        Get

            strSQL = " SELECT count(*) "
            strSQL += " FROM C_JAZYK a "
            If con <> "" Then strSQL += " WHERE " & con
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)

            End Try
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Thread entry point. It marks the thread as background so the thread cannot keep the process
    ''' alive, then forces FLUSH on so the setter sends the cached N_JAZYK as an UPDATE, and then
    ''' restores FLUSH. FLUSH is instance state, so other code using this instance sees it set while
    ''' the thread runs.
    ''' </summary>
    Public Sub N_JAZYKOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim p As Boolean = FLUSH
        FLUSH = True
        ' The cache field is read directly rather than through the getter, so no SELECT or HTML
        ' conversion runs before the write.
        N_JAZYK = sN_JAZYK
        FLUSH = p
    End Sub
    Public Sub POZNOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim p As Boolean = FLUSH
        FLUSH = True
        POZN = sPOZN
        FLUSH = p
    End Sub
    Public Sub ZRUSOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim p As Boolean = FLUSH
        FLUSH = True
        ' A cache still holding Nothing converts to 0 for the Integer setter, so this writes 0
        ' rather than NULL.
        ZRUS = sZRUS
        FLUSH = p
    End Sub
    Public Sub STAMP_TIMEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim p As Boolean = FLUSH
        FLUSH = True
        STAMP_TIME = sSTAMP_TIME
        FLUSH = p
    End Sub
    Public Sub STAMP_USEROnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim p As Boolean = FLUSH
        FLUSH = True
        STAMP_USER = sSTAMP_USER
        FLUSH = p
    End Sub
    Public Sub SKROnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim p As Boolean = FLUSH
        FLUSH = True
        SKR = sSKR
        FLUSH = p
    End Sub

    ''' <summary>
    ''' Stores the key as given. Both constructors point prikaz at the codebook and server
    ''' connections and set IsCodebook.
    ''' </summary>
    Sub New(ByVal x_ID_JAZYK As String)
        ID_JAZYK = x_ID_JAZYK
        prikaz.ConnectionLocal = VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' ID_JAZYK stays Nothing until assigned, so ID-keyed statements bind DBNull through
    ''' AddIdParameter.
    ''' </summary>
    Sub New()
        prikaz.ConnectionLocal = VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = VAR.Connect.ConnectionServer
    End Sub
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean

        strSQL = " INSERT INTO C_JAZYK(N_JAZYK, POZN, ZRUS, STAMP_TIME, STAMP_USER, SKR, STAMP_TICKS, ID_JAZYK)"
        ' Copies STAMP_TICKS unchanged from the source row; only the ID is replaced.
        strSQL += " SELECT N_JAZYK, POZN, ZRUS, STAMP_TIME, STAMP_USER, SKR, STAMP_TICKS, ? FROM C_JAZYK"
        strSQL += "  WHERE ID_JAZYK = ?"

        prikaz.Parameters.Clear()
        ' The destination ID is added first because its ? in the SELECT list comes before the ? in
        ' the WHERE.
        AddIdParameter(destinationID)
        AddIdParameter(sourceID)

        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            ' True means only that no exception occurred; a source ID with no row inserts nothing
            ' and still returns True.
            Return True
        Catch ex As Exception

        End Try
        Return False

    End Function
    ''' <summary>
    ''' Deletes the row for this instance's ID. It returns True even when no row matched, and the
    ''' cache fields are left as they were.
    ''' </summary>
    Public Function DELETE() As Boolean

        strSQL = " DELETE FROM C_JAZYK"

        strSQL += " WHERE "
        strSQL += " ID_JAZYK = ?"

        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_JAZYK)
        Try

            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)

        End Try
        Return False

    End Function
    ''' <summary>
    ''' The parameter hides the field of the same name, so the instance's own ID is neither used nor
    ''' changed.
    ''' </summary>
    Public Function DELETE(ByVal ID_JAZYK As String) As Boolean

        strSQL = " DELETE FROM C_JAZYK"

        strSQL += " WHERE "
        strSQL += " ID_JAZYK = ?"

        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_JAZYK)
        Try

            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)

        End Try
        Return False

    End Function
    ''' <summary>
    ''' Has no WHERE clause, so it removes every row in the table.
    ''' </summary>
    Public Function DELETEALL() As Boolean

        strSQL = "DELETE FROM C_JAZYK"

        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception

        End Try
        Return False
    End Function
    ''' <summary>
    ''' Inserts the cached fields in the column-list order, with the ID last. A cache holding
    ''' Nothing becomes NULL, so an unset ZRUS or STAMP_USER is inserted as NULL rather than the 0
    ''' the setters would write.
    ''' </summary>
    Public Function ADD() As Boolean
        prikaz.Parameters.Clear()

        Dim myParam As New System.Data.OleDb.OleDbParameter
        Dim sN_JAZYKParam As New System.Data.OleDb.OleDbParameter
        Dim sPOZNParam As New System.Data.OleDb.OleDbParameter
        Dim sZRUSParam As New System.Data.OleDb.OleDbParameter
        Dim sSTAMP_TIMEParam As New System.Data.OleDb.OleDbParameter
        Dim sSTAMP_USERParam As New System.Data.OleDb.OleDbParameter
        Dim sSKRParam As New System.Data.OleDb.OleDbParameter
        Dim sSTAMP_TICKSParam As New System.Data.OleDb.OleDbParameter

        strSQL = " INSERT INTO C_JAZYK(N_JAZYK, POZN, ZRUS, STAMP_TIME, STAMP_USER, SKR, STAMP_TICKS, ID_JAZYK)"
        strSQL += " VALUES (?, ?, ?, ?, ?, ?, ?, ?)"

        prikaz.CommandText = strSQL

        If Not (sN_JAZYK Is Nothing AndAlso Not IsDBNull(sN_JAZYK)) Then
            sN_JAZYKParam.Value = sN_JAZYK
        Else
            sN_JAZYKParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sN_JAZYKParam)
        If Not (sPOZN Is Nothing AndAlso Not IsDBNull(sPOZN)) Then
            sPOZNParam.Value = sPOZN
        Else
            sPOZNParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sPOZNParam)
        If Not (sZRUS Is Nothing AndAlso Not IsDBNull(sZRUS)) Then
            sZRUSParam.Value = sZRUS
        Else
            sZRUSParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sZRUSParam)
        ' This reads the cached sSTAMP_TIME, whatever FLUSH is, and an empty cache gives
        ' Date's default. ADD never writes this column as NULL.
        If sSTAMP_TIME Is DBNull.Value Then sSTAMP_TIME = Nothing
        sSTAMP_TIMEParam.Value = System.Convert.ToDateTime(sSTAMP_TIME)
        sSTAMP_TIMEParam.OleDbType = Data.OleDb.OleDbType.Date
        prikaz.Parameters.Add(sSTAMP_TIMEParam)
        If Not (sSTAMP_USER Is Nothing AndAlso Not IsDBNull(sSTAMP_USER)) Then
            sSTAMP_USERParam.Value = sSTAMP_USER
        Else
            sSTAMP_USERParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sSTAMP_USERParam)
        If Not (sSKR Is Nothing AndAlso Not IsDBNull(sSKR)) Then
            sSKRParam.Value = sSKR
        Else
            sSKRParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sSKRParam)
        ' The cache has a value only after FILL or a read of STAMP_TICKS; otherwise NULL is
        ' inserted.
        If Not (sSTAMP_TICKS Is Nothing AndAlso Not IsDBNull(sSTAMP_TICKS)) Then
            sSTAMP_TICKSParam.Value = sSTAMP_TICKS
        Else
            sSTAMP_TICKSParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sSTAMP_TICKSParam)
        ' The ID is bound directly rather than through AddIdParameter, so a Nothing ID does not
        ' get the DBNull substitution.
        myParam.Value = ID_JAZYK
        prikaz.Parameters.Add(myParam)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
        End Try
        Return False

    End Function
    Public Function FILL() As Boolean

        strSQL = " SELECT N_JAZYK, POZN, ZRUS, STAMP_TIME, STAMP_USER, SKR, STAMP_TICKS, ID_JAZYK FROM C_JAZYK"

        prikaz.CommandText = strSQL
        strSQL += " WHERE "
        strSQL += " ID_JAZYK = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_JAZYK)
        ' Giving prikaz to myDao as its SelectCommand lets Fill run with the ID parameter bound
        ' just above.
        myDao.SelectCommand = prikaz

        Dim DATA As New DataTable
        ' Fill runs outside the Try, so a failure here propagates instead of returning False.
        myDao.Fill(DATA)
        Try
            ' Each matching row overwrites the caches, so if there are several the last one wins.
            ' With none, the caches keep their previous values and FILL still returns True.
            For RADEK As Integer = 0 To DATA.Rows.Count - 1
                ' Values are copied raw, DBNull included, with no HTML conversion; the getters,
                ' ADD and UPDATE handle DBNull later.
                sN_JAZYK = DATA.Rows(RADEK)("N_JAZYK")
                sPOZN = DATA.Rows(RADEK)("POZN")
                sZRUS = DATA.Rows(RADEK)("ZRUS")
                sSTAMP_TIME = DATA.Rows(RADEK)("STAMP_TIME")
                sSTAMP_USER = DATA.Rows(RADEK)("STAMP_USER")
                sSKR = DATA.Rows(RADEK)("SKR")
                sSTAMP_TICKS = DATA.Rows(RADEK)("STAMP_TICKS")
            Next
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
        End Try
        Return False

    End Function
    ''' <summary>
    ''' Writes every cached column in one statement, sending NULL for Nothing. Unlike ADD, it can
    ''' set STAMP_TIME to NULL.
    ''' </summary>
    Public Function UPDATE() As Boolean
        prikaz.Parameters.Clear()

        Dim sN_JAZYKParam As New System.Data.OleDb.OleDbParameter
        Dim sPOZNParam As New System.Data.OleDb.OleDbParameter
        Dim myParam As New System.Data.OleDb.OleDbParameter
        Dim sSTAMP_TIMEParam As New System.Data.OleDb.OleDbParameter
        Dim sSTAMP_USERParam As New System.Data.OleDb.OleDbParameter
        Dim sSKRParam As New System.Data.OleDb.OleDbParameter
        Dim sSTAMP_TICKSParam As New System.Data.OleDb.OleDbParameter

        strSQL = " UPDATE C_JAZYK"

        strSQL += " SET  N_JAZYK=?,POZN=?,ZRUS=?,STAMP_TIME=?,STAMP_USER=?,SKR=?,STAMP_TICKS=?"

        strSQL += " WHERE "
        strSQL += " ID_JAZYK = ?"

        prikaz.CommandText = strSQL
        If Not (sN_JAZYK Is Nothing AndAlso Not IsDBNull(sN_JAZYK)) Then
            sN_JAZYKParam.Value = sN_JAZYK
        Else
            sN_JAZYKParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sN_JAZYKParam)
        If Not (sPOZN Is Nothing AndAlso Not IsDBNull(sPOZN)) Then
            sPOZNParam.Value = sPOZN
        Else
            sPOZNParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sPOZNParam)
        If Not (sZRUS Is Nothing AndAlso Not IsDBNull(sZRUS)) Then
            myParam.Value = sZRUS
        Else
            myParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(myParam)
        If Not (sSTAMP_TIME Is Nothing AndAlso Not IsDBNull(sSTAMP_TIME)) Then
            sSTAMP_TIMEParam.Value = sSTAMP_TIME
        Else
            sSTAMP_TIMEParam.Value = System.DBNull.Value
        End If
        sSTAMP_TIMEParam.OleDbType = Data.OleDb.OleDbType.Date
        prikaz.Parameters.Add(sSTAMP_TIMEParam)
        If Not (sSTAMP_USER Is Nothing AndAlso Not IsDBNull(sSTAMP_USER)) Then
            sSTAMP_USERParam.Value = sSTAMP_USER
        Else
            sSTAMP_USERParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sSTAMP_USERParam)
        If Not (sSKR Is Nothing AndAlso Not IsDBNull(sSKR)) Then
            sSKRParam.Value = sSKR
        Else
            sSKRParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sSKRParam)
        ' Sends the cached stamp, not the current time, unless STAMP_TICKS was read beforehand.
        If Not (sSTAMP_TICKS Is Nothing AndAlso Not IsDBNull(sSTAMP_TICKS)) Then
            sSTAMP_TICKSParam.Value = sSTAMP_TICKS
        Else
            sSTAMP_TICKSParam.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(sSTAMP_TICKSParam)
        AddIdParameter(ID_JAZYK)
        Try

            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Checks the ID passed in, not the instance's own ID. A query failure returns False, the same
    ''' result as a missing row.
    ''' </summary>
    Public Function EXISTS(ByVal ID_JAZYK As String) As Boolean
        strSQL = " SELECT count(ID_JAZYK) from C_JAZYK"
        strSQL += " WHERE "
        strSQL += " ID_JAZYK = ?"

        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_JAZYK)
        Dim ccnt As Integer
        Try
            ccnt = prikaz.ExecuteScalar
            If ccnt > 0 Then
                Return True
            Else
                Return False
            End If
        Catch
            Debug.WriteLine(Err.Description)
        End Try
        Return False
    End Function
    Public Function SELECTDATA() As DataTable

        strSQL = "SELECT N_JAZYK, POZN, ZRUS, STAMP_TIME, STAMP_USER, SKR, STAMP_TICKS, ID_JAZYK FROM C_JAZYK"
        ' Rows with negative IDs, such as those maxID gives in DebugWithSampleData mode, are left
        ' out.
        strSQL += "  WHERE ID_JAZYK>-1"
        strSQL += "  ORDER BY ID_JAZYK"


        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz

        Dim DATA As New DataTable
        myDao.Fill(DATA)
        ' The whole table goes through ConvertTableHTML_back whatever UseHtmlEncoding is, unlike
        ' the column getters.
        O.SS.html.ConvertTableHTML_back(DATA, True)
        Return DATA

    End Function
    ''' <summary>
    ''' Appends at the end of the parameter list, so it must be called after the values for every
    ''' earlier ? marker. Nothing is bound as DBNull.
    ''' </summary>
    Private Sub AddIdParameter(ByVal value As Object)
        Dim idParam As New System.Data.OleDb.OleDbParameter
        If value Is Nothing Then
            idParam.Value = System.DBNull.Value
        Else
            idParam.Value = value
        End If
        prikaz.Parameters.Add(idParam)
    End Sub
#Region "Generated Methods"
    ''' <summary>
    ''' Background thread wrappers. The Boolean result is discarded, so a failure shows only in the
    ''' debug output those methods write.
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
#End Region 'Generated Methods
End Class
