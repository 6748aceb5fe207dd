Imports O.SS
Imports O.VAR
Imports O.VAR.eMode
Namespace CCORE

Partial Public Class CMETA_AUDIT
    Inherits cMain

    ''' <summary>
    ''' Scratch buffer for the SQL text of whichever member is running now. Every member overwrites
    ''' it, so it always holds the statement most recently built on this object. ADD and FILL write
    ''' it to Debug output when they fail, which shows the exact text that was sent.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' One command object serves every member of the class. Each member replaces its CommandText
    ''' before executing. The members that bind ? placeholders clear Parameters first, so values
    ''' left by an earlier call are not bound again. Its two connections are assigned in both
    ''' constructors.
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command
    ''' <summary>
    ''' Key of the row this object maps to. It is declared without a type, so it is an Object
    ''' holding whatever was assigned, normally the String passed to the constructor. It is pasted
    ''' unquoted after "ID_AUDIT =" in every WHERE clause, so it must read as a SQL literal: "42"
    ''' yields WHERE  ID_AUDIT =42.
    ''' </summary>
    Public ID_AUDIT

    ''' <summary>
    ''' Binds the object to one META_AUDIT row. Every per-column property, FILL, UPDATE and DELETE()
    ''' filter on this key.
    ''' </summary>
    Public Sub New(ByVal x_ID_AUDIT As String)
        ID_AUDIT = x_ID_AUDIT
        ' Both connections are copied from O.VAR.Connect onto the shared command. They have to be
        ' set before any Execute call, which is why both constructors repeat these two lines.
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' The parameterless form leaves ID_AUDIT as Nothing. It must be assigned before any member
    ''' that filters by key, otherwise the statement ends in "ID_AUDIT =" with no value.
    ''' RecordCount, maxID_AUDIT, minID_AUDIT, DELETEALL, EXISTS and SELECTDATA do not read the
    ''' field.
    ''' </summary>
    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer

    End Sub
#Region "AUTO_FIELD_PROPERTY"
    ''' <summary>
    ''' Backing fields for the column properties. They are declared without As, so each one is an
    ''' Object that starts as Nothing. A field can hold Nothing, a typed value from a setter, or
    ''' DBNull as FILL copies it from the DataTable. ADD and UPDATE bind these fields, not the
    ''' properties, except for two date columns in ADD.
    ''' </summary>
    Private sID_TASK, sID_META, sMETANOTE2, sMETANOTE3, sMETANOTE4, sMETADATETIME, sMETANOTE1, sIDENTIFIKATOR, sMETAOBJECT, sMETATABLE, sMETAEDITOR, sMETADESCRIPTION, sMETAFILE, sMETAPC, sMETAPCUSER, sMETAPROGRAM, sMETAVALUE, sID_OSOBA, sMETASPRACOVAT, sMETASPRACOVATDATUM, sMETASPRACOVANE, sMETASPRACOVANEDATUM, sMETASPRACOVATOSOBA, sMETAPRIORITA, sMETAZADAL, sMETASPRACOVATDATUMTICKS, sMETADATETIMETICKS, sSTAMP_TICKS

    ''' <summary>
    ''' Integer column accessor whose behaviour is switched by the inherited FLUSH flag. With FLUSH
    ''' True, the getter queries the row and the setter updates it immediately. With FLUSH False,
    ''' both work only on sID_TASK, which ADD, UPDATE or ID_TASKOnThread later send. The other
    ''' Integer, Long and Date properties below follow the same shape.
    ''' </summary>
    Public Property ID_TASK() As Integer
        Get
            ' With FLUSH False no query is made. The getter returns whatever the backing field
            ' holds, whether it came from FILL, from the setter or from an earlier read with FLUSH
            ' True.
            If Me.FLUSH = True Then

                strSQL = " SELECT ID_TASK FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                ' The key is concatenated unquoted. With ID_AUDIT "42" the command text is "
                ' SELECT ID_TASK FROM META_AUDIT WHERE  ID_AUDIT =42", with the double space
                ' coming from the two fragments.
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    ' A read with FLUSH True also overwrites the buffered field with the database
                    ' value. A buffered edit that has not yet been sent is therefore lost once
                    ' FLUSH is switched on and the property is read.
                    sID_TASK = prikaz.ExecuteScalar
                    If sID_TASK Is DBNull.Value Then sID_TASK = Nothing
                Catch
                    ' Any exception here is swallowed and the field becomes Nothing. Examples are
                    ' a key of Nothing that leaves the SQL incomplete, or a lost connection. The
                    ' caller cannot tell such an error apart from a NULL column.
                    sID_TASK = Nothing
                End Try
            End If
            ' Repeated outside the FLUSH branch because FILL stores DBNull straight from the
            ' DataTable into the field. With FLUSH False this line is what turns that DBNull into
            ' Nothing.
            If sID_TASK Is DBNull.Value Then sID_TASK = Nothing
            ' The field is an Object. Returning Nothing through an Integer property yields 0, so a
            ' NULL column and a swallowed error both read as 0, the same as a stored 0.
            Return sID_TASK
        End Get
        Set(ByVal value As Integer)
            ' Writing path: one UPDATE of this column plus STAMP_TICKS for the current row, run at
            ' once. It is not inside a Try, so a failing statement throws to the caller. In this
            ' branch the backing field is left as it was.
            If Me.FLUSH = True Then
                ' Without this, parameters left on the shared command by an earlier ADD, UPDATE or
                ' setter would be bound in front of these two.
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                ' The ? placeholders carry no names, so they are filled by position. The first is
                ' the column value and the second is STAMP_TICKS. That is why PARAMETER1 is added
                ' before PARAMETER0 below, regardless of their numbering.
                strSQL = strSQL & " SET " & "ID_TASK" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                ' An Integer argument always has a value, so unlike the String setters there is no
                ' NULL branch. Assigning 0 stores 0, never NULL.
                PARAMETER1.Value = Convert.ToInt32(value)
                ' DateTime.Now.Ticks counts 100-nanosecond intervals of local time since 1 January
                ' of year 1. Every write through a setter therefore also refreshes the row's
                ' STAMP_TICKS column.
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                ' The affected-row count is discarded. An ID_AUDIT with no matching row changes
                ' nothing and raises no error.
                prikaz.ExecuteNonQuery()
            Else
                ' Buffered path: the value waits in sID_TASK until ADD, UPDATE or ID_TASKOnThread
                ' sends it. Setting a property this way never touches the database.
                sID_TASK = Convert.ToInt32(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same read/write pattern as ID_TASK, for the ID_META column. Example: with FLUSH False,
    ''' ID_META = 5 followed by UPDATE() writes 5 together with every other buffered field in one
    ''' statement.
    ''' </summary>
    Public Property ID_META() As Integer
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT ID_META FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sID_META = prikaz.ExecuteScalar
                    If sID_META Is DBNull.Value Then sID_META = Nothing
                Catch
                    sID_META = Nothing
                End Try
            End If
            If sID_META Is DBNull.Value Then sID_META = Nothing
            Return sID_META
        End Get
        Set(ByVal value As Integer)
            ' With FLUSH True each assignment costs one UPDATE statement, so setting several
            ' properties in a row issues one round trip per property.
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "ID_META" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                PARAMETER1.Value = Convert.ToInt32(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sID_META = Convert.ToInt32(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' String accessor. It uses the same FLUSH switch as the numeric properties, but the setter
    ''' maps Nothing to a database NULL. The getter may also pass the text through
    ''' O.SS.html.ConvertToHTML_back before returning it.
    ''' </summary>
    Public Property METANOTE2() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METANOTE2 FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETANOTE2 = prikaz.ExecuteScalar
                    If sMETANOTE2 Is DBNull.Value Then sMETANOTE2 = Nothing
                Catch
                    sMETANOTE2 = Nothing
                End Try
            End If
            If sMETANOTE2 Is DBNull.Value Then sMETANOTE2 = Nothing
            ' With UseHtmlEncoding set, the value read from the row or buffer goes through
            ' O.SS.html.ConvertToHTML_back, with True as its second argument, before it is
            ' returned. Otherwise the stored text comes back as it is. The setter applies no
            ' conversion in either mode.
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETANOTE2, True)
            Else
                Return sMETANOTE2
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METANOTE2" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                ' Trace of this test. For value Nothing: (True And Not False) = True, and True =
                ' False is False, so DBNull is bound and the column becomes NULL. For "abc" or "":
                ' (False And …) = False, and False = False is True, so the text is bound. An empty
                ' string is stored as an empty string, not as NULL.
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                ' The text is bound as an OleDb parameter, so quotes inside the value need no
                ' escaping.
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                ' In the buffered branch Nothing stays Nothing. ADD and UPDATE later turn it into
                ' DBNull when they bind it.
                If (value Is Nothing) Then
                    sMETANOTE2 = Nothing
                Else
                    sMETANOTE2 = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same String pattern as METANOTE2, for METANOTE3. With FLUSH False the text sits in
    ''' sMETANOTE3 until ADD, UPDATE or METANOTE3OnThread writes it.
    ''' </summary>
    Public Property METANOTE3() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METANOTE3 FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETANOTE3 = prikaz.ExecuteScalar
                    If sMETANOTE3 Is DBNull.Value Then sMETANOTE3 = Nothing
                Catch
                    sMETANOTE3 = Nothing
                End Try
            End If
            If sMETANOTE3 Is DBNull.Value Then sMETANOTE3 = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETANOTE3, True)
            Else
                Return sMETANOTE3
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METANOTE3" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETANOTE3 = Nothing
                Else
                    sMETANOTE3 = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' METANOTE4 column, String pattern. Each read with FLUSH True is a separate query. Code that
    ''' needs several columns can instead call FILL once and read the buffered values with FLUSH
    ''' False.
    ''' </summary>
    Public Property METANOTE4() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METANOTE4 FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETANOTE4 = prikaz.ExecuteScalar
                    If sMETANOTE4 Is DBNull.Value Then sMETANOTE4 = Nothing
                Catch
                    sMETANOTE4 = Nothing
                End Try
            End If
            If sMETANOTE4 Is DBNull.Value Then sMETANOTE4 = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETANOTE4, True)
            Else
                Return sMETANOTE4
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METANOTE4" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETANOTE4 = Nothing
                Else
                    sMETANOTE4 = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date accessor for METADATETIME. A NULL column or a swallowed error returns Nothing, which a
    ''' Date property turns into 1 January 0001 00:00:00, that is Date.MinValue. Comparing against
    ''' that value is the only way to see an empty column through this property.
    ''' </summary>
    Public Property METADATETIME() As Date
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METADATETIME FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETADATETIME = prikaz.ExecuteScalar
                    If sMETADATETIME Is DBNull.Value Then sMETADATETIME = Nothing
                Catch
                    sMETADATETIME = Nothing
                End Try
            End If
            If sMETADATETIME Is DBNull.Value Then sMETADATETIME = Nothing
            Return sMETADATETIME
        End Get
        Set(ByVal value As Date)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METADATETIME" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                ' Date is a value type, so there is no NULL branch. Assigning Date.MinValue writes
                ' the date 0001-01-01, not NULL.
                PARAMETER1.Value = Convert.ToDateTime(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                ' ADD reads this buffered date back through the property getter, while UPDATE
                ' binds the field directly.
                sMETADATETIME = Convert.ToDateTime(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' METANOTE1 column, String pattern. In the column lists of ADD, UPDATE, COPY and FILL,
    ''' METANOTE1 comes after METADATETIME rather than next to the other notes. This ordering
    ''' matters for the positional parameter sequence in ADD and UPDATE.
    ''' </summary>
    Public Property METANOTE1() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METANOTE1 FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETANOTE1 = prikaz.ExecuteScalar
                    If sMETANOTE1 Is DBNull.Value Then sMETANOTE1 = Nothing
                Catch
                    sMETANOTE1 = Nothing
                End Try
            End If
            If sMETANOTE1 Is DBNull.Value Then sMETANOTE1 = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETANOTE1, True)
            Else
                Return sMETANOTE1
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METANOTE1" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETANOTE1 = Nothing
                Else
                    sMETANOTE1 = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' IDENTIFIKATOR column, String pattern. The stored text is exactly what the setter received.
    ''' Only reads pass through the HTML conversion when UseHtmlEncoding is set.
    ''' </summary>
    Public Property IDENTIFIKATOR() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT IDENTIFIKATOR FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sIDENTIFIKATOR = prikaz.ExecuteScalar
                    If sIDENTIFIKATOR Is DBNull.Value Then sIDENTIFIKATOR = Nothing
                Catch
                    sIDENTIFIKATOR = Nothing
                End Try
            End If
            If sIDENTIFIKATOR Is DBNull.Value Then sIDENTIFIKATOR = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sIDENTIFIKATOR, True)
            Else
                Return sIDENTIFIKATOR
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "IDENTIFIKATOR" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sIDENTIFIKATOR = Nothing
                Else
                    sIDENTIFIKATOR = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' METAOBJECT column, String pattern. Convert.ToString on a String argument returns that same
    ''' string, so both branches store the value unchanged.
    ''' </summary>
    Public Property METAOBJECT() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METAOBJECT FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAOBJECT = prikaz.ExecuteScalar
                    If sMETAOBJECT Is DBNull.Value Then sMETAOBJECT = Nothing
                Catch
                    sMETAOBJECT = Nothing
                End Try
            End If
            If sMETAOBJECT Is DBNull.Value Then sMETAOBJECT = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAOBJECT, True)
            Else
                Return sMETAOBJECT
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METAOBJECT" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETAOBJECT = Nothing
                Else
                    sMETAOBJECT = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' METATABLE column, String pattern. ADD binds it with a variable named PARAMETER22 and UPDATE
    ''' with PARAMETER111. Only the position of each Parameters.Add call decides which ? it fills.
    ''' </summary>
    Public Property METATABLE() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METATABLE FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETATABLE = prikaz.ExecuteScalar
                    If sMETATABLE Is DBNull.Value Then sMETATABLE = Nothing
                Catch
                    sMETATABLE = Nothing
                End Try
            End If
            If sMETATABLE Is DBNull.Value Then sMETATABLE = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETATABLE, True)
            Else
                Return sMETATABLE
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METATABLE" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETATABLE = Nothing
                Else
                    sMETATABLE = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' METAEDITOR column, String pattern. FLUSH is checked again on every access, so switching it
    ''' between calls changes where the very next read or write goes.
    ''' </summary>
    Public Property METAEDITOR() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METAEDITOR FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAEDITOR = prikaz.ExecuteScalar
                    If sMETAEDITOR Is DBNull.Value Then sMETAEDITOR = Nothing
                Catch
                    sMETAEDITOR = Nothing
                End Try
            End If
            If sMETAEDITOR Is DBNull.Value Then sMETAEDITOR = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAEDITOR, True)
            Else
                Return sMETAEDITOR
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METAEDITOR" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETAEDITOR = Nothing
                Else
                    sMETAEDITOR = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' METADESCRIPTION column, String pattern. With FLUSH True each assignment gets its own UPDATE
    ''' and its own STAMP_TICKS, so two consecutive sets leave the stamp of the second.
    ''' </summary>
    Public Property METADESCRIPTION() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METADESCRIPTION FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETADESCRIPTION = prikaz.ExecuteScalar
                    If sMETADESCRIPTION Is DBNull.Value Then sMETADESCRIPTION = Nothing
                Catch
                    sMETADESCRIPTION = Nothing
                End Try
            End If
            If sMETADESCRIPTION Is DBNull.Value Then sMETADESCRIPTION = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETADESCRIPTION, True)
            Else
                Return sMETADESCRIPTION
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METADESCRIPTION" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETADESCRIPTION = Nothing
                Else
                    sMETADESCRIPTION = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' METAFILE column, String pattern. A failed read with FLUSH True leaves sMETAFILE as Nothing,
    ''' replacing any buffered text it held before.
    ''' </summary>
    Public Property METAFILE() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METAFILE FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAFILE = prikaz.ExecuteScalar
                    If sMETAFILE Is DBNull.Value Then sMETAFILE = Nothing
                Catch
                    sMETAFILE = Nothing
                End Try
            End If
            If sMETAFILE Is DBNull.Value Then sMETAFILE = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAFILE, True)
            Else
                Return sMETAFILE
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METAFILE" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETAFILE = Nothing
                Else
                    sMETAFILE = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' METAPC column, String pattern. A read goes through the FLUSH check, then the
    ''' DBNull-to-Nothing cleanup, then the optional HTML conversion, in that order.
    ''' </summary>
    Public Property METAPC() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METAPC FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAPC = prikaz.ExecuteScalar
                    If sMETAPC Is DBNull.Value Then sMETAPC = Nothing
                Catch
                    sMETAPC = Nothing
                End Try
            End If
            If sMETAPC Is DBNull.Value Then sMETAPC = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAPC, True)
            Else
                Return sMETAPC
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METAPC" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETAPC = Nothing
                Else
                    sMETAPC = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' METAPCUSER column, String pattern. With UseHtmlEncoding set, a Nothing result is still
    ''' passed to ConvertToHTML_back, so that function decides what the caller receives for an empty
    ''' column.
    ''' </summary>
    Public Property METAPCUSER() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METAPCUSER FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAPCUSER = prikaz.ExecuteScalar
                    If sMETAPCUSER Is DBNull.Value Then sMETAPCUSER = Nothing
                Catch
                    sMETAPCUSER = Nothing
                End Try
            End If
            If sMETAPCUSER Is DBNull.Value Then sMETAPCUSER = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAPCUSER, True)
            Else
                Return sMETAPCUSER
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METAPCUSER" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETAPCUSER = Nothing
                Else
                    sMETAPCUSER = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' METAPROGRAM column, String pattern. METAPROGRAMOnThread sends the buffered sMETAPROGRAM
    ''' through this setter with FLUSH forced True.
    ''' </summary>
    Public Property METAPROGRAM() As String
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METAPROGRAM FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAPROGRAM = prikaz.ExecuteScalar
                    If sMETAPROGRAM Is DBNull.Value Then sMETAPROGRAM = Nothing
                Catch
                    sMETAPROGRAM = Nothing
                End Try
            End If
            If sMETAPROGRAM Is DBNull.Value Then sMETAPROGRAM = Nothing
            If Me.UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAPROGRAM, True)
            Else
                Return sMETAPROGRAM
            End If
        End Get
        Set(ByVal value As String)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METAPROGRAM" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                If ((value Is Nothing) And Not IsDBNull(value)) = False Then
                    PARAMETER1.Value = Convert.ToString(value)
                Else
                    PARAMETER1.Value = DBNull.Value
                End If
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                If (value Is Nothing) Then
                    sMETAPROGRAM = Nothing
                Else
                    sMETAPROGRAM = Convert.ToString(value)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' METAVALUE column, Integer pattern as ID_TASK. The Object-to-Integer conversion happens at
    ''' Return, outside the Try. A database value that does not fit an Integer therefore throws to
    ''' the caller instead of reading as 0.
    ''' </summary>
    Public Property METAVALUE() As Integer
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METAVALUE FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAVALUE = prikaz.ExecuteScalar
                    If sMETAVALUE Is DBNull.Value Then sMETAVALUE = Nothing
                Catch
                    sMETAVALUE = Nothing
                End Try
            End If
            If sMETAVALUE Is DBNull.Value Then sMETAVALUE = Nothing
            Return sMETAVALUE
        End Get
        Set(ByVal value As Integer)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METAVALUE" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                PARAMETER1.Value = Convert.ToInt32(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sMETAVALUE = Convert.ToInt32(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' ID_OSOBA column, Integer pattern. The buffered setter and ID_OSOBAOnThread together allow a
    ''' deferred single-column write: set the value with FLUSH False, then run ID_OSOBAOnThread to
    ''' send only this column plus STAMP_TICKS.
    ''' </summary>
    Public Property ID_OSOBA() As Integer
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT ID_OSOBA FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sID_OSOBA = prikaz.ExecuteScalar
                    If sID_OSOBA Is DBNull.Value Then sID_OSOBA = Nothing
                Catch
                    sID_OSOBA = Nothing
                End Try
            End If
            If sID_OSOBA Is DBNull.Value Then sID_OSOBA = Nothing
            Return sID_OSOBA
        End Get
        Set(ByVal value As Integer)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "ID_OSOBA" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                PARAMETER1.Value = Convert.ToInt32(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sID_OSOBA = Convert.ToInt32(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' METASPRACOVAT column, Integer pattern. A value such as 3 set with FLUSH False is returned as
    ''' 3 by the getter, with no query, until FLUSH is switched on.
    ''' </summary>
    Public Property METASPRACOVAT() As Integer
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METASPRACOVAT FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETASPRACOVAT = prikaz.ExecuteScalar
                    If sMETASPRACOVAT Is DBNull.Value Then sMETASPRACOVAT = Nothing
                Catch
                    sMETASPRACOVAT = Nothing
                End Try
            End If
            If sMETASPRACOVAT Is DBNull.Value Then sMETASPRACOVAT = Nothing
            Return sMETASPRACOVAT
        End Get
        Set(ByVal value As Integer)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METASPRACOVAT" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                PARAMETER1.Value = Convert.ToInt32(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sMETASPRACOVAT = Convert.ToInt32(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date pattern for METASPRACOVATDATUM. ADD reads it through this getter and UPDATE from the
    ''' field, and both bind it with OleDbType.Date forced on the parameter.
    ''' </summary>
    Public Property METASPRACOVATDATUM() As Date
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METASPRACOVATDATUM FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETASPRACOVATDATUM = prikaz.ExecuteScalar
                    If sMETASPRACOVATDATUM Is DBNull.Value Then sMETASPRACOVATDATUM = Nothing
                Catch
                    sMETASPRACOVATDATUM = Nothing
                End Try
            End If
            If sMETASPRACOVATDATUM Is DBNull.Value Then sMETASPRACOVATDATUM = Nothing
            Return sMETASPRACOVATDATUM
        End Get
        Set(ByVal value As Date)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METASPRACOVATDATUM" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                ' Convert.ToDateTime on a Date argument returns it unchanged. The parameter gets
                ' no explicit OleDbType here, unlike in ADD and UPDATE.
                PARAMETER1.Value = Convert.ToDateTime(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sMETASPRACOVATDATUM = Convert.ToDateTime(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer pattern for METASPRACOVANE. Setting it with FLUSH True changes only this column and
    ''' STAMP_TICKS; METASPRACOVANEDATUM is left as it was.
    ''' </summary>
    Public Property METASPRACOVANE() As Integer
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METASPRACOVANE FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETASPRACOVANE = prikaz.ExecuteScalar
                    If sMETASPRACOVANE Is DBNull.Value Then sMETASPRACOVANE = Nothing
                Catch
                    sMETASPRACOVANE = Nothing
                End Try
            End If
            If sMETASPRACOVANE Is DBNull.Value Then sMETASPRACOVANE = Nothing
            Return sMETASPRACOVANE
        End Get
        Set(ByVal value As Integer)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METASPRACOVANE" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                PARAMETER1.Value = Convert.ToInt32(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sMETASPRACOVANE = Convert.ToInt32(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Date pattern for METASPRACOVANEDATUM. Reading an empty column gives Date.MinValue, and
    ''' writing that back through the setter stores 0001-01-01. A read-then-write round trip thus
    ''' turns NULL into that date.
    ''' </summary>
    Public Property METASPRACOVANEDATUM() As Date
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METASPRACOVANEDATUM FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETASPRACOVANEDATUM = prikaz.ExecuteScalar
                    If sMETASPRACOVANEDATUM Is DBNull.Value Then sMETASPRACOVANEDATUM = Nothing
                Catch
                    sMETASPRACOVANEDATUM = Nothing
                End Try
            End If
            If sMETASPRACOVANEDATUM Is DBNull.Value Then sMETASPRACOVANEDATUM = Nothing
            Return sMETASPRACOVANEDATUM
        End Get
        Set(ByVal value As Date)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METASPRACOVANEDATUM" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                PARAMETER1.Value = Convert.ToDateTime(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sMETASPRACOVANEDATUM = Convert.ToDateTime(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer pattern for METASPRACOVATOSOBA. After FILL the field may hold DBNull: the getter
    ''' reports it as 0, while UPDATE binds it back as NULL. A FILL followed by UPDATE therefore
    ''' keeps a NULL column NULL.
    ''' </summary>
    Public Property METASPRACOVATOSOBA() As Integer
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METASPRACOVATOSOBA FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETASPRACOVATOSOBA = prikaz.ExecuteScalar
                    If sMETASPRACOVATOSOBA Is DBNull.Value Then sMETASPRACOVATOSOBA = Nothing
                Catch
                    sMETASPRACOVATOSOBA = Nothing
                End Try
            End If
            If sMETASPRACOVATOSOBA Is DBNull.Value Then sMETASPRACOVATOSOBA = Nothing
            Return sMETASPRACOVATOSOBA
        End Get
        Set(ByVal value As Integer)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METASPRACOVATOSOBA" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                PARAMETER1.Value = Convert.ToInt32(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sMETASPRACOVATOSOBA = Convert.ToInt32(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer pattern for METAPRIORITA. In UPDATE its parameter variable is PARAMETER22, the same
    ''' name ADD uses for METATABLE. Those names are local to each method and carry no meaning.
    ''' </summary>
    Public Property METAPRIORITA() As Integer
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METAPRIORITA FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAPRIORITA = prikaz.ExecuteScalar
                    If sMETAPRIORITA Is DBNull.Value Then sMETAPRIORITA = Nothing
                Catch
                    sMETAPRIORITA = Nothing
                End Try
            End If
            If sMETAPRIORITA Is DBNull.Value Then sMETAPRIORITA = Nothing
            Return sMETAPRIORITA
        End Get
        Set(ByVal value As Integer)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METAPRIORITA" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                PARAMETER1.Value = Convert.ToInt32(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sMETAPRIORITA = Convert.ToInt32(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Integer pattern for METAZADAL. Convert.ToInt32 on an Integer argument cannot fail, so with
    ''' FLUSH False an assignment never throws.
    ''' </summary>
    Public Property METAZADAL() As Integer
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METAZADAL FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAZADAL = prikaz.ExecuteScalar
                    If sMETAZADAL Is DBNull.Value Then sMETAZADAL = Nothing
                Catch
                    sMETAZADAL = Nothing
                End Try
            End If
            If sMETAZADAL Is DBNull.Value Then sMETAZADAL = Nothing
            Return sMETAZADAL
        End Get
        Set(ByVal value As Integer)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METAZADAL" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                PARAMETER1.Value = Convert.ToInt32(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sMETAZADAL = Convert.ToInt32(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Long pattern. It is the same as the Integer properties but uses Convert.ToInt64, so tick
    ''' counts beyond Integer range fit. Nothing in this class keeps it in step with the
    ''' METASPRACOVATDATUM date column.
    ''' </summary>
    Public Property METASPRACOVATDATUMTICKS() As Long
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METASPRACOVATDATUMTICKS FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETASPRACOVATDATUMTICKS = prikaz.ExecuteScalar
                    If sMETASPRACOVATDATUMTICKS Is DBNull.Value Then sMETASPRACOVATDATUMTICKS = Nothing
                Catch
                    sMETASPRACOVATDATUMTICKS = Nothing
                End Try
            End If
            If sMETASPRACOVATDATUMTICKS Is DBNull.Value Then sMETASPRACOVATDATUMTICKS = Nothing
            Return sMETASPRACOVATDATUMTICKS
        End Get
        Set(ByVal value As Long)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METASPRACOVATDATUMTICKS" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                ' Bound as a 64-bit value. A Nothing field read back through the getter becomes 0L
                ' rather than NULL.
                PARAMETER1.Value = Convert.ToInt64(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sMETASPRACOVATDATUMTICKS = Convert.ToInt64(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Long pattern for METADATETIMETICKS. It is stored separately from the Date column
    ''' METADATETIME, and setting either one does not change the other.
    ''' </summary>
    Public Property METADATETIMETICKS() As Long
        Get
            If Me.FLUSH = True Then

                strSQL = " SELECT METADATETIMETICKS FROM " & "META_AUDIT"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                Try
                    sMETADATETIMETICKS = prikaz.ExecuteScalar
                    If sMETADATETIMETICKS Is DBNull.Value Then sMETADATETIMETICKS = Nothing
                Catch
                    sMETADATETIMETICKS = Nothing
                End Try
            End If
            If sMETADATETIMETICKS Is DBNull.Value Then sMETADATETIMETICKS = Nothing
            Return sMETADATETIMETICKS
        End Get
        Set(ByVal value As Long)
            If Me.FLUSH = True Then
                prikaz.Parameters.Clear()
                Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
                Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()

                strSQL = "UPDATE " & "META_AUDIT"
                strSQL = strSQL & " SET " & "METADATETIMETICKS" & " = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
                prikaz.CommandText = strSQL
                PARAMETER1.Value = Convert.ToInt64(value)
                PARAMETER0.Value = DateTime.Now.Ticks

                prikaz.Parameters.Add(PARAMETER1)
                prikaz.Parameters.Add(PARAMETER0)

                prikaz.ExecuteNonQuery()
            Else
                sMETADATETIMETICKS = Convert.ToInt64(value)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Read-only property. Every read returns the current DateTime.Now.Ticks, and the database
    ''' STAMP_TICKS column is never read through it.
    ''' </summary>
    Public ReadOnly Property STAMP_TICKS() As Long
        Get
            ' A getter with a side effect: the read also stores the time in sSTAMP_TICKS, which
            ' ADD and UPDATE bind. Reading this property just before either call is what stamps
            ' the row with the current time.
            sSTAMP_TICKS = DateTime.Now.Ticks
            Return sSTAMP_TICKS
        End Get
    End Property


    ''''''''''''''''''''''''''''''''''''''''''''''''''  GENERAL PROPERTY, and function FOR CLASS ''''''''


    Public ReadOnly Property maxID_AUDIT() As Integer
        Get
            ' Outside Draft mode this returns the largest ID_AUDIT as it is, with no increment. In
            ' Draft mode this max() text is replaced before anything runs.
            strSQL = " SELECT max(ID_AUDIT)"
            strSQL = strSQL & " FROM " & "META_AUDIT"
            prikaz.CommandText = strSQL
            Try

                ' In Draft mode the result is a negative key below every existing one: the minimum
                ' minus 2, forced to -2 when that is not negative. Examples: min 5 gives 3, which
                ' becomes -2; min -2 gives -4; min -7 gives -9.
                If O.VAR.SharedVariables.Mode = Draft Then
                    strSQL = " SELECT min(ID_AUDIT)"
                    strSQL = strSQL & " FROM " & "META_AUDIT"
                    prikaz.CommandText = strSQL
                    Dim minID As Integer
                    ' On an empty table min() yields DBNull, whose conversion to Integer throws.
                    ' Control goes to the Catch and 0 is returned; max() outside Draft mode
                    ' behaves the same way.
                    minID = prikaz.ExecuteScalar
                    minID = minID - 2
                    ' Also covers min 0 or 1: 0-2 = -2 and 1-2 = -1, and -1 is raised to… no, -1
                    ' is kept, since only results of 0 or more are replaced. The Draft keys
                    ' therefore start at -2 for any table whose minimum is 2 or more.
                    If minID >= 0 Then minID = -2
                    Return minID

                End If

                ' Reached only outside Draft mode, with the max() query from the top still in
                ' CommandText.
                Return prikaz.ExecuteScalar

            Catch : Debug.Write(Err.Description) : Return 0
            End Try
        End Get
    End Property

    Public ReadOnly Property minID_AUDIT() As Integer
        Get
            ' Returns the smallest key. On any error, including DBNull from an empty table, the
            ' Catch only writes the message. The property then falls off its end and returns the
            ' Integer default 0.
            strSQL = " SELECT min(ID_AUDIT)"
            strSQL = strSQL & " FROM " & "META_AUDIT"
            prikaz.CommandText = strSQL
            Try

                Return prikaz.ExecuteScalar

            Catch : Debug.Write(Err.Description)
            End Try
        End Get

    End Property

    ''' <summary>
    ''' Default property, so an instance can be indexed directly: obj("a.ID_TASK = 3") counts the
    ''' rows matching that filter. The table is aliased a, so conditions may qualify columns with
    ''' it.
    ''' </summary>
    Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            strSQL = " SELECT count(*) "
            strSQL = strSQL & " FROM " & "META_AUDIT" & " a "
            ' The condition is pasted verbatim after WHERE. Both "" and Nothing compare equal to
            ' "" in VB, so either one counts every row. On failure the message goes to Debug and
            ' the Integer default 0 comes back.
            If con <> "" Then
                strSQL = strSQL & " WHERE " & con
            End If
            prikaz.CommandText = strSQL
            Try
                Return prikaz.ExecuteScalar
            Catch : Debug.Write(Err.Description)
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Meant as a thread start routine. It marks the thread as background, so it does not keep the
    ''' process alive, then sends the buffered sID_TASK through the setter as a one-column UPDATE.
    ''' </summary>
    Public Sub ID_TASKOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        ' FLUSH is saved and forced True so that the assignment takes the UPDATE path instead of
        ' just rewriting the buffer. Because the setter is not wrapped in Try, an exception skips
        ' the restore on the last line and leaves FLUSH True.
        Dim x As Boolean = FLUSH
        FLUSH = True
        ' sID_TASK is an Object. Passing it to the Integer setter converts Nothing to 0, so an
        ' unset field writes 0 rather than NULL. A DBNull left by FILL makes that conversion
        ' throw.
        ID_TASK = sID_TASK
        FLUSH = x
    End Sub
    ''' <summary>
    ''' Same background one-column write for ID_META. It uses the same prikaz and FLUSH as every
    ''' other member of this object while it runs.
    ''' </summary>
    Public Sub ID_METAOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        ID_META = sID_META
        FLUSH = x
    End Sub
    ''' <summary>
    ''' String variant. A Nothing buffer reaches the setter as Nothing and is written as NULL,
    ''' unlike the Integer variants where Nothing becomes 0.
    ''' </summary>
    Public Sub METANOTE2OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METANOTE2 = sMETANOTE2
        FLUSH = x
    End Sub
    Public Sub METANOTE3OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METANOTE3 = sMETANOTE3
        FLUSH = x
    End Sub
    Public Sub METANOTE4OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METANOTE4 = sMETANOTE4
        FLUSH = x
    End Sub
    ''' <summary>
    ''' Date variant. A Nothing buffer converts to Date.MinValue on the way into the setter and is
    ''' written as 0001-01-01.
    ''' </summary>
    Public Sub METADATETIMEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METADATETIME = sMETADATETIME
        FLUSH = x
    End Sub
    ''' <summary>
    ''' Same pattern for METANOTE1: force FLUSH, write one column plus STAMP_TICKS, restore FLUSH.
    ''' </summary>
    Public Sub METANOTE1OnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METANOTE1 = sMETANOTE1
        FLUSH = x
    End Sub
    Public Sub IDENTIFIKATOROnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        IDENTIFIKATOR = sIDENTIFIKATOR
        FLUSH = x
    End Sub
    Public Sub METAOBJECTOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METAOBJECT = sMETAOBJECT
        FLUSH = x
    End Sub
    Public Sub METATABLEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METATABLE = sMETATABLE
        FLUSH = x
    End Sub
    Public Sub METAEDITOROnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METAEDITOR = sMETAEDITOR
        FLUSH = x
    End Sub
    ''' <summary>
    ''' Same pattern for METADESCRIPTION. The text is written raw, since UseHtmlEncoding only
    ''' affects reads.
    ''' </summary>
    Public Sub METADESCRIPTIONOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METADESCRIPTION = sMETADESCRIPTION
        FLUSH = x
    End Sub
    Public Sub METAFILEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METAFILE = sMETAFILE
        FLUSH = x
    End Sub
    Public Sub METAPCOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METAPC = sMETAPC
        FLUSH = x
    End Sub
    Public Sub METAPCUSEROnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METAPCUSER = sMETAPCUSER
        FLUSH = x
    End Sub
    Public Sub METAPROGRAMOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METAPROGRAM = sMETAPROGRAM
        FLUSH = x
    End Sub
    ''' <summary>
    ''' Integer variant for METAVALUE, with the same Nothing-to-0 conversion as ID_TASKOnThread.
    ''' </summary>
    Public Sub METAVALUEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METAVALUE = sMETAVALUE
        FLUSH = x
    End Sub
    Public Sub ID_OSOBAOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        ID_OSOBA = sID_OSOBA
        FLUSH = x
    End Sub
    Public Sub METASPRACOVATOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METASPRACOVAT = sMETASPRACOVAT
        FLUSH = x
    End Sub
    ''' <summary>
    ''' Date variant for METASPRACOVATDATUM. The buffered date goes through the setter without the
    ''' OleDbType.Date setting that ADD and UPDATE use.
    ''' </summary>
    Public Sub METASPRACOVATDATUMOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METASPRACOVATDATUM = sMETASPRACOVATDATUM
        FLUSH = x
    End Sub
    Public Sub METASPRACOVANEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METASPRACOVANE = sMETASPRACOVANE
        FLUSH = x
    End Sub
    Public Sub METASPRACOVANEDATUMOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METASPRACOVANEDATUM = sMETASPRACOVANEDATUM
        FLUSH = x
    End Sub
    Public Sub METASPRACOVATOSOBAOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METASPRACOVATOSOBA = sMETASPRACOVATOSOBA
        FLUSH = x
    End Sub
    Public Sub METAPRIORITAOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METAPRIORITA = sMETAPRIORITA
        FLUSH = x
    End Sub
    Public Sub METAZADALOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METAZADAL = sMETAZADAL
        FLUSH = x
    End Sub
    ''' <summary>
    ''' Long variant. A Nothing buffer becomes 0L and is written as 0.
    ''' </summary>
    Public Sub METASPRACOVATDATUMTICKSOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METASPRACOVATDATUMTICKS = sMETASPRACOVATDATUMTICKS
        FLUSH = x
    End Sub
    ''' <summary>
    ''' Last of the per-column thread routines. STAMP_TICKS has no such routine, since it is only
    ''' ever written alongside another column.
    ''' </summary>
    Public Sub METADATETIMETICKSOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True

        Dim x As Boolean = FLUSH
        FLUSH = True
        METADATETIMETICKS = sMETADATETIMETICKS
        FLUSH = x
    End Sub

    ''' <summary>
    ''' Make a copy of record from source ID to destination ID
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        ' Copies the source row inside the database with one INSERT … SELECT, so none of this
        ' object's fields or its FLUSH mode are involved. STAMP_TICKS is copied unchanged, not
        ' refreshed.
        strSQL = " INSERT INTO " & "META_AUDIT" & "(ID_TASK, ID_META, METANOTE2, METANOTE3, METANOTE4, METADATETIME, METANOTE1, IDENTIFIKATOR, METAOBJECT, METATABLE, METAEDITOR, METADESCRIPTION, METAFILE, METAPC, METAPCUSER, METAPROGRAM, METAVALUE, ID_OSOBA, METASPRACOVAT, METASPRACOVATDATUM, METASPRACOVANE, METASPRACOVANEDATUM, METASPRACOVATOSOBA, METAPRIORITA, METAZADAL, METASPRACOVATDATUMTICKS, METADATETIMETICKS, STAMP_TICKS, ID_AUDIT)"
        ' The destination key is written as a quoted literal while the source key in WHERE is
        ' unquoted. COPY("7", "8") yields "… STAMP_TICKS, '8' FROM META_AUDIT  WHERE ID_AUDIT =
        ' 7".
        strSQL = strSQL & " SELECT ID_TASK, ID_META, METANOTE2, METANOTE3, METANOTE4, METADATETIME, METANOTE1, IDENTIFIKATOR, METAOBJECT, METATABLE, METAEDITOR, METADESCRIPTION, METAFILE, METAPC, METAPCUSER, METAPROGRAM, METAVALUE, ID_OSOBA, METASPRACOVAT, METASPRACOVATDATUM, METASPRACOVANE, METASPRACOVANEDATUM, METASPRACOVATOSOBA, METAPRIORITA, METAZADAL, METASPRACOVATDATUMTICKS, METADATETIMETICKS, STAMP_TICKS, '" & destinationID & "' FROM " & "META_AUDIT"
        strSQL = strSQL & "  WHERE ID_AUDIT = " & sourceID
        Try
            prikaz.CommandText = strSQL
            ' If no row has the source key, the SELECT returns nothing and no row is inserted, yet
            ' True is still returned. False means the statement threw; the exception is discarded
            ' without logging.
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "GENERAL FUNCTION"
    ''' <summary>
    '''  Delete record
    ''' </summary>
    Public Overloads Function DELETE(ByVal UseSession As Boolean) As Boolean
        ' Removes the row for the current ID_AUDIT. Errors go to Debug and return False. Deleting
        ' a key that has no row still returns True, since the affected-row count is not checked.
        strSQL = " DELETE FROM " & "META_AUDIT"
        strSQL = strSQL & " WHERE  ID_AUDIT =" & ID_AUDIT & ""
        prikaz.CommandText = strSQL
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch : Debug.WriteLine(Err.Description) : Return False
        End Try
    End Function

    Public Overloads Function DELETE() As Boolean
        ' The literal False binds to the Boolean overload, not to DELETE(String).
        Return DELETE(False)
    End Function
    Public Overloads Function DELETE(ByVal ID_AUDIT As String) As Boolean
        ' Swaps the object's key in for the duration of the delete. DELETE(Boolean) catches
        ' exceptions from the statement itself, so the previous key is restored and the object
        ' keeps pointing at its original row.
        Dim prevID_AUDIT As Object = Me.ID_AUDIT
        Me.ID_AUDIT = ID_AUDIT
        Dim ok As Boolean = DELETE(False)
        Me.ID_AUDIT = prevID_AUDIT
        Return ok
    End Function

    Public Function DELETEALL() As Boolean

        ' There is no WHERE clause, so every row of META_AUDIT is removed, negative Draft keys
        ' included. Failures return False without any Debug output.
        strSQL = "DELETE FROM " & "META_AUDIT"
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Overloads Function ADD() As Boolean
        ' False binds to ADD(Boolean), the only overload taking an argument.
        Return ADD(False)
    End Function
    ''' <summary>
    ''' Insert new record into table META_AUDIT
    ''' </summary>
    Public Overloads Function ADD(ByVal UseSession As Boolean) As Boolean

        ' Inserts a new row from the buffered fields, meaning values set while FLUSH was False or
        ' loaded by FILL. The row's key is the current ID_AUDIT, which the caller must have
        ' assigned beforehand.
        prikaz.Parameters.Clear()
        Dim PARAMETER22 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER2 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER3 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER4 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER5 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER6 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER7 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER8 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER9 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER10 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER11 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER12 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER13 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER14 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER15 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER16 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER17 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER18 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER19 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER20 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER21 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER23 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER24 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER25 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER26 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER27 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER28 As New System.Data.OleDb.OleDbParameter()

        ' The column list and the ? list are positional. The Parameters.Add calls below must
        ' follow exactly this order, ending with STAMP_TICKS and then ID_AUDIT, 29 values in all.
        ' Adding a column means changing the list, the placeholders and the Add sequence together.
        strSQL = "INSERT INTO " & "META_AUDIT" & "(ID_TASK, ID_META, METANOTE2, METANOTE3, METANOTE4, METADATETIME, METANOTE1, IDENTIFIKATOR, METAOBJECT, METATABLE, METAEDITOR, METADESCRIPTION, METAFILE, METAPC, METAPCUSER, METAPROGRAM, METAVALUE, ID_OSOBA, METASPRACOVAT, METASPRACOVATDATUM, METASPRACOVANE, METASPRACOVANEDATUM, METASPRACOVATOSOBA, METAPRIORITA, METAZADAL, METASPRACOVATDATUMTICKS, METADATETIMETICKS, STAMP_TICKS, ID_AUDIT)"
        strSQL = strSQL & " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        prikaz.CommandText = strSQL

        ' Same null test as the String setters, applied to the Object fields. Nothing becomes
        ' DBNull, DBNull stays DBNull, and anything else is bound as it is. A field never set is
        ' Nothing and is therefore inserted as NULL.
        If ((sID_TASK Is Nothing) And Not IsDBNull(sID_TASK)) = False Then
            PARAMETER0.Value = sID_TASK
        Else
            PARAMETER0.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER0)

        If ((sID_META Is Nothing) And Not IsDBNull(sID_META)) = False Then
            PARAMETER1.Value = sID_META
        Else
            PARAMETER1.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER1)

        ' String fields are bound raw; UseHtmlEncoding plays no part in writing.
        If ((sMETANOTE2 Is Nothing) And Not IsDBNull(sMETANOTE2)) = False Then
            PARAMETER2.Value = sMETANOTE2
        Else
            PARAMETER2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER2)

        If ((sMETANOTE3 Is Nothing) And Not IsDBNull(sMETANOTE3)) = False Then
            PARAMETER3.Value = sMETANOTE3
        Else
            PARAMETER3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER3)

        If ((sMETANOTE4 Is Nothing) And Not IsDBNull(sMETANOTE4)) = False Then
            PARAMETER4.Value = sMETANOTE4
        Else
            PARAMETER4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER4)

        ' This date is taken through the property getter rather than the field, so the FLUSH mode
        ' at call time decides the value. With FLUSH False a Nothing field becomes Date.MinValue
        ' instead of NULL. With FLUSH True the getter first queries the table for the current key.
        PARAMETER5.Value = Me.METADATETIME
        ' OleDbType is set explicitly so the provider binds a date instead of inferring a type
        ' from the .NET value.
        PARAMETER5.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(PARAMETER5)

        If ((sMETANOTE1 Is Nothing) And Not IsDBNull(sMETANOTE1)) = False Then
            PARAMETER6.Value = sMETANOTE1
        Else
            PARAMETER6.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER6)

        If ((sIDENTIFIKATOR Is Nothing) And Not IsDBNull(sIDENTIFIKATOR)) = False Then
            PARAMETER7.Value = sIDENTIFIKATOR
        Else
            PARAMETER7.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER7)

        If ((sMETAOBJECT Is Nothing) And Not IsDBNull(sMETAOBJECT)) = False Then
            PARAMETER8.Value = sMETAOBJECT
        Else
            PARAMETER8.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER8)

        If ((sMETATABLE Is Nothing) And Not IsDBNull(sMETATABLE)) = False Then
            ' METATABLE goes into PARAMETER22 yet is the tenth value added. Its position, not the
            ' variable name, puts it against the METATABLE placeholder.
            PARAMETER22.Value = sMETATABLE
        Else
            PARAMETER22.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER22)

        If ((sMETAEDITOR Is Nothing) And Not IsDBNull(sMETAEDITOR)) = False Then
            PARAMETER9.Value = sMETAEDITOR
        Else
            PARAMETER9.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER9)

        If ((sMETADESCRIPTION Is Nothing) And Not IsDBNull(sMETADESCRIPTION)) = False Then
            PARAMETER10.Value = sMETADESCRIPTION
        Else
            PARAMETER10.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER10)

        If ((sMETAFILE Is Nothing) And Not IsDBNull(sMETAFILE)) = False Then
            PARAMETER11.Value = sMETAFILE
        Else
            PARAMETER11.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER11)

        If ((sMETAPC Is Nothing) And Not IsDBNull(sMETAPC)) = False Then
            PARAMETER12.Value = sMETAPC
        Else
            PARAMETER12.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER12)

        If ((sMETAPCUSER Is Nothing) And Not IsDBNull(sMETAPCUSER)) = False Then
            PARAMETER13.Value = sMETAPCUSER
        Else
            PARAMETER13.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER13)

        If ((sMETAPROGRAM Is Nothing) And Not IsDBNull(sMETAPROGRAM)) = False Then
            PARAMETER14.Value = sMETAPROGRAM
        Else
            PARAMETER14.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER14)

        If ((sMETAVALUE Is Nothing) And Not IsDBNull(sMETAVALUE)) = False Then
            PARAMETER15.Value = sMETAVALUE
        Else
            PARAMETER15.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER15)

        If ((sID_OSOBA Is Nothing) And Not IsDBNull(sID_OSOBA)) = False Then
            PARAMETER16.Value = sID_OSOBA
        Else
            PARAMETER16.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER16)

        If ((sMETASPRACOVAT Is Nothing) And Not IsDBNull(sMETASPRACOVAT)) = False Then
            PARAMETER17.Value = sMETASPRACOVAT
        Else
            PARAMETER17.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER17)

        ' Second date column, handled like METADATETIME: read through its property getter and
        ' forced to OleDbType.Date.
        PARAMETER18.Value = Me.METASPRACOVATDATUM
        PARAMETER18.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(PARAMETER18)

        If ((sMETASPRACOVANE Is Nothing) And Not IsDBNull(sMETASPRACOVANE)) = False Then
            PARAMETER19.Value = sMETASPRACOVANE
        Else
            PARAMETER19.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER19)

        ' Third date column, with the same getter-based value and explicit date type.
        PARAMETER20.Value = Me.METASPRACOVANEDATUM
        PARAMETER20.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(PARAMETER20)

        If ((sMETASPRACOVATOSOBA Is Nothing) And Not IsDBNull(sMETASPRACOVATOSOBA)) = False Then
            PARAMETER21.Value = sMETASPRACOVATOSOBA
        Else
            PARAMETER21.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER21)

        If ((sMETAPRIORITA Is Nothing) And Not IsDBNull(sMETAPRIORITA)) = False Then
            PARAMETER23.Value = sMETAPRIORITA
        Else
            PARAMETER23.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER23)

        If ((sMETAZADAL Is Nothing) And Not IsDBNull(sMETAZADAL)) = False Then
            PARAMETER24.Value = sMETAZADAL
        Else
            PARAMETER24.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER24)

        If ((sMETASPRACOVATDATUMTICKS Is Nothing) And Not IsDBNull(sMETASPRACOVATDATUMTICKS)) = False Then
            PARAMETER25.Value = sMETASPRACOVATDATUMTICKS
        Else
            PARAMETER25.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER25)

        If ((sMETADATETIMETICKS Is Nothing) And Not IsDBNull(sMETADATETIMETICKS)) = False Then
            PARAMETER26.Value = sMETADATETIMETICKS
        Else
            PARAMETER26.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER26)

        ' sSTAMP_TICKS holds the time of the last STAMP_TICKS read, or the value from FILL. If
        ' neither happened, the new row gets NULL in STAMP_TICKS.
        If ((sSTAMP_TICKS Is Nothing) And Not IsDBNull(sSTAMP_TICKS)) = False Then
            PARAMETER27.Value = sSTAMP_TICKS
        Else
            PARAMETER27.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER27)
        ' The key is added last, matching ID_AUDIT at the end of the column list. It is bound as
        ' whatever Object the field holds, so the provider converts it.
        PARAMETER28.Value = ID_AUDIT
        prikaz.Parameters.Add(PARAMETER28)

        Try
            ' On failure both the message and the SQL text are written to Debug and False is
            ' returned. Nothing is retried or rolled back.
            prikaz.ExecuteNonQuery()
            Return True
        Catch : Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try


    End Function
    ''' <summary>
    ''' fill objects variables with data based on record ID_AUDIT
    ''' </summary>
    Public Function FILL() As Boolean

        ' Loads every column of the current row into the backing fields in one query. Afterwards,
        ' reads with FLUSH False need no database access, and UPDATE can rewrite the row without
        ' blanking columns.
        strSQL = " SELECT ID_TASK, ID_META, METANOTE2, METANOTE3, METANOTE4, METADATETIME, METANOTE1, IDENTIFIKATOR, METAOBJECT, METATABLE, METAEDITOR, METADESCRIPTION, METAFILE, METAPC, METAPCUSER, METAPROGRAM, METAVALUE, ID_OSOBA, METASPRACOVAT, METASPRACOVATDATUM, METASPRACOVANE, METASPRACOVANEDATUM, METASPRACOVATOSOBA, METAPRIORITA, METAZADAL, METASPRACOVATDATUMTICKS, METADATETIMETICKS, STAMP_TICKS, ID_AUDIT FROM " & "META_AUDIT"
        ' This CommandText is replaced three lines down, once the WHERE clause has been appended.
        prikaz.CommandText = strSQL
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_AUDIT =" & Me.ID_AUDIT & ""
        prikaz.CommandText = strSQL
        ' myDao runs prikaz through its SelectCommand and fills a new DataTable. That call sits
        ' outside the Try, so a failed query throws to the caller instead of returning False.
        myDao.SelectCommand = prikaz

        Dim dt As New DataTable
        myDao.Fill(dt)

        Try

            ' With one row per key the loop runs once. With no matching row it runs zero times,
            ' the fields keep their previous values, and True is still returned. ID_AUDIT is
            ' selected but not copied back into the object.
            For i = 0 To dt.Rows.Count - 1
                ' Values are stored exactly as the table gives them, DBNull included. The getters
                ' turn DBNull into Nothing, while ADD and UPDATE bind it back as NULL.
                sID_TASK = dt.Rows(i).Item("ID_TASK")
                sID_META = dt.Rows(i).Item("ID_META")
                sMETANOTE2 = dt.Rows(i).Item("METANOTE2")
                sMETANOTE3 = dt.Rows(i).Item("METANOTE3")
                sMETANOTE4 = dt.Rows(i).Item("METANOTE4")
                sMETADATETIME = dt.Rows(i).Item("METADATETIME")
                sMETANOTE1 = dt.Rows(i).Item("METANOTE1")
                sIDENTIFIKATOR = dt.Rows(i).Item("IDENTIFIKATOR")
                sMETAOBJECT = dt.Rows(i).Item("METAOBJECT")
                sMETATABLE = dt.Rows(i).Item("METATABLE")
                sMETAEDITOR = dt.Rows(i).Item("METAEDITOR")
                sMETADESCRIPTION = dt.Rows(i).Item("METADESCRIPTION")
                sMETAFILE = dt.Rows(i).Item("METAFILE")
                sMETAPC = dt.Rows(i).Item("METAPC")
                sMETAPCUSER = dt.Rows(i).Item("METAPCUSER")
                sMETAPROGRAM = dt.Rows(i).Item("METAPROGRAM")
                sMETAVALUE = dt.Rows(i).Item("METAVALUE")
                sID_OSOBA = dt.Rows(i).Item("ID_OSOBA")
                sMETASPRACOVAT = dt.Rows(i).Item("METASPRACOVAT")
                sMETASPRACOVATDATUM = dt.Rows(i).Item("METASPRACOVATDATUM")
                sMETASPRACOVANE = dt.Rows(i).Item("METASPRACOVANE")
                sMETASPRACOVANEDATUM = dt.Rows(i).Item("METASPRACOVANEDATUM")
                sMETASPRACOVATOSOBA = dt.Rows(i).Item("METASPRACOVATOSOBA")
                sMETAPRIORITA = dt.Rows(i).Item("METAPRIORITA")
                sMETAZADAL = dt.Rows(i).Item("METAZADAL")
                sMETASPRACOVATDATUMTICKS = dt.Rows(i).Item("METASPRACOVATDATUMTICKS")
                sMETADATETIMETICKS = dt.Rows(i).Item("METADATETIMETICKS")
                ' STAMP_TICKS is loaded too. An UPDATE right after FILL therefore writes the
                ' stored stamp back unchanged, unless STAMP_TICKS is read in between.
                sSTAMP_TICKS = dt.Rows(i).Item("STAMP_TICKS")

            Next
            Return True

        Catch : Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try
    End Function

    Public Overloads Function UPDATE() As Boolean
        ' False binds to UPDATE(Boolean).
        Return UPDATE(False)
    End Function
    ''' <summary>
    ''' update object on database
    ''' </summary>
    Public Overloads Function UPDATE(ByVal UseSession As Boolean) As Boolean
        ' Writes all buffered fields to the row for the current ID_AUDIT in one statement. It is
        ' the batch counterpart of the per-property setters used with FLUSH True.
        prikaz.Parameters.Clear()
        Dim PARAMETER1 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER0 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER2 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER3 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER4 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER5 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER6 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER7 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER8 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER9 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER10 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER11 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER12 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER13 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER14 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER15 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER16 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER17 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER18 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER19 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER20 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER21 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER22 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER23 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER24 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER25 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER26 As New System.Data.OleDb.OleDbParameter()
        Dim PARAMETER111 As New System.Data.OleDb.OleDbParameter()

        strSQL = " UPDATE " & "META_AUDIT"
        ' There are 28 positional ? placeholders. The key is not among them but is concatenated
        ' into WHERE, so the Add calls below stop at STAMP_TICKS.
        strSQL = strSQL & " SET " & " ID_TASK=?,ID_META=?,METANOTE2=?,METANOTE3=?,METANOTE4=?,METADATETIME=?,METANOTE1=?,IDENTIFIKATOR=?,METAOBJECT=?,METATABLE=?,METAEDITOR=?,METADESCRIPTION=?,METAFILE=?,METAPC=?,METAPCUSER=?,METAPROGRAM=?,METAVALUE=?,ID_OSOBA=?,METASPRACOVAT=?,METASPRACOVATDATUM=?,METASPRACOVANE=?,METASPRACOVANEDATUM=?,METASPRACOVATOSOBA=?,METAPRIORITA=?,METAZADAL=?,METASPRACOVATDATUMTICKS=?,METADATETIMETICKS=?,STAMP_TICKS=?"
        strSQL = strSQL & " WHERE  ID_AUDIT =" & Me.ID_AUDIT & ""
        prikaz.CommandText = strSQL
        ' Null handling is the same as in ADD: Nothing or DBNull binds NULL. Every column is
        ' overwritten, so a field never set or loaded writes NULL over what the row held. Calling
        ' FILL first keeps untouched columns intact.
        If ((sID_TASK Is Nothing) And Not IsDBNull(sID_TASK)) = False Then
            PARAMETER0.Value = sID_TASK
        Else
            PARAMETER0.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER0)

        If ((sID_META Is Nothing) And Not IsDBNull(sID_META)) = False Then
            PARAMETER1.Value = sID_META
        Else
            PARAMETER1.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER1)

        If ((sMETANOTE2 Is Nothing) And Not IsDBNull(sMETANOTE2)) = False Then
            PARAMETER2.Value = sMETANOTE2
        Else
            PARAMETER2.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER2)

        If ((sMETANOTE3 Is Nothing) And Not IsDBNull(sMETANOTE3)) = False Then
            PARAMETER3.Value = sMETANOTE3
        Else
            PARAMETER3.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER3)

        If ((sMETANOTE4 Is Nothing) And Not IsDBNull(sMETANOTE4)) = False Then
            PARAMETER4.Value = sMETANOTE4
        Else
            PARAMETER4.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER4)

        ' Unlike ADD, the date comes straight from the field here. An unset date is written as
        ' NULL rather than Date.MinValue, and FLUSH has no effect.
        If ((sMETADATETIME Is Nothing) And Not IsDBNull(sMETADATETIME)) = False Then
            PARAMETER5.Value = sMETADATETIME
        Else
            PARAMETER5.Value = DBNull.Value
        End If
        PARAMETER5.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(PARAMETER5)

        If ((sMETANOTE1 Is Nothing) And Not IsDBNull(sMETANOTE1)) = False Then
            PARAMETER6.Value = sMETANOTE1
        Else
            PARAMETER6.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER6)

        If ((sIDENTIFIKATOR Is Nothing) And Not IsDBNull(sIDENTIFIKATOR)) = False Then
            PARAMETER7.Value = sIDENTIFIKATOR
        Else
            PARAMETER7.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER7)

        If ((sMETAOBJECT Is Nothing) And Not IsDBNull(sMETAOBJECT)) = False Then
            PARAMETER8.Value = sMETAOBJECT
        Else
            PARAMETER8.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER8)

        If ((sMETATABLE Is Nothing) And Not IsDBNull(sMETATABLE)) = False Then
            ' PARAMETER111 carries METATABLE, the tenth placeholder. Its unusual number changes
            ' nothing, since only the order of the Add calls counts.
            PARAMETER111.Value = sMETATABLE
        Else
            PARAMETER111.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER111)

        If ((sMETAEDITOR Is Nothing) And Not IsDBNull(sMETAEDITOR)) = False Then
            PARAMETER9.Value = sMETAEDITOR
        Else
            PARAMETER9.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER9)

        If ((sMETADESCRIPTION Is Nothing) And Not IsDBNull(sMETADESCRIPTION)) = False Then
            PARAMETER10.Value = sMETADESCRIPTION
        Else
            PARAMETER10.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER10)

        If ((sMETAFILE Is Nothing) And Not IsDBNull(sMETAFILE)) = False Then
            PARAMETER11.Value = sMETAFILE
        Else
            PARAMETER11.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER11)

        If ((sMETAPC Is Nothing) And Not IsDBNull(sMETAPC)) = False Then
            PARAMETER12.Value = sMETAPC
        Else
            PARAMETER12.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER12)

        If ((sMETAPCUSER Is Nothing) And Not IsDBNull(sMETAPCUSER)) = False Then
            PARAMETER13.Value = sMETAPCUSER
        Else
            PARAMETER13.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER13)

        If ((sMETAPROGRAM Is Nothing) And Not IsDBNull(sMETAPROGRAM)) = False Then
            PARAMETER14.Value = sMETAPROGRAM
        Else
            PARAMETER14.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER14)

        If ((sMETAVALUE Is Nothing) And Not IsDBNull(sMETAVALUE)) = False Then
            PARAMETER15.Value = sMETAVALUE
        Else
            PARAMETER15.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER15)

        If ((sID_OSOBA Is Nothing) And Not IsDBNull(sID_OSOBA)) = False Then
            PARAMETER16.Value = sID_OSOBA
        Else
            PARAMETER16.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER16)

        If ((sMETASPRACOVAT Is Nothing) And Not IsDBNull(sMETASPRACOVAT)) = False Then
            PARAMETER17.Value = sMETASPRACOVAT
        Else
            PARAMETER17.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER17)

        If ((sMETASPRACOVATDATUM Is Nothing) And Not IsDBNull(sMETASPRACOVATDATUM)) = False Then
            PARAMETER18.Value = sMETASPRACOVATDATUM
        Else
            PARAMETER18.Value = DBNull.Value
        End If
        ' Both date parameters in UPDATE force OleDbType.Date, as ADD does, including when the
        ' value bound is DBNull.
        PARAMETER18.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(PARAMETER18)

        If ((sMETASPRACOVANE Is Nothing) And Not IsDBNull(sMETASPRACOVANE)) = False Then
            PARAMETER19.Value = sMETASPRACOVANE
        Else
            PARAMETER19.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER19)

        If ((sMETASPRACOVANEDATUM Is Nothing) And Not IsDBNull(sMETASPRACOVANEDATUM)) = False Then
            PARAMETER20.Value = sMETASPRACOVANEDATUM
        Else
            PARAMETER20.Value = DBNull.Value
        End If
        PARAMETER20.OleDbType = OleDb.OleDbType.Date
        prikaz.Parameters.Add(PARAMETER20)

        If ((sMETASPRACOVATOSOBA Is Nothing) And Not IsDBNull(sMETASPRACOVATOSOBA)) = False Then
            PARAMETER21.Value = sMETASPRACOVATOSOBA
        Else
            PARAMETER21.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER21)

        If ((sMETAPRIORITA Is Nothing) And Not IsDBNull(sMETAPRIORITA)) = False Then
            PARAMETER22.Value = sMETAPRIORITA
        Else
            PARAMETER22.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER22)

        If ((sMETAZADAL Is Nothing) And Not IsDBNull(sMETAZADAL)) = False Then
            PARAMETER23.Value = sMETAZADAL
        Else
            PARAMETER23.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER23)

        If ((sMETASPRACOVATDATUMTICKS Is Nothing) And Not IsDBNull(sMETASPRACOVATDATUMTICKS)) = False Then
            PARAMETER24.Value = sMETASPRACOVATDATUMTICKS
        Else
            PARAMETER24.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER24)

        If ((sMETADATETIMETICKS Is Nothing) And Not IsDBNull(sMETADATETIMETICKS)) = False Then
            PARAMETER25.Value = sMETADATETIMETICKS
        Else
            PARAMETER25.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER25)

        ' The last value fills STAMP_TICKS=?. It is the buffered stamp, not the current time.
        If ((sSTAMP_TICKS Is Nothing) And Not IsDBNull(sSTAMP_TICKS)) = False Then
            PARAMETER26.Value = sSTAMP_TICKS
        Else
            PARAMETER26.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(PARAMETER26)


        Try
            ' The affected-row count is not checked. An ID_AUDIT with no row updates nothing and
            ' True is still returned.
            prikaz.ExecuteNonQuery()

            Return True
        Catch
            Debug.WriteLine(Err.Description) : Return False
        End Try
    End Function


    ''' <summary>
    ''' Check if record already exist based on ID_AUDIT
    ''' </summary>
    ''' <returns>True if exists, false if not</returns>
    Public Function EXISTS(ByVal ID_AUDIT As String) As Boolean
        ' Counts the rows with the given key, which is concatenated unquoted. The parameter
        ' shadows the field of the same name, so the object's own key is not used here.
        strSQL = " SELECT count(ID_AUDIT) from " & "META_AUDIT"
        strSQL = strSQL & " WHERE " & " ID_AUDIT =" & ID_AUDIT & ""
        prikaz.CommandText = strSQL
        Try
            Dim x As Integer
            x = prikaz.ExecuteScalar
            ' Any count above 0 gives True. A key that breaks the SQL ends in the Catch and also
            ' reads as False, the same as a key with no row.
            If x > 0 Then Return True Else Return False
        Catch : Debug.WriteLine(Err.Description) : Return False
        End Try
    End Function
#End Region

#Region "DAO"
    ''' <summary>
    ''' Popolate a datatable
    ''' </summary>
    Public Function SELECTDATA() As DataTable

        ' Returns every column of the table in a new DataTable on each call, independent of FLUSH
        ' and of the object's own key.
        strSQL = "SELECT ID_TASK, ID_META, METANOTE2, METANOTE3, METANOTE4, METADATETIME, METANOTE1, IDENTIFIKATOR, METAOBJECT, METATABLE, METAEDITOR, METADESCRIPTION, METAFILE, METAPC, METAPCUSER, METAPROGRAM, METAVALUE, ID_OSOBA, METASPRACOVAT, METASPRACOVATDATUM, METASPRACOVANE, METASPRACOVANEDATUM, METASPRACOVATOSOBA, METAPRIORITA, METAZADAL, METASPRACOVATDATUMTICKS, METADATETIMETICKS, STAMP_TICKS, ID_AUDIT FROM " & "META_AUDIT"
        ' ID_AUDIT>-1 keeps key 0 and positive keys. It drops the negative keys that maxID_AUDIT
        ' produces in Draft mode, so rows stored under those keys never appear in this result.
        strSQL = strSQL & "  WHERE ID_AUDIT>-1"
        strSQL = strSQL & "  ORDER BY ID_AUDIT"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz

        Dim dt As New DataTable
        myDao.Fill(dt)

        ' The whole table, together with the UseHtmlEncoding flag, goes to
        ' html.ConvertTableHTML_back, and the same DataTable object is then returned to the
        ' caller.
        html.ConvertTableHTML_back(dt, Me.UseHtmlEncoding)
        Return dt

    End Function
#End Region

#Region "OndemandthreadFunction"
    ''' <summary>
    ''' Thread entry routines: each marks the current thread as background and runs the matching
    ''' call with its default False argument. The Boolean result is discarded, so a failure on these
    ''' threads shows only in the Debug output written by DELETE, ADD or UPDATE.
    ''' </summary>
    Public Sub DELETEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        DELETE()
    End Sub
    ''' <summary>
    ''' Inserts from the buffered fields on a background thread. The date columns still depend on
    ''' FLUSH at the moment the thread runs.
    ''' </summary>
    Public Sub ADDOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        ADD()
    End Sub

    ''' <summary>
    ''' Runs the full UPDATE on a background thread, sharing prikaz and the backing fields with any
    ''' other call made on this object meanwhile.
    ''' </summary>
    Public Sub UPDATEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        UPDATE()
    End Sub

#End Region

End Class

End Namespace
