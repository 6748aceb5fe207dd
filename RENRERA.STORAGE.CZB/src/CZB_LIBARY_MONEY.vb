' Maps one row of the ZB_LIBARY_MONEY table, chosen by ID_MONEY, onto string properties, one per
' column. When FLUSH is true, each getter runs a parameterised single-column SELECT through the
' shared prikaz command. Each setter then runs a single-column UPDATE that also writes
' Date.Now.Ticks into STAMP_TICKS. When FLUSH is false, getters and setters only read and write
' the matching s-prefixed field. Because every property reuses prikaz and strSQL, each one clears
' the parameters and rebuilds the command text before it executes, so calls on one instance must
' not overlap. Getters turn DBNull and failed queries into Nothing and, when UseHtmlEncoding is
' set, pass the result through O.SS.html.ConvertToHTML_back.
Partial Public Class CZB_LIBARY_MONEY
    Inherits cMain

    ''' <summary>
    ''' Holds the text of the last command any property built. It is overwritten on every database
    ''' access, so after a call it reflects only that call.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' A single command object reused by every property. Each access replaces its CommandText and
    ''' parameter list, so only the two connections set in the constructors carry over between
    ''' calls.
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command
    ''' <summary>
    ''' Binds the instance to one row by storing the key that every WHERE clause filters on. It then
    ''' points prikaz at both the local and the server connection from O.VAR.Connect.
    ''' </summary>
    Public Sub New(ByVal x_ID_MONEY As String)
        ID_MONEY = x_ID_MONEY
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' Wires prikaz to the same two connections but does not assign ID_MONEY. Queries made with
    ''' FLUSH on therefore use whatever key is set before the first property access.
    ''' </summary>
    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    Public Property NOMINAL() As String
        Get
            ' With FLUSH on, the column is re-read on every get, and the result also overwrites
            ' sNOMINAL, so the field holds the last value read.
            If FLUSH Then
                ' Clearing first is required because prikaz is shared. Parameters left by an
                ' earlier property would otherwise stay in the list and shift which value binds to
                ' each positional ? placeholder.
                prikaz.Parameters.Clear()
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = " SELECT NOMINAL FROM ZB_LIBARY_MONEY"
                strSQL = strSQL & " WHERE "
                ' OleDb placeholders are positional, so the one parameter added below binds to
                ' this ? by order alone. The parameter's name plays no part.
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL
                WHERE_ID_MONEY.Value = ID_MONEY
                prikaz.Parameters.Add(WHERE_ID_MONEY)
                ' Any exception from the query is swallowed here. The caller sees only Nothing,
                ' which looks the same as a NULL column.
                Try
                    sNOMINAL = prikaz.ExecuteScalar
                    If sNOMINAL Is DBNull.Value Then sNOMINAL = Nothing
                Catch
                    sNOMINAL = Nothing
                End Try
            End If
            ' Repeats the DBNull check outside the FLUSH branch. This way a DBNull that reached
            ' the field by any path becomes Nothing before it is decoded or returned.
            If sNOMINAL Is DBNull.Value Then sNOMINAL = Nothing
            ' With UseHtmlEncoding set, the text goes through ConvertToHTML_back with True before
            ' the caller gets it. The undecoded value stays in sNOMINAL, so the next get decodes
            ' from the same source again.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sNOMINAL, True)
            End If
            Return sNOMINAL
        End Get
        Set(ByVal value As String)
            ' With FLUSH on, the new value is written straight to the database row and sNOMINAL is
            ' not touched. With FLUSH off, only sNOMINAL changes and nothing is written.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim UPDATE_NOMINAL As New OleDb.OleDbParameter
                Dim STAMP_TICKS As New OleDb.OleDbParameter
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL = strSQL & " SET NOMINAL = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL

                ' Trace of the condition for Nothing: IsDBNull(Nothing) is False, so the inner
                ' AndAlso is True, Not makes it False, and DBNull.Value is sent. For any other
                ' string, including an empty one, the inner AndAlso is False, so the string itself
                ' is sent.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    UPDATE_NOMINAL.Value = value
                Else
                    UPDATE_NOMINAL.Value = DBNull.Value
                End If

                ' Every update stamps the row with the current local time in ticks of 100
                ' nanoseconds. Any change to this column therefore also changes STAMP_TICKS.
                STAMP_TICKS.Value = Date.Now.Ticks
                WHERE_ID_MONEY.Value = ID_MONEY

                ' The Add order must match the placeholder order in the SQL: value, then ticks,
                ' then the key. Swapping two of these calls would write the key into a column or
                ' filter on the wrong value.
                prikaz.Parameters.Add(UPDATE_NOMINAL)
                prikaz.Parameters.Add(STAMP_TICKS)
                prikaz.Parameters.Add(WHERE_ID_MONEY)

                ' The affected-row count is ignored. An ID_MONEY with no matching row updates
                ' nothing and raises no error. Unlike in the getter, a failure here is not caught
                ' and reaches the caller.
                prikaz.ExecuteNonQuery()
            Else
                ' Both branches store value as given. Nothing is kept as Nothing here and is not
                ' turned into DBNull, because no database write happens in this mode.
                If value Is Nothing Then
                    sNOMINAL = Nothing
                Else
                    sNOMINAL = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the NOMINAL pattern exactly, applied to the CREATOR column and the sCREATOR field. A
    ''' change to the query or null handling of one property has to be repeated in each of them.
    ''' </summary>
    Public Property CREATOR() As String
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = " SELECT CREATOR FROM ZB_LIBARY_MONEY"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL
                WHERE_ID_MONEY.Value = ID_MONEY
                prikaz.Parameters.Add(WHERE_ID_MONEY)
                Try
                    ' The scalar result is assigned to sCREATOR even when it is DBNull. The next
                    ' line is what keeps DBNull from reaching the caller.
                    sCREATOR = prikaz.ExecuteScalar
                    If sCREATOR Is DBNull.Value Then sCREATOR = Nothing
                Catch
                    sCREATOR = Nothing
                End Try
            End If
            If sCREATOR Is DBNull.Value Then sCREATOR = Nothing
            ' Decoding applies only to what is returned, in both FLUSH and cached mode, so values
            ' set while FLUSH is off are decoded too.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sCREATOR, True)
            End If
            Return sCREATOR
        End Get
        Set(ByVal value As String)
            ' The write path ignores UseHtmlEncoding, so text is stored exactly as passed in,
            ' while reads may decode it.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim UPDATE_CREATOR As New OleDb.OleDbParameter
                Dim STAMP_TICKS As New OleDb.OleDbParameter
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL = strSQL & " SET CREATOR = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL

                ' Same null rule as in NOMINAL: only Nothing becomes DBNull.Value, and an empty
                ' string is stored as an empty string.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    UPDATE_CREATOR.Value = value
                Else
                    UPDATE_CREATOR.Value = DBNull.Value
                End If

                STAMP_TICKS.Value = Date.Now.Ticks
                WHERE_ID_MONEY.Value = ID_MONEY

                prikaz.Parameters.Add(UPDATE_CREATOR)
                prikaz.Parameters.Add(STAMP_TICKS)
                prikaz.Parameters.Add(WHERE_ID_MONEY)

                ' Throws to the caller on failure, for example when the connection or the key is
                ' invalid. Callers that set several properties in a row may end up with only some
                ' of them written.
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sCREATOR = Nothing
                Else
                    sCREATOR = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same read and write pattern for the DESIGN column, backed by sDESIGN.
    ''' </summary>
    Public Property DESIGN() As String
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = " SELECT DESIGN FROM ZB_LIBARY_MONEY"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL
                WHERE_ID_MONEY.Value = ID_MONEY
                prikaz.Parameters.Add(WHERE_ID_MONEY)
                Try
                    ' If the query succeeds but no row matches, whatever prikaz.ExecuteScalar
                    ' returns is what ends up in sDESIGN. The getter makes no separate check for a
                    ' missing row.
                    sDESIGN = prikaz.ExecuteScalar
                    If sDESIGN Is DBNull.Value Then sDESIGN = Nothing
                Catch
                    sDESIGN = Nothing
                End Try
            End If
            If sDESIGN Is DBNull.Value Then sDESIGN = Nothing
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sDESIGN, True)
            End If
            Return sDESIGN
        End Get
        Set(ByVal value As String)
            ' In FLUSH mode the setter does not refresh sDESIGN, so a following get has to run its
            ' own SELECT to see the stored value.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim UPDATE_DESIGN As New OleDb.OleDbParameter
                Dim STAMP_TICKS As New OleDb.OleDbParameter
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL = strSQL & " SET DESIGN = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL

                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    UPDATE_DESIGN.Value = value
                Else
                    UPDATE_DESIGN.Value = DBNull.Value
                End If

                STAMP_TICKS.Value = Date.Now.Ticks
                WHERE_ID_MONEY.Value = ID_MONEY

                prikaz.Parameters.Add(UPDATE_DESIGN)
                prikaz.Parameters.Add(STAMP_TICKS)
                prikaz.Parameters.Add(WHERE_ID_MONEY)

                ' One UPDATE per property set, each with its own STAMP_TICKS value. Setting
                ' several columns therefore produces several round trips and several different
                ' stamps.
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sDESIGN = Nothing
                Else
                    sDESIGN = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for the COUNTRY column, backed by sCOUNTRY.
    ''' </summary>
    Public Property COUNTRY() As String
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = " SELECT COUNTRY FROM ZB_LIBARY_MONEY"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL
                WHERE_ID_MONEY.Value = ID_MONEY
                prikaz.Parameters.Add(WHERE_ID_MONEY)
                Try
                    ' Every get with FLUSH on makes one database round trip. Reading the same
                    ' property twice queries twice and does not reuse sCOUNTRY.
                    sCOUNTRY = prikaz.ExecuteScalar
                    If sCOUNTRY Is DBNull.Value Then sCOUNTRY = Nothing
                Catch
                    sCOUNTRY = Nothing
                End Try
            End If
            If sCOUNTRY Is DBNull.Value Then sCOUNTRY = Nothing
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sCOUNTRY, True)
            End If
            Return sCOUNTRY
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim UPDATE_COUNTRY As New OleDb.OleDbParameter
                Dim STAMP_TICKS As New OleDb.OleDbParameter
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                ' Only COUNTRY and STAMP_TICKS are changed. Other columns of the row keep their
                ' values.
                strSQL = strSQL & " SET COUNTRY = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL

                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    UPDATE_COUNTRY.Value = value
                Else
                    UPDATE_COUNTRY.Value = DBNull.Value
                End If

                STAMP_TICKS.Value = Date.Now.Ticks
                WHERE_ID_MONEY.Value = ID_MONEY

                prikaz.Parameters.Add(UPDATE_COUNTRY)
                prikaz.Parameters.Add(STAMP_TICKS)
                prikaz.Parameters.Add(WHERE_ID_MONEY)

                prikaz.ExecuteNonQuery()
            Else
                ' Cached mode: the value waits in sCOUNTRY and is never sent to the database by
                ' this setter. Getting it back requires FLUSH to still be false.
                If value Is Nothing Then
                    sCOUNTRY = Nothing
                Else
                    sCOUNTRY = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for the VALID column, exposed as a string whatever the column holds, backed by
    ''' sVALID.
    ''' </summary>
    Public Property VALID() As String
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = " SELECT VALID FROM ZB_LIBARY_MONEY"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL
                WHERE_ID_MONEY.Value = ID_MONEY
                prikaz.Parameters.Add(WHERE_ID_MONEY)
                Try
                    ' ExecuteScalar returns an object, and its value goes into sVALID without any
                    ' parsing. Callers get text, not a typed flag or date.
                    sVALID = prikaz.ExecuteScalar
                    If sVALID Is DBNull.Value Then sVALID = Nothing
                Catch
                    sVALID = Nothing
                End Try
            End If
            If sVALID Is DBNull.Value Then sVALID = Nothing
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sVALID, True)
            End If
            Return sVALID
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim UPDATE_VALID As New OleDb.OleDbParameter
                Dim STAMP_TICKS As New OleDb.OleDbParameter
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL = strSQL & " SET VALID = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL

                ' A VALID set to Nothing clears the column to NULL. An empty string is sent as a
                ' value and does not clear it.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    UPDATE_VALID.Value = value
                Else
                    UPDATE_VALID.Value = DBNull.Value
                End If

                STAMP_TICKS.Value = Date.Now.Ticks
                WHERE_ID_MONEY.Value = ID_MONEY

                prikaz.Parameters.Add(UPDATE_VALID)
                prikaz.Parameters.Add(STAMP_TICKS)
                prikaz.Parameters.Add(WHERE_ID_MONEY)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sVALID = Nothing
                Else
                    sVALID = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for the CODE column, backed by sCODE.
    ''' </summary>
    Public Property CODE() As String
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = " SELECT CODE FROM ZB_LIBARY_MONEY"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL
                WHERE_ID_MONEY.Value = ID_MONEY
                prikaz.Parameters.Add(WHERE_ID_MONEY)
                Try
                    ' A failed query leaves sCODE as Nothing through the Catch below, which
                    ' overwrites any value cached earlier in the field.
                    sCODE = prikaz.ExecuteScalar
                    If sCODE Is DBNull.Value Then sCODE = Nothing
                Catch
                    sCODE = Nothing
                End Try
            End If
            If sCODE Is DBNull.Value Then sCODE = Nothing
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sCODE, True)
            End If
            Return sCODE
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim UPDATE_CODE As New OleDb.OleDbParameter
                Dim STAMP_TICKS As New OleDb.OleDbParameter
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                ' The column name is fixed in the SQL text and only values travel as parameters,
                ' so the input never changes the statement itself.
                strSQL = strSQL & " SET CODE = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL

                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    UPDATE_CODE.Value = value
                Else
                    UPDATE_CODE.Value = DBNull.Value
                End If

                STAMP_TICKS.Value = Date.Now.Ticks
                WHERE_ID_MONEY.Value = ID_MONEY

                prikaz.Parameters.Add(UPDATE_CODE)
                prikaz.Parameters.Add(STAMP_TICKS)
                prikaz.Parameters.Add(WHERE_ID_MONEY)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sCODE = Nothing
                Else
                    sCODE = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for the AKTUAL_PRICE column. The price is handled purely as a String, with no
    ''' numeric parsing, rounding or formatting here.
    ''' </summary>
    Public Property AKTUAL_PRICE() As String
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = " SELECT AKTUAL_PRICE FROM ZB_LIBARY_MONEY"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL
                WHERE_ID_MONEY.Value = ID_MONEY
                prikaz.Parameters.Add(WHERE_ID_MONEY)
                Try
                    ' Whatever type the column returns is assigned to sAKTUAL_PRICE unchanged
                    ' here. Any conversion to text happens on return, so formatting follows that
                    ' conversion rather than anything in this class.
                    sAKTUAL_PRICE = prikaz.ExecuteScalar
                    If sAKTUAL_PRICE Is DBNull.Value Then sAKTUAL_PRICE = Nothing
                Catch
                    sAKTUAL_PRICE = Nothing
                End Try
            End If
            If sAKTUAL_PRICE Is DBNull.Value Then sAKTUAL_PRICE = Nothing
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sAKTUAL_PRICE, True)
            End If
            Return sAKTUAL_PRICE
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim UPDATE_AKTUAL_PRICE As New OleDb.OleDbParameter
                Dim STAMP_TICKS As New OleDb.OleDbParameter
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL = strSQL & " SET AKTUAL_PRICE = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL

                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    ' The string is passed as the parameter value unchanged. Whether text such as
                    ' a decimal with a comma is accepted depends on the column type and the
                    ' provider, not on this code.
                    UPDATE_AKTUAL_PRICE.Value = value
                Else
                    UPDATE_AKTUAL_PRICE.Value = DBNull.Value
                End If

                STAMP_TICKS.Value = Date.Now.Ticks
                WHERE_ID_MONEY.Value = ID_MONEY

                prikaz.Parameters.Add(UPDATE_AKTUAL_PRICE)
                prikaz.Parameters.Add(STAMP_TICKS)
                prikaz.Parameters.Add(WHERE_ID_MONEY)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sAKTUAL_PRICE = Nothing
                Else
                    sAKTUAL_PRICE = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for the PURCHASE_PRICE column, backed by sPURCHASE_PRICE. It is treated as text
    ''' in both directions, just like AKTUAL_PRICE.
    ''' </summary>
    Public Property PURCHASE_PRICE() As String
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = " SELECT PURCHASE_PRICE FROM ZB_LIBARY_MONEY"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL
                WHERE_ID_MONEY.Value = ID_MONEY
                prikaz.Parameters.Add(WHERE_ID_MONEY)
                Try
                    sPURCHASE_PRICE = prikaz.ExecuteScalar
                    If sPURCHASE_PRICE Is DBNull.Value Then sPURCHASE_PRICE = Nothing
                Catch
                    sPURCHASE_PRICE = Nothing
                End Try
            End If
            ' With FLUSH off, this and the decoding below are the only processing the cached
            ' purchase price gets before it is returned.
            If sPURCHASE_PRICE Is DBNull.Value Then sPURCHASE_PRICE = Nothing
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sPURCHASE_PRICE, True)
            End If
            Return sPURCHASE_PRICE
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim UPDATE_PURCHASE_PRICE As New OleDb.OleDbParameter
                Dim STAMP_TICKS As New OleDb.OleDbParameter
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL = strSQL & " SET PURCHASE_PRICE = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL

                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    UPDATE_PURCHASE_PRICE.Value = value
                Else
                    UPDATE_PURCHASE_PRICE.Value = DBNull.Value
                End If

                ' STAMP_TICKS is filled from the local clock at the moment of the set, not by the
                ' database, so stamps from machines with different clocks are not comparable.
                STAMP_TICKS.Value = Date.Now.Ticks
                WHERE_ID_MONEY.Value = ID_MONEY

                prikaz.Parameters.Add(UPDATE_PURCHASE_PRICE)
                prikaz.Parameters.Add(STAMP_TICKS)
                prikaz.Parameters.Add(WHERE_ID_MONEY)

                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sPURCHASE_PRICE = Nothing
                Else
                    sPURCHASE_PRICE = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for the NOTE1 column, backed by sNOTE1. As a free-text field, it is the one
    ''' most likely to carry text that ConvertToHTML_back changes on read.
    ''' </summary>
    Public Property NOTE1() As String
        Get
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = " SELECT NOTE1 FROM ZB_LIBARY_MONEY"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL
                WHERE_ID_MONEY.Value = ID_MONEY
                prikaz.Parameters.Add(WHERE_ID_MONEY)
                Try
                    ' The query result replaces sNOTE1 whenever FLUSH is on. Any value cached
                    ' while FLUSH was off is lost on the first get after switching.
                    sNOTE1 = prikaz.ExecuteScalar
                    If sNOTE1 Is DBNull.Value Then sNOTE1 = Nothing
                Catch
                    sNOTE1 = Nothing
                End Try
            End If
            If sNOTE1 Is DBNull.Value Then sNOTE1 = Nothing
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sNOTE1, True)
            End If
            Return sNOTE1
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim UPDATE_NOTE1 As New OleDb.OleDbParameter
                Dim STAMP_TICKS As New OleDb.OleDbParameter
                Dim WHERE_ID_MONEY As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL = strSQL & " SET NOTE1 = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MONEY =?"
                prikaz.CommandText = strSQL

                ' Nothing clears the note to NULL. Any other string, including whitespace, is
                ' written as given.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    UPDATE_NOTE1.Value = value
                Else
                    UPDATE_NOTE1.Value = DBNull.Value
                End If

                STAMP_TICKS.Value = Date.Now.Ticks
                WHERE_ID_MONEY.Value = ID_MONEY

                prikaz.Parameters.Add(UPDATE_NOTE1)
                prikaz.Parameters.Add(STAMP_TICKS)
                prikaz.Parameters.Add(WHERE_ID_MONEY)

                ' Executed last, after all three parameters have been added in placeholder order.
                ' An exception here leaves the row unchanged and propagates to the caller.
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sNOTE1 = Nothing
                Else
                    sNOTE1 = value
                End If
            End If
        End Set
    End Property

End Class
