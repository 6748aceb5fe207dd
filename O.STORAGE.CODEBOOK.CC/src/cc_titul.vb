' Maps one row of the C_TITUL table, keyed by ID_TITUL, to an object and adds a cached, threaded
' variant. CC_TITUL keeps the row's values in private fields. When FLUSH is set, its properties
' read and write the database directly; otherwise they touch only the fields, which ADD, UPDATE
' and FILL then move to or from the database through the command prikaz. Every query uses
' positional ? parameters, so parameters must be added in the order the placeholders appear.
' TCC_TITUL keeps a DataTable shared by all instances, changes it at once on the calling thread,
' and runs the matching database write on a new background thread.
Imports System.Diagnostics
Imports System
Imports System.String
Imports System.Data
Imports System.Data.OleDb
Imports O.VAR
Imports O.SS
Public Class CC_TITUL
    Inherits cMain

    ''' <summary>
    ''' Holds the text of the last statement built; each method overwrites it before setting
    ''' CommandText, and ADD and FILL print it on failure.
    ''' </summary>
    Public strSQL As String

    ''' <summary>
    ''' Instancia objektu
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command

    ''' <summary>
    ''' Key of the row; an Object, so it keeps the string given to the constructor and is sent as-is
    ''' as the parameter value.
    ''' </summary>
    Public ID_TITUL As Object

    ''' <summary>
    ''' Skratka titulu
    ''' </summary>
    Dim sSKR_TITUL As Object

    ''' <summary>
    ''' Idencifikátor osoby do ktorej sa titul viaže
    ''' </summary>
    Dim sID_PERSON As Object

    ''' <summary>
    ''' Značka času a dátumu aktualizácie
    ''' </summary>
    Dim sSTAMP_TICKS As Object

    ''' <summary>
    ''' Skratka titulu
    ''' </summary>
    Public Property SKR_TITUL() As String
        Get
            ' With FLUSH set, the value is read fresh from the database; without it, the field
            ' filled by FILL or the setter is returned. A failed query or a missing row yields
            ' Nothing rather than an exception.
            If FLUSH Then
                strSQL = " SELECT SKR_TITUL FROM C_TITUL"
                strSQL += " WHERE "
                strSQL &= " ID_TITUL = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_TITUL)
                Try
                    sSKR_TITUL = prikaz.ExecuteScalar
                    If sSKR_TITUL Is DBNull.Value Then sSKR_TITUL = Nothing
                Catch
                    sSKR_TITUL = Nothing
                End Try
            End If
            ' Also clears a DBNull stored by FILL, which copies raw cell values into the field.
            If sSKR_TITUL Is DBNull.Value Then sSKR_TITUL = Nothing

            ' When UseHtmlEncoding is on, the stored text is converted back through
            ' html.ConvertToHTML_back before it is returned.
            Return If(UseHtmlEncoding, html.ConvertToHTML_back(CStr(sSKR_TITUL), True), CStr(sSKR_TITUL))
        End Get
        Set(ByVal Value As String)
            ' With FLUSH set, only this column and the time stamp are written at once; otherwise
            ' the value waits in the field for ADD, UPDATE or SKR_TITULOnThread.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter

                strSQL = "UPDATE C_TITUL"
                strSQL += " SET SKR_TITUL = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL &= " ID_TITUL = ?"

                prikaz.CommandText = strSQL
                If IsDBNull(value) OrElse value Is Nothing Then
                    p1.Value = DBNull.Value
                Else
                    p1.Value = value
                End If
                ' The stamp is taken now, not from STAMP_TICKS, so the row carries the time of
                ' this write.
                p2.Value = Date.Now.Ticks
                ' Parameters are positional: SKR_TITUL, then STAMP_TICKS, then the key last,
                ' matching the three ? in the statement.
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                AddIdParameter(ID_TITUL)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sSKR_TITUL = Nothing
                Else
                    sSKR_TITUL = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Idencifikátor osoby do ktorej sa titul viaže
    ''' </summary>
    Public Property ID_PERSON() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT ID_PERSON FROM C_TITUL"
                strSQL += " WHERE "
                strSQL &= " ID_TITUL = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdParameter(ID_TITUL)
                Try
                    sID_PERSON = prikaz.ExecuteScalar
                    If sID_PERSON Is DBNull.Value Then sID_PERSON = Nothing
                Catch
                    sID_PERSON = Nothing
                End Try
            End If
            If sID_PERSON Is DBNull.Value Then sID_PERSON = Nothing

            ' Nothing converts to 0 on return, so a missing row, a NULL column and a failed query
            ' all read as 0.
            Return (sID_PERSON)
        End Get
        Set(ByVal Value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter

                strSQL = "UPDATE C_TITUL"
                strSQL += " SET ID_PERSON = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL &= " ID_TITUL = ?"

                prikaz.CommandText = strSQL
                If 1 = 1 Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If

                p2.Value = Date.Now.Ticks
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                AddIdParameter(ID_TITUL)
                prikaz.ExecuteNonQuery()
            Else
                If 1 = 0 Then
                    sID_PERSON = Nothing
                Else
                    sID_PERSON = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Značka času a dátumu aktualizácie
    ''' </summary>
    Public ReadOnly Property STAMP_TICKS() As Long
        Get
            ' Each read returns the current time in ticks and also stores it in the field, so ADD
            ' or UPDATE run after a read write that same stamp; a read overwrites a stamp loaded
            ' by FILL.
            sSTAMP_TICKS = System.DateTime.Now.Ticks
            Return sSTAMP_TICKS
        End Get
    End Property

    ''' <summary>
    ''' The key is kept as given; the command is bound to the codebook connection and the server
    ''' connection from O.VAR.Connect.
    ''' </summary>
    Public Sub New(ByVal x_ID_TITUL As String)
        ID_TITUL = x_ID_TITUL
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.connectionServer = O.VAR.Connect.connectionServer
    End Sub
    Public Sub New()
        prikaz.ConnectionLocal = VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.connectionServer = VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' In slave mode it returns a key below all existing ones: the lowest key minus 2, forced
    ''' negative, so lowest 5 gives 3, which becomes -2, and lowest -4 gives -6. In other modes it
    ''' returns the highest key unchanged. Any exception returns 0.
    ''' </summary>
    Public ReadOnly Property maxID_TITUL() As Integer
        Get
            strSQL = " SELECT max(ID_TITUL)"
            strSQL &= " FROM C_TITUL"
            prikaz.CommandText = strSQL
            Try
                If O.VAR.SharedVariables.Mode = VAR.eMode.slave Then
                    strSQL = " SELECT min(ID_TITUL)"
                    strSQL &= " FROM C_TITUL"
                    prikaz.CommandText = strSQL
                    Dim minid As Integer = CInt(prikaz.ExecuteScalar)
                    minid -= 2
                    If minid >= 0 Then minid = -2
                    Return minid
                Else
                    Return CInt(prikaz.ExecuteScalar)
                End If
            Catch
                Debug.Write(Err.Description)
                Return Nothing
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the lowest key; on an exception the property falls through and returns the default
    ''' 0.
    ''' </summary>
    Public ReadOnly Property minID_TITUL() As Integer
        Get
            strSQL = " SELECT min(ID_TITUL)"
            strSQL &= " FROM C_TITUL"
            prikaz.CommandText = strSQL
            Try
                Return CInt(prikaz.ExecuteScalar)
            Catch
                Debug.Write(Err.Description)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Default property, so obj("...") counts rows. The condition is appended verbatim after WHERE
    ''' and may refer to the table through the alias a; an empty string counts all rows, and an
    ''' exception returns 0.
    ''' </summary>
    Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            strSQL = " SELECT count(*) "
            strSQL &= " FROM C_TITUL a "
            If Not con = "" Then strSQL &= " WHERE " & con
            prikaz.CommandText = strSQL
            Try
                Return CInt(prikaz.ExecuteScalar)
            Catch
                Debug.Write(Err.Description)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Thread entry point: marks the thread as background so it does not keep the process alive,
    ''' forces FLUSH on so the setter writes the cached field to the database, then restores FLUSH.
    ''' TSKR_TITUL stores the field first.
    ''' </summary>
    Public Sub SKR_TITULOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim bu As Boolean = FLUSH
        FLUSH = True
        SKR_TITUL = sSKR_TITUL
        FLUSH = bu
    End Sub

    Public Sub ID_PERSONOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim bu As Boolean = FLUSH
        FLUSH = True
        ' The Object field converts to Integer here, so a Nothing field writes 0.
        ID_PERSON = sID_PERSON
        FLUSH = bu
    End Sub

    ''' <summary>
    ''' Copies a row under a new key with one INSERT ... SELECT. The destination key is added first
    ''' because its ? in the select list comes before the ? in WHERE. A missing source inserts
    ''' nothing and still returns True; only an exception returns False.
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        strSQL = " INSERT INTO C_TITUL(SKR_TITUL, ID_PERSON, STAMP_TICKS, ID_TITUL)"
        strSQL &= " SELECT SKR_TITUL, ID_PERSON, STAMP_TICKS, ? FROM C_TITUL"
        strSQL &= "  WHERE ID_TITUL = ?"
        Try
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddIdParameter(destinationID)
            AddIdParameter(sourceID)
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Deletes the row with this instance's key; returns False only when the statement throws, not
    ''' when no row matched.
    ''' </summary>
    Public Function DELETE() As Boolean
        strSQL = " DELETE FROM C_TITUL"
        strSQL &= " WHERE "
        strSQL &= " ID_TITUL = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_TITUL)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The parameter shadows the field, so this deletes the given key and leaves ID_TITUL
    ''' unchanged.
    ''' </summary>
    Public Function DELETE(ByVal ID_TITUL As String) As Boolean
        strSQL = " DELETE FROM C_TITUL"
        strSQL &= " WHERE "
        strSQL &= " ID_TITUL = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_TITUL)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Removes every row of C_TITUL; False only on an exception.
    ''' </summary>
    Public Function DELETEALL() As Boolean
        strSQL = "DELETE FROM C_TITUL"
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Inserts the cached fields as a new row under ID_TITUL, whatever FLUSH is. Nothing or DBNull
    ''' fields are sent as DBNull, and parameters follow the column order of the INSERT, with the
    ''' key last.
    ''' </summary>
    Public Function ADD() As Boolean
        'doplňuje povinné polia
        Dim PID_TITUL As New OleDb.OleDbParameter
        Dim PSKR_TITUL As New OleDb.OleDbParameter
        Dim PID_PERSON As New OleDb.OleDbParameter
        Dim PSTAMP_TICKS As New OleDb.OleDbParameter

        prikaz.Parameters.Clear()
        strSQL = " INSERT INTO C_TITUL(SKR_TITUL, ID_PERSON, STAMP_TICKS, ID_TITUL)"
        strSQL &= " VALUES (?, ?, ?, ?)"
        prikaz.CommandText = strSQL
        If sSKR_TITUL Is Nothing OrElse IsDBNull(sSKR_TITUL) Then
            PSKR_TITUL.Value = DBNull.Value
        Else
            PSKR_TITUL.Value = sSKR_TITUL
        End If
        prikaz.Parameters.Add(PSKR_TITUL)

        If sID_PERSON Is Nothing OrElse IsDBNull(sID_PERSON) Then
            PID_PERSON.Value = DBNull.Value
        Else
            PID_PERSON.Value = sID_PERSON
        End If
        prikaz.Parameters.Add(PID_PERSON)

        ' sSTAMP_TICKS is set only by FILL or by reading STAMP_TICKS; otherwise the column is
        ' inserted as NULL.
        If sSTAMP_TICKS Is Nothing OrElse IsDBNull(sSTAMP_TICKS) Then
            PSTAMP_TICKS.Value = DBNull.Value
        Else
            PSTAMP_TICKS.Value = sSTAMP_TICKS
        End If
        prikaz.Parameters.Add(PSTAMP_TICKS)

        PID_TITUL.Value = ID_TITUL
        prikaz.Parameters.Add(PID_TITUL)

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
    ''' Loads the row of ID_TITUL into the fields, so the properties can be read with FLUSH off and
    ''' UPDATE can write them back. With no matching row, the fields stay as they were and True is
    ''' returned; if several rows match, the last one wins. myDao.Fill sits outside the Try, so its
    ''' errors reach the caller.
    ''' </summary>
    Public Function FILL() As Boolean
        strSQL = " SELECT SKR_TITUL, ID_PERSON, STAMP_TICKS, ID_TITUL FROM C_TITUL"

        prikaz.CommandText = strSQL
        strSQL &= " WHERE "
        strSQL &= " ID_TITUL = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_TITUL)
        myDao.SelectCommand = prikaz
        Dim i As Integer
        Dim dt As New DataTable
        myDao.Fill(dt)
        Try
            For i = 0 To dt.Rows.Count - 1
                sSKR_TITUL = dt.Rows(i).Item("SKR_TITUL")
                sID_PERSON = dt.Rows(i).Item("ID_PERSON")
                sSTAMP_TICKS = dt.Rows(i).Item("STAMP_TICKS")
            Next
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Writes all three cached fields back to the row of ID_TITUL. Nothing fields become NULL, so
    ''' FILL has to run first when only some fields were set.
    ''' </summary>
    Public Function UPDATE() As Boolean

        prikaz.Parameters.Clear()
        Dim PSKR_TITUL As New OleDb.OleDbParameter
        Dim PID_PERSON As New OleDb.OleDbParameter
        Dim PSTAMP_TICKS As New OleDb.OleDbParameter

        strSQL = " UPDATE C_TITUL"
        strSQL &= " SET  SKR_TITUL=?,ID_PERSON=?,STAMP_TICKS=?"
        strSQL &= " WHERE "
        strSQL &= " ID_TITUL = ?"
        prikaz.CommandText = strSQL

        If sSKR_TITUL Is Nothing OrElse IsDBNull(sSKR_TITUL) Then
            PSKR_TITUL.Value = DBNull.Value
        Else
            PSKR_TITUL.Value = sSKR_TITUL
        End If
        prikaz.Parameters.Add(PSKR_TITUL)

        If sID_PERSON Is Nothing OrElse IsDBNull(sID_PERSON) Then
            PID_PERSON.Value = DBNull.Value
        Else
            PID_PERSON.Value = sID_PERSON
        End If
        prikaz.Parameters.Add(PID_PERSON)

        If sSTAMP_TICKS Is Nothing OrElse IsDBNull(sSTAMP_TICKS) Then
            PSTAMP_TICKS.Value = DBNull.Value
        Else
            PSTAMP_TICKS.Value = sSTAMP_TICKS
        End If
        prikaz.Parameters.Add(PSTAMP_TICKS)

        AddIdParameter(ID_TITUL)

        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' True when at least one row has the given key; an exception reads as False. The parameter
    ''' shadows the field.
    ''' </summary>
    Public Function EXISTS(ByVal ID_TITUL As String) As Boolean
        strSQL = " SELECT count(ID_TITUL) from C_TITUL"
        strSQL &= " WHERE "
        strSQL &= " ID_TITUL = ?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_TITUL)

        Try
            Dim iRetVal As Integer = CInt(prikaz.ExecuteScalar)
            If iRetVal > 0 Then
                EXISTS = True
                Exit Function
            Else
                EXISTS = False
                Exit Function
            End If
        Catch
            Debug.WriteLine(Err.Description)
            EXISTS = False
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows with a key of 0 or more, ordered by key, so negative keys such as those
    ''' maxID_TITUL gives in slave mode are left out. Text columns are converted back through html
    ''' before returning.
    ''' </summary>
    Public Function SELECTDATA() As DataTable
        strSQL = "SELECT SKR_TITUL, ID_PERSON, STAMP_TICKS, ID_TITUL FROM C_TITUL"
        strSQL &= "  WHERE ID_TITUL>-1"
        strSQL &= "  ORDER BY ID_TITUL"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim tDt As New DataTable
        myDao.Fill(tDt)
        html.ConvertTableHTML_back(tDt, True)
        Return tDt
    End Function

    ''' <summary>
    ''' Thread entry points for DELETE, ADD and UPDATE; their Boolean results are discarded.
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

    ''' <summary>
    ''' Appends one positional parameter, so calls must follow the order of the ? placeholders.
    ''' </summary>
    Private Sub AddIdParameter(ByVal value As Object)
        Dim p As New OleDb.OleDbParameter
        p.Value = value
        prikaz.Parameters.Add(p)
    End Sub
End Class


''' <summary>
''' Codebook on Thread
''' </summary>
Public Class TCC_TITUL
    Inherits CC_TITUL


    ''' <summary>
    ''' MyBase.New() runs first and sets IsCodebook and the codebook connection. This constructor
    ''' then rebinds the command to the local connection and leaves IsCodebook on.
    ''' </summary>
    Public Sub New(ByVal x_ID_TITUL As String)
        Me.ID_TITUL = x_ID_TITUL
        prikaz.ConnectionLocal = VAR.Connect.ConnectionLocal
        prikaz.connectionServer = VAR.Connect.connectionServer
    End Sub
    Public Sub New()
        prikaz.ConnectionLocal = VAR.Connect.ConnectionLocal
        prikaz.connectionServer = VAR.Connect.connectionServer
    End Sub

    ''' <summary>
    ''' Cache of C_TITUL rows shared by all instances; LoadTable fills it and the T* methods keep it
    ''' in step.
    ''' </summary>
    Public Shared tTable As New DataTable


    ''' <summary>
    ''' Shared scratch list. FillArrrayRow fills it and UpdateRow reads it straight after, so its
    ''' order must match the column order of tTable.
    ''' </summary>
    Public Shared arr_N_ALL As New ArrayList

    ''' <summary>
    ''' Adds the row to the cache on the calling thread, then inserts it into the database on a new
    ''' background thread. AddRow reads STAMP_TICKS, which also stores the stamp that ADD later
    ''' sends, so both get the same value.
    ''' </summary>
    Public Sub TADD()
        AddRow()
        Dim P As New System.Threading.Thread(AddressOf ADDOnThread)
        P.Name = "TADD" & Me.ID_TITUL.ToString
        P.Start()
    End Sub

    ''' <summary>
    ''' The cached row is removed at once; the database delete follows on a background thread.
    ''' </summary>
    Public Sub TDELETE()
        DeleteLocalTable(ID_TITUL)
        Dim P As New System.Threading.Thread(AddressOf DELETEOnThread)
        P.Name = "TDELETE" & Me.ID_TITUL.ToString
        P.Start()
    End Sub

    ''' <summary>
    ''' UpdateRow reads the properties and STAMP_TICKS before UPDATE starts, so the database and
    ''' the cache get the same stamp.
    ''' </summary>
    Public Sub TUPDATE()
        UpdateRow()
        Dim P As New System.Threading.Thread(AddressOf UPDATEOnThread)
        P.Name = "TUPDATE" & Me.ID_TITUL.ToString
        P.Start()
    End Sub

    ''' <summary>
    ''' With refresh False, the shared cache is returned as it is, even if it was never loaded.
    ''' Otherwise it is emptied and reloaded with every row. The table itself is returned, so
    ''' changes made by the caller change the cache.
    ''' </summary>
    Public Function LoadTable(ByVal refresh As Boolean) As DataTable
        If refresh = False Then Return tTable
        strSQL = "SELECT * FROM C_TITUL"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        tTable.Clear()
        myDao.Fill(tTable)
        html.ConvertTableHTML_back(tTable, True)
        Return tTable
    End Function

    ''' <summary>
    ''' With refresh True, reads one key from the database, appends its rows to the cache and
    ''' returns them in a new table; it does not remove an older copy, which is why UpdateLocalTable
    ''' deletes first. With refresh False, returns a copy of the matching cached rows with the
    ''' cache's schema.
    ''' </summary>
    Public Function LoadTable(ByVal xID_TITUL As Integer, ByVal refresh As Boolean) As DataTable
        Dim i As Integer
        Dim tNewTable As New DataTable
        Dim R As DataRow
        If refresh = True Then
            ' The key is an Integer, so it is concatenated into the text rather than passed as a
            ' parameter.
            strSQL = "SELECT * FROM C_TITUL  WHERE ID_TITUL = " & xID_TITUL.ToString()
            prikaz.CommandText = strSQL
            myDao.SelectCommand = prikaz
            myDao.Fill(tNewTable)
            html.ConvertTableHTML_back(tNewTable, True)
            For i = 0 To tNewTable.Rows.Count - 1
                R = tNewTable.Rows(i)
                tTable.ImportRow(R)
            Next
            Return tNewTable
        Else
            tNewTable = tTable.Clone
            For i = 0 To tTable.Rows.Count - 1
                If Convert.ToInt32(tTable.Rows(i).Item("ID_TITUL")) = xID_TITUL Then
                    R = tTable.Rows(i)
                    tNewTable.ImportRow(R)
                End If
            Next
            Return tNewTable
        End If
    End Function

    ''' <summary>
    ''' Removes only the first cached row with the key, and returns True whether or not one was
    ''' found.
    ''' </summary>
    Private Function DeleteLocalTable(ByVal xID_TITUL As Integer) As Boolean
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If Convert.ToInt32(tTable.Rows(i).Item("ID_TITUL")) = xID_TITUL Then
                tTable.Rows.RemoveAt(i)
                Exit For
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Refreshes one cached row from the database; the reloaded row goes to the end of the table.
    ''' </summary>
    Public Function UpdateLocalTable(ByVal xID_TITUL As Integer) As Boolean
        DeleteLocalTable(xID_TITUL)
        LoadTable(xID_TITUL, True)
        Return True
    End Function

    ''' <summary>
    ''' Sets one column of the first cached row whose key equals Row; if no row matches, nothing
    ''' changes.
    ''' </summary>
    Public Sub UpdateDataTable(ByVal Row As Integer, ByVal Column As String, ByVal Value As Object)
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("ID_TITUL") = Row Then
                tTable.Rows(i).Item(Column) = Value
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Values go in by position, so tTable must have its columns in the order ID_TITUL, SKR_TITUL,
    ''' ID_PERSON, STAMP_TICKS. With FLUSH on, the getters query the database, where a new row is
    ''' not yet present.
    ''' </summary>
    Public Sub AddRow()
        tTable.Rows.Add(ID_TITUL, SKR_TITUL, ID_PERSON, STAMP_TICKS)
    End Sub

    ''' <summary>
    ''' Copies the current property values into the cached row of ID_TITUL, column by column in list
    ''' order. FindRowIndex returns 0 both for the first row and for no match, so the key is checked
    ''' again: with cached keys 7 and 9 and ID_TITUL 12, r is 0, row 0 holds 7, and nothing changes.
    ''' An empty cache exits on r &gt;= Count.
    ''' </summary>
    Public Sub UpdateRow()
        FillArrrayRow()
        Dim r As Integer = FindRowIndex()
        If r >= tTable.Rows.Count OrElse tTable.Rows(r).Item("ID_TITUL") <> ID_TITUL Then Exit Sub
        Dim i As Integer
        For i = 0 To tTable.Columns.Count - 1
            tTable.Rows(FindRowIndex).Item(tTable.Columns.Item(i).ColumnName) = arr_N_ALL(i)
        Next
    End Sub

    ''' <summary>
    ''' Returns the index of the first cached row with ID_TITUL, or 0 when there is none, since a VB
    ''' function that ends without Return gives its type's default.
    ''' </summary>
    Public Function FindRowIndex() As Integer
        Dim i As Integer
        For i = 0 To tTable.Rows.Count - 1
            If tTable.Rows(i).Item("ID_TITUL") = ID_TITUL Then
                Return i
            End If
        Next
    End Function

    ''' <summary>
    ''' The order here decides which column each value lands in for UpdateRow. Reading STAMP_TICKS
    ''' also sets the stamp that UPDATE sends.
    ''' </summary>
    Public Sub FillArrrayRow()
        arr_N_ALL.Clear()
        arr_N_ALL.Add(ID_TITUL)
        arr_N_ALL.Add(SKR_TITUL)
        arr_N_ALL.Add(ID_PERSON)
        arr_N_ALL.Add(STAMP_TICKS)
    End Sub

    ''' <summary>
    ''' Turns FLUSH off so the setter only stores the value, updates the cache, then starts a thread
    ''' whose SKR_TITULOnThread turns FLUSH on and writes the stored value. FLUSH is restored before
    ''' the thread starts, and the thread saves and restores it again itself.
    ''' </summary>
    Public Sub TSKR_TITUL(ByVal SKR_TITUL As String)
        Dim bu As Boolean = FLUSH
        FLUSH = False
        Me.SKR_TITUL = SKR_TITUL
        UpdateDataTable(ID_TITUL, "SKR_TITUL", SKR_TITUL)
        Dim P As New System.Threading.Thread(AddressOf SKR_TITULOnThread)
        P.Name = "TSKR_TITUL" & Me.ID_TITUL.ToString
        FLUSH = bu
        P.Start()
    End Sub

    ''' <summary>
    ''' Same sequence for ID_PERSON: the value is stored with FLUSH off, the cache is updated, and
    ''' ID_PERSONOnThread writes it on a background thread.
    ''' </summary>
    Public Sub TID_PERSON(ByVal ID_PERSON As Integer)
        Dim bu As Boolean = FLUSH
        FLUSH = False
        Me.ID_PERSON = ID_PERSON
        UpdateDataTable(ID_TITUL, "ID_PERSON", ID_PERSON)
        Dim P As New System.Threading.Thread(AddressOf ID_PERSONOnThread)
        P.Name = "TID_PERSON" & Me.ID_TITUL.ToString
        FLUSH = bu
        P.Start()
    End Sub
End Class
