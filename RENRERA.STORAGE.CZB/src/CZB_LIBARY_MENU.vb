''' <summary>
''' Maps one row of ZB_LIBARY_MENU, picked by ID_MENU, onto an object whose column properties work
''' in one of two ways depending on the inherited FLUSH flag. With FLUSH set, each getter runs a
''' one-column SELECT and each setter runs a one-column UPDATE that also stamps STAMP_TICKS. Without
''' it, values live in private fields until FILL loads the whole row or ADD and UPDATE send it. All
''' SQL goes through the single prikaz command, whose CommandText and positional parameters every
''' member overwrites, so calls on one instance must not overlap. The OnThread methods wrap those
''' writes as background thread entry points, and the remaining members copy, delete, count, list or
''' probe rows.
''' </summary>
Public Class CZB_LIBARY_MENU   : Inherits cMain

 ''' <summary>
 ''' Keeps the text of the statement built last; FILL and ADD write it to the debug output when they
 ''' fail.
 ''' </summary>
 Public strSQL As String
 ''' <summary>
 ''' The one command every member reuses; its '?' markers are positional, so each member clears
 ''' Parameters and adds values in the order the markers appear.
 ''' </summary>
 Public prikaz As New O.VAR.myOLEDB.Command
    '-------------------------------------------------------------------------------------------------------------------
 Sub New(ByVal x_ID_MENU As String)
   ' The key is stored as given, a String here, and is bound unchanged as the key value of every
   ' keyed statement.
   ID_MENU = x_ID_MENU
   ' The command receives both the local and the server connection from O.VAR.Connect when the
   ' object is built.
   prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
   prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
 End Sub
 ''' <summary>
 ''' Without an ID, ID_MENU stays empty until the caller assigns it, so keyed statements would bind
 ''' an empty key.
 ''' </summary>
 Sub New()
   prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
   prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
 End Sub
 ''' <summary>
 ''' Adds one unnamed OleDb parameter; only its place in the collection decides which '?' it fills,
 ''' so callers add it after the values whose markers come first.
 ''' </summary>
 Private Sub AddIdMenuParameter(ByVal value As Object)
   Dim pID_MENU As New System.Data.OleDb.OleDbParameter
   pID_MENU.Value = value
   prikaz.Parameters.Add(pID_MENU)
 End Sub
    '-------------------------------------------------------------------------------------------------------------------
Public ID_MENU
'PRIMARY KEY  
'-------------------------------------------------------------------------------------------------------------------
Private sTREE_NAME
''' <summary>
''' Under FLUSH it reads or writes the column directly; otherwise it reads or writes sTREE_NAME,
''' which FILL loads and ADD and UPDATE send.
''' </summary>
Public Property TREE_NAME() As String
    Get
           ' A read under FLUSH queries the row on every call and overwrites the cached field, so
           ' it shows the current database value.
           If FLUSH Then
                strSQL = " SELECT TREE_NAME FROM ZB_LIBARY_MENU"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' Clearing first keeps parameters left from an earlier statement from shifting
                ' onto the single key marker.
                prikaz.Parameters.Clear()
                AddIdMenuParameter(ID_MENU)
                    Try
                        sTREE_NAME = prikaz.ExecuteScalar
                        ' A NULL column arrives as DBNull and becomes Nothing; any database error
                        ' is swallowed in the Catch and also gives Nothing.
                        If sTREE_NAME Is DBNull.Value Then sTREE_NAME = Nothing
                    Catch
                        sTREE_NAME = Nothing
                    End Try
            End If
            ' This check runs again because FILL copies DBNull straight into the field and,
            ' without FLUSH, the block above is skipped.
            If sTREE_NAME Is DBNull.Value Then sTREE_NAME = Nothing
            ' With encoding on, the text is passed through ConvertToHTML_back before it is
            ' returned; otherwise the raw value is returned.
            If UseHtmlEncoding Then Return O.SS.html.ConvertToHTML_back(CStr(sTREE_NAME), True)
            Return CStr(sTREE_NAME)
    End Get
    Set(ByVal value As String)
            ' Under FLUSH the row is written at once and sTREE_NAME is left as it was, so the
            ' cached field can differ from the database afterwards.
            If FLUSH Then
                prikaz.Parameters.Clear()
                ' In VB each variable in this Dim gets its own new parameter object.
                Dim P, pStamp_ticks As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MENU"
                strSQL = strSQL & " SET TREE_NAME = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' Traced: value Nothing makes the inner test True and sends DBNull; any other
                ' string, including "", is sent as is, so assigning Nothing stores NULL, not empty
                ' text.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    P.Value = value
                Else
                    P.Value = System.DBNull.Value
                End If
                ' Every one-column write also refreshes STAMP_TICKS with the current local time in
                ' ticks.
                pStamp_ticks.Value = System.DateTime.Now.Ticks
                ' The order value, stamp, key follows the markers in SET TREE_NAME = ?,
                ' STAMP_TICKS = ? and WHERE ID_MENU = ?; swapping them would write the stamp into
                ' TREE_NAME.
                prikaz.Parameters.Add(P)
                prikaz.Parameters.Add(pStamp_ticks)
                AddIdMenuParameter(ID_MENU)
                prikaz.ExecuteNonQuery()
            Else
                ' Without FLUSH only the field changes; the database sees it after ADD, UPDATE or
                ' TREE_NAMEOnThread.
                If value Is Nothing Then
                    sTREE_NAME = Nothing
                Else
                    sTREE_NAME = value
                End If
            End If
    End Set
End Property
Private sTREE_CAPTION
''' <summary>
''' It works like TREE_NAME, but on the TREE_CAPTION column and the sTREE_CAPTION field.
''' </summary>
Public Property TREE_CAPTION() As String
    Get
           ' Each read under FLUSH makes a database round trip; failures give Nothing.
           If FLUSH Then
                strSQL = " SELECT TREE_CAPTION FROM ZB_LIBARY_MENU"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdMenuParameter(ID_MENU)
                    Try
                        sTREE_CAPTION = prikaz.ExecuteScalar
                        If sTREE_CAPTION Is DBNull.Value Then sTREE_CAPTION = Nothing
                    Catch
                        sTREE_CAPTION = Nothing
                    End Try
            End If
            ' It clears the DBNull that FILL may have left in the field.
            If sTREE_CAPTION Is DBNull.Value Then sTREE_CAPTION = Nothing
            If UseHtmlEncoding Then Return O.SS.html.ConvertToHTML_back(CStr(sTREE_CAPTION), True)
            Return CStr(sTREE_CAPTION)
    End Get
    Set(ByVal value As String)
            ' The immediate write leaves sTREE_CAPTION unchanged.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim P, pStamp_ticks As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MENU"
                strSQL = strSQL & " SET TREE_CAPTION = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' Nothing becomes NULL in the column; any string, even an empty one, is stored as
                ' given.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    P.Value = value
                Else
                    P.Value = System.DBNull.Value
                End If
                pStamp_ticks.Value = System.DateTime.Now.Ticks
                ' The parameter order must match the caption marker, then the stamp marker, then
                ' the key marker.
                prikaz.Parameters.Add(P)
                prikaz.Parameters.Add(pStamp_ticks)
                AddIdMenuParameter(ID_MENU)
                prikaz.ExecuteNonQuery()
            Else
                ' This cached branch is what ADD and UPDATE later send for TREE_CAPTION.
                If value Is Nothing Then
                    sTREE_CAPTION = Nothing
                Else
                    sTREE_CAPTION = value
                End If
            End If
    End Set
End Property
Private sTREE_TAG
''' <summary>
''' It works like TREE_NAME, but for the TREE_TAG column.
''' </summary>
Public Property TREE_TAG() As String
    Get
           ' Under FLUSH the value comes from the database, not from sTREE_TAG.
           If FLUSH Then
                strSQL = " SELECT TREE_TAG FROM ZB_LIBARY_MENU"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdMenuParameter(ID_MENU)
                    Try
                        sTREE_TAG = prikaz.ExecuteScalar
                        If sTREE_TAG Is DBNull.Value Then sTREE_TAG = Nothing
                    Catch
                        sTREE_TAG = Nothing
                    End Try
            End If
            ' It turns a DBNull copied in by FILL into Nothing before the string conversion.
            If sTREE_TAG Is DBNull.Value Then sTREE_TAG = Nothing
            If UseHtmlEncoding Then Return O.SS.html.ConvertToHTML_back(CStr(sTREE_TAG), True)
            Return CStr(sTREE_TAG)
    End Get
    Set(ByVal value As String)
            ' The direct write stamps STAMP_TICKS too and leaves the cached tag as it was.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim P, pStamp_ticks As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MENU"
                strSQL = strSQL & " SET TREE_TAG = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' Nothing goes out as DBNull; other values pass unchanged.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    P.Value = value
                Else
                    P.Value = System.DBNull.Value
                End If
                pStamp_ticks.Value = System.DateTime.Now.Ticks
                prikaz.Parameters.Add(P)
                prikaz.Parameters.Add(pStamp_ticks)
                AddIdMenuParameter(ID_MENU)
                prikaz.ExecuteNonQuery()
            Else
                ' The value is only cached here; TREE_TAGOnThread or UPDATE persists it.
                If value Is Nothing Then
                    sTREE_TAG = Nothing
                Else
                    sTREE_TAG = value
                End If
            End If
    End Set
End Property
Private sTREE_NOTE1
''' <summary>
''' The first of four note columns, each handled by the same read and write pattern.
''' </summary>
Public Property TREE_NOTE1() As String
    Get
           ' Reads under FLUSH refresh sTREE_NOTE1 from the row with the current key.
           If FLUSH Then
                strSQL = " SELECT TREE_NOTE1 FROM ZB_LIBARY_MENU"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdMenuParameter(ID_MENU)
                    Try
                        sTREE_NOTE1 = prikaz.ExecuteScalar
                        If sTREE_NOTE1 Is DBNull.Value Then sTREE_NOTE1 = Nothing
                    Catch
                        sTREE_NOTE1 = Nothing
                    End Try
            End If
            ' DBNull from a FILL becomes Nothing here.
            If sTREE_NOTE1 Is DBNull.Value Then sTREE_NOTE1 = Nothing
            If UseHtmlEncoding Then Return O.SS.html.ConvertToHTML_back(CStr(sTREE_NOTE1), True)
            Return CStr(sTREE_NOTE1)
    End Get
    Set(ByVal value As String)
            ' It writes TREE_NOTE1 and the stamp in one statement for the current key.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim P, pStamp_ticks As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MENU"
                strSQL = strSQL & " SET TREE_NOTE1 = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' Assigning Nothing clears the column to NULL.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    P.Value = value
                Else
                    P.Value = System.DBNull.Value
                End If
                pStamp_ticks.Value = System.DateTime.Now.Ticks
                prikaz.Parameters.Add(P)
                prikaz.Parameters.Add(pStamp_ticks)
                AddIdMenuParameter(ID_MENU)
                prikaz.ExecuteNonQuery()
            Else
                ' The cached note waits for ADD, UPDATE or TREE_NOTE1OnThread.
                If value Is Nothing Then
                    sTREE_NOTE1 = Nothing
                Else
                    sTREE_NOTE1 = value
                End If
            End If
    End Set
End Property
Private sTREE_NOTE2
''' <summary>
''' The same pattern is applied to TREE_NOTE2.
''' </summary>
Public Property TREE_NOTE2() As String
    Get
           ' A failed query during the read leaves sTREE_NOTE2 as Nothing, not the earlier value.
           If FLUSH Then
                strSQL = " SELECT TREE_NOTE2 FROM ZB_LIBARY_MENU"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdMenuParameter(ID_MENU)
                    Try
                        sTREE_NOTE2 = prikaz.ExecuteScalar
                        If sTREE_NOTE2 Is DBNull.Value Then sTREE_NOTE2 = Nothing
                    Catch
                        sTREE_NOTE2 = Nothing
                    End Try
            End If
            ' It keeps DBNull from reaching the caller as a value.
            If sTREE_NOTE2 Is DBNull.Value Then sTREE_NOTE2 = Nothing
            If UseHtmlEncoding Then Return O.SS.html.ConvertToHTML_back(CStr(sTREE_NOTE2), True)
            Return CStr(sTREE_NOTE2)
    End Get
    Set(ByVal value As String)
            ' The direct UPDATE leaves the cached field unchanged.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim P, pStamp_ticks As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MENU"
                strSQL = strSQL & " SET TREE_NOTE2 = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' Nothing is mapped to DBNull before binding.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    P.Value = value
                Else
                    P.Value = System.DBNull.Value
                End If
                pStamp_ticks.Value = System.DateTime.Now.Ticks
                prikaz.Parameters.Add(P)
                prikaz.Parameters.Add(pStamp_ticks)
                AddIdMenuParameter(ID_MENU)
                prikaz.ExecuteNonQuery()
            Else
                ' Only the field changes; no SQL runs.
                If value Is Nothing Then
                    sTREE_NOTE2 = Nothing
                Else
                    sTREE_NOTE2 = value
                End If
            End If
    End Set
End Property
Private sTREE_NOTE3
''' <summary>
''' The same pattern is applied to TREE_NOTE3.
''' </summary>
Public Property TREE_NOTE3() As String
    Get
           ' Under FLUSH every read is a separate SELECT on the current key.
           If FLUSH Then
                strSQL = " SELECT TREE_NOTE3 FROM ZB_LIBARY_MENU"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdMenuParameter(ID_MENU)
                    Try
                        sTREE_NOTE3 = prikaz.ExecuteScalar
                        If sTREE_NOTE3 Is DBNull.Value Then sTREE_NOTE3 = Nothing
                    Catch
                        sTREE_NOTE3 = Nothing
                    End Try
            End If
            ' A field loaded by FILL may hold DBNull, so the check is repeated here.
            If sTREE_NOTE3 Is DBNull.Value Then sTREE_NOTE3 = Nothing
            If UseHtmlEncoding Then Return O.SS.html.ConvertToHTML_back(CStr(sTREE_NOTE3), True)
            Return CStr(sTREE_NOTE3)
    End Get
    Set(ByVal value As String)
            ' It sends the note, a fresh stamp and the key, in marker order.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim P, pStamp_ticks As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MENU"
                strSQL = strSQL & " SET TREE_NOTE3 = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' Nothing becomes NULL; other values are stored as is.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    P.Value = value
                Else
                    P.Value = System.DBNull.Value
                End If
                pStamp_ticks.Value = System.DateTime.Now.Ticks
                prikaz.Parameters.Add(P)
                prikaz.Parameters.Add(pStamp_ticks)
                AddIdMenuParameter(ID_MENU)
                prikaz.ExecuteNonQuery()
            Else
                ' The cached value is what UPDATE and ADD send.
                If value Is Nothing Then
                    sTREE_NOTE3 = Nothing
                Else
                    sTREE_NOTE3 = value
                End If
            End If
    End Set
End Property
Private sTREE_NOTE4
''' <summary>
''' The same pattern is applied to TREE_NOTE4.
''' </summary>
Public Property TREE_NOTE4() As String
    Get
           ' Any error during the read is hidden and the result is Nothing.
           If FLUSH Then
                strSQL = " SELECT TREE_NOTE4 FROM ZB_LIBARY_MENU"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdMenuParameter(ID_MENU)
                    Try
                        sTREE_NOTE4 = prikaz.ExecuteScalar
                        If sTREE_NOTE4 Is DBNull.Value Then sTREE_NOTE4 = Nothing
                    Catch
                        sTREE_NOTE4 = Nothing
                    End Try
            End If
            ' It turns DBNull into Nothing before CStr.
            If sTREE_NOTE4 Is DBNull.Value Then sTREE_NOTE4 = Nothing
            If UseHtmlEncoding Then Return O.SS.html.ConvertToHTML_back(CStr(sTREE_NOTE4), True)
            Return CStr(sTREE_NOTE4)
    End Get
    Set(ByVal value As String)
            ' The direct write also moves STAMP_TICKS to now.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim P, pStamp_ticks As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MENU"
                strSQL = strSQL & " SET TREE_NOTE4 = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' Nothing is written as NULL.
                If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
                    P.Value = value
                Else
                    P.Value = System.DBNull.Value
                End If
                pStamp_ticks.Value = System.DateTime.Now.Ticks
                prikaz.Parameters.Add(P)
                prikaz.Parameters.Add(pStamp_ticks)
                AddIdMenuParameter(ID_MENU)
                prikaz.ExecuteNonQuery()
            Else
                ' Without FLUSH the note stays in memory only.
                If value Is Nothing Then
                    sTREE_NOTE4 = Nothing
                Else
                    sTREE_NOTE4 = value
                End If
            End If
    End Set
End Property
Private sID_MENU_ROOT
''' <summary>
''' For this integer column the getter converts the cached Object with CType, so a NULL column, a
''' failed read or an unset field all read as 0.
''' </summary>
Public Property ID_MENU_ROOT() As Int32 
    Get
           ' Under FLUSH the value comes from the row and is kept in sID_MENU_ROOT as returned by
           ' the provider.
           If FLUSH Then
                strSQL = " SELECT ID_MENU_ROOT FROM ZB_LIBARY_MENU"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdMenuParameter(ID_MENU)
                    Try
                        sID_MENU_ROOT = prikaz.ExecuteScalar
                        If sID_MENU_ROOT Is DBNull.Value Then sID_MENU_ROOT = Nothing
                    Catch
                        sID_MENU_ROOT = Nothing
                    End Try
            End If
            If sID_MENU_ROOT Is DBNull.Value Then sID_MENU_ROOT = Nothing
            ' CType of Nothing to Int32 gives 0, so 0 cannot be told apart from a missing value.
            Return CType(sID_MENU_ROOT, Int32  )
    End Get
    Set(ByVal value As Int32)
            ' A direct write sends the integer, the stamp and the key.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim P, pStamp_ticks As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MENU"
                strSQL = strSQL & " SET ID_MENU_ROOT = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' An Int32 can never be Nothing, so this branch always binds the value; 0 is
                ' stored as 0, never as NULL.
                If True Then
                    P.Value = value
                Else
                    P.Value = System.DBNull.Value
                End If
                pStamp_ticks.Value = System.DateTime.Now.Ticks
                prikaz.Parameters.Add(P)
                prikaz.Parameters.Add(pStamp_ticks)
                AddIdMenuParameter(ID_MENU)
                prikaz.ExecuteNonQuery()
            Else
                ' Likewise the cached field always receives the boxed integer.
                If False Then
                    sID_MENU_ROOT = Nothing
                Else
                    sID_MENU_ROOT = value
                End If
            End If
    End Set
End Property
Private sSTAMP_TICKS
''' <summary>
''' Each read replaces sSTAMP_TICKS with the current time, so after FILL loads 100 and STAMP_TICKS
''' is read, the field holds the read time and a following ADD or UPDATE sends that time, not 100.
''' </summary>
Public ReadOnly Property STAMP_TICKS() As Int64     
    Get
            sSTAMP_TICKS = System.DateTime.Now.Ticks
        Return CType(sSTAMP_TICKS, Int64)
    End Get
End Property
Private sID_PERSON
''' <summary>
''' It works like ID_MENU_ROOT, but for the ID_PERSON column; NULL or a failed read gives 0.
''' </summary>
Public Property ID_PERSON() As Int32 
    Get
           ' A read under FLUSH queries the row and caches what the provider returns.
           If FLUSH Then
                strSQL = " SELECT ID_PERSON FROM ZB_LIBARY_MENU"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdMenuParameter(ID_MENU)
                    Try
                        sID_PERSON = prikaz.ExecuteScalar
                        If sID_PERSON Is DBNull.Value Then sID_PERSON = Nothing
                    Catch
                        sID_PERSON = Nothing
                    End Try
            End If
            If sID_PERSON Is DBNull.Value Then sID_PERSON = Nothing
            ' Nothing converts to 0 here.
            Return CType(sID_PERSON, Int32  )
    End Get
    Set(ByVal value As Int32)
            ' It writes ID_PERSON together with a new stamp.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim P, pStamp_ticks As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MENU"
                strSQL = strSQL & " SET ID_PERSON = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' The value is always bound, because an Int32 cannot be Nothing.
                If True Then
                    P.Value = value
                Else
                    P.Value = System.DBNull.Value
                End If
                pStamp_ticks.Value = System.DateTime.Now.Ticks
                prikaz.Parameters.Add(P)
                prikaz.Parameters.Add(pStamp_ticks)
                AddIdMenuParameter(ID_MENU)
                prikaz.ExecuteNonQuery()
            Else
                ' The cached branch always stores the value.
                If False Then
                    sID_PERSON = Nothing
                Else
                    sID_PERSON = value
                End If
            End If
    End Set
End Property
Private sRANK
''' <summary>
''' The same integer pattern is applied to RANK.
''' </summary>
Public Property RANK() As Int32 
    Get
           ' Each read under FLUSH is a SELECT on the current key.
           If FLUSH Then
                strSQL = " SELECT RANK FROM ZB_LIBARY_MENU"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                prikaz.Parameters.Clear()
                AddIdMenuParameter(ID_MENU)
                    Try
                        sRANK = prikaz.ExecuteScalar
                        If sRANK Is DBNull.Value Then sRANK = Nothing
                    Catch
                        sRANK = Nothing
                    End Try
            End If
            If sRANK Is DBNull.Value Then sRANK = Nothing
            ' A NULL or unreadable RANK comes back as 0.
            Return CType(sRANK, Int32  )
    End Get
    Set(ByVal value As Int32)
            ' The write updates RANK and STAMP_TICKS for the current key.
            If FLUSH Then
                prikaz.Parameters.Clear()
                Dim P, pStamp_ticks As New System.Data.OleDb.OleDbParameter
                strSQL = "UPDATE ZB_LIBARY_MENU"
                strSQL = strSQL & " SET RANK = ?,STAMP_TICKS=?"
                strSQL = strSQL & " WHERE "
                strSQL = strSQL & " ID_MENU = ?"
                prikaz.CommandText = strSQL
                ' It always binds the integer, never DBNull.
                If True Then
                    P.Value = value
                Else
                    P.Value = System.DBNull.Value
                End If
                pStamp_ticks.Value = System.DateTime.Now.Ticks
                prikaz.Parameters.Add(P)
                prikaz.Parameters.Add(pStamp_ticks)
                AddIdMenuParameter(ID_MENU)
                prikaz.ExecuteNonQuery()
            Else
                ' The field always receives the value.
                If False Then
                    sRANK = Nothing
                Else
                    sRANK = value
                End If
            End If
    End Set
End Property
 ''' <summary>
 ''' Returns max(ID_MENU) normally; when SharedVariables.Mode is mStart it instead derives a
 ''' negative ID below the current minimum.
 ''' </summary>
 Public ReadOnly Property maxID_MENU() As Int32
    Get
                strSQL = " SELECT max(ID_MENU)"
                strSQL = strSQL & " FROM ZB_LIBARY_MENU"
                prikaz.CommandText = strSQL
        ' These statements carry no markers, but the parameter collection is not cleared first.
        Try
            If O.VAR.SharedVariables.Mode = O.VAR.eMode.mStart Then
                    strSQL = " SELECT min(ID_MENU)"
                    strSQL = strSQL & " FROM ZB_LIBARY_MENU"
                    prikaz.CommandText = strSQL
                    ' Worked values: min 5 gives 3, which the next line forces to -2; min 1 gives
                    ' -1; min -4 gives -6. The result is always negative and below every existing
                    ' ID.
                    maxID_MENU = CInt(prikaz.ExecuteScalar) - 2
                If maxID_MENU >=0 Then maxID_MENU = -2
                ' Exit Property keeps the value already assigned and skips the max query.
                Exit Property
             End If
             ' The CommandText set at the start of the getter still holds the max query here.
             maxID_MENU = prikaz.ExecuteScalar
        Catch
            Debug.Write(Err.Description)
            maxID_MENU = Nothing
        End Try
    End Get
 End Property
'-------------------------------------------------------------------------------------------------------------------
 Public ReadOnly Property minID_MENU() As Int32
    Get
                strSQL = " SELECT min(ID_MENU)"
                strSQL = strSQL & " FROM ZB_LIBARY_MENU"
                prikaz.CommandText = strSQL
        Try
            ' Any error is only written to debug output, and the property then returns its default
            ' of 0.
            minID_MENU = prikaz.ExecuteScalar
        Catch
            Debug.Write(Err.Description)
        End Try
    End Get
 End Property
'-------------------------------------------------------------------------------------------------------------------
Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
    Get
                strSQL = " SELECT count(*) "
                strSQL = strSQL & " FROM ZB_LIBARY_MENU a "
                ' An empty condition counts every row in the table.
                If  con <> "" Then strSQL = strSQL & " WHERE " & con
                prikaz.CommandText = strSQL
        Try
            ' On failure the Catch leaves the function's default value, so the count reads as 0.
            RecordCount = prikaz.ExecuteScalar
        Catch
            Debug.Write(Err.Description)
        End Try
    End Get
End Property
'-------------------------------------------------------------------------------------------------------------------
Public Sub TREE_NAMEOnThread()
        ' It marks whichever thread runs this as background, so that thread does not keep the
        ' process alive; called directly, it changes the caller's thread.
        Threading.Thread.CurrentThread.IsBackground = True
        ' FLUSH is forced on so the setter writes the cached sTREE_NAME to the database instead of
        ' just storing it again.
        Dim flush_state As Boolean = FLUSH
        FLUSH = True
            TREE_NAME = sTREE_NAME
        ' The previous mode is put back so later property calls keep their old behaviour.
        FLUSH = flush_state
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub TREE_CAPTIONOnThread()
        ' It persists the cached caption on a background thread, using the same FLUSH swap.
        Threading.Thread.CurrentThread.IsBackground = True
        Dim flush_state As Boolean = FLUSH
        ' With FLUSH True the assignment runs the one-column UPDATE.
        FLUSH = True
            TREE_CAPTION = sTREE_CAPTION
        FLUSH = flush_state
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub TREE_TAGOnThread()
        ' It pushes the cached tag to the row.
        Threading.Thread.CurrentThread.IsBackground = True
        Dim flush_state As Boolean = FLUSH
        FLUSH = True
            TREE_TAG = sTREE_TAG
        FLUSH = flush_state
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub TREE_NOTE1OnThread()
        ' It pushes the cached TREE_NOTE1.
        Threading.Thread.CurrentThread.IsBackground = True
        Dim flush_state As Boolean = FLUSH
        FLUSH = True
            TREE_NOTE1 = sTREE_NOTE1
        FLUSH = flush_state
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub TREE_NOTE2OnThread()
        ' It pushes the cached TREE_NOTE2.
        Threading.Thread.CurrentThread.IsBackground = True
        Dim flush_state As Boolean = FLUSH
        FLUSH = True
            TREE_NOTE2 = sTREE_NOTE2
        FLUSH = flush_state
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub TREE_NOTE3OnThread()
        ' It pushes the cached TREE_NOTE3.
        Threading.Thread.CurrentThread.IsBackground = True
        Dim flush_state As Boolean = FLUSH
        FLUSH = True
            TREE_NOTE3 = sTREE_NOTE3
        FLUSH = flush_state
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub TREE_NOTE4OnThread()
        ' It pushes the cached TREE_NOTE4.
        Threading.Thread.CurrentThread.IsBackground = True
        Dim flush_state As Boolean = FLUSH
        FLUSH = True
            TREE_NOTE4 = sTREE_NOTE4
        FLUSH = flush_state
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub ID_MENU_ROOTOnThread()
        ' It pushes the cached ID_MENU_ROOT.
        Threading.Thread.CurrentThread.IsBackground = True
        Dim flush_state As Boolean = FLUSH
        FLUSH = True
            ' sID_MENU_ROOT is an Object converted to Int32 on assignment; an unset field
            ' (Nothing) is written as 0.
            ID_MENU_ROOT = sID_MENU_ROOT
        FLUSH = flush_state
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub ID_PERSONOnThread()
        ' It pushes the cached ID_PERSON; Nothing becomes 0.
        Threading.Thread.CurrentThread.IsBackground = True
        Dim flush_state As Boolean = FLUSH
        FLUSH = True
            ID_PERSON = sID_PERSON
        FLUSH = flush_state
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub RANKOnThread()
        ' It pushes the cached RANK; Nothing becomes 0.
        Threading.Thread.CurrentThread.IsBackground = True
        Dim flush_state As Boolean = FLUSH
        FLUSH = True
            RANK = sRANK
        FLUSH = flush_state
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Function COPY(sourceID As String,destinationID As String) As Boolean
    ' vstupnym paramterom je povodny ID_MENU z ktoreho sa budu kopirovat data
    strSQL = " INSERT INTO ZB_LIBARY_MENU(TREE_NAME, TREE_CAPTION, TREE_TAG, TREE_NOTE1, TREE_NOTE2, TREE_NOTE3, TREE_NOTE4, ID_MENU_ROOT, STAMP_TICKS, ID_PERSON, RANK, ID_MENU)"
    ' The column lists line up one to one, so every column is taken from the source row except
    ' ID_MENU_ROOT and ID_MENU, which come from the first two markers.
    strSQL = strSQL & " SELECT TREE_NAME, TREE_CAPTION, TREE_TAG, TREE_NOTE1, TREE_NOTE2, TREE_NOTE3, TREE_NOTE4, ?, STAMP_TICKS, ID_PERSON, RANK, ? FROM ZB_LIBARY_MENU"
    strSQL = strSQL & "  WHERE ID_MENU = ?"
    Try
         prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        ' Markers in order are ID_MENU_ROOT, the new ID_MENU, then the source key; both of the
        ' first two receive destinationID, so the copy's ID_MENU_ROOT equals its own ID.
        AddIdMenuParameter(destinationID)
        AddIdMenuParameter(destinationID)
        AddIdMenuParameter(sourceID)
        prikaz.ExecuteNonQuery()
        ' True means only that no exception was raised; the number of inserted rows is not
        ' checked.
        COPY = True
    Catch ex As Exception
        COPY = False
    End Try
End Function
'-------------------------------------------------------------------------------------------------------------------
Public Function DELETE(UseSession As Boolean) As Boolean
    ' It removes the row or rows whose ID_MENU equals this object's key; the cached fields are
    ' kept.
    strSQL = " DELETE FROM ZB_LIBARY_MENU"
    strSQL = strSQL & " WHERE " & " ID_MENU = ?"
    prikaz.CommandText = strSQL
    prikaz.Parameters.Clear()
    AddIdMenuParameter(ID_MENU)
    Try
        prikaz.ExecuteNonQuery()
        ' True means only that no exception was raised, even if no row matched.
        DELETE=True
    Catch
        Debug.WriteLine(Err.Description)
        DELETE=False
    End Try
End Function
Public Function DELETE() As Boolean
    ' It uses the current ID_MENU.
    Return DELETE(False)
End Function
Public Function DELETE(ID_MENU As String) As Boolean
    ' A String argument selects this overload and a Boolean selects the one above; the object's
    ' own key is saved and swapped for the given one so DELETE(False) binds it.
    Dim ownId As Object = Me.ID_MENU
    Me.ID_MENU = ID_MENU
    Try
        Return DELETE(False)
    Finally
        ' Finally restores the original key even if the delete throws.
        Me.ID_MENU = ownId
    End Try
End Function
'-------------------------------------------------------------------------------------------------------------------
Public Function DELETEALL() As Boolean
    ' It has no WHERE clause, so every row of the table is removed.
    strSQL = "DELETE FROM ZB_LIBARY_MENU"
    Try
        prikaz.CommandText = strSQL
        prikaz.ExecuteNonQuery()
        DELETEALL=True
    Catch ex As Exception
        DELETEALL=False
    End Try
End Function
'-------------------------------------------------------------------------------------------------------------------
Public Function ADD() As Boolean
    ' It inserts a row for the current key from the cached fields.
    Return ADD(False)
End function
Public Function ADD(UseSession As Boolean) As Boolean
    prikaz.Parameters.Clear()
    Dim pUseID_MENU As New System.Data.OleDb.OleDbParameter
    Dim pTREE_NAME  As New System.Data.OleDb.OleDbParameter
    Dim pTREE_CAPTION As New System.Data.OleDb.OleDbParameter
    Dim pTREE_TAG  As New System.Data.OleDb.OleDbParameter
    Dim pTREE_NOTE1  As New System.Data.OleDb.OleDbParameter
    Dim pTREE_NOTE2  As New System.Data.OleDb.OleDbParameter
    Dim pTREE_NOTE3  As New System.Data.OleDb.OleDbParameter
    Dim pTREE_NOTE4  As New System.Data.OleDb.OleDbParameter
    Dim pID_MENU_ROOT As New System.Data.OleDb.OleDbParameter
    Dim pSTAMP_TICKS As New System.Data.OleDb.OleDbParameter
    Dim pID_PERSON As New System.Data.OleDb.OleDbParameter
    Dim pRANK As New System.Data.OleDb.OleDbParameter
    ' Twelve columns, with ID_MENU last; the parameters below are added in exactly this order.
    strSQL = "INSERT INTO ZB_LIBARY_MENU(TREE_NAME, TREE_CAPTION, TREE_TAG, TREE_NOTE1, TREE_NOTE2, TREE_NOTE3, TREE_NOTE4, ID_MENU_ROOT, STAMP_TICKS, ID_PERSON, RANK, ID_MENU)"
    strSQL = strSQL & " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
    prikaz.CommandText = strSQL
    ' Nothing becomes DBNull, DBNull left by FILL stays DBNull, and any other value is bound as
    ' is.
    If Not (sTREE_NAME Is Nothing AndAlso Not IsDBNull(sTREE_NAME)) Then
        pTREE_NAME.Value = sTREE_NAME
    Else
        pTREE_NAME.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_NAME)
    If Not (sTREE_CAPTION Is Nothing AndAlso Not IsDBNull(sTREE_CAPTION)) Then
        pTREE_CAPTION.Value = sTREE_CAPTION
    Else
        pTREE_CAPTION.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_CAPTION)
    If Not (sTREE_TAG Is Nothing AndAlso Not IsDBNull(sTREE_TAG)) Then
        pTREE_TAG.Value = sTREE_TAG
    Else
        pTREE_TAG.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_TAG)
    If Not (sTREE_NOTE1 Is Nothing AndAlso Not IsDBNull(sTREE_NOTE1)) Then
        pTREE_NOTE1.Value = sTREE_NOTE1
    Else
        pTREE_NOTE1.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_NOTE1)
    If Not (sTREE_NOTE2 Is Nothing AndAlso Not IsDBNull(sTREE_NOTE2)) Then
        pTREE_NOTE2.Value = sTREE_NOTE2
    Else
        pTREE_NOTE2.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_NOTE2)
    If Not (sTREE_NOTE3 Is Nothing AndAlso Not IsDBNull(sTREE_NOTE3)) Then
        pTREE_NOTE3.Value = sTREE_NOTE3
    Else
        pTREE_NOTE3.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_NOTE3)
    If Not (sTREE_NOTE4 Is Nothing AndAlso Not IsDBNull(sTREE_NOTE4)) Then
        pTREE_NOTE4.Value = sTREE_NOTE4
    Else
        pTREE_NOTE4.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_NOTE4)
    ' An unset integer field is Nothing, so a fresh object inserts NULL here even though the
    ' getter would show 0.
    If Not (sID_MENU_ROOT Is Nothing AndAlso Not IsDBNull(sID_MENU_ROOT)) Then
        pID_MENU_ROOT.Value = sID_MENU_ROOT
    Else
        pID_MENU_ROOT.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pID_MENU_ROOT)
    ' sSTAMP_TICKS is set only by FILL or by reading STAMP_TICKS, so a new object that did neither
    ' inserts NULL here.
    If Not (sSTAMP_TICKS Is Nothing AndAlso Not IsDBNull(sSTAMP_TICKS)) Then
        pSTAMP_TICKS.Value = sSTAMP_TICKS
    Else
        pSTAMP_TICKS.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pSTAMP_TICKS)
    If Not (sID_PERSON Is Nothing AndAlso Not IsDBNull(sID_PERSON)) Then
        pID_PERSON.Value = sID_PERSON
    Else
        pID_PERSON.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pID_PERSON)
    If Not (sRANK Is Nothing AndAlso Not IsDBNull(sRANK)) Then
        pRANK.Value = sRANK
    Else
        pRANK.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pRANK)
    ' ID_MENU goes last to fill the twelfth marker.
    pUseID_MENU.Value = ID_MENU
    prikaz.Parameters.Add(pUseID_MENU)
    Try
        prikaz.ExecuteNonQuery()
        ADD=True
    Catch
        ' Errors and the SQL text go to debug output and False is returned; no exception reaches
        ' the caller.
        Debug.WriteLine(Err.Description)
        Debug.WriteLine(strSQL)
        ADD=False
    End Try
End Function
'-------------------------------------------------------------------------------------------------------------------
Public Function FILL() As Boolean
    strSQL = " SELECT TREE_NAME, TREE_CAPTION, TREE_TAG, TREE_NOTE1, TREE_NOTE2, TREE_NOTE3, TREE_NOTE4, ID_MENU_ROOT, STAMP_TICKS, ID_PERSON, RANK, ID_MENU FROM ZB_LIBARY_MENU"
    prikaz.CommandText = strSQL
    ' The WHERE clause limits the load to rows with the current key.
    strSQL = strSQL & " WHERE "
    strSQL = strSQL & " ID_MENU = ?"
    prikaz.CommandText = strSQL
    prikaz.Parameters.Clear()
    AddIdMenuParameter(ID_MENU)
    ' myDao runs prikaz as its SELECT; Fill sits outside the Try, so a query failure reaches the
    ' caller instead of returning False.
    myDao.SelectCommand = prikaz
    Dim TableMemory As New System.Data.DataTable
    myDao.Fill(TableMemory)
Try
     ' If no row matches, the loop does not run, the fields keep their earlier values and FILL
     ' still returns True; if several rows match, the last one wins.
     For i As Integer = 0 To TableMemory.Rows.Count-1
    ' Values are copied as returned, so NULL columns leave DBNull in the fields, which the getters
    ' later turn into Nothing or 0.
    sTREE_NAME = TableMemory.Rows(i)("TREE_NAME")
    sTREE_CAPTION = TableMemory.Rows(i)("TREE_CAPTION")
    sTREE_TAG = TableMemory.Rows(i)("TREE_TAG")
    sTREE_NOTE1 = TableMemory.Rows(i)("TREE_NOTE1")
    sTREE_NOTE2 = TableMemory.Rows(i)("TREE_NOTE2")
    sTREE_NOTE3 = TableMemory.Rows(i)("TREE_NOTE3")
    sTREE_NOTE4 = TableMemory.Rows(i)("TREE_NOTE4")
    sID_MENU_ROOT = TableMemory.Rows(i)("ID_MENU_ROOT")
    ' This is the only place the stored stamp is loaded, and reading the STAMP_TICKS property
    ' replaces it.
    sSTAMP_TICKS = TableMemory.Rows(i)("STAMP_TICKS")
    sID_PERSON = TableMemory.Rows(i)("ID_PERSON")
    sRANK = TableMemory.Rows(i)("RANK")
   Next 
    FILL=True
Catch
     Debug.WriteLine(Err.Description)
     Debug.WriteLine(strSQL)
     FILL=False
End Try
End Function
'-------------------------------------------------------------------------------------------------------------------
Public Function UPDATE() As Boolean
    Return UPDATE(False)
End Function
''' <summary>
''' It writes every cached field to the row with the current key in one statement; the stamp sent is
''' whatever sSTAMP_TICKS holds, not the current time.
''' </summary>
Public Function UPDATE(UseSession As Boolean) As Boolean
    prikaz.Parameters.Clear()
    Dim pTREE_NAME  As New System.Data.OleDb.OleDbParameter
    Dim pTREE_CAPTION As New System.Data.OleDb.OleDbParameter
    Dim pTREE_TAG  As New System.Data.OleDb.OleDbParameter
    Dim pTREE_NOTE1  As New System.Data.OleDb.OleDbParameter
    Dim pTREE_NOTE2  As New System.Data.OleDb.OleDbParameter
    Dim pTREE_NOTE3  As New System.Data.OleDb.OleDbParameter
    Dim pTREE_NOTE4  As New System.Data.OleDb.OleDbParameter
    Dim pID_MENU_ROOT As New System.Data.OleDb.OleDbParameter
    Dim pSTAMP_TICKS As New System.Data.OleDb.OleDbParameter
    Dim pID_PERSON As New System.Data.OleDb.OleDbParameter
    Dim pRANK As New System.Data.OleDb.OleDbParameter
    strSQL = " UPDATE ZB_LIBARY_MENU"
    ' Eleven SET markers and then the key marker; the parameters follow this order one to one.
    strSQL = strSQL & " SET  TREE_NAME=?,TREE_CAPTION=?,TREE_TAG=?,TREE_NOTE1=?,TREE_NOTE2=?,TREE_NOTE3=?,TREE_NOTE4=?,ID_MENU_ROOT=?,STAMP_TICKS=?,ID_PERSON=?,RANK=?"
    strSQL = strSQL & " WHERE " & " ID_MENU = ?"
    prikaz.CommandText = strSQL
    If Not (sTREE_NAME Is Nothing AndAlso Not IsDBNull(sTREE_NAME)) Then
        pTREE_NAME.Value = sTREE_NAME
    Else
        pTREE_NAME.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_NAME)
    If Not (sTREE_CAPTION Is Nothing AndAlso Not IsDBNull(sTREE_CAPTION)) Then
        pTREE_CAPTION.Value = sTREE_CAPTION
    Else
        pTREE_CAPTION.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_CAPTION)
    If Not (sTREE_TAG Is Nothing AndAlso Not IsDBNull(sTREE_TAG)) Then
        pTREE_TAG.Value = sTREE_TAG
    Else
        pTREE_TAG.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_TAG)
    If Not (sTREE_NOTE1 Is Nothing AndAlso Not IsDBNull(sTREE_NOTE1)) Then
        pTREE_NOTE1.Value = sTREE_NOTE1
    Else
        pTREE_NOTE1.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_NOTE1)
    If Not (sTREE_NOTE2 Is Nothing AndAlso Not IsDBNull(sTREE_NOTE2)) Then
        pTREE_NOTE2.Value = sTREE_NOTE2
    Else
        pTREE_NOTE2.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_NOTE2)
    If Not (sTREE_NOTE3 Is Nothing AndAlso Not IsDBNull(sTREE_NOTE3)) Then
        pTREE_NOTE3.Value = sTREE_NOTE3
    Else
        pTREE_NOTE3.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_NOTE3)
    If Not (sTREE_NOTE4 Is Nothing AndAlso Not IsDBNull(sTREE_NOTE4)) Then
        pTREE_NOTE4.Value = sTREE_NOTE4
    Else
        pTREE_NOTE4.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pTREE_NOTE4)
    ' An unset integer field sends NULL, while the matching getter would report 0.
    If Not (sID_MENU_ROOT Is Nothing AndAlso Not IsDBNull(sID_MENU_ROOT)) Then
        pID_MENU_ROOT.Value = sID_MENU_ROOT
    Else
        pID_MENU_ROOT.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pID_MENU_ROOT)
    If Not (sSTAMP_TICKS Is Nothing AndAlso Not IsDBNull(sSTAMP_TICKS)) Then
        pSTAMP_TICKS.Value = sSTAMP_TICKS
    Else
        pSTAMP_TICKS.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pSTAMP_TICKS)
    If Not (sID_PERSON Is Nothing AndAlso Not IsDBNull(sID_PERSON)) Then
        pID_PERSON.Value = sID_PERSON
    Else
        pID_PERSON.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pID_PERSON)
    If Not (sRANK Is Nothing AndAlso Not IsDBNull(sRANK)) Then
        pRANK.Value = sRANK
    Else
        pRANK.Value = System.DBNull.Value
    End If
    prikaz.Parameters.Add(pRANK)
    ' The key goes last for WHERE ID_MENU = ?.
    AddIdMenuParameter(ID_MENU)
    Try
        prikaz.ExecuteNonQuery()
        ' True means only that no exception was raised; a key that matches no row is not detected.
        UPDATE=True
    Catch
        Debug.WriteLine(Err.Description)
        UPDATE=False
    End Try
End Function
'-------------------------------------------------------------------------------------------------------------------
Public Function EXISTS(ByVal ID_MENU As String) As Boolean
    ' The argument shadows the ID_MENU field, so this checks the given ID and leaves the object's
    ' key unchanged.
    strSQL = " SELECT count(ID_MENU) from ZB_LIBARY_MENU"
    strSQL = strSQL & " WHERE " & " ID_MENU = ?"
    prikaz.CommandText = strSQL
    prikaz.Parameters.Clear()
    AddIdMenuParameter(ID_MENU)
    Try
        ' Any count above 0 gives True; a failed query returns False, the same as a missing row.
        Dim count As Integer = prikaz.ExecuteScalar
        If count > 0 Then
          EXISTS=True
        Else
          EXISTS=False
        End If
    Catch
        Debug.WriteLine(Err.Description)
        EXISTS=False
    End Try
End Function
'-------------------------------------------------------------------------------------------------------------------
Public Function SELECTDATA() As DataTable
    strSQL = "SELECT TREE_NAME, TREE_CAPTION, TREE_TAG, TREE_NOTE1, TREE_NOTE2, TREE_NOTE3, TREE_NOTE4, ID_MENU_ROOT, STAMP_TICKS, ID_PERSON, RANK, ID_MENU FROM ZB_LIBARY_MENU"
    ' Rows with negative IDs, such as those maxID_MENU derives in mStart mode, are left out.
    strSQL = strSQL & "  WHERE ID_MENU>-1"
    strSQL = strSQL & "  ORDER BY ID_MENU"
    prikaz.CommandText = strSQL

    ' The command is handed to myDao without clearing Parameters; Fill is not guarded, so errors
    ' reach the caller.
    myDao.SelectCommand = prikaz
    Dim dtb As New System.Data.DataTable
    myDao.Fill(dtb)
    ' Text is decoded on every call here, whatever UseHtmlEncoding holds, unlike the property
    ' getters.
    O.SS.html.ConvertTableHTML_back(dtb, True)
    Return dtb
End Function
'-------------------------------------------------------------------------------------------------------------------
Public Sub DELETEOnThread()
        ' It deletes the current key on a background thread; the Boolean result is dropped, so a
        ' failure shows only in debug output.
        Threading.Thread.CurrentThread.IsBackground = True
        DELETE()
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub ADDOnThread()
        ' It inserts the cached row; the result is discarded.
        Threading.Thread.CurrentThread.IsBackground = True
        ADD()
End Sub
'-------------------------------------------------------------------------------------------------------------------
Public Sub UPDATEOnThread()
        ' It writes the cached row for the current key; the result is discarded.
        Threading.Thread.CurrentThread.IsBackground = True
        UPDATE()
End Sub
'-------------------------------------------------------------------------------------------------------------------
End Class
