' Maps one META_TEXT row, chosen by ID_TEXT, onto the TEXTNAME, TEXTCONTROL and TEXTFORM
' properties. Every statement runs through the shared prikaz command, whose "?" parameters are
' positional. The inherited FLUSH flag picks the mode: when set, each property get or set goes
' straight to the database; when clear, properties touch only the private cache fields, which FILL
' loads and which ADD, UPDATE or the OnThread methods write back. Every call reuses strSQL, prikaz
' and its parameter list, so one call on an instance must finish before the next starts. Getters
' decode HTML when UseHtmlEncoding is set.
Imports O.VAR.myOLEDB
Imports System.Data.OleDb
Imports O.VAR
Namespace CCORE
Partial Public Class CMETA_TEXT
    Inherits cMain
    ''' <summary>
    ''' Holds the text of the last statement built, so ADD and FILL can write it to debug output
    ''' after a failure.
    ''' </summary>
    Public strSQL As String
    Public prikaz As New Command()
    ''' <summary>
    ''' Untyped, so it holds whatever key the caller passes, and it is bound as-is into every
    ''' per-record statement.
    ''' </summary>
    Public ID_TEXT
    Sub New(ByVal x_ID_TEXT As String)
        ID_TEXT = x_ID_TEXT
        ' Both connections are copied from the shared settings, so every instance talks to the
        ' same local and server databases.
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer


    End Sub
    ''' <summary>
    ''' Leaves ID_TEXT as Nothing, so the caller must set it before using any member that filters on
    ''' the current record.
    ''' </summary>
    Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' Adds an unnamed parameter at the end of the list. OLE DB binds "?" markers by position, so
    ''' callers must add parameters in the exact order the markers appear in the SQL.
    ''' </summary>
    Private Sub AddIdParameter(ByVal value As Object)
        Dim mID As New OleDbParameter
        mID.Value = value
        prikaz.Parameters.Add(mID)
    End Sub
    ''' <summary>
    ''' Untyped cache, so it can also hold DBNull when FILL copies a null column into it.
    ''' </summary>
    Private sTEXTNAME
    Property TEXTNAME() As String
        Get
            ' With FLUSH set, the value is read again from the database on every get and replaces
            ' the cache. With FLUSH clear, the cached value from FILL or the setter is returned.
            If FLUSH Then
                strSQL = " SELECT TEXTNAME FROM META_TEXT"
                strSQL = strSQL + " WHERE "
                strSQL = strSQL + " ID_TEXT = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_TEXT)
                Try
                    sTEXTNAME = prikaz.ExecuteScalar
                    If sTEXTNAME Is DBNull.Value Then
                        sTEXTNAME = Nothing
                    End If
                Catch
                    ' A failed query returns Nothing instead of raising, so a caller cannot tell
                    ' an error from a null column.
                    sTEXTNAME = Nothing
                End Try
            End If
            ' Needed for the cache path, because FILL stores raw DataTable values, which may be
            ' DBNull.
            If sTEXTNAME Is DBNull.Value Then
                sTEXTNAME = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sTEXTNAME, True)
            Else
                Return sTEXTNAME
            End If

        End Get
        Set(ByVal Value As String)
            ' With FLUSH set, only the database row is updated and the cache keeps its old value.
            ' With FLUSH clear, only the cache changes until ADD, UPDATE or TEXTNAMEOnThread
            ' writes it.
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim mTEXTNAME As New OleDbParameter
                Dim mSTAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_TEXT"
                strSQL = strSQL + " SET TEXTNAME = ?,STAMP_TICKS=?"
                strSQL = strSQL + " WHERE "
                strSQL = strSQL + " ID_TEXT = ?"
                prikaz.CommandText = strSQL

                ' Nothing becomes a SQL NULL, while an empty string is written as an empty string.
                If Not (Value Is Nothing OrElse IsDBNull(Value)) Then
                    mTEXTNAME.Value = Convert.ToString(Value)
                Else
                    mTEXTNAME.Value = DBNull.Value
                End If
                ' Each direct write stamps the row with the current local time in ticks, the
                ' 100-nanosecond units of DateTime.
                mSTAMP_TICKS.Value = DateTime.Now.Ticks
                ' The order TEXTNAME, STAMP_TICKS, ID_TEXT matches the three "?" markers in the
                ' UPDATE text.
                prikaz.Parameters.Add(mTEXTNAME)
                prikaz.Parameters.Add(mSTAMP_TICKS)
                AddIdParameter(ID_TEXT)


                prikaz.ExecuteNonQuery()
            Else
                ' Convert.ToString is only reached for non-null values, so Nothing stays Nothing
                ' in the cache.
                If Value Is Nothing Then
                    sTEXTNAME = Nothing
                Else
                    sTEXTNAME = Convert.ToString(Value)
                End If
            End If

        End Set
    End Property
    Private sTEXTCONTROL
    Property TEXTCONTROL() As String
        Get
            ' Same read-through and cache logic as TEXTNAME, applied to the TEXTCONTROL column.
            If FLUSH Then
                strSQL = " SELECT TEXTCONTROL FROM META_TEXT"
                strSQL = strSQL + " WHERE "
                strSQL = strSQL + " ID_TEXT = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_TEXT)
                Try
                    sTEXTCONTROL = prikaz.ExecuteScalar
                    If sTEXTCONTROL Is DBNull.Value Then
                        sTEXTCONTROL = Nothing
                    End If
                Catch
                    sTEXTCONTROL = Nothing
                End Try
            End If
            If sTEXTCONTROL Is DBNull.Value Then
                sTEXTCONTROL = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sTEXTCONTROL, True)
            Else
                Return sTEXTCONTROL
            End If

        End Get
        Set(ByVal Value As String)
            ' Same direct-write rule as TEXTNAME: with FLUSH set, the row and its STAMP_TICKS are
            ' updated and the cache is left untouched.
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim mTEXTCONTROL As New OleDbParameter
                Dim mSTAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_TEXT"
                strSQL = strSQL + " SET TEXTCONTROL = ?,STAMP_TICKS=?"
                strSQL = strSQL + " WHERE "
                strSQL = strSQL + " ID_TEXT = ?"
                prikaz.CommandText = strSQL

                If Not (Value Is Nothing OrElse IsDBNull(Value)) Then
                    mTEXTCONTROL.Value = Convert.ToString(Value)
                Else
                    mTEXTCONTROL.Value = DBNull.Value
                End If
                mSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(mTEXTCONTROL)
                prikaz.Parameters.Add(mSTAMP_TICKS)
                AddIdParameter(ID_TEXT)
                prikaz.ExecuteNonQuery()
            Else
                If Value Is Nothing Then
                    sTEXTCONTROL = Nothing
                Else
                    sTEXTCONTROL = Convert.ToString(Value)
                End If
            End If

        End Set
    End Property
    Private sTEXTFORM
    Property TEXTFORM() As String
        Get
            ' Same read-through and cache logic as TEXTNAME, applied to the TEXTFORM column.
            If FLUSH Then
                strSQL = " SELECT TEXTFORM FROM META_TEXT"
                strSQL = strSQL + " WHERE "
                strSQL = strSQL + " ID_TEXT = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_TEXT)
                Try
                    sTEXTFORM = prikaz.ExecuteScalar
                    If sTEXTFORM Is DBNull.Value Then
                        sTEXTFORM = Nothing
                    End If
                Catch
                    sTEXTFORM = Nothing
                End Try
            End If
            If sTEXTFORM Is DBNull.Value Then
                sTEXTFORM = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sTEXTFORM, True)
            Else
                Return sTEXTFORM
            End If

        End Get
        Set(ByVal Value As String)
            ' Same direct-write rule as TEXTNAME, applied to TEXTFORM, with the parameters in
            ' marker order.
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim mTEXTFORM As New OleDbParameter
                Dim mSTAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_TEXT"
                strSQL = strSQL + " SET TEXTFORM = ?,STAMP_TICKS=?"
                strSQL = strSQL + " WHERE "
                strSQL = strSQL + " ID_TEXT = ?"
                prikaz.CommandText = strSQL

                If Not (Value Is Nothing OrElse IsDBNull(Value)) Then
                    mTEXTFORM.Value = Convert.ToString(Value)
                Else
                    mTEXTFORM.Value = DBNull.Value
                End If
                mSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(mTEXTFORM)
                prikaz.Parameters.Add(mSTAMP_TICKS)
                AddIdParameter(ID_TEXT)
                prikaz.ExecuteNonQuery()
            Else
                If Value Is Nothing Then
                    sTEXTFORM = Nothing
                Else
                    sTEXTFORM = Convert.ToString(Value)
                End If
            End If

        End Set
    End Property
    ''' <summary>
    ''' Returns the largest existing ID, not the next free one. In Dictionary mode it instead
    ''' returns a negative ID two below the smallest.
    ''' </summary>
    ReadOnly Property maxID_TEXT() As Integer
        Get
            strSQL = " SELECT max(ID_TEXT)"
            strSQL = strSQL + " FROM META_TEXT"
            prikaz.CommandText = strSQL
            Try
                ' The max query set above is replaced here. For example, min 5 gives 3, which is
                ' not negative, so -2 is returned; min -4 gives -6.
                If O.VAR.SharedVariables.Mode = eMode.Dictionary Then
                    strSQL = " SELECT min(ID_TEXT)"
                    strSQL = strSQL + " FROM META_TEXT"
                    prikaz.CommandText = strSQL
                    Dim TempMAX As Integer = prikaz.ExecuteScalar
                    TempMAX -= 2
                    If TempMAX >= 0 Then TempMAX = -2
                    Return TempMAX
                End If
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)
                Return 0
            End Try

        End Get
    End Property
    ''' <summary>
    ''' On failure the Catch only logs, and the property falls through to the Integer default, 0.
    ''' </summary>
    ReadOnly Property minID_TEXT() As Integer
        Get
            strSQL = " SELECT min(ID_TEXT)"
            strSQL = strSQL + " FROM META_TEXT"
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)
            End Try

        End Get
    End Property
    ''' <summary>
    ''' Number of records in the table
    ''' </summary>
    ''' <param name="con">Filter for records, without WHERE. For example: "a.TEXTNAME='Name'"</param>
    Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            strSQL = " SELECT count(*) "
            strSQL = strSQL + " FROM META_TEXT a "
            If con <> "" Then
                strSQL = strSQL + " WHERE " + con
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
    ''' Forces FLUSH on for one assignment, so the cached TEXTNAME is written to the database with a
    ''' new STAMP_TICKS. The caller's FLUSH setting is then restored.
    ''' </summary>
    Public Sub TEXTNAMEOnThread()
        ' A background thread does not keep the process alive, so the write may be cut short if
        ' the application exits first.
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim fch = FLUSH
        FLUSH = True
        TEXTNAME = sTEXTNAME
        FLUSH = fch
    End Sub
    ''' <summary>
    ''' Same write-back as TEXTNAMEOnThread, applied to the cached TEXTCONTROL.
    ''' </summary>
    Public Sub TEXTCONTROLOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim fch = FLUSH
        FLUSH = True
        TEXTCONTROL = sTEXTCONTROL
        FLUSH = fch
    End Sub
    ''' <summary>
    ''' Same write-back as TEXTNAMEOnThread, applied to the cached TEXTFORM.
    ''' </summary>
    Public Sub TEXTFORMOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim fch = FLUSH
        FLUSH = True
        TEXTFORM = sTEXTFORM
        FLUSH = fch
    End Sub
    ''' <summary>
    ''' Inserts a new row under destinationID with the three text columns of sourceID, leaving
    ''' STAMP_TICKS out. If the source does not exist, no row is inserted and the result is still
    ''' True.
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        strSQL = " INSERT INTO META_TEXT(TEXTNAME, TEXTCONTROL, TEXTFORM, ID_TEXT)"
        strSQL += " SELECT TEXTNAME, TEXTCONTROL, TEXTFORM, ? FROM META_TEXT"
        strSQL += "  WHERE ID_TEXT = ?"
        Try
            prikaz.Parameters.Clear()
            ' The destination ID is added first because its "?" sits in the SELECT list, ahead of
            ' the WHERE marker that takes sourceID.
            AddIdParameter(destinationID)
            AddIdParameter(sourceID)
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Del text from the meta_Text
    ''' </summary>
    Public Function DELETE(ByVal UseSession As Boolean) As Boolean
        strSQL = " DELETE FROM META_TEXT"
        strSQL = strSQL + " WHERE " + " ID_TEXT = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_TEXT)

        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Del text from meta_Text
    ''' </summary>
    Public Function DELETE() As Boolean
        ' False binds to the Boolean overload, so this deletes the current ID_TEXT and not a
        ' record whose ID is "False".
        Return DELETE(False)
    End Function
    ''' <summary>
    ''' The parameter shadows the ID_TEXT field, so this removes the given record and leaves the
    ''' instance's own ID unchanged.
    ''' </summary>
    Public Function DELETE(ByVal ID_TEXT As String) As Boolean
        strSQL = " DELETE FROM META_TEXT"
        strSQL = strSQL + " WHERE " + " ID_TEXT = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_TEXT)

        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Del the text without filter
    ''' </summary>

    Public Function DELETEALL() As Boolean
        ' No WHERE clause, so every row of META_TEXT is removed.
        strSQL = "DELETE FROM META_TEXT"

        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Function ADD() As Boolean
        Return ADD(False)
    End Function
    ''' <summary>
    ''' Inserts the cached values under ID_TEXT. Nothing and DBNull become SQL NULL, and STAMP_TICKS
    ''' is not set.
    ''' </summary>
    Public Function ADD(ByVal UseSession As Boolean) As Boolean
        prikaz.Parameters.Clear()

        Dim mID_TEXT As New OleDbParameter
        Dim mTEXTNAME As New OleDbParameter
        Dim mTEXTCONTROL As New OleDbParameter
        Dim mTEXTFORM As New OleDbParameter
        strSQL = "INSERT INTO META_TEXT(TEXTNAME, TEXTCONTROL, TEXTFORM, ID_TEXT)"
        strSQL = strSQL + " VALUES (?, ?, ?, ?)"
        prikaz.CommandText = strSQL


        If Not (sTEXTNAME Is Nothing OrElse IsDBNull(sTEXTNAME)) Then
            mTEXTNAME.Value = sTEXTNAME
        Else
            mTEXTNAME.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(mTEXTNAME)
        If Not (sTEXTCONTROL Is Nothing OrElse IsDBNull(sTEXTCONTROL)) Then
            mTEXTCONTROL.Value = sTEXTCONTROL
        Else
            mTEXTCONTROL.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(mTEXTCONTROL)
        If Not (sTEXTFORM Is Nothing OrElse IsDBNull(sTEXTFORM)) Then
            mTEXTFORM.Value = sTEXTFORM
        Else
            mTEXTFORM.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(mTEXTFORM)
        ' ID_TEXT is added last to match its position in the column list and the VALUES list.
        mID_TEXT.Value = ID_TEXT
        prikaz.Parameters.Add(mID_TEXT)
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
    ''' Fill meta_Text
    ''' </summary>
    ''' <returns>True when the record was read</returns>
    Public Function FILL() As Boolean
        ' This first CommandText is overwritten two lines later by the filtered query.
        strSQL = " SELECT TEXTNAME, TEXTCONTROL, TEXTFORM, ID_TEXT FROM META_TEXT"
        prikaz.CommandText = strSQL
        strSQL = strSQL & " WHERE " & " ID_TEXT = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_TEXT)

        myDao.SelectCommand = prikaz
        Dim DT As New DataTable
        Dim i As Integer

        ' Runs outside the Try, so a database error here propagates to the caller instead of
        ' returning False.
        myDao.Fill(DT)
        Try

            ' With no matching row, the cache keeps its previous values and True is still
            ' returned. If several rows match, the last one wins.
            For i = 0 To DT.Rows.Count - 1
                sTEXTNAME = DT.Rows(i)("TEXTNAME")
                sTEXTCONTROL = DT.Rows(i)("TEXTCONTROL")
                sTEXTFORM = DT.Rows(i)("TEXTFORM")

            Next
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try

    End Function
    Public Function UPDATE() As Boolean
        Return UPDATE(False)
    End Function
    ''' <summary>
    ''' Writes all three cached values to the row of ID_TEXT in one statement. Nothing and DBNull
    ''' become NULL, and STAMP_TICKS is left unchanged.
    ''' </summary>
    Public Function UPDATE(ByVal UseSession As Boolean) As Boolean
        prikaz.Parameters.Clear()

        Dim mTEXTNAME As New OleDbParameter
        Dim mTEXTCONTROL As New OleDbParameter
        Dim mTEXTFORM As New OleDbParameter
        strSQL = " UPDATE META_TEXT"
        strSQL = strSQL + " SET  TEXTNAME=?,TEXTCONTROL=?,TEXTFORM=?"
        strSQL = strSQL + " WHERE " + " ID_TEXT = ?"
        prikaz.CommandText = strSQL
        If Not (sTEXTNAME Is Nothing OrElse IsDBNull(sTEXTNAME)) Then
            mTEXTNAME.Value = sTEXTNAME
        Else
            mTEXTNAME.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(mTEXTNAME)
        If Not (sTEXTCONTROL Is Nothing OrElse IsDBNull(sTEXTCONTROL)) Then
            mTEXTCONTROL.Value = sTEXTCONTROL
        Else
            mTEXTCONTROL.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(mTEXTCONTROL)
        If Not (sTEXTFORM Is Nothing OrElse IsDBNull(sTEXTFORM)) Then
            mTEXTFORM.Value = sTEXTFORM
        Else
            mTEXTFORM.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(mTEXTFORM)
        ' The ID is added after the three SET values, matching the marker order of the UPDATE.
        AddIdParameter(ID_TEXT)


        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The parameter shadows the ID_TEXT field, so any ID can be checked without changing the
    ''' instance. A query failure also returns False.
    ''' </summary>
    Public Function EXISTS(ByVal ID_TEXT As String) As Boolean
        strSQL = " SELECT count(ID_TEXT) from META_TEXT"
        strSQL = strSQL + " WHERE " + " ID_TEXT = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_TEXT)
        Try
            Dim rc As Integer = prikaz.ExecuteScalar
            If rc > 0 Then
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
    ''' Returns every row with a non-negative ID in ID order, so the negative IDs made in Dictionary
    ''' mode are left out. The text columns are HTML-decoded before return.
    ''' </summary>
    Public Function SELECTDATA() As DataTable
        strSQL = "SELECT TEXTNAME, TEXTCONTROL, TEXTFORM, ID_TEXT FROM META_TEXT"
        strSQL += "  WHERE ID_TEXT>-1"
        strSQL += "  ORDER BY ID_TEXT"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim tbl = New DataTable()
        myDao.Fill(tbl)
        O.SS.html.ConvertTableHTML_back(tbl, True)
        Return tbl
    End Function


    ''' <summary>
    ''' Each OnThread wrapper marks its thread as background and then calls the parameterless
    ''' overload.
    ''' </summary>
    Public Sub DELETEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        DELETE()
    End Sub
    Public Sub ADDOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        ADD()
    End Sub
    ''' <summary>
    ''' Writes the cache through UPDATE, so the cache must have been filled before the thread
    ''' starts.
    ''' </summary>
    Public Sub UPDATEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        UPDATE()
    End Sub


End Class
End Namespace
