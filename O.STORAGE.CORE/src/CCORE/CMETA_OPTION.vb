' Maps rows of the META_OPTION table, keyed by MYNAME, onto one object whose MYVALUE and NOTE1 to
' NOTE4 values live in private cache fields. The inherited FLUSH flag picks the mode. When it is
' True, each property getter reads its column straight from the database and each setter writes it
' at once with a fresh STAMP_TICKS. When it is False, the properties only touch the cache, which
' FILL loads and ADD or UPDATE write back in one statement. All SQL goes through the one shared
' command prikaz, and every member rebuilds its CommandText and positional parameters before
' executing.
Namespace CCORE
Public Class CMETA_OPTION
Inherits cMain
''' <summary>
''' Holds the statement most recently built by any member; ADD and FILL also write it to the debug
''' output when they fail.
''' </summary>
Public strSQL As String
''' <summary>
''' Shared by every member, each of which replaces CommandText and parameters before executing, so
''' on one instance a call must finish before the next one starts.
''' </summary>
Public prikaz As New O.VAR.myOLEDB.Command
Public MYNAME
''' <summary>
''' The cache fields have no declared type, so they are Object and can hold DBNull.Value as copied
''' in by FILL; the getters turn that into Nothing.
''' </summary>
Private sMYVALUE
Private sNOTE1
Private sNOTE2
Private sNOTE3
Private sNOTE4

''' <summary>
''' The given name becomes the key that every single-row read, write and delete filters on.
''' </summary>
Sub New(ByVal x_MYNAME As String)
MYNAME = x_MYNAME
prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
prikaz.ConnectionServer = O.VAR.Connect.ConnectionSErver
End Sub
''' <summary>
''' MYNAME stays Nothing here, so the key parameter sends an empty string until MYNAME is assigned.
''' </summary>
Sub New()
prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
prikaz.ConnectionServer = O.VAR.Connect.ConnectionSErver
End Sub
''' <summary>
''' The key must be the last parameter added, because every statement that uses it ends with "MYNAME
''' =?"; appending "" turns a Nothing key into an empty string.
''' </summary>
Private Sub AddMYNAMEParameter()
Dim x_MYNAME As New System.Data.OleDb.OleDbParameter
x_MYNAME.Value = MYNAME & ""
prikaz.Parameters.Add(x_MYNAME)
End Sub
''' <summary>
''' With FLUSH True the getter queries the column for this key and refreshes the cache; otherwise it
''' returns the cache as it stands.
''' </summary>
Public Property MYVALUE() As String
Get
If  FLUSH = True  Then
 strSQL = " SELECT MYVALUE FROM META_OPTION"
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
prikaz.Parameters.Clear()
AddMYNAMEParameter()
Try
' ExecuteScalar gives Nothing when no row matches and DBNull.Value when the column is NULL; both
' cases end as Nothing, and so does any query error caught below.
sMYVALUE = prikaz.ExecuteScalar
If  sMYVALUE Is DBNull.Value  Then
 sMYVALUE = Nothing
End If

Catch
 sMYVALUE = Nothing
End Try
End If

' This check is repeated outside the FLUSH branch because a cache filled by FILL can hold
' DBNull.Value without a query having run here.
If  sMYVALUE Is DBNull.Value  Then
 sMYVALUE = Nothing
End If

' When the inherited flag is set, the stored text is passed through the HTML back-conversion
' before it is returned; the cache keeps the raw value.
If  UseHtmlEncoding  Then
 Return O.SS.html.ConvertToHTML_back(sMYVALUE, True)
Else
Return sMYVALUE
End If
End Get
Set(ByVal Value As String)
If  FLUSH = True  Then
 prikaz.Parameters.Clear()
Dim x_Value As New System.Data.OleDb.OleDbParameter
Dim x_STAMP_TICKS As New System.Data.OleDb.OleDbParameter
strSQL = "UPDATE META_OPTION"
strSQL = strSQL & " SET MYVALUE = ?,STAMP_TICKS=?"
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
' For a String, IsDBNull is False, so text that is not Nothing is sent as given and Nothing is
' written as SQL NULL.
If  Not Value Is Nothing OrElse IsDBNull(Value)  Then
 x_Value.Value = Convert.ToString(Value)
Else
x_Value.Value = DBNull.Value
End If
' Each single-column write also stamps the row with the current time in ticks, which the bulk
' UPDATE does not do.
x_STAMP_TICKS.Value = DateTime.Now.Ticks
' OleDb binds by position, so the order value, ticks, key must match the three placeholders in
' order.
prikaz.Parameters.Add(x_Value)
prikaz.Parameters.Add(x_STAMP_TICKS)
AddMYNAMEParameter()
' The cache is not touched on this path, so after a direct write, a read with FLUSH False still
' returns the earlier cached value.
prikaz.ExecuteNonQuery()
Else
 ' With FLUSH off, the value is only cached until ADD, UPDATE or an OnThread call sends it to the
 ' database.
 If  Value Is Nothing  Then
 sMYVALUE = Nothing
Else
sMYVALUE = Convert.ToString(Value)
End If
End If

End Set
End Property
''' <summary>
''' Works the same way as MYVALUE, but on the NOTE1 column and its cache; NOTE2 to NOTE4 repeat the
''' pattern.
''' </summary>
Public Property NOTE1() As String
Get
If  FLUSH = True  Then
 strSQL = " SELECT NOTE1 FROM META_OPTION"
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
prikaz.Parameters.Clear()
AddMYNAMEParameter()
Try
sNOTE1 = prikaz.ExecuteScalar
If  sNOTE1 Is DBNull.Value  Then
 sNOTE1 = Nothing
End If

Catch
 sNOTE1 = Nothing
End Try
End If

If  sNOTE1 Is DBNull.Value  Then
 sNOTE1 = Nothing
End If

If  UseHtmlEncoding  Then
 Return O.SS.html.ConvertToHTML_back(sNOTE1, True)
Else
Return sNOTE1
End If
End Get
Set(ByVal Value As String)
If  FLUSH = True  Then
 prikaz.Parameters.Clear()
Dim x_Value As New System.Data.OleDb.OleDbParameter
Dim x_STAMP_TICKS As New System.Data.OleDb.OleDbParameter
strSQL = "UPDATE META_OPTION"
strSQL = strSQL & " SET NOTE1 = ?,STAMP_TICKS=?"
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
If  Not Value Is Nothing OrElse IsDBNull(Value)  Then
 x_Value.Value = Convert.ToString(Value)
Else
x_Value.Value = DBNull.Value
End If
x_STAMP_TICKS.Value = DateTime.Now.Ticks
prikaz.Parameters.Add(x_Value)
prikaz.Parameters.Add(x_STAMP_TICKS)
AddMYNAMEParameter()
prikaz.ExecuteNonQuery()
Else
 If  Value Is Nothing  Then
 sNOTE1 = Nothing
Else
sNOTE1 = Convert.ToString(Value)
End If
End If

End Set
End Property
Public Property NOTE2() As String
Get
If  FLUSH = True  Then
 strSQL = " SELECT NOTE2 FROM META_OPTION"
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
prikaz.Parameters.Clear()
AddMYNAMEParameter()
Try
sNOTE2 = prikaz.ExecuteScalar
If  sNOTE2 Is DBNull.Value  Then
 sNOTE2 = Nothing
End If

Catch
 sNOTE2 = Nothing
End Try
End If

If  sNOTE2 Is DBNull.Value  Then
 sNOTE2 = Nothing
End If

If  UseHtmlEncoding  Then
 Return O.SS.html.ConvertToHTML_back(sNOTE2, True)
Else
Return sNOTE2
End If
End Get
Set(ByVal Value As String)
If  FLUSH = True  Then
 prikaz.Parameters.Clear()
Dim x_Value As New System.Data.OleDb.OleDbParameter
Dim x_STAMP_TICKS As New System.Data.OleDb.OleDbParameter
strSQL = "UPDATE META_OPTION"
strSQL = strSQL & " SET NOTE2 = ?,STAMP_TICKS=?"
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
If  Not Value Is Nothing OrElse IsDBNull(Value)  Then
 x_Value.Value = Convert.ToString(Value)
Else
x_Value.Value = DBNull.Value
End If
x_STAMP_TICKS.Value = DateTime.Now.Ticks
prikaz.Parameters.Add(x_Value)
prikaz.Parameters.Add(x_STAMP_TICKS)
AddMYNAMEParameter()
prikaz.ExecuteNonQuery()
Else
 If  Value Is Nothing  Then
 sNOTE2 = Nothing
Else
sNOTE2 = Convert.ToString(Value)
End If
End If

End Set
End Property
Public Property NOTE3() As String
Get
If  FLUSH = True  Then
 strSQL = " SELECT NOTE3 FROM META_OPTION"
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
prikaz.Parameters.Clear()
AddMYNAMEParameter()
Try
sNOTE3 = prikaz.ExecuteScalar
If  sNOTE3 Is DBNull.Value  Then
 sNOTE3 = Nothing
End If

Catch
 sNOTE3 = Nothing
End Try
End If

If  sNOTE3 Is DBNull.Value  Then
 sNOTE3 = Nothing
End If

If  UseHtmlEncoding  Then
 Return O.SS.html.ConvertToHTML_back(sNOTE3, True)
Else
Return sNOTE3
End If
End Get
Set(ByVal Value As String)
If  FLUSH = True  Then
 prikaz.Parameters.Clear()
Dim x_Value As New System.Data.OleDb.OleDbParameter
Dim x_STAMP_TICKS As New System.Data.OleDb.OleDbParameter
strSQL = "UPDATE META_OPTION"
strSQL = strSQL & " SET NOTE3 = ?,STAMP_TICKS=?"
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
If  Not Value Is Nothing OrElse IsDBNull(Value)  Then
 x_Value.Value = Convert.ToString(Value)
Else
x_Value.Value = DBNull.Value
End If
x_STAMP_TICKS.Value = DateTime.Now.Ticks
prikaz.Parameters.Add(x_Value)
prikaz.Parameters.Add(x_STAMP_TICKS)
AddMYNAMEParameter()
prikaz.ExecuteNonQuery()
Else
 If  Value Is Nothing  Then
 sNOTE3 = Nothing
Else
sNOTE3 = Convert.ToString(Value)
End If
End If

End Set
End Property
Public Property NOTE4() As String
Get
If  FLUSH = True  Then
 strSQL = " SELECT NOTE4 FROM META_OPTION"
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
prikaz.Parameters.Clear()
AddMYNAMEParameter()
Try
sNOTE4 = prikaz.ExecuteScalar
If  sNOTE4 Is DBNull.Value  Then
 sNOTE4 = Nothing
End If

Catch
 sNOTE4 = Nothing
End Try
End If

If  sNOTE4 Is DBNull.Value  Then
 sNOTE4 = Nothing
End If

If  UseHtmlEncoding  Then
 Return O.SS.html.ConvertToHTML_back(sNOTE4, True)
Else
Return sNOTE4
End If
End Get
Set(ByVal Value As String)
If  FLUSH = True  Then
 prikaz.Parameters.Clear()
Dim x_Value As New System.Data.OleDb.OleDbParameter
Dim x_STAMP_TICKS As New System.Data.OleDb.OleDbParameter
strSQL = "UPDATE META_OPTION"
strSQL = strSQL & " SET NOTE4 = ?,STAMP_TICKS=?"
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
If  Not Value Is Nothing OrElse IsDBNull(Value)  Then
 x_Value.Value = Convert.ToString(Value)
Else
x_Value.Value = DBNull.Value
End If
x_STAMP_TICKS.Value = DateTime.Now.Ticks
prikaz.Parameters.Add(x_Value)
prikaz.Parameters.Add(x_STAMP_TICKS)
AddMYNAMEParameter()
prikaz.ExecuteNonQuery()
Else
 If  Value Is Nothing  Then
 sNOTE4 = Nothing
Else
sNOTE4 = Convert.ToString(Value)
End If
End If

End Set
End Property
''' <summary>
''' In client mode this returns a key below every existing one, never higher than -2. With
''' min(MYNAME) = 5 it computes 3, which is not negative, so it returns -2; with min = -4 it returns
''' -6. Outside client mode it returns max(MYNAME).
''' </summary>
Public ReadOnly Property maxMYNAME() As Integer
Get
strSQL = " SELECT max(MYNAME)"
strSQL = strSQL & " FROM META_OPTION"
prikaz.CommandText = strSQL
Try
Dim vysledek As Integer

' The first CommandText set above is replaced here, so client mode never runs the max query.
If  O.VAR.SharedVariables.Mode = O.VAR.eMode.Client  Then
 strSQL = " SELECT min(MYNAME)"
strSQL = strSQL & " FROM META_OPTION"
prikaz.CommandText = strSQL
vysledek = prikaz.ExecuteScalar
vysledek = vysledek - 2
If  vysledek >= 0  Then
 vysledek = -2
End If

Return vysledek
Else
 Return prikaz.ExecuteScalar
End If
Catch
 Debug.Write(Err.Description)
' An empty table makes the aggregate NULL, and its conversion to Integer fails, so that case also
' ends here with 0.
Return 0
End Try
End Get
End Property
''' <summary>
''' If the query fails, the Catch falls out of the getter, so Visual Basic returns the Integer
''' default of 0.
''' </summary>
Public ReadOnly Property minMYNAME() As Integer
Get
strSQL = " SELECT min(MYNAME)"
strSQL = strSQL & " FROM META_OPTION"
prikaz.CommandText = strSQL
Try
 Return prikaz.ExecuteScalar
Catch
 Debug.Write(Err.Description)
End Try
End Get
End Property
''' <summary>
''' con is appended as the raw WHERE clause, and the table is aliased as "a" so the condition can
''' name columns as a.column; an empty string counts every row.
''' </summary>
Public ReadOnly Property RecordCount(ByVal con As String) As Integer
Get
strSQL = " SELECT count(*) "
strSQL = strSQL & " FROM META_OPTION a "
If  con <> "" Then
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
''' Marks the calling thread as background so it does not keep the process alive. FLUSH is forced
''' True only long enough to push the cached value through the property setter, then restored.
''' </summary>
Public Sub MYVALUEOnThread()
System.Threading.Thread.CurrentThread.IsBackground = True
Dim oldFLUSH As Boolean = FLUSH
FLUSH = True
' Assigning the cache to its own property runs the setter's immediate UPDATE for this key.
MYVALUE = sMYVALUE
FLUSH = oldFLUSH
End Sub
Public Sub NOTE1OnThread()
System.Threading.Thread.CurrentThread.IsBackground = True
Dim oldFLUSH As Boolean = FLUSH
FLUSH = True
NOTE1 = sNOTE1
FLUSH = oldFLUSH
End Sub
Public Sub NOTE2OnThread()
System.Threading.Thread.CurrentThread.IsBackground = True
Dim oldFLUSH As Boolean = FLUSH
FLUSH = True
NOTE2 = sNOTE2
FLUSH = oldFLUSH
End Sub
Public Sub NOTE3OnThread()
System.Threading.Thread.CurrentThread.IsBackground = True
Dim oldFLUSH As Boolean = FLUSH
FLUSH = True
NOTE3 = sNOTE3
FLUSH = oldFLUSH
End Sub
Public Sub NOTE4OnThread()
System.Threading.Thread.CurrentThread.IsBackground = True
Dim oldFLUSH As Boolean = FLUSH
FLUSH = True
NOTE4 = sNOTE4
FLUSH = oldFLUSH
End Sub
''' <summary>
''' Duplicates the row with sourceID under destinationID in one INSERT ... SELECT; STAMP_TICKS is
''' not copied. A missing source inserts nothing and still returns True.
''' </summary>
Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
strSQL = " INSERT INTO META_OPTION(MYVALUE, NOTE1, NOTE2, NOTE3, NOTE4, MYNAME)"
strSQL = strSQL & " SELECT MYVALUE, NOTE1, NOTE2, NOTE3, NOTE4, ? FROM META_OPTION"
strSQL = strSQL & "  WHERE MYNAME = ?"
prikaz.Parameters.Clear()
Dim x_destinationID As New System.Data.OleDb.OleDbParameter
Dim x_sourceID As New System.Data.OleDb.OleDbParameter
x_destinationID.Value = destinationID & ""
x_sourceID.Value = sourceID & ""
' The destination placeholder comes before the WHERE placeholder in the text, so it must be added
' first.
prikaz.Parameters.Add(x_destinationID)
prikaz.Parameters.Add(x_sourceID)
Try
 prikaz.CommandText = strSQL
prikaz.ExecuteNonQuery()
Return True
Catch ex As Exception
Return False
End Try
End Function
''' <summary>
''' Deletes the row with this instance's key and returns False on a database error; deleting a row
''' that does not exist still returns True.
''' </summary>
Public Function DELETE(ByVal UseSession As Boolean) As Boolean
strSQL = " DELETE FROM META_OPTION"
strSQL = strSQL & " WHERE  MYNAME =?"
prikaz.CommandText = strSQL
prikaz.Parameters.Clear()
AddMYNAMEParameter()
Try
 prikaz.ExecuteNonQuery()
Return True
Catch
 Debug.WriteLine(Err.Description)
Return False
End Try
End Function

''' <summary>
''' Calls the Boolean overload, so it deletes by this instance's key.
''' </summary>
Public Function DELETE() As Boolean
Return DELETE(False)
End Function

''' <summary>
''' The parameter hides the MYNAME field, so this deletes the given key and leaves this instance's
''' key alone.
''' </summary>
Public Function DELETE(ByVal MYNAME As String) As Boolean
strSQL = " DELETE FROM META_OPTION"
strSQL = strSQL & " WHERE  MYNAME =?"
prikaz.CommandText = strSQL
prikaz.Parameters.Clear()
Dim x_MYNAME As New System.Data.OleDb.OleDbParameter
x_MYNAME.Value = MYNAME & ""
prikaz.Parameters.Add(x_MYNAME)
Try
 prikaz.ExecuteNonQuery()
Return True
Catch
 Debug.WriteLine(Err.Description)
Return False
End Try
End Function
''' <summary>
''' Has no WHERE clause, so it empties the whole table.
''' </summary>
Public Function DELETEALL() As Boolean
strSQL = "DELETE FROM META_OPTION"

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
''' Inserts the cached values under this instance's key, in the same order as the column list, with
''' MYNAME last; Nothing fields become NULL.
''' </summary>
Public Function ADD(ByVal UseSession As Boolean) As Boolean
prikaz.Parameters.Clear()
Dim x_MYNAME As New System.Data.OleDb.OleDbParameter
Dim x_MYVALUE As New System.Data.OleDb.OleDbParameter
Dim x_NOTE1 As New System.Data.OleDb.OleDbParameter
Dim x_NOTE2 As New System.Data.OleDb.OleDbParameter
Dim x_NOTE3 As New System.Data.OleDb.OleDbParameter
Dim x_NOTE4 As New System.Data.OleDb.OleDbParameter
strSQL = "INSERT INTO META_OPTION(MYVALUE, NOTE1, NOTE2, NOTE3, NOTE4, MYNAME)"
strSQL = strSQL & " VALUES (?, ?, ?, ?, ?, ?)"
prikaz.CommandText = strSQL
If  Not sMYVALUE Is Nothing OrElse IsDBNull(sMYVALUE)  Then
 x_MYVALUE.Value = sMYVALUE
Else
x_MYVALUE.Value = DBNull.Value
End If
prikaz.Parameters.Add(x_MYVALUE)

If  Not sNOTE1 Is Nothing OrElse IsDBNull(sNOTE1)  Then
 x_NOTE1.Value = sNOTE1
Else
x_NOTE1.Value = DBNull.Value
End If
prikaz.Parameters.Add(x_NOTE1)

If  Not sNOTE2 Is Nothing OrElse IsDBNull(sNOTE2)  Then
 x_NOTE2.Value = sNOTE2
Else
x_NOTE2.Value = DBNull.Value
End If
prikaz.Parameters.Add(x_NOTE2)

If  Not sNOTE3 Is Nothing OrElse IsDBNull(sNOTE3)  Then
 x_NOTE3.Value = sNOTE3
Else
x_NOTE3.Value = DBNull.Value
End If
prikaz.Parameters.Add(x_NOTE3)

If  Not sNOTE4 Is Nothing OrElse IsDBNull(sNOTE4)  Then
 x_NOTE4.Value = sNOTE4
Else
x_NOTE4.Value = DBNull.Value
End If
prikaz.Parameters.Add(x_NOTE4)

' The key is assigned without appending "", unlike AddMYNAMEParameter, so a Nothing key is passed
' as is.
x_MYNAME.Value = MYNAME
prikaz.Parameters.Add(x_MYNAME)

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
''' Loads the cache from the row for this key through the inherited data adapter. The Fill call sits
''' outside the Try, so a query error reaches the caller instead of returning False.
''' </summary>
Public Function FILL() As Boolean
strSQL = " SELECT MYVALUE, NOTE1, NOTE2, NOTE3, NOTE4, MYNAME FROM META_OPTION"
prikaz.CommandText = strSQL
strSQL = strSQL & " WHERE "
strSQL = strSQL & " MYNAME =?"
prikaz.CommandText = strSQL
prikaz.Parameters.Clear()
AddMYNAMEParameter()
myDao.SelectCommand = prikaz
Dim dt_META_OPTION As New DataTable
myDao.Fill(dt_META_OPTION)
Try
Dim i As Integer
' If no row matches, the loop does not run and the cache keeps its old values while True is
' returned; if several rows match, the last one wins.
Dim pocet As Integer = dt_META_OPTION.Rows.Count - 1
For i = 0 To pocet
sMYVALUE = dt_META_OPTION.Rows(i).Item("MYVALUE")
sNOTE1 = dt_META_OPTION.Rows(i).Item("NOTE1")
sNOTE2 = dt_META_OPTION.Rows(i).Item("NOTE2")
sNOTE3 = dt_META_OPTION.Rows(i).Item("NOTE3")
sNOTE4 = dt_META_OPTION.Rows(i).Item("NOTE4")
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
''' Writes all five cached fields to the row for this key in one statement; the key parameter comes
''' last to match the WHERE placeholder.
''' </summary>
Public Function UPDATE(ByVal UseSession As Boolean) As Boolean
prikaz.Parameters.Clear()
Dim x_MYVALUE As New System.Data.OleDb.OleDbParameter
Dim x_NOTE1 As New System.Data.OleDb.OleDbParameter
Dim x_NOTE2 As New System.Data.OleDb.OleDbParameter
Dim x_NOTE3 As New System.Data.OleDb.OleDbParameter
Dim x_NOTE4 As New System.Data.OleDb.OleDbParameter
strSQL = " UPDATE META_OPTION"
strSQL = strSQL & " SET  MYVALUE=?,NOTE1=?,NOTE2=?,NOTE3=?,NOTE4=?"
strSQL = strSQL & " WHERE  MYNAME =?"
prikaz.CommandText = strSQL
If  Not sMYVALUE Is Nothing OrElse IsDBNull(sMYVALUE)  Then
 x_MYVALUE.Value = sMYVALUE
Else
x_MYVALUE.Value = DBNull.Value
End If
prikaz.Parameters.Add(x_MYVALUE)

If  Not sNOTE1 Is Nothing OrElse IsDBNull(sNOTE1)  Then
 x_NOTE1.Value = sNOTE1
Else
x_NOTE1.Value = DBNull.Value
End If
prikaz.Parameters.Add(x_NOTE1)

If  Not sNOTE2 Is Nothing OrElse IsDBNull(sNOTE2)  Then
 x_NOTE2.Value = sNOTE2
Else
x_NOTE2.Value = DBNull.Value
End If
prikaz.Parameters.Add(x_NOTE2)

If  Not sNOTE3 Is Nothing OrElse IsDBNull(sNOTE3)  Then
 x_NOTE3.Value = sNOTE3
Else
x_NOTE3.Value = DBNull.Value
End If
prikaz.Parameters.Add(x_NOTE3)

If  Not sNOTE4 Is Nothing OrElse IsDBNull(sNOTE4)  Then
 x_NOTE4.Value = sNOTE4
Else
x_NOTE4.Value = DBNull.Value
End If
prikaz.Parameters.Add(x_NOTE4)
AddMYNAMEParameter()

Try
 prikaz.ExecuteNonQuery()
Return True
Catch
 Debug.WriteLine(Err.Description)
Return False
End Try
End Function
''' <summary>
''' Checks the given key, not this instance's key, and reports True if at least one row has it.
''' </summary>
Public Function EXISTS(ByVal MYNAME As String) As Boolean
strSQL = " SELECT count(MYNAME) from META_OPTION"
strSQL = strSQL & " WHERE  MYNAME =?"
prikaz.CommandText = strSQL
prikaz.Parameters.Clear()
Dim x_MYNAME As New System.Data.OleDb.OleDbParameter
x_MYNAME.Value = MYNAME & ""
prikaz.Parameters.Add(x_MYNAME)
Try
Dim pocet As Integer = prikaz.ExecuteScalar
If  pocet > 0  Then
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
''' Returns rows whose key is above -1, sorted by key, so negative keys such as those from maxMYNAME
''' in client mode are left out. The whole table is HTML back-converted before it is returned.
''' </summary>
Function SELECTDATA() As DataTable
strSQL = "SELECT MYVALUE, NOTE1, NOTE2, NOTE3, NOTE4, MYNAME FROM META_OPTION"
strSQL = strSQL & "  WHERE MYNAME>-1"
strSQL = strSQL & "  ORDER BY MYNAME"
prikaz.CommandText = strSQL
myDao.SelectCommand = prikaz
Dim dt_META_OPTION As New DataTable
myDao.Fill(dt_META_OPTION)
O.SS.html.ConvertTableHTML_back(dt_META_OPTION, True)
Return dt_META_OPTION
End Function

''' <summary>
''' Each of these runs the matching operation as a parameterless thread entry point and marks that
''' thread as background first.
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
End Class

End Namespace
