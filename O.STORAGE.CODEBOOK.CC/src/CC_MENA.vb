' Maps rows of the C_MENA table, keyed by MENO, onto an object whose MESIAC, DEN and ID_PERSON
' values live either in the database or in private cache fields. The inherited FLUSH switch picks
' the mode: when set, each property get runs its own SELECT and each set runs its own UPDATE that
' also stamps STAMP_TICKS; when clear, properties only read and write the cache, which FILL loads
' and ADD or UPDATE later write out in one statement. All SQL goes through the single prikaz
' command, whose text and parameters each method rewrites before executing. The OnThread methods
' wrap the write paths as background-thread entry points.
Imports O.VAR.SharedVariables
Imports O.SS.html
Imports O.VAR

Public Class CC_MENA
    Inherits cMain
    Public strSQL As String
    ''' <summary>
    ''' One command object is shared by every method, and each operation overwrites its CommandText
    ''' and Parameters, so one operation's setup and execution must finish before the next starts on
    ''' the same instance.
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command
    Public MENO
    ''' <summary>
    ''' Cache fields are untyped so they can hold Nothing or the DBNull that FILL copies from the
    ''' table; reading them through the Integer properties turns Nothing into 0.
    ''' </summary>
    Private sMESIAC
    Private sDEN
    Private sID_PERSON

    ''' <summary>
    ''' Both constructors point the command at the same local and server connections and mark it as
    ''' a codebook command; this one also sets the key used by every MENO = ? query.
    ''' </summary>
    Sub New(ByVal x_MENO As String)
        MENO = x_MENO
        Me.prikaz.ConnectionLocal = VAR.Connect.ConnectionCiselnik
        Me.prikaz.IsCodebook = True
        Me.prikaz.ConnectionServer = VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' MENO stays Nothing here, so key-based queries send an empty string until MENO is assigned.
    ''' </summary>
    Sub New()
        Me.prikaz.ConnectionLocal = VAR.Connect.ConnectionCiselnik
        Me.prikaz.IsCodebook = True
        Me.prikaz.ConnectionServer = VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' Concatenating with "" turns Nothing into an empty string and any other value into its string
    ''' form, so the key is always sent as text.
    ''' </summary>
    Private Function MenoParameter(ByVal value As Object) As System.Data.OleDb.OleDbParameter
        Dim P_MENO As New System.Data.OleDb.OleDbParameter
        P_MENO.Value = "" & value
        Return P_MENO
    End Function
    ''' <summary>
    ''' With FLUSH set, every read queries the database and refreshes the cache; with FLUSH clear,
    ''' it returns the cached value without touching the database.
    ''' </summary>
    Public Property MESIAC As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT MESIAC FROM C_MENA"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " MENO = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                prikaz.Parameters.Add(MenoParameter(MENO))
                Try
                    ' When no row matches, ExecuteScalar yields Nothing, and the property returns
                    ' 0; a failed query also ends as 0 through the Catch.
                    sMESIAC = prikaz.ExecuteScalar
                    If sMESIAC Is DBNull.Value Then sMESIAC = Nothing
                Catch
                    sMESIAC = Nothing
                End Try
            End If
            ' Needed on the cached path too, because FILL can store DBNull in the field without
            ' going through the query above.
            If sMESIAC Is DBNull.Value Then sMESIAC = Nothing
            Return sMESIAC
        End Get
        Set(ByVal value As Integer)
            ' With FLUSH set the new value is written immediately together with a fresh
            ' STAMP_TICKS; otherwise it only replaces the cache until ADD or UPDATE runs.
            If FLUSH Then
                Me.prikaz.Parameters.Clear()
                Dim P_MESIAC As New System.Data.OleDb.OleDbParameter
                Dim P_STAMP_TICKS As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE C_MENA"
                strSQL = strSQL & " SET MESIAC = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " MENO = ?"
                prikaz.CommandText = strSQL
                If 1 <> Nothing Then
                    P_MESIAC.Value = value
                Else
                    P_MESIAC.Value = DBNull.Value
                End If
                P_STAMP_TICKS.Value = Date.Now.Ticks
                ' OleDb binds ? placeholders by position, so the value, the stamp and the key must
                ' be added in the same order as they appear in the SQL.
                prikaz.Parameters.Add(P_MESIAC)
                prikaz.Parameters.Add(P_STAMP_TICKS)
                prikaz.Parameters.Add(MenoParameter(MENO))
                prikaz.ExecuteNonQuery()
            Else
                If 1 = Nothing Then
                    Me.sMESIAC = Nothing
                Else
                    Me.sMESIAC = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same read-through and write-through pattern as MESIAC, applied to the DEN column.
    ''' </summary>
    Public Property DEN As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT DEN FROM C_MENA"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " MENO = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                prikaz.Parameters.Add(MenoParameter(MENO))
                Try
                    sDEN = prikaz.ExecuteScalar
                    If sDEN Is DBNull.Value Then sDEN = Nothing
                Catch
                    sDEN = Nothing
                End Try
            End If
            If sDEN Is DBNull.Value Then sDEN = Nothing
            Return sDEN
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                Me.prikaz.Parameters.Clear()
                Dim P_DEN As New System.Data.OleDb.OleDbParameter
                Dim P_STAMP_TICKS As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE C_MENA"
                strSQL = strSQL & " SET DEN = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " MENO = ?"
                prikaz.CommandText = strSQL
                If 1 <> Nothing Then
                    P_DEN.Value = value
                Else
                    P_DEN.Value = DBNull.Value
                End If
                P_STAMP_TICKS.Value = Date.Now.Ticks
                prikaz.Parameters.Add(P_DEN)
                prikaz.Parameters.Add(P_STAMP_TICKS)
                prikaz.Parameters.Add(MenoParameter(MENO))
                prikaz.ExecuteNonQuery()
            Else
                If 1 = Nothing Then
                    Me.sDEN = Nothing
                Else
                    Me.sDEN = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same read-through and write-through pattern as MESIAC, applied to the ID_PERSON column.
    ''' </summary>
    Public Property ID_PERSON As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT ID_PERSON FROM C_MENA"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " MENO = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                prikaz.Parameters.Add(MenoParameter(MENO))
                Try
                    sID_PERSON = prikaz.ExecuteScalar
                    If sID_PERSON Is DBNull.Value Then sID_PERSON = Nothing
                Catch
                    sID_PERSON = Nothing
                End Try
            End If
            If sID_PERSON Is DBNull.Value Then sID_PERSON = Nothing
            Return sID_PERSON
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                Me.prikaz.Parameters.Clear()
                Dim P_ID_PERSON As New System.Data.OleDb.OleDbParameter
                Dim P_STAMP_TICKS As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE C_MENA"
                strSQL = strSQL & " SET ID_PERSON = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " MENO = ?"
                prikaz.CommandText = strSQL
                If 1 <> Nothing Then
                    P_ID_PERSON.Value = value
                Else
                    P_ID_PERSON.Value = DBNull.Value
                End If
                P_STAMP_TICKS.Value = Date.Now.Ticks
                prikaz.Parameters.Add(P_ID_PERSON)
                prikaz.Parameters.Add(P_STAMP_TICKS)
                prikaz.Parameters.Add(MenoParameter(MENO))
                prikaz.ExecuteNonQuery()
            Else
                If 1 = Nothing Then
                    Me.sID_PERSON = Nothing
                Else
                    Me.sID_PERSON = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Outside TEST mode this is the largest existing MENO itself, not the next free one; in TEST
    ''' mode it is a negative key below every existing key.
    ''' </summary>
    Public ReadOnly Property maxMENO() As Integer
        Get
            strSQL = " SELECT max(MENO)"
            strSQL = strSQL & " FROM C_MENA"
            prikaz.CommandText = strSQL
            Try
                ' Example: smallest key 5 gives 3, which is not negative, so -2 is returned;
                ' smallest key -4 gives -6, which is returned as is.
                If Mode = eMode.TEST Then
                    strSQL = " SELECT min(MENO)"
                    strSQL = strSQL & " FROM C_MENA"
                    prikaz.CommandText = strSQL
                    Dim min As Integer = prikaz.ExecuteScalar
                    min = min - 2
                    If min >= 0 Then min = -2
                    Return min
                End If
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)
                ' Reached when the scalar cannot become an Integer, such as the DBNull of max over
                ' an empty table, and Nothing converts to 0.
                Return Nothing
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the smallest MENO; errors are only written to debug output.
    ''' </summary>
    Public ReadOnly Property minMENO() As Integer
        Get
            strSQL = " SELECT min(MENO)"
            strSQL = strSQL & " FROM C_MENA"
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)

            End Try
        End Get
    End Property
    ''' <summary>
    ''' As the Default property, an instance indexed with a condition string counts the rows that
    ''' match it; an empty string counts the whole table. The condition can refer to the table
    ''' through alias a.
    ''' </summary>
    Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            strSQL = " SELECT count(*) "
            strSQL = strSQL & " FROM C_MENA a "
            If con <> "" Then
                strSQL = strSQL & " WHERE " & con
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
    ''' Temporarily forces FLUSH on so the MESIAC setter writes the cached value to the database,
    ''' then restores the previous FLUSH value.
    ''' </summary>
    Public Sub MESIACOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim temp = FLUSH
        FLUSH = True
        ' A cached Nothing arrives at the Integer setter as 0, so 0 is written rather than NULL.
        Me.MESIAC = sMESIAC
        FLUSH = temp
    End Sub
    Public Sub DENOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim temp = FLUSH
        FLUSH = True
        Me.DEN = sDEN
        FLUSH = temp
    End Sub
    Public Sub ID_PERSONOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim temp = FLUSH
        FLUSH = True
        Me.ID_PERSON = sID_PERSON
        FLUSH = temp
    End Sub


    ''' <summary>
    ''' Duplicates the row with key sourceID under key destinationID in one INSERT ... SELECT;
    ''' returns False if the statement throws, for example when destinationID already exists under a
    ''' unique key.
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        strSQL = " INSERT INTO C_MENA(MESIAC, DEN, ID_PERSON, MENO)"
        strSQL = strSQL & " SELECT MESIAC, DEN, ID_PERSON, ? FROM C_MENA"
        strSQL = strSQL & "  WHERE MENO = ?"
        Try
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            ' The destination placeholder sits in the SELECT list before the WHERE placeholder, so
            ' it must be added first.
            prikaz.Parameters.Add(MenoParameter(destinationID))
            prikaz.Parameters.Add(MenoParameter(sourceID))
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Removes the row for this instance's MENO; True means the statement ran, not that a row
    ''' existed.
    ''' </summary>
    Public Function DELETE() As Boolean

        strSQL = " DELETE FROM C_MENA"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " MENO = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        prikaz.Parameters.Add(MenoParameter(MENO))
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' This overload's parameter shadows the MENO field, so it deletes by the given key and leaves
    ''' the instance's key untouched.
    ''' </summary>
    Public Function DELETE(ByVal MENO As String) As Boolean

        strSQL = " DELETE FROM C_MENA"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " MENO = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        prikaz.Parameters.Add(MenoParameter(MENO))
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Removes every row of C_MENA; any exception results in False.
    ''' </summary>
    Public Function DELETEALL() As Boolean
        strSQL = "DELETE FROM C_MENA"
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inserts one row from the cached fields, sending NULL for any field that is Nothing or
    ''' DBNull; typically used after the properties were set with FLUSH clear.
    ''' </summary>
    Public Function ADD() As Boolean
        prikaz.Parameters.Clear()
        Dim P_MENO As New System.Data.OleDb.OleDbParameter
        Dim P_MESIAC As New System.Data.OleDb.OleDbParameter
        Dim P_DEN As New System.Data.OleDb.OleDbParameter
        Dim P_ID_PERSON As New System.Data.OleDb.OleDbParameter

        strSQL = " INSERT INTO C_MENA(MESIAC, DEN, ID_PERSON, MENO)"
        strSQL = strSQL & " VALUES (?, ?, ?, ?)"
        prikaz.CommandText = strSQL
        If Not (sMESIAC Is Nothing OrElse IsDBNull(sMESIAC)) Then
            P_MESIAC.Value = sMESIAC
        Else
            P_MESIAC.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(P_MESIAC)
        If Not (sDEN Is Nothing OrElse IsDBNull(sDEN)) Then
            P_DEN.Value = sDEN
        Else
            P_DEN.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(P_DEN)
        If Not (sID_PERSON Is Nothing OrElse IsDBNull(sID_PERSON)) Then
            P_ID_PERSON.Value = sID_PERSON
        Else
            P_ID_PERSON.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(P_ID_PERSON)
        ' MENO is added last to match its position in the column list and VALUES.
        P_MENO.Value = MENO
        prikaz.Parameters.Add(P_MENO)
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
    ''' Loads the row for MENO into the cache fields, taking DBNull values as they are; returns True
    ''' even when no row matches, leaving the fields unchanged.
    ''' </summary>
    Public Function FILL() As Boolean
        strSQL = " SELECT MESIAC, DEN, ID_PERSON, MENO FROM C_MENA"
        prikaz.CommandText = strSQL
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " MENO = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        prikaz.Parameters.Add(MenoParameter(MENO))
        myDao.SelectCommand = prikaz
        Dim dataTable As New DataTable
        Dim I As Integer
        myDao.Fill(dataTable)
        Try
            ' If several rows shared the key, the last one read would win.
            For I = 0 To dataTable.Rows.Count - 1
                sMESIAC = dataTable.Rows(I).Item("MESIAC")
                sDEN = dataTable.Rows(I).Item("DEN")
                sID_PERSON = dataTable.Rows(I).Item("ID_PERSON")
            Next
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes all cached fields to the row for MENO in one statement, with NULL for empty fields;
    ''' unlike the property setters it leaves STAMP_TICKS unchanged.
    ''' </summary>
    Public Function UPDATE() As Boolean
        prikaz.Parameters.Clear()
        Dim P_MENO As New System.Data.OleDb.OleDbParameter
        Dim P_MESIAC As New System.Data.OleDb.OleDbParameter
        Dim P_DEN As New System.Data.OleDb.OleDbParameter
        Dim P_ID_PERSON As New System.Data.OleDb.OleDbParameter

        strSQL = " UPDATE C_MENA"
        strSQL = strSQL & " SET  MESIAC=?,DEN=?,ID_PERSON=?"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " MENO = ?"
        prikaz.CommandText = strSQL
        If Not (sMESIAC Is Nothing OrElse IsDBNull(sMESIAC)) Then
            P_MESIAC.Value = sMESIAC
        Else
            P_MESIAC.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(P_MESIAC)
        If Not (sDEN Is Nothing OrElse IsDBNull(sDEN)) Then
            P_DEN.Value = sDEN
        Else
            P_DEN.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(P_DEN)
        If Not (sID_PERSON Is Nothing OrElse IsDBNull(sID_PERSON)) Then
            P_ID_PERSON.Value = sID_PERSON
        Else
            P_ID_PERSON.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(P_ID_PERSON)
        P_MENO.Value = "" & MENO
        prikaz.Parameters.Add(P_MENO)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' A failed query also returns False, so failure cannot be told apart from a missing key.
    ''' </summary>
    Public Function EXISTS(ByVal MENO As String) As Boolean
        strSQL = " SELECT count(MENO) from C_MENA"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " MENO = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        prikaz.Parameters.Add(MenoParameter(MENO))
        Try
            Dim count As Integer
            count = prikaz.ExecuteScalar
            If count > 0 Then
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
    ''' Returns every row with a non-negative key, ordered by MENO, after passing the table through
    ''' ConvertTableHTML_back.
    ''' </summary>
    Public Function SELECTDATA() As DataTable
        strSQL = "SELECT MESIAC, DEN, ID_PERSON, MENO FROM C_MENA"
        ' This filter also hides the negative keys that maxMENO hands out in TEST mode, which are
        ' always -2 or lower.
        strSQL = strSQL & "  WHERE MENO>-1"
        strSQL = strSQL & "  ORDER BY MENO"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim dataTable As New DataTable
        myDao.Fill(dataTable)
        ConvertTableHTML_back(dataTable, True)
        Return dataTable
    End Function
    ''' <summary>
    ''' Background-thread entry points for DELETE, ADD and UPDATE; their Boolean results are
    ''' discarded.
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
