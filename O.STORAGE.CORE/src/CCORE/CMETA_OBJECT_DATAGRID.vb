Imports System.Data
Imports System.Data.OleDb
Imports O.VAR.myOLEDB.Connect
Imports System.Threading

Namespace CCORE


Partial Public Class CMETA_OBJECT_DATAGRID
    Inherits cMain
    ''' <summary>
    ''' Holds the SQL text of whichever member ran last, because every member rebuilds it from
    ''' scratch before use. FILL and ADD print it to the debug output when they fail, so what
    ''' appears there is the statement that failed.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' One command object is shared by every member of the instance. Each query overwrites
    ''' CommandText, and each writer clears Parameters before adding its own. OLE DB binds the "?"
    ''' placeholders by position, so parameters left over from an earlier call would shift every
    ''' value by one column.
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command
    ''' <summary>
    ''' Declared without a type, so it is an Object holding whatever the constructor or caller
    ''' assigned. It is pasted as text into the WHERE clause of each per-row statement. An ID of 12
    ''' gives "WHERE  ID_META_DATAGRID =12", so it must hold text the database reads as a valid ID.
    ''' </summary>
    Public ID_META_DATAGRID

    ''' <summary>
    ''' Binds the instance to one row. The ID is stored before any property or statement can use it.
    ''' Both connections are handed to the command, which then decides where each statement runs.
    ''' </summary>
    Sub New(ByVal x_ID_META_DATAGRID As String)
        ID_META_DATAGRID = x_ID_META_DATAGRID
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' Leaves ID_META_DATAGRID unset. It must be assigned before the per-row properties, FILL, ADD,
    ''' UPDATE or DELETE() are used. maxID_META_DATAGRID, minID_META_DATAGRID, RecordCount,
    ''' SELECTDATA, DELETEALL, EXISTS, COPY and DELETE(String) do not read it.
    ''' </summary>
    Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub

    ''' <summary>
    ''' Cache for NAMEFORM. Like every s-field in this class it has no declared type, so it can hold
    ''' Nothing, DBNull.Value copied in by FILL, or a real value. ADD and UPDATE send these fields,
    ''' not the properties, to the database.
    ''' </summary>
    Private sNAMEFORM


    ''' <summary>
    ''' FLUSH chooses the path. When it is on, reads and writes go to the database row. When it is
    ''' off, they touch only sNAMEFORM. A write with FLUSH on does not update sNAMEFORM, so a later
    ''' read with FLUSH off still returns the older cached value.
    ''' </summary>
    Public Property NAMEFORM() As String
        Get
            ' A database read also overwrites the cache. Reading a property with FLUSH on
            ' therefore changes what a later ADD or UPDATE will send.
            If FLUSH Then
                strSQL = " SELECT NAMEFORM FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    ' ExecuteScalar returns Nothing when no row has this ID and DBNull when the
                    ' column is NULL. Both become Nothing here. A failed query is also swallowed
                    ' into Nothing instead of raising, so Nothing does not say which of the three
                    ' happened.
                    sNAMEFORM = prikaz.ExecuteScalar()
                    If sNAMEFORM Is DBNull.Value Then
                        sNAMEFORM = Nothing
                    End If
                Catch
                    sNAMEFORM = Nothing
                End Try
            End If
            ' This second check covers the FLUSH-off path, where the cache can still hold DBNull
            ' loaded by FILL. Without it, callers would receive DBNull instead of Nothing.
            If sNAMEFORM Is DBNull.Value Then
                sNAMEFORM = Nothing
            End If
            ' With UseHtmlEncoding on, the value handed out is the result of ConvertToHTML_back.
            ' The cached field keeps the form in which it was stored.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sNAMEFORM, True)
            End If
            Return sNAMEFORM
        End Get
        Set(ByVal value As String)
            ' The database write sets the column and STAMP_TICKS in a single UPDATE, so each
            ' single-field change also moves the row's stamp to the moment of the write.
            If FLUSH Then
                ' Parameters are cleared first because the shared command may still carry
                ' parameters from a previous statement. The two parameters below must be the only
                ' ones present, in this order.
                prikaz.Parameters.Clear()
                Dim x_NAMEFORM As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET NAMEFORM = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                ' A Nothing value is written as SQL NULL through DBNull.Value. Any other value is
                ' written as its string form.
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_NAMEFORM.Value = Convert.ToString(value)
                Else
                    x_NAMEFORM.Value = DBNull.Value
                End If
                ' DateTime.Now.Ticks counts 100-nanosecond intervals of local time. A later write
                ' gets a larger stamp unless the system clock is moved back.
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                ' Parameters are added in the order of the placeholders in "NAMEFORM =
                ' ?,STAMP_TICKS=?": the value first, then the stamp. Swapping these two lines
                ' would write the stamp into the text column.
                prikaz.Parameters.Add(x_NAMEFORM)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                ' With FLUSH off only the cache changes. Nothing reaches the database until
                ' UPDATE, ADD or NAMEFORMOnThread sends sNAMEFORM.
                If value Is Nothing Then
                    sNAMEFORM = Nothing
                Else
                    sNAMEFORM = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for NAMEDATAGRID. It is filled by FILL, by this property's setter when FLUSH is off,
    ''' or by its getter when FLUSH is on.
    ''' </summary>
    Private sNAMEDATAGRID


    ''' <summary>
    ''' Follows the same FLUSH rules as NAMEFORM, for the NAMEDATAGRID column. With FLUSH on, the
    ''' read and the write each cost one database round trip per access.
    ''' </summary>
    Public Property NAMEDATAGRID() As String
        Get
            If FLUSH Then
                strSQL = " SELECT NAMEDATAGRID FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    ' A missing row, a NULL column and a query error all leave sNAMEDATAGRID as
                    ' Nothing.
                    sNAMEDATAGRID = prikaz.ExecuteScalar()
                    If sNAMEDATAGRID Is DBNull.Value Then
                        sNAMEDATAGRID = Nothing
                    End If
                Catch
                    sNAMEDATAGRID = Nothing
                End Try
            End If
            If sNAMEDATAGRID Is DBNull.Value Then
                sNAMEDATAGRID = Nothing
            End If
            ' Decoding applies only on the way out. The raw stored form stays in the cache, so ADD
            ' and UPDATE write back what was loaded.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sNAMEDATAGRID, True)
            End If
            Return sNAMEDATAGRID
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_NAMEDATAGRID As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET NAMEDATAGRID = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                ' Nothing becomes NULL in the database. Every other value is stored through
                ' Convert.ToString.
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_NAMEDATAGRID.Value = Convert.ToString(value)
                Else
                    x_NAMEDATAGRID.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_NAMEDATAGRID)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                ' FLUSH off: the new value waits in the cache until UPDATE, ADD or
                ' NAMEDATAGRIDOnThread writes it.
                If value Is Nothing Then
                    sNAMEDATAGRID = Nothing
                Else
                    sNAMEDATAGRID = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for NAMEGRIDCOLUMN. It is an untyped field like the others, so DBNull from FILL can
    ''' sit here until a getter maps it to Nothing.
    ''' </summary>
    Private sNAMEGRIDCOLUMN


    ''' <summary>
    ''' Reads and writes the NAMEGRIDCOLUMN column of the row selected by ID_META_DATAGRID. FLUSH
    ''' picks between the database and the cache, as for NAMEFORM.
    ''' </summary>
    Public Property NAMEGRIDCOLUMN() As String
        Get
            If FLUSH Then
                strSQL = " SELECT NAMEGRIDCOLUMN FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sNAMEGRIDCOLUMN = prikaz.ExecuteScalar()
                    If sNAMEGRIDCOLUMN Is DBNull.Value Then
                        sNAMEGRIDCOLUMN = Nothing
                    End If
                Catch
                    sNAMEGRIDCOLUMN = Nothing
                End Try
            End If
            If sNAMEGRIDCOLUMN Is DBNull.Value Then
                sNAMEGRIDCOLUMN = Nothing
            End If
            ' The HTML conversion happens on every read while UseHtmlEncoding is on, whether the
            ' value came from the database or the cache.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sNAMEGRIDCOLUMN, True)
            End If
            Return sNAMEGRIDCOLUMN
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_NAMEGRIDCOLUMN As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET NAMEGRIDCOLUMN = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_NAMEGRIDCOLUMN.Value = Convert.ToString(value)
                Else
                    x_NAMEGRIDCOLUMN.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_NAMEGRIDCOLUMN)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sNAMEGRIDCOLUMN = Nothing
                Else
                    sNAMEGRIDCOLUMN = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for COLSTATUS. It is untyped, although the property is Integer, so the cache can still
    ''' be Nothing or DBNull. It is only converted to Integer when returned.
    ''' </summary>
    Private sCOLSTATUS


    ''' <summary>
    ''' Integer properties follow the string pattern without HTML conversion. Their getter returns
    ''' an Object converted to Integer, so Nothing turns into 0. A missing row, a NULL column or a
    ''' failed query therefore all read as 0 and cannot be told apart from a stored 0.
    ''' </summary>
    Public Property COLSTATUS() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT COLSTATUS FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    ' If the column holds NULL, the cache becomes Nothing and the Integer getter
                    ' returns 0.
                    sCOLSTATUS = prikaz.ExecuteScalar()
                    If sCOLSTATUS Is DBNull.Value Then
                        sCOLSTATUS = Nothing
                    End If
                Catch
                    sCOLSTATUS = Nothing
                End Try
            End If
            If sCOLSTATUS Is DBNull.Value Then
                sCOLSTATUS = Nothing
            End If
            ' The implicit conversion to Integer happens here. A cached 7 returns 7, and a cached
            ' Nothing returns 0.
            Return sCOLSTATUS
        End Get
        Set(ByVal value As Integer)
            ' Because value is an Integer, this setter can never write NULL. Only ADD and UPDATE
            ' can store NULL in COLSTATUS, when sCOLSTATUS is Nothing.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_COLSTATUS As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET COLSTATUS = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                ' Convert.ToInt32 on an Integer returns the same number. The parameter is an Int32
                ' paired with the Int64 tick stamp.
                x_COLSTATUS.Value = Convert.ToInt32(value)
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_COLSTATUS)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                ' FLUSH off stores a boxed Integer in the cache, which ADD and UPDATE then bind
                ' directly.
                sCOLSTATUS = Convert.ToInt32(value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for ID_PERSON, the person column of this grid row. It is untyped like the other
    ''' caches.
    ''' </summary>
    Private sID_PERSON


    ''' <summary>
    ''' Integer access to ID_PERSON with the same FLUSH split. A row with no person stored reads as
    ''' 0.
    ''' </summary>
    Public Property ID_PERSON() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT ID_PERSON FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    ' If this query fails, sID_PERSON becomes Nothing. A later UPDATE with FLUSH
                    ' off would then write NULL to ID_PERSON.
                    sID_PERSON = prikaz.ExecuteScalar()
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
            ' Returning Nothing through the Integer property yields 0, so callers cannot tell a
            ' missing person from the value 0.
            Return sID_PERSON
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_ID_PERSON As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET ID_PERSON = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                ' The setter always writes a number. To store NULL here, the cache must be Nothing
                ' before UPDATE or ADD runs.
                x_ID_PERSON.Value = Convert.ToInt32(value)
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_ID_PERSON)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                sID_PERSON = Convert.ToInt32(value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for COLORDER. It is untyped, and FILL copies the column value or DBNull into it.
    ''' </summary>
    Private sCOLORDER


    ''' <summary>
    ''' Integer access to COLORDER. Reads fall back to 0 whenever the cache or the database yields
    ''' nothing.
    ''' </summary>
    Public Property COLORDER() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT COLORDER FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sCOLORDER = prikaz.ExecuteScalar()
                    If sCOLORDER Is DBNull.Value Then
                        sCOLORDER = Nothing
                    End If
                Catch
                    sCOLORDER = Nothing
                End Try
            End If
            If sCOLORDER Is DBNull.Value Then
                sCOLORDER = Nothing
            End If
            ' A cached DBNull was already turned into Nothing above, so this returns 0 rather than
            ' failing the Integer conversion.
            Return sCOLORDER
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_COLORDER As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET COLORDER = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                ' Each write through this setter also refreshes STAMP_TICKS in the same statement.
                x_COLORDER.Value = Convert.ToInt32(value)
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_COLORDER)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                sCOLORDER = Convert.ToInt32(value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for COLSORT. It is untyped and shares the DBNull/Nothing handling of the other caches.
    ''' </summary>
    Private sCOLSORT


    ''' <summary>
    ''' Integer access to COLSORT with the same FLUSH behaviour as COLORDER.
    ''' </summary>
    Public Property COLSORT() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT COLSORT FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sCOLSORT = prikaz.ExecuteScalar()
                    If sCOLSORT Is DBNull.Value Then
                        sCOLSORT = Nothing
                    End If
                Catch
                    sCOLSORT = Nothing
                End Try
            End If
            If sCOLSORT Is DBNull.Value Then
                sCOLSORT = Nothing
            End If
            ' With no row for this ID, the database read leaves Nothing here, and the caller
            ' receives 0.
            Return sCOLSORT
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_COLSORT As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET COLSORT = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                ' The value is bound first and the stamp second, matching "COLSORT =
                ' ?,STAMP_TICKS=?".
                x_COLSORT.Value = Convert.ToInt32(value)
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_COLSORT)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                sCOLSORT = Convert.ToInt32(value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for COLFROZEN. It is untyped and filled by FILL or by the property.
    ''' </summary>
    Private sCOLFROZEN


    ''' <summary>
    ''' Integer access to COLFROZEN. With FLUSH on, the setter writes immediately and leaves
    ''' sCOLFROZEN unchanged.
    ''' </summary>
    Public Property COLFROZEN() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT COLFROZEN FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sCOLFROZEN = prikaz.ExecuteScalar()
                    If sCOLFROZEN Is DBNull.Value Then
                        sCOLFROZEN = Nothing
                    End If
                Catch
                    sCOLFROZEN = Nothing
                End Try
            End If
            If sCOLFROZEN Is DBNull.Value Then
                sCOLFROZEN = Nothing
            End If
            ' Nothing converts to 0 here, as for every Integer property in the class.
            Return sCOLFROZEN
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_COLFROZEN As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET COLFROZEN = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                x_COLFROZEN.Value = Convert.ToInt32(value)
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_COLFROZEN)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                sCOLFROZEN = Convert.ToInt32(value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METAHEADERTEXT. This string column is read through the HTML conversion when
    ''' UseHtmlEncoding is set.
    ''' </summary>
    Private sMETAHEADERTEXT


    ''' <summary>
    ''' Reads and writes the METAHEADERTEXT column. The language variants below follow the identical
    ''' pattern on their own columns.
    ''' </summary>
    Public Property METAHEADERTEXT() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAHEADERTEXT FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAHEADERTEXT = prikaz.ExecuteScalar()
                    If sMETAHEADERTEXT Is DBNull.Value Then
                        sMETAHEADERTEXT = Nothing
                    End If
                Catch
                    sMETAHEADERTEXT = Nothing
                End Try
            End If
            If sMETAHEADERTEXT Is DBNull.Value Then
                sMETAHEADERTEXT = Nothing
            End If
            ' Conversion is applied on the way out only. Writing back the decoded string through
            ' the setter stores the decoded form, not the original.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAHEADERTEXT, True)
            End If
            Return sMETAHEADERTEXT
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METAHEADERTEXT As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METAHEADERTEXT = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                ' A Nothing value is written as NULL, and anything else as text. The stamp moves
                ' on every write.
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_METAHEADERTEXT.Value = Convert.ToString(value)
                Else
                    x_METAHEADERTEXT.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METAHEADERTEXT)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAHEADERTEXT = Nothing
                Else
                    sMETAHEADERTEXT = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METADATAPROPERTYNAME. It is untyped and filled by FILL or by the property.
    ''' </summary>
    Private sMETADATAPROPERTYNAME


    ''' <summary>
    ''' String access to METADATAPROPERTYNAME, with database or cache access chosen by FLUSH and
    ''' output decoding chosen by UseHtmlEncoding.
    ''' </summary>
    Public Property METADATAPROPERTYNAME() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METADATAPROPERTYNAME FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETADATAPROPERTYNAME = prikaz.ExecuteScalar()
                    If sMETADATAPROPERTYNAME Is DBNull.Value Then
                        sMETADATAPROPERTYNAME = Nothing
                    End If
                Catch
                    sMETADATAPROPERTYNAME = Nothing
                End Try
            End If
            If sMETADATAPROPERTYNAME Is DBNull.Value Then
                sMETADATAPROPERTYNAME = Nothing
            End If
            ' The converted value is returned, while the cache keeps the unconverted one.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETADATAPROPERTYNAME, True)
            End If
            Return sMETADATAPROPERTYNAME
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METADATAPROPERTYNAME As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METADATAPROPERTYNAME = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_METADATAPROPERTYNAME.Value = Convert.ToString(value)
                Else
                    x_METADATAPROPERTYNAME.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METADATAPROPERTYNAME)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETADATAPROPERTYNAME = Nothing
                Else
                    sMETADATAPROPERTYNAME = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METATYPEWATCH. It is untyped like every cache here.
    ''' </summary>
    Private sMETATYPEWATCH


    ''' <summary>
    ''' String access to METATYPEWATCH. With FLUSH on, each read runs its own SELECT for this single
    ''' column.
    ''' </summary>
    Public Property METATYPEWATCH() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METATYPEWATCH FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETATYPEWATCH = prikaz.ExecuteScalar()
                    If sMETATYPEWATCH Is DBNull.Value Then
                        sMETATYPEWATCH = Nothing
                    End If
                Catch
                    sMETATYPEWATCH = Nothing
                End Try
            End If
            If sMETATYPEWATCH Is DBNull.Value Then
                sMETATYPEWATCH = Nothing
            End If
            ' When UseHtmlEncoding is off, the raw cached or fetched string is returned unchanged
            ' on the next line.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETATYPEWATCH, True)
            End If
            Return sMETATYPEWATCH
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METATYPEWATCH As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METATYPEWATCH = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_METATYPEWATCH.Value = Convert.ToString(value)
                Else
                    x_METATYPEWATCH.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METATYPEWATCH)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETATYPEWATCH = Nothing
                Else
                    sMETATYPEWATCH = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METATYPE. It can hold Nothing, DBNull or a string.
    ''' </summary>
    Private sMETATYPE


    ''' <summary>
    ''' String access to METATYPE with the same NULL mapping in both directions: NULL reads as
    ''' Nothing, and Nothing writes as NULL.
    ''' </summary>
    Public Property METATYPE() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METATYPE FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETATYPE = prikaz.ExecuteScalar()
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
            ' The HTML conversion applies here as for the other text columns.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETATYPE, True)
            End If
            Return sMETATYPE
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METATYPE As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METATYPE = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_METATYPE.Value = Convert.ToString(value)
                Else
                    x_METATYPE.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METATYPE)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETATYPE = Nothing
                Else
                    sMETATYPE = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METAAUTOSIZE. It is untyped while the property is Integer.
    ''' </summary>
    Private sMETAAUTOSIZE


    ''' <summary>
    ''' Integer access to METAAUTOSIZE. An empty or unreadable value reads as 0.
    ''' </summary>
    Public Property METAAUTOSIZE() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT METAAUTOSIZE FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAAUTOSIZE = prikaz.ExecuteScalar()
                    If sMETAAUTOSIZE Is DBNull.Value Then
                        sMETAAUTOSIZE = Nothing
                    End If
                Catch
                    sMETAAUTOSIZE = Nothing
                End Try
            End If
            If sMETAAUTOSIZE Is DBNull.Value Then
                sMETAAUTOSIZE = Nothing
            End If
            ' Nothing becomes 0 through the Integer return type.
            Return sMETAAUTOSIZE
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METAAUTOSIZE As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METAAUTOSIZE = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                x_METAAUTOSIZE.Value = Convert.ToInt32(value)
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METAAUTOSIZE)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                sMETAAUTOSIZE = Convert.ToInt32(value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METAALLIGMENT. The column name is used exactly as spelled in the SQL, so the
    ''' spelling must stay matched to the table.
    ''' </summary>
    Private sMETAALLIGMENT


    ''' <summary>
    ''' Integer access to the METAALLIGMENT column, following the same rules as the other Integer
    ''' properties.
    ''' </summary>
    Public Property METAALLIGMENT() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT METAALLIGMENT FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAALLIGMENT = prikaz.ExecuteScalar()
                    If sMETAALLIGMENT Is DBNull.Value Then
                        sMETAALLIGMENT = Nothing
                    End If
                Catch
                    sMETAALLIGMENT = Nothing
                End Try
            End If
            If sMETAALLIGMENT Is DBNull.Value Then
                sMETAALLIGMENT = Nothing
            End If
            ' A NULL column has already been mapped to Nothing, so this returns 0.
            Return sMETAALLIGMENT
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METAALLIGMENT As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METAALLIGMENT = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                x_METAALLIGMENT.Value = Convert.ToInt32(value)
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METAALLIGMENT)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                sMETAALLIGMENT = Convert.ToInt32(value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds the last stamp read through STAMP_TICKS or loaded by FILL. ADD and UPDATE write it to
    ''' the STAMP_TICKS column.
    ''' </summary>
    Private sSTAMP_TICKS


    ''' <summary>
    ''' Never reads the database. Each read returns the current ticks and overwrites sSTAMP_TICKS,
    ''' replacing a value FILL loaded. If this is read just before UPDATE, the row gets that moment
    ''' as its stamp; if it is not read, UPDATE writes the loaded stamp back unchanged.
    ''' </summary>
    Public ReadOnly Property STAMP_TICKS() As Long
        Get
            ' Without this assignment, a fresh instance that never ran FILL would send NULL as the
            ' stamp from ADD.
            sSTAMP_TICKS = DateTime.Now.Ticks
            Return sSTAMP_TICKS
        End Get
    End Property

    ''' <summary>
    ''' Cache for R. It is untyped like the others.
    ''' </summary>
    Private sR


    ''' <summary>
    ''' Integer access to the R column. It reads 0 when the value is missing and writes the stamp
    ''' with each direct database update.
    ''' </summary>
    Public Property R() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT R FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sR = prikaz.ExecuteScalar()
                    If sR Is DBNull.Value Then
                        sR = Nothing
                    End If
                Catch
                    sR = Nothing
                End Try
            End If
            If sR Is DBNull.Value Then
                sR = Nothing
            End If
            ' Nothing becomes 0 here, so an unset R reads as 0.
            Return sR
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_R As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET R = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                x_R.Value = Convert.ToInt32(value)
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_R)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                sR = Convert.ToInt32(value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for G. It is untyped.
    ''' </summary>
    Private sG


    ''' <summary>
    ''' Integer access to the G column, with the same rules as R.
    ''' </summary>
    Public Property G() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT G FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sG = prikaz.ExecuteScalar()
                    If sG Is DBNull.Value Then
                        sG = Nothing
                    End If
                Catch
                    sG = Nothing
                End Try
            End If
            If sG Is DBNull.Value Then
                sG = Nothing
            End If
            Return sG
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_G As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET G = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                x_G.Value = Convert.ToInt32(value)
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_G)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                sG = Convert.ToInt32(value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for B. It is untyped.
    ''' </summary>
    Private sB


    ''' <summary>
    ''' Integer access to the B column, with the same rules as R and G. The three are stored as
    ''' separate columns and written by separate statements.
    ''' </summary>
    Public Property B() As Integer
        Get
            If FLUSH Then
                strSQL = " SELECT B FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sB = prikaz.ExecuteScalar()
                    If sB Is DBNull.Value Then
                        sB = Nothing
                    End If
                Catch
                    sB = Nothing
                End Try
            End If
            If sB Is DBNull.Value Then
                sB = Nothing
            End If
            ' A NULL B reads as 0, like R and G.
            Return sB
        End Get
        Set(ByVal value As Integer)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_B As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET B = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                x_B.Value = Convert.ToInt32(value)
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_B)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                sB = Convert.ToInt32(value)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METAHEADERTEXT_ENG, one of six per-language variants of METAHEADERTEXT that share
    ''' its handling.
    ''' </summary>
    Private sMETAHEADERTEXT_ENG


    ''' <summary>
    ''' String access to METAHEADERTEXT_ENG. NULL maps to Nothing on read, and Nothing maps to NULL
    ''' on write.
    ''' </summary>
    Public Property METAHEADERTEXT_ENG() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAHEADERTEXT_ENG FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAHEADERTEXT_ENG = prikaz.ExecuteScalar()
                    If sMETAHEADERTEXT_ENG Is DBNull.Value Then
                        sMETAHEADERTEXT_ENG = Nothing
                    End If
                Catch
                    sMETAHEADERTEXT_ENG = Nothing
                End Try
            End If
            If sMETAHEADERTEXT_ENG Is DBNull.Value Then
                sMETAHEADERTEXT_ENG = Nothing
            End If
            ' Decoded output follows the same UseHtmlEncoding switch as METAHEADERTEXT.
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAHEADERTEXT_ENG, True)
            End If
            Return sMETAHEADERTEXT_ENG
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METAHEADERTEXT_ENG As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METAHEADERTEXT_ENG = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_METAHEADERTEXT_ENG.Value = Convert.ToString(value)
                Else
                    x_METAHEADERTEXT_ENG.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METAHEADERTEXT_ENG)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAHEADERTEXT_ENG = Nothing
                Else
                    sMETAHEADERTEXT_ENG = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METAHEADERTEXT_GE. It is untyped.
    ''' </summary>
    Private sMETAHEADERTEXT_GE


    ''' <summary>
    ''' String access to METAHEADERTEXT_GE, with the same FLUSH and encoding rules as
    ''' METAHEADERTEXT_ENG.
    ''' </summary>
    Public Property METAHEADERTEXT_GE() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAHEADERTEXT_GE FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAHEADERTEXT_GE = prikaz.ExecuteScalar()
                    If sMETAHEADERTEXT_GE Is DBNull.Value Then
                        sMETAHEADERTEXT_GE = Nothing
                    End If
                Catch
                    sMETAHEADERTEXT_GE = Nothing
                End Try
            End If
            If sMETAHEADERTEXT_GE Is DBNull.Value Then
                sMETAHEADERTEXT_GE = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAHEADERTEXT_GE, True)
            End If
            Return sMETAHEADERTEXT_GE
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METAHEADERTEXT_GE As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METAHEADERTEXT_GE = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_METAHEADERTEXT_GE.Value = Convert.ToString(value)
                Else
                    x_METAHEADERTEXT_GE.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METAHEADERTEXT_GE)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAHEADERTEXT_GE = Nothing
                Else
                    sMETAHEADERTEXT_GE = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METAHEADERTEXT_CZ. It is untyped.
    ''' </summary>
    Private sMETAHEADERTEXT_CZ


    ''' <summary>
    ''' String access to METAHEADERTEXT_CZ, with the same FLUSH and encoding rules as the other
    ''' header text columns.
    ''' </summary>
    Public Property METAHEADERTEXT_CZ() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAHEADERTEXT_CZ FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAHEADERTEXT_CZ = prikaz.ExecuteScalar()
                    If sMETAHEADERTEXT_CZ Is DBNull.Value Then
                        sMETAHEADERTEXT_CZ = Nothing
                    End If
                Catch
                    sMETAHEADERTEXT_CZ = Nothing
                End Try
            End If
            If sMETAHEADERTEXT_CZ Is DBNull.Value Then
                sMETAHEADERTEXT_CZ = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAHEADERTEXT_CZ, True)
            End If
            Return sMETAHEADERTEXT_CZ
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METAHEADERTEXT_CZ As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METAHEADERTEXT_CZ = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_METAHEADERTEXT_CZ.Value = Convert.ToString(value)
                Else
                    x_METAHEADERTEXT_CZ.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METAHEADERTEXT_CZ)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAHEADERTEXT_CZ = Nothing
                Else
                    sMETAHEADERTEXT_CZ = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METAHEADERTEXT_PL. It is untyped.
    ''' </summary>
    Private sMETAHEADERTEXT_PL


    ''' <summary>
    ''' String access to METAHEADERTEXT_PL, with the same rules as the other header text columns.
    ''' </summary>
    Public Property METAHEADERTEXT_PL() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAHEADERTEXT_PL FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAHEADERTEXT_PL = prikaz.ExecuteScalar()
                    If sMETAHEADERTEXT_PL Is DBNull.Value Then
                        sMETAHEADERTEXT_PL = Nothing
                    End If
                Catch
                    sMETAHEADERTEXT_PL = Nothing
                End Try
            End If
            If sMETAHEADERTEXT_PL Is DBNull.Value Then
                sMETAHEADERTEXT_PL = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAHEADERTEXT_PL, True)
            End If
            Return sMETAHEADERTEXT_PL
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METAHEADERTEXT_PL As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METAHEADERTEXT_PL = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_METAHEADERTEXT_PL.Value = Convert.ToString(value)
                Else
                    x_METAHEADERTEXT_PL.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METAHEADERTEXT_PL)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAHEADERTEXT_PL = Nothing
                Else
                    sMETAHEADERTEXT_PL = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METAHEADERTEXT_ES. It is untyped.
    ''' </summary>
    Private sMETAHEADERTEXT_ES


    ''' <summary>
    ''' String access to METAHEADERTEXT_ES, with the same rules as the other header text columns.
    ''' </summary>
    Public Property METAHEADERTEXT_ES() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAHEADERTEXT_ES FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAHEADERTEXT_ES = prikaz.ExecuteScalar()
                    If sMETAHEADERTEXT_ES Is DBNull.Value Then
                        sMETAHEADERTEXT_ES = Nothing
                    End If
                Catch
                    sMETAHEADERTEXT_ES = Nothing
                End Try
            End If
            If sMETAHEADERTEXT_ES Is DBNull.Value Then
                sMETAHEADERTEXT_ES = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAHEADERTEXT_ES, True)
            End If
            Return sMETAHEADERTEXT_ES
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METAHEADERTEXT_ES As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METAHEADERTEXT_ES = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_METAHEADERTEXT_ES.Value = Convert.ToString(value)
                Else
                    x_METAHEADERTEXT_ES.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METAHEADERTEXT_ES)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAHEADERTEXT_ES = Nothing
                Else
                    sMETAHEADERTEXT_ES = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Cache for METAHEADERTEXT_RU. It is untyped.
    ''' </summary>
    Private sMETAHEADERTEXT_RU


    ''' <summary>
    ''' String access to METAHEADERTEXT_RU, the last of the header text columns, with the same rules
    ''' as the others.
    ''' </summary>
    Public Property METAHEADERTEXT_RU() As String
        Get
            If FLUSH Then
                strSQL = " SELECT METAHEADERTEXT_RU FROM META_OBJECT_DATAGRID"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                Try
                    sMETAHEADERTEXT_RU = prikaz.ExecuteScalar()
                    If sMETAHEADERTEXT_RU Is DBNull.Value Then
                        sMETAHEADERTEXT_RU = Nothing
                    End If
                Catch
                    sMETAHEADERTEXT_RU = Nothing
                End Try
            End If
            If sMETAHEADERTEXT_RU Is DBNull.Value Then
                sMETAHEADERTEXT_RU = Nothing
            End If
            If UseHtmlEncoding Then
                Return O.SS.html.ConvertToHTML_back(sMETAHEADERTEXT_RU, True)
            End If
            Return sMETAHEADERTEXT_RU
        End Get
        Set(ByVal value As String)
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim x_METAHEADERTEXT_RU As New OleDbParameter
                Dim x_STAMP_TICKS As New OleDbParameter

                strSQL = "UPDATE META_OBJECT_DATAGRID"
                strSQL = strSQL & " SET METAHEADERTEXT_RU = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
                prikaz.CommandText = strSQL
                If Not value Is Nothing OrElse IsDBNull(value) Then
                    x_METAHEADERTEXT_RU.Value = Convert.ToString(value)
                Else
                    x_METAHEADERTEXT_RU.Value = DBNull.Value
                End If
                x_STAMP_TICKS.Value = DateTime.Now.Ticks
                prikaz.Parameters.Add(x_METAHEADERTEXT_RU)
                prikaz.Parameters.Add(x_STAMP_TICKS)
                prikaz.ExecuteNonQuery()
            Else
                If value Is Nothing Then
                    sMETAHEADERTEXT_RU = Nothing
                Else
                    sMETAHEADERTEXT_RU = Convert.ToString(value)
                End If

            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the highest ID in normal mode. In SubMode it returns a negative number below the
    ''' lowest ID instead, so IDs taken in that mode stay at -2 or lower. Any failure, including an
    ''' empty table, returns 0.
    ''' </summary>
    Public ReadOnly Property maxID_META_DATAGRID() As Integer
        Get
            ' This query is only used outside SubMode; the SubMode branch below replaces the
            ' command text.
            strSQL = " SELECT max(ID_META_DATAGRID)"
            strSQL = strSQL & " FROM META_OBJECT_DATAGRID"
            prikaz.CommandText = strSQL
            Try
                ' SubMode counts downward from the smallest existing ID instead of upward from the
                ' largest.
                If O.VAR.SharedVariables.Mode = O.VAR.eMode.SubMode Then
                    strSQL = " SELECT min(ID_META_DATAGRID)"
                    strSQL = strSQL & " FROM META_OBJECT_DATAGRID"
                    prikaz.CommandText = strSQL

                    Dim x As Integer
                    ' If the table is empty, min returns DBNull. The conversion to Integer then
                    ' fails, and the Catch returns 0.
                    x = prikaz.ExecuteScalar()
                    ' The smallest ID minus 2. For example, a minimum of -4 gives -6.
                    x = x - 2
                    ' Any result that is not negative is pushed to -2. For example, a minimum of 5
                    ' gives 3, which becomes -2, so SubMode never hands out a value of 0 or more.
                    If x >= 0 Then x = -2
                    Return x
                Else
                    ' The Integer conversion happens inside the Try, so a DBNull max from an empty
                    ' table also lands in the Catch.
                    Return prikaz.ExecuteScalar()
                End If
            Catch
                Debug.Write(Err.Description)
                Return 0
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Lowest ID in the table. On any failure, including DBNull from an empty table, the Catch does
    ''' not return anything, so the function returns the Integer default of 0.
    ''' </summary>
    Public ReadOnly Property minID_META_DATAGRID() As Integer
        Get
            strSQL = " SELECT min(ID_META_DATAGRID)"
            strSQL = strSQL & " FROM META_OBJECT_DATAGRID"
            prikaz.CommandText = strSQL
            Try
                ' The conversion of the scalar to Integer happens here, inside the Try.
                Return prikaz.ExecuteScalar()
            Catch
                Debug.Write(Err.Description)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Counts rows of META_OBJECT_DATAGRID. The table is given the alias "a", so con may refer to
    ''' columns as a.NAME. con is appended as raw SQL after WHERE. An empty con counts every row. A
    ''' failure returns 0.
    ''' </summary>
    Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            strSQL = " SELECT count(*) "
            strSQL = strSQL & " FROM META_OBJECT_DATAGRID a "
            ' For example, con = "a.ID_PERSON = 3" produces " SELECT count(*)  FROM
            ' META_OBJECT_DATAGRID a  WHERE a.ID_PERSON = 3".
            If con <> "" Then strSQL = strSQL + " WHERE " + con
            prikaz.CommandText = strSQL
            Try
                ' Count is converted to Integer on return, inside the Try.
                Return prikaz.ExecuteScalar()
            Catch
                Debug.Write(Err.Description)
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Writes the cached sNAMEFORM to the database. The thread-start methods in this class all
    ''' follow these steps. Setting IsBackground means the thread does not keep the process alive at
    ''' shutdown.
    ''' </summary>
    Public Sub NAMEFORMOnThread()
        Thread.CurrentThread.IsBackground = True
        ' The current FLUSH mode is saved so it can be put back afterwards. While this runs, other
        ' code using the same instance sees FLUSH on.
        Dim flushKEEP As Boolean = FLUSH
        ' FLUSH must be on before the assignment, or the setter would only rewrite the cache and
        ' nothing would reach the database.
        FLUSH = True
        ' Assigning the cache back through the property runs the database branch of the setter.
        ' That branch does not touch sNAMEFORM, so the cache keeps its value.
        NAMEFORM = sNAMEFORM
        ' Restores the saved FLUSH mode, so the instance goes back to cache-only access if that is
        ' how it was used.
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sNAMEDATAGRID to the database through its setter with FLUSH forced on, then restores
    ''' FLUSH.
    ''' </summary>
    Public Sub NAMEDATAGRIDOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        NAMEDATAGRID = sNAMEDATAGRID
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sNAMEGRIDCOLUMN to the database through its setter with FLUSH forced on, then restores
    ''' FLUSH.
    ''' </summary>
    Public Sub NAMEGRIDCOLUMNOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        NAMEGRIDCOLUMN = sNAMEGRIDCOLUMN
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sCOLSTATUS to the database. Passing the untyped cache to the Integer setter turns
    ''' Nothing into 0, so an unset cache writes 0, not NULL.
    ''' </summary>
    Public Sub COLSTATUSOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        ' For example, if sCOLSTATUS is Nothing, this stores 0 and a new stamp.
        COLSTATUS = sCOLSTATUS
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sID_PERSON to the database. A Nothing cache becomes 0 on the way in, as for COLSTATUS.
    ''' </summary>
    Public Sub ID_PERSONOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        ID_PERSON = sID_PERSON
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sCOLORDER to the database. An unset cache writes 0.
    ''' </summary>
    Public Sub COLORDEROnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        COLORDER = sCOLORDER
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sCOLSORT to the database. An unset cache writes 0.
    ''' </summary>
    Public Sub COLSORTOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        COLSORT = sCOLSORT
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sCOLFROZEN to the database. An unset cache writes 0.
    ''' </summary>
    Public Sub COLFROZENOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        COLFROZEN = sCOLFROZEN
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETAHEADERTEXT to the database as text. An unset cache writes NULL.
    ''' </summary>
    Public Sub METAHEADERTEXTOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METAHEADERTEXT = sMETAHEADERTEXT
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETADATAPROPERTYNAME to the database as text. An unset cache writes NULL.
    ''' </summary>
    Public Sub METADATAPROPERTYNAMEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METADATAPROPERTYNAME = sMETADATAPROPERTYNAME
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETATYPEWATCH to the database as text. An unset cache writes NULL.
    ''' </summary>
    Public Sub METATYPEWATCHOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METATYPEWATCH = sMETATYPEWATCH
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETATYPE to the database as text. An unset cache writes NULL.
    ''' </summary>
    Public Sub METATYPEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METATYPE = sMETATYPE
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETAAUTOSIZE to the database. An unset cache writes 0.
    ''' </summary>
    Public Sub METAAUTOSIZEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METAAUTOSIZE = sMETAAUTOSIZE
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETAALLIGMENT to the database. An unset cache writes 0.
    ''' </summary>
    Public Sub METAALLIGMENTOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METAALLIGMENT = sMETAALLIGMENT
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sR to the database. An unset cache writes 0.
    ''' </summary>
    Public Sub ROnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        R = sR
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sG to the database. An unset cache writes 0.
    ''' </summary>
    Public Sub GOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        G = sG
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sB to the database. An unset cache writes 0.
    ''' </summary>
    Public Sub BOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        B = sB
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETAHEADERTEXT_ENG to the database as text, with FLUSH saved and restored around the
    ''' write.
    ''' </summary>
    Public Sub METAHEADERTEXT_ENGOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METAHEADERTEXT_ENG = sMETAHEADERTEXT_ENG
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETAHEADERTEXT_GE to the database as text, with FLUSH saved and restored around the
    ''' write.
    ''' </summary>
    Public Sub METAHEADERTEXT_GEOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METAHEADERTEXT_GE = sMETAHEADERTEXT_GE
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETAHEADERTEXT_CZ to the database as text, with FLUSH saved and restored around the
    ''' write.
    ''' </summary>
    Public Sub METAHEADERTEXT_CZOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METAHEADERTEXT_CZ = sMETAHEADERTEXT_CZ
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETAHEADERTEXT_PL to the database as text, with FLUSH saved and restored around the
    ''' write.
    ''' </summary>
    Public Sub METAHEADERTEXT_PLOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METAHEADERTEXT_PL = sMETAHEADERTEXT_PL
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETAHEADERTEXT_ES to the database as text, with FLUSH saved and restored around the
    ''' write.
    ''' </summary>
    Public Sub METAHEADERTEXT_ESOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METAHEADERTEXT_ES = sMETAHEADERTEXT_ES
        FLUSH = flushKEEP
    End Sub

    ''' <summary>
    ''' Sends sMETAHEADERTEXT_RU to the database as text, with FLUSH saved and restored around the
    ''' write.
    ''' </summary>
    Public Sub METAHEADERTEXT_RUOnThread()
        Thread.CurrentThread.IsBackground = True
        Dim flushKEEP As Boolean = FLUSH
        FLUSH = True
        METAHEADERTEXT_RU = sMETAHEADERTEXT_RU
        FLUSH = flushKEEP
    End Sub


    ''' <summary>
    ''' Duplicates one row inside the database with an INSERT ... SELECT, giving the copy
    ''' destinationID. The cache and ID_META_DATAGRID of this instance are neither read nor changed.
    ''' STAMP_TICKS is copied from the source instead of being refreshed.
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        strSQL = " INSERT INTO META_OBJECT_DATAGRID(NAMEFORM, NAMEDATAGRID, NAMEGRIDCOLUMN, COLSTATUS, ID_PERSON, COLORDER, COLSORT, COLFROZEN, METAHEADERTEXT, METADATAPROPERTYNAME, METATYPEWATCH, METATYPE, METAAUTOSIZE, METAALLIGMENT, STAMP_TICKS, R, G, B, METAHEADERTEXT_ENG, METAHEADERTEXT_GE, METAHEADERTEXT_CZ, METAHEADERTEXT_PL, METAHEADERTEXT_ES, METAHEADERTEXT_RU, ID_META_DATAGRID)"
        ' The column lists of the INSERT and the SELECT must stay in the same order. destinationID
        ' is placed last, in quotes, as the value for ID_META_DATAGRID, so the database must
        ' accept it converted from text to the ID column's type.
        strSQL = strSQL & " SELECT NAMEFORM, NAMEDATAGRID, NAMEGRIDCOLUMN, COLSTATUS, ID_PERSON, COLORDER, COLSORT, COLFROZEN, METAHEADERTEXT, METADATAPROPERTYNAME, METATYPEWATCH, METATYPE, METAAUTOSIZE, METAALLIGMENT, STAMP_TICKS, R, G, B, METAHEADERTEXT_ENG, METAHEADERTEXT_GE, METAHEADERTEXT_CZ, METAHEADERTEXT_PL, METAHEADERTEXT_ES, METAHEADERTEXT_RU, '" + destinationID + "' FROM META_OBJECT_DATAGRID"
        ' sourceID goes in unquoted. When it matches no row, zero rows are inserted and no error
        ' is raised.
        strSQL = strSQL & "  WHERE ID_META_DATAGRID = " & sourceID
        Try
            prikaz.CommandText = strSQL
            ' True only means the statement ran. It stays True when the source row was absent.
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Any database error, such as a destinationID that already exists under a unique key,
            ' is returned as False, with no debug output.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deletes the row whose ID is in ID_META_DATAGRID. Errors are written to debug output and
    ''' returned as False. Deleting an ID that does not exist still returns True.
    ''' </summary>
    Public Function DELETE(ByVal UseSession As Boolean) As Boolean
        strSQL = " DELETE FROM META_OBJECT_DATAGRID"
        ' The ID is concatenated into the statement, so an unset ID produces an incomplete WHERE,
        ' which fails and returns False.
        strSQL = strSQL & " WHERE  ID_META_DATAGRID =" & ID_META_DATAGRID & ""
        prikaz.CommandText = strSQL
        Try
            prikaz.ExecuteNonQuery()
            ' True means the DELETE ran, not that a row was found.
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shorthand for the Boolean overload. It is the overload the DELETEOnThread thread entry
    ''' calls.
    ''' </summary>
    Public Function DELETE() As Boolean
        Return DELETE(False)
    End Function

    ''' <summary>
    ''' Deletes a row by an explicit ID without permanently changing this instance's ID. Pass the ID
    ''' as a String to reach this overload instead of the Boolean one.
    ''' </summary>
    Public Function DELETE(ByVal ID_META_DATAGRID As String) As Boolean
        ' The parameter shadows the field, hence the Me. qualifier. The old ID is kept so it can
        ' be put back.
        Dim prevID_META_DATAGRID As Object = Me.ID_META_DATAGRID
        ' The Boolean overload builds its WHERE from the field, so the field is swapped before the
        ' call.
        Me.ID_META_DATAGRID = ID_META_DATAGRID
        Try
            Return DELETE(False)
        Finally
            ' The Finally restores the previous ID whether DELETE returns or throws, so later
            ' per-row calls still address the original row.
            Me.ID_META_DATAGRID = prevID_META_DATAGRID
        End Try
    End Function

    ''' <summary>
    ''' Removes every row of META_OBJECT_DATAGRID, with no condition. Returns False on any error,
    ''' with no debug output.
    ''' </summary>
    Public Function DELETEALL() As Boolean
        ' There is no WHERE clause, so every row in the table is removed.
        strSQL = "DELETE FROM META_OBJECT_DATAGRID"
        Try
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Errors are swallowed and only reported through the False result.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shorthand for ADD(False). The ADDOnThread thread entry uses it.
    ''' </summary>
    Public Function ADD() As Boolean
        Return ADD(False)
    End Function

    ''' <summary>
    ''' Inserts a new row from the cached s-fields, with ID_META_DATAGRID as its key. Values are
    ''' taken from the caches, not the properties, so no HTML conversion is applied. Fields never
    ''' set go in as NULL. Returns False on any database error.
    ''' </summary>
    Public Function ADD(ByVal UseSession As Boolean) As Boolean
        ' Clear first so only the 25 parameters added below are bound.
        prikaz.Parameters.Clear()
        Dim x_ID_META_DATAGRID As New OleDbParameter
        Dim x_NAMEFORM As New OleDbParameter
        Dim x_NAMEDATAGRID As New OleDbParameter
        Dim x_NAMEGRIDCOLUMN As New OleDbParameter
        Dim x_COLSTATUS As New OleDbParameter
        Dim x_ID_PERSON As New OleDbParameter
        Dim x_COLORDER As New OleDbParameter
        Dim x_COLSORT As New OleDbParameter
        Dim x_COLFROZEN As New OleDbParameter
        Dim x_METAHEADERTEXT As New OleDbParameter
        Dim x_METADATAPROPERTYNAME As New OleDbParameter
        Dim x_METATYPEWATCH As New OleDbParameter
        Dim x_METATYPE As New OleDbParameter
        Dim x_METAAUTOSIZE As New OleDbParameter
        Dim x_METAALLIGMENT As New OleDbParameter
        Dim x_STAMP_TICKS As New OleDbParameter
        Dim x_R As New OleDbParameter
        Dim x_G As New OleDbParameter
        Dim x_B As New OleDbParameter
        Dim x_METAHEADERTEXT_ENG As New OleDbParameter
        Dim x_METAHEADERTEXT_GE As New OleDbParameter
        Dim x_METAHEADERTEXT_CZ As New OleDbParameter
        Dim x_METAHEADERTEXT_PL As New OleDbParameter
        Dim x_METAHEADERTEXT_ES As New OleDbParameter
        Dim x_METAHEADERTEXT_RU As New OleDbParameter

        ' The column order here fixes the order in which the parameters must be added below.
        ' ID_META_DATAGRID is the last column, so its parameter is added last.
        strSQL = "INSERT INTO META_OBJECT_DATAGRID(NAMEFORM, NAMEDATAGRID, NAMEGRIDCOLUMN, COLSTATUS, ID_PERSON, COLORDER, COLSORT, COLFROZEN, METAHEADERTEXT, METADATAPROPERTYNAME, METATYPEWATCH, METATYPE, METAAUTOSIZE, METAALLIGMENT, STAMP_TICKS, R, G, B, METAHEADERTEXT_ENG, METAHEADERTEXT_GE, METAHEADERTEXT_CZ, METAHEADERTEXT_PL, METAHEADERTEXT_ES, METAHEADERTEXT_RU, ID_META_DATAGRID)"
        ' There are 25 placeholders, one per column above. Adding or removing a column means
        ' changing the list, this line and the parameter block together.
        strSQL = strSQL & " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        prikaz.CommandText = strSQL

        ' A cache holding DBNull from FILL passes the first test and is bound as-is, which is also
        ' NULL. Only Nothing is replaced by DBNull.Value, because OLE DB does not send a parameter
        ' with no value as NULL.
        If Not sNAMEFORM Is Nothing OrElse IsDBNull(sNAMEFORM) Then
            x_NAMEFORM.Value = sNAMEFORM
        Else
            x_NAMEFORM.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_NAMEFORM)
        If Not sNAMEDATAGRID Is Nothing OrElse IsDBNull(sNAMEDATAGRID) Then
            x_NAMEDATAGRID.Value = sNAMEDATAGRID
        Else
            x_NAMEDATAGRID.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_NAMEDATAGRID)
        If Not sNAMEGRIDCOLUMN Is Nothing OrElse IsDBNull(sNAMEGRIDCOLUMN) Then
            x_NAMEGRIDCOLUMN.Value = sNAMEGRIDCOLUMN
        Else
            x_NAMEGRIDCOLUMN.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_NAMEGRIDCOLUMN)
        If Not sCOLSTATUS Is Nothing OrElse IsDBNull(sCOLSTATUS) Then
            x_COLSTATUS.Value = sCOLSTATUS
        Else
            x_COLSTATUS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_COLSTATUS)
        If Not sID_PERSON Is Nothing OrElse IsDBNull(sID_PERSON) Then
            x_ID_PERSON.Value = sID_PERSON
        Else
            x_ID_PERSON.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_ID_PERSON)
        If Not sCOLORDER Is Nothing OrElse IsDBNull(sCOLORDER) Then
            x_COLORDER.Value = sCOLORDER
        Else
            x_COLORDER.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_COLORDER)
        If Not sCOLSORT Is Nothing OrElse IsDBNull(sCOLSORT) Then
            x_COLSORT.Value = sCOLSORT
        Else
            x_COLSORT.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_COLSORT)
        If Not sCOLFROZEN Is Nothing OrElse IsDBNull(sCOLFROZEN) Then
            x_COLFROZEN.Value = sCOLFROZEN
        Else
            x_COLFROZEN.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_COLFROZEN)
        If Not sMETAHEADERTEXT Is Nothing OrElse IsDBNull(sMETAHEADERTEXT) Then
            x_METAHEADERTEXT.Value = sMETAHEADERTEXT
        Else
            x_METAHEADERTEXT.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT)
        If Not sMETADATAPROPERTYNAME Is Nothing OrElse IsDBNull(sMETADATAPROPERTYNAME) Then
            x_METADATAPROPERTYNAME.Value = sMETADATAPROPERTYNAME
        Else
            x_METADATAPROPERTYNAME.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METADATAPROPERTYNAME)
        If Not sMETATYPEWATCH Is Nothing OrElse IsDBNull(sMETATYPEWATCH) Then
            x_METATYPEWATCH.Value = sMETATYPEWATCH
        Else
            x_METATYPEWATCH.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METATYPEWATCH)
        If Not sMETATYPE Is Nothing OrElse IsDBNull(sMETATYPE) Then
            x_METATYPE.Value = sMETATYPE
        Else
            x_METATYPE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METATYPE)
        If Not sMETAAUTOSIZE Is Nothing OrElse IsDBNull(sMETAAUTOSIZE) Then
            x_METAAUTOSIZE.Value = sMETAAUTOSIZE
        Else
            x_METAAUTOSIZE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAAUTOSIZE)
        If Not sMETAALLIGMENT Is Nothing OrElse IsDBNull(sMETAALLIGMENT) Then
            x_METAALLIGMENT.Value = sMETAALLIGMENT
        Else
            x_METAALLIGMENT.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAALLIGMENT)
        ' sSTAMP_TICKS is set only by FILL or by reading STAMP_TICKS. On a fresh instance that did
        ' neither, the stamp is inserted as NULL.
        If Not sSTAMP_TICKS Is Nothing OrElse IsDBNull(sSTAMP_TICKS) Then
            x_STAMP_TICKS.Value = sSTAMP_TICKS
        Else
            x_STAMP_TICKS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_STAMP_TICKS)
        If Not sR Is Nothing OrElse IsDBNull(sR) Then
            x_R.Value = sR
        Else
            x_R.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_R)
        If Not sG Is Nothing OrElse IsDBNull(sG) Then
            x_G.Value = sG
        Else
            x_G.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_G)
        If Not sB Is Nothing OrElse IsDBNull(sB) Then
            x_B.Value = sB
        Else
            x_B.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_B)
        If Not sMETAHEADERTEXT_ENG Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_ENG) Then
            x_METAHEADERTEXT_ENG.Value = sMETAHEADERTEXT_ENG
        Else
            x_METAHEADERTEXT_ENG.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_ENG)
        If Not sMETAHEADERTEXT_GE Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_GE) Then
            x_METAHEADERTEXT_GE.Value = sMETAHEADERTEXT_GE
        Else
            x_METAHEADERTEXT_GE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_GE)
        If Not sMETAHEADERTEXT_CZ Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_CZ) Then
            x_METAHEADERTEXT_CZ.Value = sMETAHEADERTEXT_CZ
        Else
            x_METAHEADERTEXT_CZ.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_CZ)
        If Not sMETAHEADERTEXT_PL Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_PL) Then
            x_METAHEADERTEXT_PL.Value = sMETAHEADERTEXT_PL
        Else
            x_METAHEADERTEXT_PL.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_PL)
        If Not sMETAHEADERTEXT_ES Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_ES) Then
            x_METAHEADERTEXT_ES.Value = sMETAHEADERTEXT_ES
        Else
            x_METAHEADERTEXT_ES.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_ES)
        If Not sMETAHEADERTEXT_RU Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_RU) Then
            x_METAHEADERTEXT_RU.Value = sMETAHEADERTEXT_RU
        Else
            x_METAHEADERTEXT_RU.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_RU)
        ' The key needs no Nothing check. It is bound from the field as it stands, last, matching
        ' the final column.
        x_ID_META_DATAGRID.Value = ID_META_DATAGRID
        prikaz.Parameters.Add(x_ID_META_DATAGRID)
        Try
            ' A duplicate key or any type mismatch ends in the Catch and returns False.
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            ' Both the error text and the statement go to the debug output. The parameter values
            ' are not printed.
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the row for ID_META_DATAGRID into every s-field, with DBNull kept as DBNull, without
    ''' HTML conversion. It must run before UPDATE if the other columns are to keep their stored
    ''' values.
    ''' </summary>
    Public Function FILL() As Boolean
        strSQL = " SELECT NAMEFORM, NAMEDATAGRID, NAMEGRIDCOLUMN, COLSTATUS, ID_PERSON, COLORDER, COLSORT, COLFROZEN, METAHEADERTEXT, METADATAPROPERTYNAME, METATYPEWATCH, METATYPE, METAAUTOSIZE, METAALLIGMENT, STAMP_TICKS, R, G, B, METAHEADERTEXT_ENG, METAHEADERTEXT_GE, METAHEADERTEXT_CZ, METAHEADERTEXT_PL, METAHEADERTEXT_ES, METAHEADERTEXT_RU, ID_META_DATAGRID FROM META_OBJECT_DATAGRID"
        ' This CommandText is replaced three lines down once the WHERE clause is added; only the
        ' second assignment is used.
        prikaz.CommandText = strSQL
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_META_DATAGRID =" & ID_META_DATAGRID & ""
        ' Selects only the row whose ID matches ID_META_DATAGRID.
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim i As Integer
        Dim dt As New DataTable
        ' The Fill call sits outside the Try, so a failing query raises to the caller instead of
        ' returning False.
        myDao.Fill(dt)
        Try
            ' With no matching row the loop does not run, the caches keep their old values, and
            ' the function still returns True. With several rows, the last one wins.
            For i = 0 To dt.Rows.Count - 1
                sNAMEFORM = dt.Rows(i)("NAMEFORM")
                sNAMEDATAGRID = dt.Rows(i)("NAMEDATAGRID")
                sNAMEGRIDCOLUMN = dt.Rows(i)("NAMEGRIDCOLUMN")
                sCOLSTATUS = dt.Rows(i)("COLSTATUS")
                sID_PERSON = dt.Rows(i)("ID_PERSON")
                sCOLORDER = dt.Rows(i)("COLORDER")
                sCOLSORT = dt.Rows(i)("COLSORT")
                sCOLFROZEN = dt.Rows(i)("COLFROZEN")
                sMETAHEADERTEXT = dt.Rows(i)("METAHEADERTEXT")
                sMETADATAPROPERTYNAME = dt.Rows(i)("METADATAPROPERTYNAME")
                sMETATYPEWATCH = dt.Rows(i)("METATYPEWATCH")
                sMETATYPE = dt.Rows(i)("METATYPE")
                sMETAAUTOSIZE = dt.Rows(i)("METAAUTOSIZE")
                sMETAALLIGMENT = dt.Rows(i)("METAALLIGMENT")
                ' The stamp is loaded here, but a later read of STAMP_TICKS replaces it with the
                ' current time.
                sSTAMP_TICKS = dt.Rows(i)("STAMP_TICKS")
                sR = dt.Rows(i)("R")
                sG = dt.Rows(i)("G")
                sB = dt.Rows(i)("B")
                sMETAHEADERTEXT_ENG = dt.Rows(i)("METAHEADERTEXT_ENG")
                sMETAHEADERTEXT_GE = dt.Rows(i)("METAHEADERTEXT_GE")
                sMETAHEADERTEXT_CZ = dt.Rows(i)("METAHEADERTEXT_CZ")
                sMETAHEADERTEXT_PL = dt.Rows(i)("METAHEADERTEXT_PL")
                sMETAHEADERTEXT_ES = dt.Rows(i)("METAHEADERTEXT_ES")
                sMETAHEADERTEXT_RU = dt.Rows(i)("METAHEADERTEXT_RU")
            Next
            ' Success only means the copy loop finished. ID_META_DATAGRID itself is not reloaded
            ' from the row.
            Return True
        Catch
            ' An error inside the loop, such as a missing column in the result, lands here. Caches
            ' assigned before the error keep their new values.
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shorthand for UPDATE(False). The UPDATEOnThread thread entry uses it.
    ''' </summary>
    Public Function UPDATE() As Boolean
        Return UPDATE(False)
    End Function

    ''' <summary>
    ''' Overwrites every data column of the row with the cached s-fields in one statement. Unset
    ''' caches write NULL, so on an instance that never ran FILL, each column not set with FLUSH off
    ''' is cleared. Returns False on error.
    ''' </summary>
    Public Function UPDATE(ByVal UseSession As Boolean) As Boolean
        prikaz.Parameters.Clear()
        Dim x_NAMEFORM As New OleDbParameter
        Dim x_NAMEDATAGRID As New OleDbParameter
        Dim x_NAMEGRIDCOLUMN As New OleDbParameter
        Dim x_COLSTATUS As New OleDbParameter
        Dim x_ID_PERSON As New OleDbParameter
        Dim x_COLORDER As New OleDbParameter
        Dim x_COLSORT As New OleDbParameter
        Dim x_COLFROZEN As New OleDbParameter
        Dim x_METAHEADERTEXT As New OleDbParameter
        Dim x_METADATAPROPERTYNAME As New OleDbParameter
        Dim x_METATYPEWATCH As New OleDbParameter
        Dim x_METATYPE As New OleDbParameter
        Dim x_METAAUTOSIZE As New OleDbParameter
        Dim x_METAALLIGMENT As New OleDbParameter
        Dim x_STAMP_TICKS As New OleDbParameter
        Dim x_R As New OleDbParameter
        Dim x_G As New OleDbParameter
        Dim x_B As New OleDbParameter
        Dim x_METAHEADERTEXT_ENG As New OleDbParameter
        Dim x_METAHEADERTEXT_GE As New OleDbParameter
        Dim x_METAHEADERTEXT_CZ As New OleDbParameter
        Dim x_METAHEADERTEXT_PL As New OleDbParameter
        Dim x_METAHEADERTEXT_ES As New OleDbParameter
        Dim x_METAHEADERTEXT_RU As New OleDbParameter

        strSQL = " UPDATE META_OBJECT_DATAGRID"
        ' There are 24 placeholders. The parameters below are added in exactly this order, and
        ' ID_META_DATAGRID has no placeholder because it is part of the WHERE clause.
        strSQL = strSQL & " SET  NAMEFORM=?,NAMEDATAGRID=?,NAMEGRIDCOLUMN=?,COLSTATUS=?,ID_PERSON=?,COLORDER=?,COLSORT=?,COLFROZEN=?,METAHEADERTEXT=?,METADATAPROPERTYNAME=?,METATYPEWATCH=?,METATYPE=?,METAAUTOSIZE=?,METAALLIGMENT=?,STAMP_TICKS=?,R=?,G=?,B=?,METAHEADERTEXT_ENG=?,METAHEADERTEXT_GE=?,METAHEADERTEXT_CZ=?,METAHEADERTEXT_PL=?,METAHEADERTEXT_ES=?,METAHEADERTEXT_RU=?"
        ' The ID is concatenated, not bound. If no row has this ID, the UPDATE changes nothing and
        ' still returns True.
        strSQL = strSQL & " WHERE  ID_META_DATAGRID =" & ID_META_DATAGRID & ""
        prikaz.CommandText = strSQL

        If Not sNAMEFORM Is Nothing OrElse IsDBNull(sNAMEFORM) Then
            x_NAMEFORM.Value = sNAMEFORM
        Else
            x_NAMEFORM.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_NAMEFORM)
        If Not sNAMEDATAGRID Is Nothing OrElse IsDBNull(sNAMEDATAGRID) Then
            x_NAMEDATAGRID.Value = sNAMEDATAGRID
        Else
            x_NAMEDATAGRID.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_NAMEDATAGRID)
        If Not sNAMEGRIDCOLUMN Is Nothing OrElse IsDBNull(sNAMEGRIDCOLUMN) Then
            x_NAMEGRIDCOLUMN.Value = sNAMEGRIDCOLUMN
        Else
            x_NAMEGRIDCOLUMN.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_NAMEGRIDCOLUMN)
        If Not sCOLSTATUS Is Nothing OrElse IsDBNull(sCOLSTATUS) Then
            x_COLSTATUS.Value = sCOLSTATUS
        Else
            x_COLSTATUS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_COLSTATUS)
        If Not sID_PERSON Is Nothing OrElse IsDBNull(sID_PERSON) Then
            x_ID_PERSON.Value = sID_PERSON
        Else
            x_ID_PERSON.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_ID_PERSON)
        If Not sCOLORDER Is Nothing OrElse IsDBNull(sCOLORDER) Then
            x_COLORDER.Value = sCOLORDER
        Else
            x_COLORDER.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_COLORDER)
        If Not sCOLSORT Is Nothing OrElse IsDBNull(sCOLSORT) Then
            x_COLSORT.Value = sCOLSORT
        Else
            x_COLSORT.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_COLSORT)
        If Not sCOLFROZEN Is Nothing OrElse IsDBNull(sCOLFROZEN) Then
            x_COLFROZEN.Value = sCOLFROZEN
        Else
            x_COLFROZEN.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_COLFROZEN)
        If Not sMETAHEADERTEXT Is Nothing OrElse IsDBNull(sMETAHEADERTEXT) Then
            x_METAHEADERTEXT.Value = sMETAHEADERTEXT
        Else
            x_METAHEADERTEXT.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT)
        If Not sMETADATAPROPERTYNAME Is Nothing OrElse IsDBNull(sMETADATAPROPERTYNAME) Then
            x_METADATAPROPERTYNAME.Value = sMETADATAPROPERTYNAME
        Else
            x_METADATAPROPERTYNAME.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METADATAPROPERTYNAME)
        If Not sMETATYPEWATCH Is Nothing OrElse IsDBNull(sMETATYPEWATCH) Then
            x_METATYPEWATCH.Value = sMETATYPEWATCH
        Else
            x_METATYPEWATCH.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METATYPEWATCH)
        If Not sMETATYPE Is Nothing OrElse IsDBNull(sMETATYPE) Then
            x_METATYPE.Value = sMETATYPE
        Else
            x_METATYPE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METATYPE)
        If Not sMETAAUTOSIZE Is Nothing OrElse IsDBNull(sMETAAUTOSIZE) Then
            x_METAAUTOSIZE.Value = sMETAAUTOSIZE
        Else
            x_METAAUTOSIZE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAAUTOSIZE)
        If Not sMETAALLIGMENT Is Nothing OrElse IsDBNull(sMETAALLIGMENT) Then
            x_METAALLIGMENT.Value = sMETAALLIGMENT
        Else
            x_METAALLIGMENT.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAALLIGMENT)
        ' The stamp written is whatever sSTAMP_TICKS holds. For example, after FILL and no read of
        ' STAMP_TICKS, the stored stamp is written back unchanged.
        If Not sSTAMP_TICKS Is Nothing OrElse IsDBNull(sSTAMP_TICKS) Then
            x_STAMP_TICKS.Value = sSTAMP_TICKS
        Else
            x_STAMP_TICKS.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_STAMP_TICKS)
        If Not sR Is Nothing OrElse IsDBNull(sR) Then
            x_R.Value = sR
        Else
            x_R.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_R)
        If Not sG Is Nothing OrElse IsDBNull(sG) Then
            x_G.Value = sG
        Else
            x_G.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_G)
        If Not sB Is Nothing OrElse IsDBNull(sB) Then
            x_B.Value = sB
        Else
            x_B.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_B)
        If Not sMETAHEADERTEXT_ENG Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_ENG) Then
            x_METAHEADERTEXT_ENG.Value = sMETAHEADERTEXT_ENG
        Else
            x_METAHEADERTEXT_ENG.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_ENG)
        If Not sMETAHEADERTEXT_GE Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_GE) Then
            x_METAHEADERTEXT_GE.Value = sMETAHEADERTEXT_GE
        Else
            x_METAHEADERTEXT_GE.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_GE)
        If Not sMETAHEADERTEXT_CZ Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_CZ) Then
            x_METAHEADERTEXT_CZ.Value = sMETAHEADERTEXT_CZ
        Else
            x_METAHEADERTEXT_CZ.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_CZ)
        If Not sMETAHEADERTEXT_PL Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_PL) Then
            x_METAHEADERTEXT_PL.Value = sMETAHEADERTEXT_PL
        Else
            x_METAHEADERTEXT_PL.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_PL)
        If Not sMETAHEADERTEXT_ES Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_ES) Then
            x_METAHEADERTEXT_ES.Value = sMETAHEADERTEXT_ES
        Else
            x_METAHEADERTEXT_ES.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_ES)
        If Not sMETAHEADERTEXT_RU Is Nothing OrElse IsDBNull(sMETAHEADERTEXT_RU) Then
            x_METAHEADERTEXT_RU.Value = sMETAHEADERTEXT_RU
        Else
            x_METAHEADERTEXT_RU.Value = DBNull.Value
        End If
        prikaz.Parameters.Add(x_METAHEADERTEXT_RU)
        ' A type mismatch between a cache and its column fails the whole statement, so no column
        ' is updated.
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks for a row with the given ID. The parameter shadows the field, so this instance's own
    ''' ID is not used.
    ''' </summary>
    Public Function EXISTS(ByVal ID_META_DATAGRID As String) As Boolean
        strSQL = " SELECT count(ID_META_DATAGRID) from META_OBJECT_DATAGRID"
        ' The ID is concatenated, so a text that is not a valid ID fails the query and returns
        ' False.
        strSQL = strSQL & " WHERE  ID_META_DATAGRID =" & ID_META_DATAGRID & ""
        prikaz.CommandText = strSQL
        Try
            ' For example, a count of 1 returns True and a count of 0 returns False.
            Dim count As Integer = prikaz.ExecuteScalar()
            If count > 0 Then
                Return True
            End If
            Return False
        Catch
            ' On an error, False is returned as well, so False does not tell an absent row from a
            ' failed query.
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns every row with a non-negative ID, ordered by ID, after passing the table to
    ''' ConvertTableHTML_back. Unlike the per-row members, it reads the whole table and ignores
    ''' ID_META_DATAGRID.
    ''' </summary>
    Public Function SELECTDATA() As DataTable
        strSQL = "SELECT NAMEFORM, NAMEDATAGRID, NAMEGRIDCOLUMN, COLSTATUS, ID_PERSON, COLORDER, COLSORT, COLFROZEN, METAHEADERTEXT, METADATAPROPERTYNAME, METATYPEWATCH, METATYPE, METAAUTOSIZE, METAALLIGMENT, STAMP_TICKS, R, G, B, METAHEADERTEXT_ENG, METAHEADERTEXT_GE, METAHEADERTEXT_CZ, METAHEADERTEXT_PL, METAHEADERTEXT_ES, METAHEADERTEXT_RU, ID_META_DATAGRID FROM META_OBJECT_DATAGRID"
        ' Negative IDs, such as those produced by maxID_META_DATAGRID in SubMode, are left out of
        ' the result.
        strSQL = strSQL & "  WHERE ID_META_DATAGRID>-1"
        ' The rows come back in ascending ID order.
        strSQL = strSQL & "  ORDER BY ID_META_DATAGRID"
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim dt As New DataTable
        myDao.Fill(dt)
        ' The returned table is the one passed to ConvertTableHTML_back, whatever UseHtmlEncoding
        ' is set to.
        O.SS.html.ConvertTableHTML_back(dt, True)
        Return dt
    End Function

    ''' <summary>
    ''' Thread entry for DELETE(). It runs as a background thread, so the process can exit before
    ''' the delete finishes.
    ''' </summary>
    Public Sub DELETEOnThread()
        Thread.CurrentThread.IsBackground = True
        DELETE()
    End Sub

    ''' <summary>
    ''' Thread entry for ADD(). The insert uses the caches as they are when the thread runs, not
    ''' when it was created.
    ''' </summary>
    Public Sub ADDOnThread()
        Thread.CurrentThread.IsBackground = True
        ADD()
    End Sub

    ''' <summary>
    ''' Thread entry for UPDATE(). Caches changed by other code between starting the thread and the
    ''' statement running are written with their newer values.
    ''' </summary>
    Public Sub UPDATEOnThread()
        Thread.CurrentThread.IsBackground = True
        UPDATE()
    End Sub


    End Class

End Namespace
