Option Explicit On

Imports Core = O.STORAGE.CORE
Imports Data = O.VAR.SharedVariables
Imports Connect = O.VAR.Connect
Imports Tr = O.VAR.SharedVariables.Tr

Namespace CCORE
Partial Public Class CMETA_OBJECT_PRINT
    Inherits cMain

    ''' <summary>
    ''' Holds the text of the statement most recently built by any member. Every method reassigns it
    ''' before copying it into prikaz.CommandText, so after a call it shows the SQL just sent. ADD
    ''' and FILL also print it to the debug output when they fail.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' Single command object shared by every query and write on this instance. Each member
    ''' overwrites its CommandText, and members that bind values clear and refill its Parameters
    ''' first, so its state always reflects only the most recent call.
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command

    ''' <summary>
    ''' Binds the new instance to one row by key and attaches the shared command to the local and
    ''' server connections held in O.VAR.Connect. The key is later pasted unquoted into WHERE
    ''' clauses, so passing "42" produces the text ID_META =42.
    ''' </summary>
    Sub New(ByVal x_ID_META As String)
        Me.ID_META = x_ID_META

        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' Builds an instance with no key yet, so ID_META must be assigned before any member that
    ''' filters by it. EXISTS, COPY, DELETEALL, SELECTDATA, RecordCount, minID_META and maxID_META
    ''' do not read the key. DELETE(String) sets it only for the length of its own call.
    ''' </summary>
    Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' Key of the row this instance reads and writes. It is declared without a type, so it is an
    ''' Object. Members that filter by it concatenate it into the SQL text, while ADD binds it as
    ''' the last positional parameter.
    ''' </summary>
    Public ID_META

    ''' <summary>
    ''' Per-column cache, one untyped field for each of the 24 table columns other than ID_META.
    ''' Because the fields are Object, each can hold a string, a Date, a number, Nothing, or a
    ''' DBNull copied in by FILL. The getters turn DBNull into Nothing on the way out, while ADD and
    ''' UPDATE pass a DBNull to the database unchanged.
    ''' </summary>
    Dim sMETAOBJECT, sMETANAME, sMETAFILE, sMETATYPE, sMETAVERSION, sMETADATETIME, sMETACREATOR, sMETAEDITOR, sMETANOTE1, sMETANOTE2, sMETANOTE3, sMETANOTE4, sMETADELETE, sMETACREATEDATE, sMETAUPDATEDATE, sMETATICKS, sMETADIR, sMETAWINPC, sMETAWINOS, sMETAWINUSER, sMETAFILEORIG, sMETADIRORIG, sID_PERSON, sMETA_SPECIAL_FOLDER

    ''' <summary>
    ''' Two-mode accessor for the METAOBJECT column, switched by FLUSH. With FLUSH on, a read
    ''' queries the column for the current key, and a write updates it at once together with
    ''' STAMP_TICKS. With FLUSH off, both sides touch only sMETAOBJECT, which FILL loads and ADD or
    ''' UPDATE later persist. The column properties below repeat this shape and differ in column,
    ''' type and whether HTML decoding applies.
    ''' </summary>
    Public Property METAOBJECT() As String
        Get
            ' Live read: for ID_META = 7 the command text becomes " SELECT METAOBJECT FROM
            ' META_OBJECT_PRINT WHERE  ID_META =7". The scalar result overwrites the cached field,
            ' so a read with FLUSH on also refreshes what a later read with FLUSH off returns.
            If FLUSH Then
                strSQL = " SELECT METAOBJECT FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAOBJECT = prikaz.ExecuteScalar
                    ' A NULL column arrives as DBNull. Turning it into Nothing lets the decoder
                    ' and CType below treat it as an ordinary null string.
                    If sMETAOBJECT Is DBNull.Value Then
                        sMETAOBJECT = Nothing
                    End If
                Catch
                    ' Any exception from the query is swallowed and the value becomes Nothing, so
                    ' a failed read and a NULL column look the same to the caller.
                    sMETAOBJECT = Nothing
                End Try
            End If
            ' This check is needed on the FLUSH-off path too, where the field may still hold a
            ' DBNull copied in by FILL.
            If sMETAOBJECT Is DBNull.Value Then
                sMETAOBJECT = Nothing
            End If
            ' With UseHtmlEncoding on, the stored text passes through O.SS.html.ConvertToHTML_back
            ' with True before it is returned. The cached field keeps its stored form, so each
            ' read decodes afresh from the same text.
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETAOBJECT, True)
            Else
                ' CType of a Nothing field gives a Nothing String, so an absent value is returned
                ' as Nothing, not as an empty string.
                Return CType(sMETAOBJECT, String)
            End If
        End Get
        Set(ByVal value As String)
            ' Immediate write: the new value and the current time in ticks fill the two ? markers,
            ' and only the row with the current key is changed.
            If FLUSH Then
                ' Clearing first matters because the command is shared. Parameters left from an
                ' earlier ADD, UPDATE or setter would otherwise sit ahead of these and shift the
                ' positional binding.
                prikaz.Parameters.Clear()

                Dim parMETAOBJECT As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                ' OleDb binds ? markers by position, not by name, so parMETAOBJECT has to be added
                ' before parSTAMP_TICKS to match this SET order.
                strSQL &= " SET METAOBJECT = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                ' A Nothing value is sent as DBNull.Value, so the column becomes NULL. Any other
                ' string, the empty string included, is written as given.
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETAOBJECT.Value = value
                Else
                    parMETAOBJECT.Value = DBNull.Value
                End If
                ' STAMP_TICKS receives DateTime.Now.Ticks, local time counted in 100-nanosecond
                ' units. Only these one-column setters refresh it; ADD, UPDATE and COPY leave it
                ' out of their column lists.
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETAOBJECT)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                ' The write is not wrapped in Try, so a database error reaches the caller. The
                ' cached sMETAOBJECT is not touched on this path, so after FLUSH is switched off a
                ' read still returns the value cached before this write.
                prikaz.ExecuteNonQuery()
            Else
                ' Deferred write: only the cache changes. The row is changed later by UPDATE,
                ' inserted by ADD, or written alone by METAOBJECTOnThread.
                If value Is Nothing Then
                    sMETAOBJECT = Nothing
                Else
                    sMETAOBJECT = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same accessor shape for the METANAME column. With FLUSH on and ID_META = 12, a read sends "
    ''' SELECT METANAME FROM META_OBJECT_PRINT WHERE  ID_META =12" and caches the answer in
    ''' sMETANAME.
    ''' </summary>
    Public Property METANAME() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METANAME FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETANAME = prikaz.ExecuteScalar
                    If sMETANAME Is DBNull.Value Then
                        sMETANAME = Nothing
                    End If
                Catch
                    ' A failed query leaves sMETANAME as Nothing, so the getter carries on with
                    ' Nothing instead of raising.
                    sMETANAME = Nothing
                End Try
            End If
            If sMETANAME Is DBNull.Value Then
                sMETANAME = Nothing
            End If
            ' Decoding never writes back to sMETANAME, so repeated reads decode from the same
            ' stored text.
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETANAME, True)
            Else
                Return CType(sMETANAME, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETANAME As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                ' With ID_META = 12 this becomes "UPDATE META_OBJECT_PRINT SET METANAME =
                ' ?,STAMP_TICKS=? WHERE  ID_META =12". The name is bound first and the ticks
                ' second.
                strSQL &= " SET METANAME = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETANAME.Value = value
                Else
                    parMETANAME.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETANAME)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                ' The name is buffered in sMETANAME only; the table sees it after UPDATE, ADD or
                ' METANAMEOnThread.
                If value Is Nothing Then
                    sMETANAME = Nothing
                Else
                    sMETANAME = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accessor for METAFILE, a text column handled like METANAME. With FLUSH on it uses a live
    ''' query and an immediate one-column update; with FLUSH off it uses the cached field.
    ''' </summary>
    Public Property METAFILE() As String
        Get
            ' Each flush read reruns the query, so two consecutive reads of METAFILE make two
            ' round trips. With FLUSH off the value comes from the cache without touching the
            ' database.
            If FLUSH Then
                strSQL = " SELECT METAFILE FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAFILE = prikaz.ExecuteScalar
                    If sMETAFILE Is DBNull.Value Then
                        sMETAFILE = Nothing
                    End If
                Catch
                    sMETAFILE = Nothing
                End Try
            End If
            If sMETAFILE Is DBNull.Value Then
                sMETAFILE = Nothing
            End If
            ' Decoding is applied only on the way out. The setter stores text as given, so what
            ' was written is what the decoder later receives.
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETAFILE, True)
            Else
                Return CType(sMETAFILE, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETAFILE As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                ' For ID_META = 3 the statement reads "UPDATE META_OBJECT_PRINT SET METAFILE =
                ' ?,STAMP_TICKS=? WHERE  ID_META =3".
                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METAFILE = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETAFILE.Value = value
                Else
                    parMETAFILE.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETAFILE)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                ' Assigning Nothing with FLUSH off sets the cache to Nothing, which UPDATE later
                ' sends as NULL.
                If value Is Nothing Then
                    sMETAFILE = Nothing
                Else
                    sMETAFILE = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METATYPE, with the same FLUSH and UseHtmlEncoding handling as the other
    ''' string columns.
    ''' </summary>
    Public Property METATYPE() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METATYPE FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    ' The scalar is stored in the Object field exactly as returned. It keeps the
                    ' type the provider produced until CType turns it into a String on return.
                    sMETATYPE = prikaz.ExecuteScalar
                    If sMETATYPE Is DBNull.Value Then
                        sMETATYPE = Nothing
                    End If
                Catch
                    sMETATYPE = Nothing
                End Try
            End If
            If sMETATYPE Is DBNull.Value Then
                sMETATYPE = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETATYPE, True)
            Else
                Return CType(sMETATYPE, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETATYPE As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METATYPE = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETATYPE.Value = value
                Else
                    parMETATYPE.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETATYPE)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                ' When no row carries the current key, the UPDATE changes nothing and no row is
                ' created. New rows come only from ADD or COPY.
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETATYPE = Nothing
                Else
                    sMETATYPE = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METAVERSION. The value is kept and returned as a String, so no numeric
    ''' conversion or comparison happens here.
    ''' </summary>
    Public Property METAVERSION() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAVERSION FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAVERSION = prikaz.ExecuteScalar
                    If sMETAVERSION Is DBNull.Value Then
                        sMETAVERSION = Nothing
                    End If
                Catch
                    sMETAVERSION = Nothing
                End Try
            End If
            If sMETAVERSION Is DBNull.Value Then
                sMETAVERSION = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETAVERSION, True)
            Else
                Return CType(sMETAVERSION, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETAVERSION As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METAVERSION = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                ' Nothing becomes NULL in the column; a non-Nothing value is bound as a String
                ' parameter.
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETAVERSION.Value = value
                Else
                    parMETAVERSION.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETAVERSION)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAVERSION = Nothing
                Else
                    ' The FLUSH-off branch only assigns the cache. A later UPDATE re-sends it
                    ' together with every other cached column.
                    sMETAVERSION = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date accessor for METADATETIME. Unlike the text columns, it has no HTML decoding, and its
    ''' setter has no null branch. A Date is a value type, so an assigned Nothing arrives as
    ''' Date.MinValue and is written as that date, not as NULL.
    ''' </summary>
    Public Property METADATETIME() As Date
        Get
            If FLUSH Then
                strSQL = " SELECT METADATETIME FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETADATETIME = prikaz.ExecuteScalar
                    If sMETADATETIME Is DBNull.Value Then
                        sMETADATETIME = Nothing
                    End If
                Catch
                    sMETADATETIME = Nothing
                End Try
            End If
            If sMETADATETIME Is DBNull.Value Then
                sMETADATETIME = Nothing
            End If
            ' CType of Nothing to Date yields Date.MinValue, so a NULL column and a failed query
            ' both read as the minimum date. Comparing with Date.MinValue is how a caller can
            ' detect either case.
            Return CType(sMETADATETIME, Date)
        End Get
        Set(ByVal value As Date)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETADATETIME As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METADATETIME = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                ' No OleDbType is set here, so the parameter type is inferred from the Date value.
                ' ADD and UPDATE instead set OleDbType.Date explicitly.
                parMETADATETIME.Value = value
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETADATETIME)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                ' The Date itself goes into the Object field. UPDATE later sends it as a real
                ' date, and ADD reads it back through this property.
                sMETADATETIME = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METACREATOR, with the standard FLUSH and decoding behaviour. Nothing in
    ''' this class fills it automatically, so it holds only what callers or FILL put there.
    ''' </summary>
    Public Property METACREATOR() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METACREATOR FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETACREATOR = prikaz.ExecuteScalar
                    If sMETACREATOR Is DBNull.Value Then
                        sMETACREATOR = Nothing
                    End If
                Catch
                    sMETACREATOR = Nothing
                End Try
            End If
            If sMETACREATOR Is DBNull.Value Then
                sMETACREATOR = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETACREATOR, True)
            Else
                Return CType(sMETACREATOR, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETACREATOR As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                ' Example with ID_META = 20: "UPDATE META_OBJECT_PRINT SET METACREATOR =
                ' ?,STAMP_TICKS=? WHERE  ID_META =20", with the creator bound first.
                strSQL &= " SET METACREATOR = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETACREATOR.Value = value
                Else
                    parMETACREATOR.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETACREATOR)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETACREATOR = Nothing
                Else
                    sMETACREATOR = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METAEDITOR. Like METACREATOR, none of the writers here set it implicitly,
    ''' so it changes only when a caller assigns it before UPDATE, ADD or a flush write.
    ''' </summary>
    Public Property METAEDITOR() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAEDITOR FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    ' The scalar replaces the cache only on the FLUSH path; a read with FLUSH off
                    ' never contacts the database.
                    sMETAEDITOR = prikaz.ExecuteScalar
                    If sMETAEDITOR Is DBNull.Value Then
                        sMETAEDITOR = Nothing
                    End If
                Catch
                    sMETAEDITOR = Nothing
                End Try
            End If
            If sMETAEDITOR Is DBNull.Value Then
                sMETAEDITOR = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETAEDITOR, True)
            Else
                Return CType(sMETAEDITOR, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETAEDITOR As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METAEDITOR = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETAEDITOR.Value = value
                Else
                    parMETAEDITOR.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETAEDITOR)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAEDITOR = Nothing
                Else
                    sMETAEDITOR = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' First of four free-text note columns, METANOTE1 through METANOTE4. Each is a separate String
    ''' accessor with the same behaviour, differing only in column name and backing field.
    ''' </summary>
    Public Property METANOTE1() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METANOTE1 FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    ' With ID_META = 8 the query is " SELECT METANOTE1 FROM META_OBJECT_PRINT
                    ' WHERE  ID_META =8".
                    sMETANOTE1 = prikaz.ExecuteScalar
                    If sMETANOTE1 Is DBNull.Value Then
                        sMETANOTE1 = Nothing
                    End If
                Catch
                    sMETANOTE1 = Nothing
                End Try
            End If
            If sMETANOTE1 Is DBNull.Value Then
                sMETANOTE1 = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETANOTE1, True)
            Else
                Return CType(sMETANOTE1, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETANOTE1 As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METANOTE1 = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                ' An empty note "" is stored as an empty string rather than NULL; only Nothing
                ' produces NULL.
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETANOTE1.Value = value
                Else
                    parMETANOTE1.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETANOTE1)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETANOTE1 = Nothing
                Else
                    sMETANOTE1 = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accessor for the METANOTE2 column, built the same way as METANOTE1.
    ''' </summary>
    Public Property METANOTE2() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METANOTE2 FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETANOTE2 = prikaz.ExecuteScalar
                    If sMETANOTE2 Is DBNull.Value Then
                        sMETANOTE2 = Nothing
                    End If
                Catch
                    ' On failure the cached note is reset to Nothing, which discards whatever FILL
                    ' had loaded for it.
                    sMETANOTE2 = Nothing
                End Try
            End If
            If sMETANOTE2 Is DBNull.Value Then
                sMETANOTE2 = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETANOTE2, True)
            Else
                Return CType(sMETANOTE2, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETANOTE2 As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METANOTE2 = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETANOTE2.Value = value
                Else
                    parMETANOTE2.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETANOTE2)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                ' Only METANOTE2 and STAMP_TICKS are written; the other three notes in the row
                ' keep their stored values.
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETANOTE2 = Nothing
                Else
                    sMETANOTE2 = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accessor for METANOTE3, following the same pattern as the other notes.
    ''' </summary>
    Public Property METANOTE3() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METANOTE3 FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    ' With ID_META = 0 the query ends in "ID_META =0". Key 0 is an ordinary key
                    ' here, and it is also what maxID_META returns after an error.
                    sMETANOTE3 = prikaz.ExecuteScalar
                    If sMETANOTE3 Is DBNull.Value Then
                        sMETANOTE3 = Nothing
                    End If
                Catch
                    sMETANOTE3 = Nothing
                End Try
            End If
            If sMETANOTE3 Is DBNull.Value Then
                sMETANOTE3 = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETANOTE3, True)
            Else
                Return CType(sMETANOTE3, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETANOTE3 As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METANOTE3 = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETANOTE3.Value = value
                Else
                    parMETANOTE3.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETANOTE3)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETANOTE3 = Nothing
                Else
                    sMETANOTE3 = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Accessor for METANOTE4, the last of the note columns.
    ''' </summary>
    Public Property METANOTE4() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METANOTE4 FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    ' A Private-mode key such as -2 yields the text "ID_META =-2", which the
                    ' database reads as a negative number.
                    sMETANOTE4 = prikaz.ExecuteScalar
                    If sMETANOTE4 Is DBNull.Value Then
                        sMETANOTE4 = Nothing
                    End If
                Catch
                    sMETANOTE4 = Nothing
                End Try
            End If
            ' A DBNull in sMETANOTE4 can only come from FILL, because the flush path above already
            ' maps DBNull to Nothing before storing.
            If sMETANOTE4 Is DBNull.Value Then
                sMETANOTE4 = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETANOTE4, True)
            Else
                Return CType(sMETANOTE4, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETANOTE4 As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METANOTE4 = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETANOTE4.Value = value
                Else
                    parMETANOTE4.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETANOTE4)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETANOTE4 = Nothing
                Else
                    sMETANOTE4 = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METADELETE. The column is read and written as a String like the others,
    ''' and no member here builds a condition on it. Filtering by it means passing a raw condition
    ''' to RecordCount.
    ''' </summary>
    Public Property METADELETE() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METADELETE FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETADELETE = prikaz.ExecuteScalar
                    If sMETADELETE Is DBNull.Value Then
                        sMETADELETE = Nothing
                    End If
                Catch
                    sMETADELETE = Nothing
                End Try
            End If
            If sMETADELETE Is DBNull.Value Then
                sMETADELETE = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETADELETE, True)
            Else
                Return CType(sMETADELETE, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETADELETE As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METADELETE = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETADELETE.Value = value
                Else
                    parMETADELETE.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETADELETE)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETADELETE = Nothing
                Else
                    sMETADELETE = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date accessor for METACREATEDATE, built like METADATETIME: no decoding, a NULL reads as
    ''' Date.MinValue, and the setter writes the Date it receives.
    ''' </summary>
    Public Property METACREATEDATE() As Date
        Get
            If FLUSH Then
                strSQL = " SELECT METACREATEDATE FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETACREATEDATE = prikaz.ExecuteScalar
                    If sMETACREATEDATE Is DBNull.Value Then
                        sMETACREATEDATE = Nothing
                    End If
                Catch
                    sMETACREATEDATE = Nothing
                End Try
            End If
            If sMETACREATEDATE Is DBNull.Value Then
                sMETACREATEDATE = Nothing
            End If
            ' Date.MinValue also results when the query throws, since the Catch leaves the field
            ' Nothing.
            Return CType(sMETACREATEDATE, Date)
        End Get
        Set(ByVal value As Date)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETACREATEDATE As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METACREATEDATE = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                parMETACREATEDATE.Value = value
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETACREATEDATE)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                ' With FLUSH off the date waits in sMETACREATEDATE. ADD reads it through this
                ' property and binds it as OleDbType.Date.
                sMETACREATEDATE = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date accessor for METAUPDATEDATE. No writer in this class refreshes it on its own; the flush
    ''' setters stamp STAMP_TICKS instead, so this column changes only when a caller assigns it.
    ''' </summary>
    Public Property METAUPDATEDATE() As Date
        Get
            If FLUSH Then
                strSQL = " SELECT METAUPDATEDATE FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAUPDATEDATE = prikaz.ExecuteScalar
                    If sMETAUPDATEDATE Is DBNull.Value Then
                        sMETAUPDATEDATE = Nothing
                    End If
                Catch
                    sMETAUPDATEDATE = Nothing
                End Try
            End If
            If sMETAUPDATEDATE Is DBNull.Value Then
                sMETAUPDATEDATE = Nothing
            End If
            Return CType(sMETAUPDATEDATE, Date)
        End Get
        Set(ByVal value As Date)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETAUPDATEDATE As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METAUPDATEDATE = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                ' The value is bound directly, so an unassigned Date, that is Date.MinValue, is
                ' written as that date.
                parMETAUPDATEDATE.Value = value
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETAUPDATEDATE)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                sMETAUPDATEDATE = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Long accessor for METATICKS, a column distinct from STAMP_TICKS. The flush setters update
    ''' STAMP_TICKS, while METATICKS holds whatever Long the caller assigns.
    ''' </summary>
    Public Property METATICKS() As Long
        Get
            If FLUSH Then
                strSQL = " SELECT METATICKS FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETATICKS = prikaz.ExecuteScalar
                    If sMETATICKS Is DBNull.Value Then
                        sMETATICKS = Nothing
                    End If
                Catch
                    sMETATICKS = Nothing
                End Try
            End If
            If sMETATICKS Is DBNull.Value Then
                sMETATICKS = Nothing
            End If
            ' CType of Nothing to Long is 0, so a NULL column and a failed read both come back as
            ' 0.
            Return CType(sMETATICKS, Long)
        End Get
        Set(ByVal value As Long)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETATICKS As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METATICKS = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                ' The Long is bound directly, so 0 is written as 0, and this setter has no way to
                ' write NULL.
                parMETATICKS.Value = value
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETATICKS)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                sMETATICKS = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METADIR, with the usual FLUSH and decoding handling.
    ''' </summary>
    Public Property METADIR() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METADIR FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETADIR = prikaz.ExecuteScalar
                    If sMETADIR Is DBNull.Value Then
                        sMETADIR = Nothing
                    End If
                Catch
                    sMETADIR = Nothing
                End Try
            End If
            If sMETADIR Is DBNull.Value Then
                sMETADIR = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETADIR, True)
            Else
                Return CType(sMETADIR, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETADIR As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                ' With ID_META = 5 the statement is "UPDATE META_OBJECT_PRINT SET METADIR =
                ' ?,STAMP_TICKS=? WHERE  ID_META =5".
                strSQL &= " SET METADIR = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETADIR.Value = value
                Else
                    parMETADIR.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETADIR)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETADIR = Nothing
                Else
                    sMETADIR = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METAWINPC. Nothing here fills it from the environment, so it holds only
    ''' what callers or FILL provide.
    ''' </summary>
    Public Property METAWINPC() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAWINPC FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAWINPC = prikaz.ExecuteScalar
                    If sMETAWINPC Is DBNull.Value Then
                        sMETAWINPC = Nothing
                    End If
                Catch
                    sMETAWINPC = Nothing
                End Try
            End If
            If sMETAWINPC Is DBNull.Value Then
                sMETAWINPC = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETAWINPC, True)
            Else
                Return CType(sMETAWINPC, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETAWINPC As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METAWINPC = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETAWINPC.Value = value
                Else
                    parMETAWINPC.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETAWINPC)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                ' Failures of this single-column write are not caught and surface to the caller,
                ' unlike failures in the getter.
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAWINPC = Nothing
                Else
                    sMETAWINPC = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METAWINOS, with the same shape as METAWINPC.
    ''' </summary>
    Public Property METAWINOS() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAWINOS FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAWINOS = prikaz.ExecuteScalar
                    If sMETAWINOS Is DBNull.Value Then
                        sMETAWINOS = Nothing
                    End If
                Catch
                    sMETAWINOS = Nothing
                End Try
            End If
            If sMETAWINOS Is DBNull.Value Then
                sMETAWINOS = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETAWINOS, True)
            Else
                Return CType(sMETAWINOS, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETAWINOS As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METAWINOS = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETAWINOS.Value = value
                Else
                    parMETAWINOS.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETAWINOS)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAWINOS = Nothing
                Else
                    sMETAWINOS = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METAWINUSER, with the same shape as METAWINPC and METAWINOS.
    ''' </summary>
    Public Property METAWINUSER() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAWINUSER FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAWINUSER = prikaz.ExecuteScalar
                    If sMETAWINUSER Is DBNull.Value Then
                        sMETAWINUSER = Nothing
                    End If
                Catch
                    sMETAWINUSER = Nothing
                End Try
            End If
            If sMETAWINUSER Is DBNull.Value Then
                sMETAWINUSER = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETAWINUSER, True)
            Else
                Return CType(sMETAWINUSER, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETAWINUSER As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METAWINUSER = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETAWINUSER.Value = value
                Else
                    parMETAWINUSER.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETAWINUSER)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAWINUSER = Nothing
                Else
                    sMETAWINUSER = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METAFILEORIG, a column separate from METAFILE. No member here copies one
    ''' into the other.
    ''' </summary>
    Public Property METAFILEORIG() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAFILEORIG FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAFILEORIG = prikaz.ExecuteScalar
                    If sMETAFILEORIG Is DBNull.Value Then
                        sMETAFILEORIG = Nothing
                    End If
                Catch
                    sMETAFILEORIG = Nothing
                End Try
            End If
            If sMETAFILEORIG Is DBNull.Value Then
                sMETAFILEORIG = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETAFILEORIG, True)
            Else
                Return CType(sMETAFILEORIG, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETAFILEORIG As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET METAFILEORIG = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETAFILEORIG.Value = value
                Else
                    parMETAFILEORIG.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETAFILEORIG)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAFILEORIG = Nothing
                Else
                    sMETAFILEORIG = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for METADIRORIG, kept apart from METADIR in the same way METAFILEORIG is kept
    ''' apart from METAFILE.
    ''' </summary>
    Public Property METADIRORIG() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METADIRORIG FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETADIRORIG = prikaz.ExecuteScalar
                    If sMETADIRORIG Is DBNull.Value Then
                        sMETADIRORIG = Nothing
                    End If
                Catch
                    sMETADIRORIG = Nothing
                End Try
            End If
            If sMETADIRORIG Is DBNull.Value Then
                sMETADIRORIG = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETADIRORIG, True)
            Else
                Return CType(sMETADIRORIG, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETADIRORIG As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                ' Example with ID_META = 30: "UPDATE META_OBJECT_PRINT SET METADIRORIG =
                ' ?,STAMP_TICKS=? WHERE  ID_META =30".
                strSQL &= " SET METADIRORIG = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETADIRORIG.Value = value
                Else
                    parMETADIRORIG.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETADIRORIG)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETADIRORIG = Nothing
                Else
                    sMETADIRORIG = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer accessor for ID_PERSON. Like the other non-text properties, it skips HTML decoding
    ''' and has no null branch in the setter.
    ''' </summary>
    Public Property ID_PERSON() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT ID_PERSON FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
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
            ' CType of Nothing gives 0, so a NULL column and a failed read both return 0. This
            ' conversion sits outside the Try, so a stored number beyond Integer range, such as
            ' 3000000000, raises OverflowException here.
            Return CType(sID_PERSON, Integer)
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parID_PERSON As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET ID_PERSON = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                ' The Integer is bound directly, so assigning 0 writes 0, never NULL.
                parID_PERSON.Value = value
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parID_PERSON)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                sID_PERSON = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text accessor for META_SPECIAL_FOLDER, the last column property, with the usual FLUSH and
    ''' decoding handling.
    ''' </summary>
    Public Property META_SPECIAL_FOLDER() As String
        Get
            If FLUSH Then
                strSQL = " SELECT META_SPECIAL_FOLDER FROM META_OBJECT_PRINT"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                Try
                    sMETA_SPECIAL_FOLDER = prikaz.ExecuteScalar
                    If sMETA_SPECIAL_FOLDER Is DBNull.Value Then
                        sMETA_SPECIAL_FOLDER = Nothing
                    End If
                Catch
                    sMETA_SPECIAL_FOLDER = Nothing
                End Try
            End If
            If sMETA_SPECIAL_FOLDER Is DBNull.Value Then
                sMETA_SPECIAL_FOLDER = Nothing
            End If
            If UseHtmlEncoding
                Return O.SS.html.ConvertToHTML_back(sMETA_SPECIAL_FOLDER, True)
            Else
                Return CType(sMETA_SPECIAL_FOLDER, String)
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()

                Dim parMETA_SPECIAL_FOLDER As New OleDb.OleDbParameter
                Dim parSTAMP_TICKS As New OleDb.OleDbParameter

                strSQL = "UPDATE META_OBJECT_PRINT"
                strSQL &= " SET META_SPECIAL_FOLDER = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_META =" & ID_META & ""
                prikaz.CommandText = strSQL
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    parMETA_SPECIAL_FOLDER.Value = value
                Else
                    parMETA_SPECIAL_FOLDER.Value = DBNull.Value
                End If
                parSTAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(parMETA_SPECIAL_FOLDER)
                prikaz.Parameters.Add(parSTAMP_TICKS)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETA_SPECIAL_FOLDER = Nothing
                Else
                    sMETA_SPECIAL_FOLDER = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Key helper whose result depends on O.VAR.SharedVariables.Mode. In Private mode it returns a
    ''' negative key lower than every existing one. In any other mode it returns the current maximum
    ''' ID_META unchanged.
    ''' </summary>
    Public ReadOnly Property maxID_META() As Integer
        Get
            strSQL = " SELECT max(ID_META)"
            strSQL &= " FROM META_OBJECT_PRINT"
            prikaz.CommandText = strSQL
            Try
                ' Private-mode branch, worked through: min 5 gives 3, which is clamped to -2; min
                ' 0 gives -2; min -4 gives -6. The result is always at least 2 below the smallest
                ' key and never above -2, so it is not in use.
                If O.VAR.SharedVariables.Mode = O.VAR.eMode.Private Then
                    strSQL = " SELECT min(ID_META)"
                    strSQL &= " FROM META_OBJECT_PRINT"
                    prikaz.CommandText = strSQL
                    Dim intMinID_META As Integer = prikaz.ExecuteScalar
                    intMinID_META -= 2
                    ' Clamping keeps Private-mode keys negative, which also keeps them out of
                    ' SELECTDATA, whose filter is ID_META>-1.
                    If intMinID_META >= 0 Then intMinID_META = -2
                    Return intMinID_META
                Else
                    ' Returns the largest existing key itself, not the next free one.
                    Return prikaz.ExecuteScalar
                End If
            Catch
                ' Any exception, including a failed conversion of the scalar to Integer, is logged
                ' to the debug output and turns into 0.
                Debug.Write(Err.Description)
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Smallest key in the table, with negative Private-mode keys included. When the query throws,
    ''' the message goes to the debug output and the getter reaches End Get without a Return, so VB
    ''' yields Integer's default of 0.
    ''' </summary>
    Public ReadOnly Property minID_META() As Integer
        Get

            strSQL = " SELECT min(ID_META)"
            strSQL &= " FROM META_OBJECT_PRINT"
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Default property, so an instance can be indexed with a condition. For example,
    ''' obj("a.ID_PERSON = 3") runs " SELECT count(*)  FROM META_OBJECT_PRINT a  WHERE a.ID_PERSON =
    ''' 3". The condition is raw SQL appended as given and may refer to the table through alias a.
    ''' </summary>
    Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            strSQL = " SELECT count(*) "
            strSQL &= " FROM META_OBJECT_PRINT a "
            ' In VB a Nothing string compares equal to "", so both Nothing and "" count every row.
            If con <> "" Then strSQL &= " WHERE " & con

            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar
            Catch
                ' On an exception the getter falls through to End Get and returns 0.
                Debug.Write(Err.Description)
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Parameterless, so it fits a ThreadStart delegate. It writes the cached METAOBJECT to the
    ''' table as a single-column update whatever FLUSH was, then restores FLUSH. The other column
    ''' ...OnThread subs below do the same for their own column.
    ''' </summary>
    Public Sub METAOBJECTOnThread()
        ' Marks the running thread as background, so the process can exit without waiting for this
        ' write to finish.
        Threading.Thread.CurrentThread.IsBackground = True
        ' FLUSH is instance state, so while this sub runs every other member of the instance also
        ' sees it as True. It is restored only if the setter returns normally.
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        ' Passing the cache back through the property setter turns it into an UPDATE of METAOBJECT
        ' and STAMP_TICKS; a Nothing cache writes NULL.
        METAOBJECT = CType(sMETAOBJECT, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Writes the cached METANAME alone to the current row, in the same way as METAOBJECTOnThread.
    ''' </summary>
    Public Sub METANAMEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        ' If FILL left a DBNull in sMETANAME, this CType throws InvalidCastException before the
        ' setter runs, and the restore line that follows is skipped.
        METANAME = CType(sMETANAME, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METAFILE to the current row along with a fresh STAMP_TICKS.
    ''' </summary>
    Public Sub METAFILEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METAFILE = CType(sMETAFILE, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METATYPE to the current row along with a fresh STAMP_TICKS.
    ''' </summary>
    Public Sub METATYPEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METATYPE = CType(sMETATYPE, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METAVERSION; a Nothing cache writes NULL for that column.
    ''' </summary>
    Public Sub METAVERSIONOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METAVERSION = CType(sMETAVERSION, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METADATETIME. A Nothing cache converts to Date.MinValue here, so that date
    ''' rather than NULL is written.
    ''' </summary>
    Public Sub METADATETIMEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METADATETIME = CType(sMETADATETIME, Date)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METACREATOR to the current row.
    ''' </summary>
    Public Sub METACREATOROnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METACREATOR = CType(sMETACREATOR, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METAEDITOR to the current row.
    ''' </summary>
    Public Sub METAEDITOROnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METAEDITOR = CType(sMETAEDITOR, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METANOTE1; the other notes in the row are not touched.
    ''' </summary>
    Public Sub METANOTE1OnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METANOTE1 = CType(sMETANOTE1, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METANOTE2 alone.
    ''' </summary>
    Public Sub METANOTE2OnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METANOTE2 = CType(sMETANOTE2, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METANOTE3 alone.
    ''' </summary>
    Public Sub METANOTE3OnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METANOTE3 = CType(sMETANOTE3, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METANOTE4 alone.
    ''' </summary>
    Public Sub METANOTE4OnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METANOTE4 = CType(sMETANOTE4, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METADELETE text to the current row.
    ''' </summary>
    Public Sub METADELETEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METADELETE = CType(sMETADELETE, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METACREATEDATE; an unset cache is written as Date.MinValue.
    ''' </summary>
    Public Sub METACREATEDATEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METACREATEDATE = CType(sMETACREATEDATE, Date)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METAUPDATEDATE; as with the other dates, Nothing becomes Date.MinValue.
    ''' </summary>
    Public Sub METAUPDATEDATEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METAUPDATEDATE = CType(sMETAUPDATEDATE, Date)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METATICKS. CType turns a Nothing cache into 0, so 0 is written.
    ''' </summary>
    Public Sub METATICKSOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METATICKS = CType(sMETATICKS, Long)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METADIR to the current row.
    ''' </summary>
    Public Sub METADIROnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METADIR = CType(sMETADIR, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METAWINPC to the current row.
    ''' </summary>
    Public Sub METAWINPCOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METAWINPC = CType(sMETAWINPC, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METAWINOS to the current row.
    ''' </summary>
    Public Sub METAWINOSOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METAWINOS = CType(sMETAWINOS, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METAWINUSER to the current row.
    ''' </summary>
    Public Sub METAWINUSEROnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METAWINUSER = CType(sMETAWINUSER, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METAFILEORIG to the current row.
    ''' </summary>
    Public Sub METAFILEORIGOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METAFILEORIG = CType(sMETAFILEORIG, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached METADIRORIG to the current row.
    ''' </summary>
    Public Sub METADIRORIGOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        METADIRORIG = CType(sMETADIRORIG, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached ID_PERSON. A Nothing cache converts to 0, so an unset person key is
    ''' written as 0 rather than NULL.
    ''' </summary>
    Public Sub ID_PERSONOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        ID_PERSON = CType(sID_PERSON, Integer)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Pushes the cached META_SPECIAL_FOLDER, the last of the per-column writers.
    ''' </summary>
    Public Sub META_SPECIAL_FOLDEROnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        Dim boolFLUSH As Boolean = FLUSH
        FLUSH = True
        META_SPECIAL_FOLDER = CType(sMETA_SPECIAL_FOLDER, String)
        FLUSH = boolFLUSH
    End Sub

    ''' <summary>
    ''' Duplicates the row with key sourceID under key destinationID in one INSERT ... SELECT,
    ''' copying all 24 data columns. STAMP_TICKS is not in the column list. The instance's own key
    ''' and cache are not used.
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        strSQL = " INSERT INTO META_OBJECT_PRINT(METAOBJECT, METANAME, METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METADELETE, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAWINPC, METAWINOS, METAWINUSER, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER, ID_META)"
        ' destinationID is placed inside single quotes while sourceID is not. COPY("4", "9") sends
        ' "... '9' FROM META_OBJECT_PRINT  WHERE ID_META = 4", which leaves the database to
        ' convert the quoted text to the key's type.
        strSQL &= " SELECT METAOBJECT, METANAME, METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METADELETE, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAWINPC, METAWINOS, METAWINUSER, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER, '" & destinationID & "' FROM META_OBJECT_PRINT"
        strSQL &= "  WHERE ID_META = " & sourceID
        Try
            prikaz.CommandText = strSQL
            ' A missing source row makes the SELECT return nothing, so zero rows are inserted and
            ' True is still returned. True means the statement ran, not that a row was copied.
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Any exception, for example an insert rejected because destinationID already exists
            ' under a unique key, gives False without logging.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row with the current ID_META and reports success as a Boolean. An exception is
    ''' written to the debug output and gives False.
    ''' </summary>
    Public Function DELETE(ByVal UseSession As Boolean) As Boolean
        strSQL = " DELETE FROM META_OBJECT_PRINT"

        ' With ID_META = 11 the text is " DELETE FROM META_OBJECT_PRINT WHERE  ID_META =11". A key
        ' that matches no row still runs without error and returns True.
        strSQL &= " WHERE  ID_META =" & ID_META & ""
        prikaz.CommandText = strSQL
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parameterless form, called by DELETEOnThread; it forwards False.
    ''' </summary>
    Public Function DELETE() As Boolean
        Return DELETE(False)
    End Function

    ''' <summary>
    ''' Deletes another row by key without rebinding the instance. DELETE("15") removes row 15, and
    ''' the Finally restores the previous key even if an exception escapes. A String argument
    ''' selects this overload, while a Boolean selects the one above.
    ''' </summary>
    Public Function DELETE(ByVal ID_META As String) As Boolean
        Dim prevID_META = Me.ID_META
        Me.ID_META = ID_META
        Try
            Return DELETE(False)
        Finally
            Me.ID_META = prevID_META
        End Try
    End Function

    ''' <summary>
    ''' Removes every row of META_OBJECT_PRINT, negative keys included. Any exception returns False
    ''' without logging.
    ''' </summary>
    Public Function DELETEALL() As Boolean
        strSQL = "DELETE FROM META_OBJECT_PRINT"

        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Parameterless form, called by ADDOnThread; it forwards False.
    ''' </summary>
    Public Function ADD() As Boolean
        Return ADD(False)
    End Function

    ''' <summary>
    ''' Inserts a new row from the cached fields, using the current ID_META as its key. Parameters
    ''' are added in the exact order of the 25 columns listed in the INSERT, with ID_META last,
    ''' because OleDb matches ? markers by position.
    ''' </summary>
    Public Function ADD(ByVal UseSession As Boolean) As Boolean
        ' Clearing is required because the shared command may still carry parameters from a setter
        ' or an earlier ADD or UPDATE.
        prikaz.Parameters.Clear()
        Dim parID_META As New OleDb.OleDbParameter()
        Dim parMETAOBJECT As New OleDb.OleDbParameter()
        Dim parMETANAME As New OleDb.OleDbParameter()
        Dim parMETAFILE As New OleDb.OleDbParameter()
        Dim parMETATYPE As New OleDb.OleDbParameter()
        Dim parMETAVERSION As New OleDb.OleDbParameter()
        Dim parMETADATETIME As New OleDb.OleDbParameter()
        Dim parMETACREATOR As New OleDb.OleDbParameter()
        Dim parMETAEDITOR As New OleDb.OleDbParameter()
        Dim parMETANOTE1 As New OleDb.OleDbParameter()
        Dim parMETANOTE2 As New OleDb.OleDbParameter()
        Dim parMETANOTE3 As New OleDb.OleDbParameter()
        Dim parMETANOTE4 As New OleDb.OleDbParameter()
        Dim parMETADELETE As New OleDb.OleDbParameter()
        Dim parMETACREATEDATE As New OleDb.OleDbParameter()
        Dim parMETAUPDATEDATE As New OleDb.OleDbParameter()
        Dim parMETATICKS As New OleDb.OleDbParameter()
        Dim parMETADIR As New OleDb.OleDbParameter()
        Dim parMETAWINPC As New OleDb.OleDbParameter()
        Dim parMETAWINOS As New OleDb.OleDbParameter()
        Dim parMETAWINUSER As New OleDb.OleDbParameter()
        Dim parMETAFILEORIG As New OleDb.OleDbParameter()
        Dim parMETADIRORIG As New OleDb.OleDbParameter()
        Dim parID_PERSON As New OleDb.OleDbParameter()
        Dim parMETA_SPECIAL_FOLDER As New OleDb.OleDbParameter()
        strSQL = "INSERT INTO META_OBJECT_PRINT(METAOBJECT, METANAME, METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METADELETE, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAWINPC, METAWINOS, METAWINUSER, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER, ID_META)"
        ' Twenty-five markers, one for each listed column.
        strSQL &= " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        prikaz.CommandText = strSQL
        ' Nothing becomes DBNull.Value. A value that is already DBNull, as FILL leaves NULL
        ' columns, passes straight through, and so does any real value.
        If sMETAOBJECT IsNot Nothing OrElse IsDBNull(sMETAOBJECT) Then
            parMETAOBJECT.Value = sMETAOBJECT
        Else
            parMETAOBJECT.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAOBJECT)
        If sMETANAME IsNot Nothing OrElse IsDBNull(sMETANAME) Then
            parMETANAME.Value = sMETANAME
        Else
            parMETANAME.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETANAME)
        If sMETAFILE IsNot Nothing OrElse IsDBNull(sMETAFILE) Then
            parMETAFILE.Value = sMETAFILE
        Else
            parMETAFILE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAFILE)
        If sMETATYPE IsNot Nothing OrElse IsDBNull(sMETATYPE) Then
            parMETATYPE.Value = sMETATYPE
        Else
            parMETATYPE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETATYPE)
        If sMETAVERSION IsNot Nothing OrElse IsDBNull(sMETAVERSION) Then
            parMETAVERSION.Value = sMETAVERSION
        Else
            parMETAVERSION.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAVERSION)
        ' Date columns are read through their properties instead of the fields, so an unset date
        ' becomes Date.MinValue rather than NULL. UPDATE, by contrast, reads the fields and sends
        ' NULL.
        parMETADATETIME.Value = METADATETIME
        ' Sets the OLE DB type to Date explicitly instead of leaving it to inference from the
        ' value.
        parMETADATETIME.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(parMETADATETIME)
        If sMETACREATOR IsNot Nothing OrElse IsDBNull(sMETACREATOR) Then
            parMETACREATOR.Value = sMETACREATOR
        Else
            parMETACREATOR.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETACREATOR)
        If sMETAEDITOR IsNot Nothing OrElse IsDBNull(sMETAEDITOR) Then
            parMETAEDITOR.Value = sMETAEDITOR
        Else
            parMETAEDITOR.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAEDITOR)
        If sMETANOTE1 IsNot Nothing OrElse IsDBNull(sMETANOTE1) Then
            parMETANOTE1.Value = sMETANOTE1
        Else
            parMETANOTE1.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETANOTE1)
        If sMETANOTE2 IsNot Nothing OrElse IsDBNull(sMETANOTE2) Then
            parMETANOTE2.Value = sMETANOTE2
        Else
            parMETANOTE2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETANOTE2)
        If sMETANOTE3 IsNot Nothing OrElse IsDBNull(sMETANOTE3) Then
            parMETANOTE3.Value = sMETANOTE3
        Else
            parMETANOTE3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETANOTE3)
        If sMETANOTE4 IsNot Nothing OrElse IsDBNull(sMETANOTE4) Then
            parMETANOTE4.Value = sMETANOTE4
        Else
            parMETANOTE4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETANOTE4)
        If sMETADELETE IsNot Nothing OrElse IsDBNull(sMETADELETE) Then
            parMETADELETE.Value = sMETADELETE
        Else
            parMETADELETE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETADELETE)
        parMETACREATEDATE.Value = METACREATEDATE
        parMETACREATEDATE.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(parMETACREATEDATE)
        parMETAUPDATEDATE.Value = METAUPDATEDATE
        parMETAUPDATEDATE.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(parMETAUPDATEDATE)
        ' The ticks cache is bound as it stands, so a Long from the setter or from FILL goes
        ' through unchanged.
        If sMETATICKS IsNot Nothing OrElse IsDBNull(sMETATICKS) Then
            parMETATICKS.Value = sMETATICKS
        Else
            parMETATICKS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETATICKS)
        If sMETADIR IsNot Nothing OrElse IsDBNull(sMETADIR) Then
            parMETADIR.Value = sMETADIR
        Else
            parMETADIR.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETADIR)
        If sMETAWINPC IsNot Nothing OrElse IsDBNull(sMETAWINPC) Then
            parMETAWINPC.Value = sMETAWINPC
        Else
            parMETAWINPC.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAWINPC)
        If sMETAWINOS IsNot Nothing OrElse IsDBNull(sMETAWINOS) Then
            parMETAWINOS.Value = sMETAWINOS
        Else
            parMETAWINOS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAWINOS)
        If sMETAWINUSER IsNot Nothing OrElse IsDBNull(sMETAWINUSER) Then
            parMETAWINUSER.Value = sMETAWINUSER
        Else
            parMETAWINUSER.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAWINUSER)
        If sMETAFILEORIG IsNot Nothing OrElse IsDBNull(sMETAFILEORIG) Then
            parMETAFILEORIG.Value = sMETAFILEORIG
        Else
            parMETAFILEORIG.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAFILEORIG)
        If sMETADIRORIG IsNot Nothing OrElse IsDBNull(sMETADIRORIG) Then
            parMETADIRORIG.Value = sMETADIRORIG
        Else
            parMETADIRORIG.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETADIRORIG)
        ' ID_PERSON is taken from the raw field here, so an unset person key is inserted as NULL,
        ' whereas ID_PERSONOnThread would write 0.
        If sID_PERSON IsNot Nothing OrElse IsDBNull(sID_PERSON) Then
            parID_PERSON.Value = sID_PERSON
        Else
            parID_PERSON.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parID_PERSON)
        If sMETA_SPECIAL_FOLDER IsNot Nothing OrElse IsDBNull(sMETA_SPECIAL_FOLDER) Then
            parMETA_SPECIAL_FOLDER.Value = sMETA_SPECIAL_FOLDER
        Else
            parMETA_SPECIAL_FOLDER.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETA_SPECIAL_FOLDER)

        ' The key is bound as the final parameter because ID_META is the last column in the INSERT
        ' list. Unlike every other statement here, it is not concatenated into the text.
        parID_META.Value = ID_META
        prikaz.Parameters.Add(parID_META)
        Try
            ' Any exception is written to the debug output together with strSQL, and False is
            ' returned.
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads all columns of the row with the current key into the cached fields, for use with FLUSH
    ''' off. Values are stored raw: NULL columns stay DBNull and text is not HTML-decoded, which the
    ''' getters handle when the values are read.
    ''' </summary>
    Public Function FILL() As Boolean
        Dim x As Integer
        strSQL = " SELECT METAOBJECT, METANAME, METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METADELETE, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAWINPC, METAWINOS, METAWINUSER, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER, ID_META FROM META_OBJECT_PRINT"
        prikaz.CommandText = strSQL
        strSQL &= " WHERE "
        strSQL &= " ID_META =" & ID_META & ""
        ' For ID_META = 6 the statement sent ends with "FROM META_OBJECT_PRINT WHERE  ID_META =6".
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim dt As New DataTable
        ' The fill runs before the Try, so an error while querying reaches the caller instead of
        ' returning False.
        myDao.Fill(dt)
        Try

            ' With no match the loop never runs, the cached fields keep what they held, and True
            ' is still returned. If several rows share the key, each pass overwrites the fields,
            ' so the last row wins.
            For x = 0 To dt.Rows.Count - 1
                ' ID_META is selected but not copied back, so the instance keeps its own key.
                sMETAOBJECT = dt.Rows(x).Item("METAOBJECT")
                sMETANAME = dt.Rows(x).Item("METANAME")
                sMETAFILE = dt.Rows(x).Item("METAFILE")
                sMETATYPE = dt.Rows(x).Item("METATYPE")
                sMETAVERSION = dt.Rows(x).Item("METAVERSION")
                sMETADATETIME = dt.Rows(x).Item("METADATETIME")
                sMETACREATOR = dt.Rows(x).Item("METACREATOR")
                sMETAEDITOR = dt.Rows(x).Item("METAEDITOR")
                sMETANOTE1 = dt.Rows(x).Item("METANOTE1")
                sMETANOTE2 = dt.Rows(x).Item("METANOTE2")
                sMETANOTE3 = dt.Rows(x).Item("METANOTE3")
                sMETANOTE4 = dt.Rows(x).Item("METANOTE4")
                sMETADELETE = dt.Rows(x).Item("METADELETE")
                sMETACREATEDATE = dt.Rows(x).Item("METACREATEDATE")
                sMETAUPDATEDATE = dt.Rows(x).Item("METAUPDATEDATE")
                sMETATICKS = dt.Rows(x).Item("METATICKS")
                sMETADIR = dt.Rows(x).Item("METADIR")
                sMETAWINPC = dt.Rows(x).Item("METAWINPC")
                sMETAWINOS = dt.Rows(x).Item("METAWINOS")
                sMETAWINUSER = dt.Rows(x).Item("METAWINUSER")
                sMETAFILEORIG = dt.Rows(x).Item("METAFILEORIG")
                sMETADIRORIG = dt.Rows(x).Item("METADIRORIG")
                sID_PERSON = dt.Rows(x).Item("ID_PERSON")
                sMETA_SPECIAL_FOLDER = dt.Rows(x).Item("META_SPECIAL_FOLDER")
            Next
            Return True
        Catch
            ' Only an error while copying values, such as a missing column name, lands here; it is
            ' logged with strSQL and gives False.
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parameterless form, called by UPDATEOnThread; it forwards False.
    ''' </summary>
    Public Function UPDATE() As Boolean
        Return UPDATE(False)
    End Function

    ''' <summary>
    ''' Writes all 24 cached fields to the row with the current key in one statement. The SET list
    ''' holds only ? markers and the key goes into the WHERE text, so parameters are added column by
    ''' column in the SET order.
    ''' </summary>
    Public Function UPDATE(ByVal UseSession As Boolean) As Boolean
        ' Cleared for the same reason as in ADD: leftover parameters on the shared command would
        ' shift the positions.
        prikaz.Parameters.Clear()

        Dim parMETAOBJECT As New OleDb.OleDbParameter
        Dim parMETANAME As New OleDb.OleDbParameter
        Dim parMETAFILE As New OleDb.OleDbParameter
        Dim parMETATYPE As New OleDb.OleDbParameter
        Dim parMETAVERSION As New OleDb.OleDbParameter
        Dim parMETADATETIME As New OleDb.OleDbParameter
        Dim parMETACREATOR As New OleDb.OleDbParameter
        Dim parMETAEDITOR As New OleDb.OleDbParameter
        Dim parMETANOTE1 As New OleDb.OleDbParameter
        Dim parMETANOTE2 As New OleDb.OleDbParameter
        Dim parMETANOTE3 As New OleDb.OleDbParameter
        Dim parMETANOTE4 As New OleDb.OleDbParameter
        Dim parMETADELETE As New OleDb.OleDbParameter
        Dim parMETACREATEDATE As New OleDb.OleDbParameter
        Dim parMETAUPDATEDATE As New OleDb.OleDbParameter
        Dim parMETATICKS As New OleDb.OleDbParameter
        Dim parMETADIR As New OleDb.OleDbParameter
        Dim parMETAWINPC As New OleDb.OleDbParameter
        Dim parMETAWINOS As New OleDb.OleDbParameter
        Dim parMETAWINUSER As New OleDb.OleDbParameter
        Dim parMETAFILEORIG As New OleDb.OleDbParameter
        Dim parMETADIRORIG As New OleDb.OleDbParameter
        Dim parID_PERSON As New OleDb.OleDbParameter
        Dim parMETA_SPECIAL_FOLDER As New OleDb.OleDbParameter
        strSQL = " UPDATE META_OBJECT_PRINT"

        strSQL &= " SET  METAOBJECT=?,METANAME=?,METAFILE=?,METATYPE=?,METAVERSION=?,METADATETIME=?,METACREATOR=?,METAEDITOR=?,METANOTE1=?,METANOTE2=?,METANOTE3=?,METANOTE4=?,METADELETE=?,METACREATEDATE=?,METAUPDATEDATE=?,METATICKS=?,METADIR=?,METAWINPC=?,METAWINOS=?,METAWINUSER=?,METAFILEORIG=?,METADIRORIG=?,ID_PERSON=?,META_SPECIAL_FOLDER=?"

        ' With ID_META = 6 the statement ends with "WHERE  ID_META =6". If no row matches, nothing
        ' changes and True is still returned.
        strSQL &= " WHERE  ID_META =" & ID_META & ""
        prikaz.CommandText = strSQL
        ' Nothing becomes NULL, DBNull from FILL is sent as NULL, and any other value is sent as
        ' cached. So after FILL followed by UPDATE, columns nobody assigned are written back with
        ' the values they had.
        If sMETAOBJECT IsNot Nothing OrElse IsDBNull(sMETAOBJECT) Then
            parMETAOBJECT.Value = sMETAOBJECT
        Else
            parMETAOBJECT.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAOBJECT)
        If sMETANAME IsNot Nothing OrElse IsDBNull(sMETANAME) Then
            parMETANAME.Value = sMETANAME
        Else
            parMETANAME.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETANAME)
        If sMETAFILE IsNot Nothing OrElse IsDBNull(sMETAFILE) Then
            parMETAFILE.Value = sMETAFILE
        Else
            parMETAFILE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAFILE)
        If sMETATYPE IsNot Nothing OrElse IsDBNull(sMETATYPE) Then
            parMETATYPE.Value = sMETATYPE
        Else
            parMETATYPE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETATYPE)
        If sMETAVERSION IsNot Nothing OrElse IsDBNull(sMETAVERSION) Then
            parMETAVERSION.Value = sMETAVERSION
        Else
            parMETAVERSION.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAVERSION)
        ' Dates come from the fields here, not from the properties as in ADD, so an unset date is
        ' written as NULL instead of Date.MinValue.
        If sMETADATETIME IsNot Nothing OrElse IsDBNull(sMETADATETIME) Then
            parMETADATETIME.Value = sMETADATETIME
        Else
            parMETADATETIME.Value = DBNull.Value
        End If
        parMETADATETIME.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(parMETADATETIME)
        If sMETACREATOR IsNot Nothing OrElse IsDBNull(sMETACREATOR) Then
            parMETACREATOR.Value = sMETACREATOR
        Else
            parMETACREATOR.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETACREATOR)
        If sMETAEDITOR IsNot Nothing OrElse IsDBNull(sMETAEDITOR) Then
            parMETAEDITOR.Value = sMETAEDITOR
        Else
            parMETAEDITOR.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAEDITOR)
        If sMETANOTE1 IsNot Nothing OrElse IsDBNull(sMETANOTE1) Then
            parMETANOTE1.Value = sMETANOTE1
        Else
            parMETANOTE1.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETANOTE1)
        If sMETANOTE2 IsNot Nothing OrElse IsDBNull(sMETANOTE2) Then
            parMETANOTE2.Value = sMETANOTE2
        Else
            parMETANOTE2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETANOTE2)
        If sMETANOTE3 IsNot Nothing OrElse IsDBNull(sMETANOTE3) Then
            parMETANOTE3.Value = sMETANOTE3
        Else
            parMETANOTE3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETANOTE3)
        If sMETANOTE4 IsNot Nothing OrElse IsDBNull(sMETANOTE4) Then
            parMETANOTE4.Value = sMETANOTE4
        Else
            parMETANOTE4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETANOTE4)
        If sMETADELETE IsNot Nothing OrElse IsDBNull(sMETADELETE) Then
            parMETADELETE.Value = sMETADELETE
        Else
            parMETADELETE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETADELETE)
        If sMETACREATEDATE IsNot Nothing OrElse IsDBNull(sMETACREATEDATE) Then
            parMETACREATEDATE.Value = sMETACREATEDATE
        Else
            parMETACREATEDATE.Value = DBNull.Value
        End If
        parMETACREATEDATE.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(parMETACREATEDATE)
        If sMETAUPDATEDATE IsNot Nothing OrElse IsDBNull(sMETAUPDATEDATE) Then
            parMETAUPDATEDATE.Value = sMETAUPDATEDATE
        Else
            parMETAUPDATEDATE.Value = DBNull.Value
        End If
        parMETAUPDATEDATE.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(parMETAUPDATEDATE)
        ' An unset ticks cache becomes NULL here, while METATICKSOnThread would write 0.
        If sMETATICKS IsNot Nothing OrElse IsDBNull(sMETATICKS) Then
            parMETATICKS.Value = sMETATICKS
        Else
            parMETATICKS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETATICKS)
        If sMETADIR IsNot Nothing OrElse IsDBNull(sMETADIR) Then
            parMETADIR.Value = sMETADIR
        Else
            parMETADIR.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETADIR)
        If sMETAWINPC IsNot Nothing OrElse IsDBNull(sMETAWINPC) Then
            parMETAWINPC.Value = sMETAWINPC
        Else
            parMETAWINPC.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAWINPC)
        If sMETAWINOS IsNot Nothing OrElse IsDBNull(sMETAWINOS) Then
            parMETAWINOS.Value = sMETAWINOS
        Else
            parMETAWINOS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAWINOS)
        If sMETAWINUSER IsNot Nothing OrElse IsDBNull(sMETAWINUSER) Then
            parMETAWINUSER.Value = sMETAWINUSER
        Else
            parMETAWINUSER.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAWINUSER)
        If sMETAFILEORIG IsNot Nothing OrElse IsDBNull(sMETAFILEORIG) Then
            parMETAFILEORIG.Value = sMETAFILEORIG
        Else
            parMETAFILEORIG.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETAFILEORIG)
        If sMETADIRORIG IsNot Nothing OrElse IsDBNull(sMETADIRORIG) Then
            parMETADIRORIG.Value = sMETADIRORIG
        Else
            parMETADIRORIG.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETADIRORIG)
        If sID_PERSON IsNot Nothing OrElse IsDBNull(sID_PERSON) Then
            parID_PERSON.Value = sID_PERSON
        Else
            parID_PERSON.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parID_PERSON)
        If sMETA_SPECIAL_FOLDER IsNot Nothing OrElse IsDBNull(sMETA_SPECIAL_FOLDER) Then
            parMETA_SPECIAL_FOLDER.Value = sMETA_SPECIAL_FOLDER
        Else
            parMETA_SPECIAL_FOLDER.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(parMETA_SPECIAL_FOLDER)

        Try
            ' STAMP_TICKS is not in the SET list, so a full UPDATE leaves that column as it was.
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            ' Any exception is written to the debug output and gives False. Unlike ADD and FILL,
            ' strSQL is not printed here.
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks whether a row with the given key exists. The parameter shadows the ID_META field, so
    ''' the instance's own key is neither read nor changed. EXISTS("9") runs " SELECT count(ID_META)
    ''' from META_OBJECT_PRINT WHERE  ID_META =9".
    ''' </summary>
    Public Function EXISTS(ByVal ID_META As String) As Boolean
        strSQL = " SELECT count(ID_META) from META_OBJECT_PRINT"
        strSQL &= " WHERE  ID_META =" & ID_META & ""
        prikaz.CommandText = strSQL
        Try
            Dim _temp As Integer = prikaz.ExecuteScalar
            ' Any count above zero gives True, including 2 for a duplicated key.
            If _temp > 0 Then
                Return True
            Else
                Return False
            End If
        Catch
            Debug.WriteLine(Err.Description)
            ' A failed query gives False, the same answer as a missing row.
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns every row with a key of 0 or more, ordered by key, so the negative keys that
    ''' maxID_META produces in Private mode are excluded. No parameters are bound, and the cached
    ''' fields are untouched.
    ''' </summary>
    Public Function SELECTDATA() As DataTable
        strSQL = "SELECT METAOBJECT, METANAME, METAFILE, METATYPE, METAVERSION, METADATETIME, METACREATOR, METAEDITOR, METANOTE1, METANOTE2, METANOTE3, METANOTE4, METADELETE, METACREATEDATE, METAUPDATEDATE, METATICKS, METADIR, METAWINPC, METAWINOS, METAWINUSER, METAFILEORIG, METADIRORIG, ID_PERSON, META_SPECIAL_FOLDER, ID_META FROM META_OBJECT_PRINT"
        strSQL &= "  WHERE ID_META>-1"
        strSQL &= "  ORDER BY ID_META"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim dt As New DataTable
        ' Neither the fill nor the decoding is inside a Try, so errors reach the caller.
        myDao.Fill(dt)
        ' Decodes the whole table with ConvertTableHTML_back and True before returning. This
        ' mirrors the per-property decoding but runs whatever UseHtmlEncoding is set to.
        Call O.SS.html.ConvertTableHTML_back(dt, True)
        Return dt
    End Function

    ''' <summary>
    ''' Deletes the current row on a background thread. The Boolean result is dropped, so a failure
    ''' shows only as the debug line that DELETE writes.
    ''' </summary>
    Public Sub DELETEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        DELETE()
    End Sub
    ''' <summary>
    ''' Inserts the cached row on a background thread. A failure leaves only the message and SQL
    ''' that ADD writes to the debug output.
    ''' </summary>
    Public Sub ADDOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        ADD()
    End Sub
    ''' <summary>
    ''' Updates the current row on a background thread. The result is dropped, so success can only
    ''' be confirmed by reading the row back.
    ''' </summary>
    Public Sub UPDATEOnThread()
        Threading.Thread.CurrentThread.IsBackground = True
        UPDATE()
    End Sub
End Class
End Namespace
