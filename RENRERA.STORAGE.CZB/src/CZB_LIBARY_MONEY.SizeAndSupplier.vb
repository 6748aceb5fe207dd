' Maps the columns of one ZB_LIBARY_MONEY row, picked by ID_MONEY, onto typed properties that work
' in two modes chosen by FLUSH. With FLUSH true, each getter runs a parameterised SELECT and each
' setter runs an UPDATE that also stamps STAMP_TICKS with DateTime.Now.Ticks. With FLUSH false,
' the properties only read and write their s-prefixed backing fields. Every accessor reuses the
' shared command prikaz and the strSQL buffer, replacing the text and clearing the parameters
' first, so accessors on one instance must not be interleaved. ID_MONEY must identify the row
' before any flushed access.
Imports RENRERA.STORAGE.cBase
Imports O.COMMON
Imports O.VAR
Imports System.Drawing.Text
Imports System.Data.OleDb
Imports RENRERA.STORAGE.ZKRSORB.CBASES.free_sql
Partial Public Class CZB_LIBARY_MONEY
    Inherits cMain



    ''' <summary>
    ''' Integer column using the pattern shared by every property here. A missing row, a NULL column
    ''' or a failed query all come back as Nothing, which the Integer return type turns into 0, so
    ''' callers cannot tell these cases from a stored 0.
    ''' </summary>
    Public Property COUNT_MONEY() As Integer
        Get
            ' With FLUSH false the database is not touched, and the getter returns whatever a
            ' non-flushed set or an earlier flushed read left in sCOUNT_MONEY.
            If Me.FLUSH Then
                strSQL = " SELECT COUNT_MONEY FROM ZB_LIBARY_MONEY"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                ' strSQL is a shared buffer rebuilt from scratch above, so after this call its
                ' content belongs to whichever property was accessed last.
                prikaz.CommandText = strSQL
                ' Clearing is required because prikaz is shared. Parameters left by another
                ' property's UPDATE would otherwise be bound to this single ? placeholder.
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                p1.Value = ID_MONEY
                prikaz.Parameters.Add(p1)

                ' ExecuteScalar yields Nothing when no row has this ID_MONEY and DBNull.Value when
                ' the column is NULL. Both cases, and any exception, end as Nothing, so read
                ' errors are silently swallowed.
                Try
                    sCOUNT_MONEY = prikaz.ExecuteScalar
                    If sCOUNT_MONEY Is DBNull.Value Then sCOUNT_MONEY = Nothing
                Catch
                    sCOUNT_MONEY = Nothing
                End Try
            End If
            ' Also covers the non-flushed path, where the backing field is returned without
            ' running the query above.
            If sCOUNT_MONEY Is DBNull.Value Then sCOUNT_MONEY = Nothing
            Return sCOUNT_MONEY

        End Get
        Set(ByVal value As Integer)

            ' Flushed writes go straight to the row and return early, leaving sCOUNT_MONEY
            ' unchanged. A later flushed Get rereads the database, but switching FLUSH off
            ' afterwards exposes the older cached value.
            If Me.FLUSH Then
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                Dim p2 As New OleDbParameter
                Dim p3 As New OleDbParameter

                ' OLE DB binds ? placeholders by position, not by name, so the Add calls below
                ' must stay in the order value, STAMP_TICKS, ID_MONEY to match this statement.
                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL &= " SET COUNT_MONEY = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                ' The Integer value is always sent as given; a value type cannot be Nothing here,
                ' so 0 is written as 0 rather than NULL.
                If True Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If

                ' Every update refreshes STAMP_TICKS with the local clock in 100-nanosecond ticks,
                ' so the row gets a change marker alongside the edited column.
                p2.Value = DateTime.Now.Ticks
                p3.Value = ID_MONEY

                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)

                ' Unlike the getter, the write is not wrapped in Try, so database errors reach the
                ' caller. If no row matches ID_MONEY, the statement affects nothing and raises no
                ' error.
                prikaz.ExecuteNonQuery()
                Return
            End If
            ' In non-flushed mode the value only lands in the backing field and nothing is
            ' persisted.
            If False Then
                sCOUNT_MONEY = Nothing
            Else

                sCOUNT_MONEY = value
            End If


        End Set
    End Property


    ''' <summary>
    ''' Same flushed read and write pattern as COUNT_MONEY, applied to the ISPICTURE1 column; an
    ''' absent row or NULL reads as 0.
    ''' </summary>
    Public Property ISPICTURE1() As Integer
        Get
            If Me.FLUSH Then
                strSQL = " SELECT ISPICTURE1 FROM ZB_LIBARY_MONEY"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                p1.Value = ID_MONEY
                prikaz.Parameters.Add(p1)

                Try
                    sISPICTURE1 = prikaz.ExecuteScalar
                    If sISPICTURE1 Is DBNull.Value Then sISPICTURE1 = Nothing
                Catch
                    sISPICTURE1 = Nothing
                End Try
            End If
            If sISPICTURE1 Is DBNull.Value Then sISPICTURE1 = Nothing
            Return sISPICTURE1

        End Get
        Set(ByVal value As Integer)

            If Me.FLUSH Then
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                Dim p2 As New OleDbParameter
                Dim p3 As New OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL &= " SET ISPICTURE1 = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                If True Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If

                p2.Value = DateTime.Now.Ticks
                p3.Value = ID_MONEY

                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)

                prikaz.ExecuteNonQuery()
                Return
            End If
            If False Then
                sISPICTURE1 = Nothing
            Else

                sISPICTURE1 = value
            End If


        End Set
    End Property


    ''' <summary>
    ''' Mirrors ISPICTURE1 for the ISPICTURE2 column, with identical null, error and FLUSH handling.
    ''' </summary>
    Public Property ISPICTURE2() As Integer
        Get
            If Me.FLUSH Then
                strSQL = " SELECT ISPICTURE2 FROM ZB_LIBARY_MONEY"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                p1.Value = ID_MONEY
                prikaz.Parameters.Add(p1)

                Try
                    sISPICTURE2 = prikaz.ExecuteScalar
                    If sISPICTURE2 Is DBNull.Value Then sISPICTURE2 = Nothing
                Catch
                    sISPICTURE2 = Nothing
                End Try
            End If
            If sISPICTURE2 Is DBNull.Value Then sISPICTURE2 = Nothing
            Return sISPICTURE2

        End Get
        Set(ByVal value As Integer)

            If Me.FLUSH Then
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                Dim p2 As New OleDbParameter
                Dim p3 As New OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL &= " SET ISPICTURE2 = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                If True Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If

                p2.Value = DateTime.Now.Ticks
                p3.Value = ID_MONEY

                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)

                prikaz.ExecuteNonQuery()
                Return
            End If
            If False Then
                sISPICTURE2 = Nothing
            Else

                sISPICTURE2 = value
            End If


        End Set
    End Property


    ''' <summary>
    ''' Date column. A missing row, NULL or failed read returns Nothing, which becomes Date's
    ''' default value, Date.MinValue, rather than an exception.
    ''' </summary>
    Public Property DATE_INCOMING() As Date
        Get
            If Me.FLUSH Then
                strSQL = " SELECT DATE_INCOMING FROM ZB_LIBARY_MONEY"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                p1.Value = ID_MONEY
                prikaz.Parameters.Add(p1)

                Try
                    sDATE_INCOMING = prikaz.ExecuteScalar
                    If sDATE_INCOMING Is DBNull.Value Then sDATE_INCOMING = Nothing
                Catch
                    sDATE_INCOMING = Nothing
                End Try
            End If
            If sDATE_INCOMING Is DBNull.Value Then sDATE_INCOMING = Nothing
            Return sDATE_INCOMING

        End Get
        Set(ByVal value As Date)

            ' Unlike the Integer setters, this one has no early Return; the If/Else itself keeps
            ' the flushed and cached paths apart, and the backing field again stays unchanged when
            ' the UPDATE runs.
            If Me.FLUSH Then
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                Dim p2 As New OleDbParameter
                Dim p3 As New OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL &= " SET DATE_INCOMING = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL

                ' A Date is always bound as a value, so this setter never writes NULL into
                ' DATE_INCOMING.
                p1.Value = value

                p2.Value = DateTime.Now.Ticks
                p3.Value = ID_MONEY

                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)

                prikaz.ExecuteNonQuery()
            Else
                sDATE_INCOMING = value
            End If


        End Set
    End Property


    ''' <summary>
    ''' Double column handled like DATE_INCOMING; an absent or NULL value reads as 0.0, which cannot
    ''' be told apart from a stored zero.
    ''' </summary>
    Public Property M_WIDTH() As Double
        Get
            If Me.FLUSH Then
                strSQL = " SELECT M_WIDTH FROM ZB_LIBARY_MONEY"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                p1.Value = ID_MONEY
                prikaz.Parameters.Add(p1)

                Try
                    sM_WIDTH = prikaz.ExecuteScalar
                    If sM_WIDTH Is DBNull.Value Then sM_WIDTH = Nothing
                Catch
                    sM_WIDTH = Nothing
                End Try
            End If
            If sM_WIDTH Is DBNull.Value Then sM_WIDTH = Nothing
            Return sM_WIDTH

        End Get
        Set(ByVal value As Double)

            If Me.FLUSH Then
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                Dim p2 As New OleDbParameter
                Dim p3 As New OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL &= " SET M_WIDTH = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL

                p1.Value = value

                p2.Value = DateTime.Now.Ticks
                p3.Value = ID_MONEY

                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)

                prikaz.ExecuteNonQuery()
            Else
                sM_WIDTH = value
            End If


        End Set
    End Property


    ''' <summary>
    ''' M_HEIGHT follows the M_WIDTH pattern exactly: a flushed SELECT or UPDATE keyed by ID_MONEY,
    ''' otherwise the cached sM_HEIGHT.
    ''' </summary>
    Public Property M_HEIGHT() As Double
        Get
            If Me.FLUSH Then
                strSQL = " SELECT M_HEIGHT FROM ZB_LIBARY_MONEY"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                p1.Value = ID_MONEY
                prikaz.Parameters.Add(p1)

                Try
                    sM_HEIGHT = prikaz.ExecuteScalar
                    If sM_HEIGHT Is DBNull.Value Then sM_HEIGHT = Nothing
                Catch
                    sM_HEIGHT = Nothing
                End Try
            End If
            If sM_HEIGHT Is DBNull.Value Then sM_HEIGHT = Nothing
            Return sM_HEIGHT

        End Get
        Set(ByVal value As Double)

            If Me.FLUSH Then
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                Dim p2 As New OleDbParameter
                Dim p3 As New OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL &= " SET M_HEIGHT = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL

                p1.Value = value

                p2.Value = DateTime.Now.Ticks
                p3.Value = ID_MONEY

                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)

                prikaz.ExecuteNonQuery()
            Else
                sM_HEIGHT = value
            End If


        End Set
    End Property


    Public Property M_WEIGHT() As Double
        Get
            If Me.FLUSH Then
                strSQL = " SELECT M_WEIGHT FROM ZB_LIBARY_MONEY"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                p1.Value = ID_MONEY
                prikaz.Parameters.Add(p1)

                Try
                    sM_WEIGHT = prikaz.ExecuteScalar
                    If sM_WEIGHT Is DBNull.Value Then sM_WEIGHT = Nothing
                Catch
                    sM_WEIGHT = Nothing
                End Try
            End If
            If sM_WEIGHT Is DBNull.Value Then sM_WEIGHT = Nothing
            ' Example: a row whose M_WEIGHT is NULL gives DBNull, which is reset to Nothing and
            ' then returned as 0.0.
            Return sM_WEIGHT

        End Get
        Set(ByVal value As Double)

            If Me.FLUSH Then
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                Dim p2 As New OleDbParameter
                Dim p3 As New OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL &= " SET M_WEIGHT = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL

                p1.Value = value

                p2.Value = DateTime.Now.Ticks
                p3.Value = ID_MONEY

                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)

                prikaz.ExecuteNonQuery()
            Else
                sM_WEIGHT = value
            End If


        End Set
    End Property


    ''' <summary>
    ''' String column. Unlike the numeric properties, a NULL or missing value stays Nothing rather
    ''' than collapsing to a default, and an optional conversion is applied on read.
    ''' </summary>
    Public Property M_COMPOSITION() As String
        Get
            If Me.FLUSH Then
                strSQL = " SELECT M_COMPOSITION FROM ZB_LIBARY_MONEY"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                p1.Value = ID_MONEY
                prikaz.Parameters.Add(p1)

                Try
                    ' ExecuteScalar takes the first column of the first row returned, so if
                    ' several rows shared one ID_MONEY, only that first row's text would be read.
                    sM_COMPOSITION = prikaz.ExecuteScalar
                    If sM_COMPOSITION Is DBNull.Value Then sM_COMPOSITION = Nothing
                Catch
                    sM_COMPOSITION = Nothing
                End Try
            End If
            If sM_COMPOSITION Is DBNull.Value Then sM_COMPOSITION = Nothing
            ' With UseHtmlEncoding set, both a freshly read value and a cached one pass through
            ' O.SS.html.ConvertToHTML_back before being returned. The setter applies no such
            ' conversion to its input.
            If UseHtmlEncoding Then Return O.SS.html.ConvertToHTML_back(sM_COMPOSITION, True)
            Return sM_COMPOSITION

        End Get
        Set(ByVal value As String)

            If Me.FLUSH Then
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                Dim p2 As New OleDbParameter
                Dim p3 As New OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL &= " SET M_COMPOSITION = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                ' For a String, IsDBNull is False, so the test reduces to value IsNot Nothing.
                ' Nothing is written as NULL, while an empty string "" is stored as an empty
                ' string, not NULL.
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If

                p2.Value = DateTime.Now.Ticks
                p3.Value = ID_MONEY

                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)

                prikaz.ExecuteNonQuery()
                Return
            End If
            ' Both branches store the same thing; a Nothing value stays Nothing in the cache,
            ' matching how the getter reports NULL.
            If value Is Nothing Then
                sM_COMPOSITION = Nothing
            Else

                sM_COMPOSITION = value
            End If


        End Set
    End Property


    ''' <summary>
    ''' SUPPLIER text column with the same read conversion and Nothing-to-NULL write rule as
    ''' M_COMPOSITION.
    ''' </summary>
    Public Property SUPPLIER() As String
        Get
            If Me.FLUSH Then
                strSQL = " SELECT SUPPLIER FROM ZB_LIBARY_MONEY"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                p1.Value = ID_MONEY
                prikaz.Parameters.Add(p1)

                Try
                    sSUPPLIER = prikaz.ExecuteScalar
                    If sSUPPLIER Is DBNull.Value Then sSUPPLIER = Nothing
                Catch
                    sSUPPLIER = Nothing
                End Try
            End If
            If sSUPPLIER Is DBNull.Value Then sSUPPLIER = Nothing
            ' The conversion call also runs when the read produced Nothing, so what
            ' ConvertToHTML_back returns for Nothing is what callers see for a missing row.
            If UseHtmlEncoding Then Return O.SS.html.ConvertToHTML_back(sSUPPLIER, True)
            Return sSUPPLIER

        End Get
        Set(ByVal value As String)

            If Me.FLUSH Then
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                Dim p2 As New OleDbParameter
                Dim p3 As New OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL &= " SET SUPPLIER = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                ' Example: setting SUPPLIER to Nothing with FLUSH true binds DBNull.Value to the
                ' first ?, so the column becomes NULL and STAMP_TICKS still advances.
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If

                p2.Value = DateTime.Now.Ticks
                p3.Value = ID_MONEY

                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)

                prikaz.ExecuteNonQuery()
                Return
            End If
            If value Is Nothing Then
                sSUPPLIER = Nothing
            Else

                sSUPPLIER = value
            End If


        End Set
    End Property


    ''' <summary>
    ''' SUPPLIER_CONTACT text column, handled exactly like SUPPLIER for reads, writes and FLUSH.
    ''' </summary>
    Public Property SUPPLIER_CONTACT() As String
        Get
            If Me.FLUSH Then
                strSQL = " SELECT SUPPLIER_CONTACT FROM ZB_LIBARY_MONEY"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                p1.Value = ID_MONEY
                prikaz.Parameters.Add(p1)

                Try
                    sSUPPLIER_CONTACT = prikaz.ExecuteScalar
                    If sSUPPLIER_CONTACT Is DBNull.Value Then sSUPPLIER_CONTACT = Nothing
                Catch
                    sSUPPLIER_CONTACT = Nothing
                End Try
            End If
            If sSUPPLIER_CONTACT Is DBNull.Value Then sSUPPLIER_CONTACT = Nothing
            ' Conversion happens only here on read, so the backing field keeps the unconverted
            ' text.
            If UseHtmlEncoding Then Return O.SS.html.ConvertToHTML_back(sSUPPLIER_CONTACT, True)
            Return sSUPPLIER_CONTACT

        End Get
        Set(ByVal value As String)

            If Me.FLUSH Then
                prikaz.Parameters.Clear()

                Dim p1 As New OleDbParameter
                Dim p2 As New OleDbParameter
                Dim p3 As New OleDbParameter

                strSQL = "UPDATE ZB_LIBARY_MONEY"
                strSQL &= " SET SUPPLIER_CONTACT = ?,STAMP_TICKS=?"
                strSQL &= " WHERE "
                strSQL &= " ID_MONEY = ?"

                prikaz.CommandText = strSQL
                ' Same Nothing-to-NULL mapping as the other string setters. No parameter type is
                ' set, so the provider infers it from the assigned value.
                If value IsNot Nothing OrElse IsDBNull(value) Then
                    p1.Value = value
                Else
                    p1.Value = DBNull.Value
                End If

                p2.Value = DateTime.Now.Ticks
                p3.Value = ID_MONEY

                prikaz.Parameters.Add(p1)
                prikaz.Parameters.Add(p2)
                prikaz.Parameters.Add(p3)

                prikaz.ExecuteNonQuery()
                Return
            End If
            ' The cached value is replaced even when it is Nothing, so a later non-flushed get
            ' returns Nothing rather than an older contact.
            If value Is Nothing Then
                sSUPPLIER_CONTACT = Nothing
            Else

                sSUPPLIER_CONTACT = value
            End If


        End Set
    End Property

End Class
