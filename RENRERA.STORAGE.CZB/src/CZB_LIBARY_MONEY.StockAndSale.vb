' Gives a data object read and write access to single columns of one row in the ZB_LIBARY_MONEY
' table, keyed by ID_MONEY, through OleDb. Every property works the same way. When the inherited
' FLUSH flag is True, the getter runs a parameterised SELECT on the shared prikaz command, and the
' setter runs an UPDATE that also writes STAMP_TICKS. When FLUSH is False, both use only the
' private s-prefixed cache fields. Because strSQL and prikaz are shared, each property rewrites
' the command text and parameters before it executes, so two accesses on the same object must not
' overlap. The two ReadOnly properties at the end return aggregate ID values for the whole table.
Imports O.SS.html
Imports O.VAR
Partial Public Class CZB_LIBARY_MONEY
    Inherits cMain
    ''' <summary>
    ''' Row key bound as the last positional parameter of every SELECT and UPDATE in FLUSH mode, so
    ''' it must be set before any property is accessed with FLUSH on. It is an Object, so it is
    ''' passed to the provider as whatever type was assigned.
    ''' </summary>
    Public ID_MONEY As Object
    ''' <summary>
    ''' Per-column caches held as Object so they can take Nothing, DBNull or the raw ExecuteScalar
    ''' result. A FLUSH read overwrites them, so a later read with FLUSH off returns the last value
    ''' fetched or assigned.
    ''' </summary>
    Private sPOCET_KUSOV As Object
    Private sOBSERVE As Object
    Private sRESERVE As Object
    Private sSTATUS As Object
    Private sDIAMETER As Object
    Private sSELL_DATE As Object
    Private sSELL_PRIZE As Object
    Private sSELL_NAME As Object
    Private sSELL_CONTACT As Object
    Private sRANK As Object
    ''' <summary>pocet kusov</summary>
    ''' <remarks>
    ''' (ByVal value) == INTEGER
    ''' </remarks>
    Public Property POCET_KUSOV() As Integer
        Get
            ' FLUSH mode reads straight from the database on each access rather than trusting the
            ' cache.
            If FLUSH Then
                strSQL = " SELECT POCET_KUSOV FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                ' Parameters are cleared because prikaz is shared and still holds the three
                ' parameters of any earlier UPDATE; the single ? here needs exactly one.
                prikaz.Parameters.Clear()
                Dim pID As New OleDb.OleDbParameter
                pID.Value = ID_MONEY
                prikaz.Parameters.Add(pID)
                Try
                    ' ExecuteScalar returns Nothing when no row matches ID_MONEY, and DBNull when
                    ' the column is NULL; both end up as Nothing in the cache.
                    sPOCET_KUSOV = prikaz.ExecuteScalar()
                    If sPOCET_KUSOV Is DBNull.Value Then
                        sPOCET_KUSOV = Nothing
                    End If
                Catch
                    ' Any database error is swallowed here, so a failed read looks the same as a
                    ' missing or NULL value, which the Integer return turns into 0.
                    sPOCET_KUSOV = Nothing
                End Try
            End If
            ' Repeats the DBNull check for the non-FLUSH path, where the cache field may have been
            ' given DBNull from outside this getter.
            If sPOCET_KUSOV Is DBNull.Value Then sPOCET_KUSOV = Nothing
            ' The Object cache is converted to Integer on return; Nothing becomes 0, so a NULL
            ' column, a missing row and a stored 0 all read as 0.
            Return sPOCET_KUSOV
        End Get
        Set(ByVal value As Integer)
            ' With FLUSH on, the new value goes only to the database and the cache field is left
            ' unchanged; the next FLUSH read fetches it back.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter
                Dim p3 As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                ' OleDb binds ? placeholders by position, not by name, so p1, p2 and p3 must be
                ' added in the same order as the value, STAMP_TICKS and ID_MONEY placeholders
                ' appear in this text.
                strSQL += " SET POCET_KUSOV = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                p1.Value = value
                ' STAMP_TICKS receives the local current time as a Long count of 100-nanosecond
                ' ticks, and it changes on every write through any of these setters.
                p2.Value = Date.Now.Ticks
                p3.Value = ID_MONEY
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)
                ' Unlike the getters, the setters do not catch exceptions from ExecuteNonQuery, so
                ' database errors reach the caller. An ID_MONEY with no matching row updates
                ' nothing and raises no error.
                prikaz.ExecuteNonQuery()
            Else
                ' With FLUSH off, the value is only cached and nothing is written to the database.
                sPOCET_KUSOV = value
            End If
        End Set
    End Property
    ''' <summary>validácia, fix : aktualizacia databáz</summary>
    ''' <remarks>
    ''' (ByVal value) == STRING
    ''' </remarks>
    Public Property OBSERVE() As String
        Get
            If FLUSH Then
                strSQL = " SELECT OBSERVE FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim pID As New OleDb.OleDbParameter
                pID.Value = ID_MONEY
                prikaz.Parameters.Add(pID)
                Try
                    sOBSERVE = prikaz.ExecuteScalar()
                    If sOBSERVE Is DBNull.Value Then
                        sOBSERVE = Nothing
                    End If
                Catch
                    sOBSERVE = Nothing
                End Try
            End If
            If sOBSERVE Is DBNull.Value Then sOBSERVE = Nothing
            ' String getters pass the value through ConvertToHTML_back when UseHtmlEncoding is
            ' set; otherwise they return the cached value unchanged.
            If UseHtmlEncoding Then
                Return ConvertToHTML_back(sOBSERVE, True)
            Else
                Return sOBSERVE
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter
                Dim p3 As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET OBSERVE = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                ' For Nothing, value Is Nothing is True and IsDBNull(Nothing) is False, so the
                ' inner test is True and the Not sends it to the DBNull branch. Any non-Nothing
                ' string, including "", makes the inner test False and is written as given, so an
                ' empty string is stored as an empty string and not as NULL.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If
                p2.Value = Date.Now.Ticks
                p3.Value = ID_MONEY
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)
                prikaz.ExecuteNonQuery()
            Else
                ' Both branches store the value unchanged, so Nothing stays Nothing in the cache
                ' and reads back as Nothing.
                If value Is Nothing Then
                    sOBSERVE = Nothing
                Else
                    sOBSERVE = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same read and write pattern as OBSERVE, including the HTML conversion on read and the
    ''' conversion of Nothing to DBNull on write, but for the RESERVE column.
    ''' </summary>
    Public Property RESERVE() As String
        Get
            If FLUSH Then
                strSQL = " SELECT RESERVE FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim pID As New OleDb.OleDbParameter
                pID.Value = ID_MONEY
                prikaz.Parameters.Add(pID)
                Try
                    sRESERVE = prikaz.ExecuteScalar()
                    If sRESERVE Is DBNull.Value Then
                        sRESERVE = Nothing
                    End If
                Catch
                    sRESERVE = Nothing
                End Try
            End If
            If sRESERVE Is DBNull.Value Then sRESERVE = Nothing
            If UseHtmlEncoding Then
                Return ConvertToHTML_back(sRESERVE, True)
            Else
                Return sRESERVE
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter
                Dim p3 As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET RESERVE = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If
                p2.Value = Date.Now.Ticks
                p3.Value = ID_MONEY
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sRESERVE = Nothing
                Else
                    sRESERVE = value
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as OBSERVE, applied to the STATUS column.
    ''' </summary>
    Public Property STATUS() As String
        Get
            If FLUSH Then
                strSQL = " SELECT STATUS FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim pID As New OleDb.OleDbParameter
                pID.Value = ID_MONEY
                prikaz.Parameters.Add(pID)
                Try
                    sSTATUS = prikaz.ExecuteScalar()
                    If sSTATUS Is DBNull.Value Then
                        sSTATUS = Nothing
                    End If
                Catch
                    sSTATUS = Nothing
                End Try
            End If
            If sSTATUS Is DBNull.Value Then sSTATUS = Nothing
            If UseHtmlEncoding Then
                Return ConvertToHTML_back(sSTATUS, True)
            Else
                Return sSTATUS
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter
                Dim p3 As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET STATUS = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If
                p2.Value = Date.Now.Ticks
                p3.Value = ID_MONEY
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sSTATUS = Nothing
                Else
                    sSTATUS = value
                End If
            End If
        End Set
    End Property
    ''' <summary>Priemer - pocas predaja prevzatia sa musí pri kupovaní skontrolovať z kufrikom</summary>
    ''' <remarks>
    ''' (ByVal value) == DOUBLE
    ''' </remarks>
    Public Property DIAMETER() As Double
        Get
            ' Double column; the pattern is the same as POCET_KUSOV, except that the cached Object
            ' is converted to Double on return.
            If FLUSH Then
                strSQL = " SELECT DIAMETER FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim pID As New OleDb.OleDbParameter
                pID.Value = ID_MONEY
                prikaz.Parameters.Add(pID)
                Try
                    sDIAMETER = prikaz.ExecuteScalar()
                    If sDIAMETER Is DBNull.Value Then
                        sDIAMETER = Nothing
                    End If
                Catch
                    sDIAMETER = Nothing
                End Try
            End If
            If sDIAMETER Is DBNull.Value Then sDIAMETER = Nothing
            ' A Nothing cache converts to 0.0, so a NULL or missing DIAMETER cannot be told apart
            ' from a stored zero.
            Return sDIAMETER
        End Get
        Set(ByVal value As Double)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter
                Dim p3 As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET DIAMETER = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                p1.Value = value
                p2.Value = Date.Now.Ticks
                p3.Value = ID_MONEY
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)
                prikaz.ExecuteNonQuery()
            Else
                sDIAMETER = value
            End If
        End Set
    End Property
    ''' <summary>Dátum predaja. Pri prvotnom načítaní by malo byť v systéme</summary>
    ''' <remarks>
    ''' (ByVal value) == DATE
    ''' </remarks>
    Public Property SELL_DATE() As Date
        Get
            If FLUSH Then
                strSQL = " SELECT SELL_DATE FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim pID As New OleDb.OleDbParameter
                pID.Value = ID_MONEY
                prikaz.Parameters.Add(pID)
                Try
                    sSELL_DATE = prikaz.ExecuteScalar()
                    If sSELL_DATE Is DBNull.Value Then
                        sSELL_DATE = Nothing
                    End If
                Catch
                    sSELL_DATE = Nothing
                End Try
            End If
            If sSELL_DATE Is DBNull.Value Then sSELL_DATE = Nothing
            ' A Nothing cache converts to the Date default value (DateTime.MinValue), which is
            ' what callers get for a NULL SELL_DATE, a missing row or a failed query.
            Return sSELL_DATE
        End Get
        Set(ByVal value As Date)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter
                Dim p3 As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET SELL_DATE = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                ' The Date is passed as a Date parameter value, and its conversion to the column
                ' type is left to the OleDb provider.
                p1.Value = value
                p2.Value = Date.Now.Ticks
                p3.Value = ID_MONEY
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)
                prikaz.ExecuteNonQuery()
            Else
                sSELL_DATE = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as DIAMETER, for the SELL_PRIZE column; a NULL value reads as 0.0.
    ''' </summary>
    Public Property SELL_PRIZE() As Double
        Get
            If FLUSH Then
                strSQL = " SELECT SELL_PRIZE FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim pID As New OleDb.OleDbParameter
                pID.Value = ID_MONEY
                prikaz.Parameters.Add(pID)
                Try
                    sSELL_PRIZE = prikaz.ExecuteScalar()
                    If sSELL_PRIZE Is DBNull.Value Then
                        sSELL_PRIZE = Nothing
                    End If
                Catch
                    sSELL_PRIZE = Nothing
                End Try
            End If
            If sSELL_PRIZE Is DBNull.Value Then sSELL_PRIZE = Nothing
            Return sSELL_PRIZE
        End Get
        Set(ByVal value As Double)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter
                Dim p3 As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET SELL_PRIZE = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                p1.Value = value
                p2.Value = Date.Now.Ticks
                p3.Value = ID_MONEY
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)
                prikaz.ExecuteNonQuery()
            Else
                sSELL_PRIZE = value
            End If
        End Set
    End Property
    ''' <summary>Predajca - Menný zoznam predajcov</summary>
    ''' <remarks>
    ''' (ByVal value) == INTEGER
    ''' </remarks>
    Public Property SELL_NAME() As Integer
        Get
            ' SELL_NAME is typed as Integer, so the stored column value is converted to Integer on
            ' return, and a NULL value reads as 0.
            If FLUSH Then
                strSQL = " SELECT SELL_NAME FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim pID As New OleDb.OleDbParameter
                pID.Value = ID_MONEY
                prikaz.Parameters.Add(pID)
                Try
                    sSELL_NAME = prikaz.ExecuteScalar()
                    If sSELL_NAME Is DBNull.Value Then
                        sSELL_NAME = Nothing
                    End If
                Catch
                    sSELL_NAME = Nothing
                End Try
            End If
            If sSELL_NAME Is DBNull.Value Then sSELL_NAME = Nothing
            Return sSELL_NAME
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter
                Dim p3 As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET SELL_NAME = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                p1.Value = value
                p2.Value = Date.Now.Ticks
                p3.Value = ID_MONEY
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)
                prikaz.ExecuteNonQuery()
            Else
                sSELL_NAME = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as OBSERVE, applied to the SELL_CONTACT column.
    ''' </summary>
    Public Property SELL_CONTACT() As String
        Get
            If FLUSH Then
                strSQL = " SELECT SELL_CONTACT FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim pID As New OleDb.OleDbParameter
                pID.Value = ID_MONEY
                prikaz.Parameters.Add(pID)
                Try
                    sSELL_CONTACT = prikaz.ExecuteScalar()
                    If sSELL_CONTACT Is DBNull.Value Then
                        sSELL_CONTACT = Nothing
                    End If
                Catch
                    sSELL_CONTACT = Nothing
                End Try
            End If
            If sSELL_CONTACT Is DBNull.Value Then sSELL_CONTACT = Nothing
            If UseHtmlEncoding Then
                Return ConvertToHTML_back(sSELL_CONTACT, True)
            Else
                Return sSELL_CONTACT
            End If
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter
                Dim p3 As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET SELL_CONTACT = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If
                p2.Value = Date.Now.Ticks
                p3.Value = ID_MONEY
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sSELL_CONTACT = Nothing
                Else
                    sSELL_CONTACT = value
                End If
            End If
        End Set
    End Property
    ''' <summary>0-10 obsahuje hodnotenie kvality minca, záleží na výrobcovi</summary>
    ''' <remarks>
    ''' (ByVal value) == INTEGER
    ''' </remarks>
    Public Property RANK() As Integer
        Get
            ' Same pattern as POCET_KUSOV, applied to the RANK column.
            If FLUSH Then
                strSQL = " SELECT RANK FROM ZB_LIBARY_MONEY"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                Dim pID As New OleDb.OleDbParameter
                pID.Value = ID_MONEY
                prikaz.Parameters.Add(pID)
                Try
                    sRANK = prikaz.ExecuteScalar()
                    If sRANK Is DBNull.Value Then
                        sRANK = Nothing
                    End If
                Catch
                    sRANK = Nothing
                End Try
            End If
            If sRANK Is DBNull.Value Then sRANK = Nothing
            Return sRANK
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim p1 As New OleDb.OleDbParameter
                Dim p2 As New OleDb.OleDbParameter
                Dim p3 As New OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL += " SET RANK = ?,STAMP_TICKS=?"
                strSQL += " WHERE "
                strSQL += " ID_MONEY = ?"
                prikaz.CommandText = strSQL
                ' The setter writes any Integer it is given and does not check it against the 0-10
                ' range described in the summary.
                p1.Value = value
                p2.Value = Date.Now.Ticks
                p3.Value = ID_MONEY
                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)
                prikaz.ExecuteNonQuery()
            Else
                sRANK = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The result depends on SharedVariables.Mode. In SQLITE mode it is derived from the smallest
    ''' ID in the table; in any other mode it is the largest ID. An empty table or a query error
    ''' gives 0 in both modes.
    ''' </summary>
    Public ReadOnly Property maxID_MONEY() As Integer
        Get
            ' This MAX query is the one executed outside SQLITE mode; the SQLITE branch replaces
            ' the command text before executing.
            strSQL = " SELECT max(ID_MONEY)"
            strSQL += " FROM ZB_LIBARY_MONEY"
            prikaz.CommandText = strSQL
            Try
                If SharedVariables.Mode = eMode.SQLITE Then
                    strSQL = " SELECT min(ID_MONEY)"
                    strSQL += " FROM ZB_LIBARY_MONEY"
                    prikaz.CommandText = strSQL
                    ' On an empty table MIN returns DBNull, the Integer conversion throws, and the
                    ' Catch below returns 0.
                    Dim ID = CType(prikaz.ExecuteScalar, Integer)
                    ' The result is always at least 2 below the current minimum and never
                    ' non-negative. For example, a minimum of 5 gives 3, which is then forced to
                    ' -2. A minimum of -1 gives -3, and a minimum of -4 gives -6.
                    ID -= 2
                    If ID >= 0 Then ID = -2
                    Return ID
                Else
                    ' Outside SQLITE mode this is the plain table-wide MAX(ID_MONEY) converted to
                    ' Integer.
                    Return CType(prikaz.ExecuteScalar, Integer)
                End If
            Catch
                ' Errors, including the cast failure on an empty table, are written to the debug
                ' output and reported as 0 instead of being thrown.
                Debug.Write(Err.Description)
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the smallest ID_MONEY in the whole table, independent of the ID_MONEY field on this
    ''' instance.
    ''' </summary>
    Public ReadOnly Property minID_MONEY() As Integer
        Get
            strSQL = " SELECT min(ID_MONEY)"
            strSQL += " FROM ZB_LIBARY_MONEY"
            prikaz.CommandText = strSQL
            Try
                Return CType(prikaz.ExecuteScalar, Integer)
            Catch
                Debug.Write(Err.Description)
                ' Exit Property inside a Get returns the Integer default, so an empty table or a
                ' query error reads as 0, which cannot be told apart from a real minimum of 0.
                Exit Property
            End Try
        End Get
    End Property

End Class
