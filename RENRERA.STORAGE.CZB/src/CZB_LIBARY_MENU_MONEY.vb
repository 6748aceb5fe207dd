' Maps one row of the table ZB_LIBARY_MENU_MONEY, picked by the key ID_MENU_MONEY, onto an object,
' and adds table-wide helpers for counting, finding the smallest or largest key, copying a row,
' selecting all rows and deleting. The inherited FLUSH flag decides how the column properties
' behave. When it is set, each read runs a SELECT for that one column and each write runs an
' UPDATE of that column plus STAMP_TICKS. When it is clear, the properties only touch private
' fields, which ADD and UPDATE write in one statement and FILL loads from the row. Every method
' reuses one command object, prikaz, and the strSQL text, resetting CommandText, and in most cases
' the parameters, before it runs.
Imports System.Data.OleDb
''' <remarks>Holds the CommandText and the DB instance
''' for the database table "ZB_LIBARY_MENU_MONEY"</remarks>
Public Class CZB_LIBARY_MENU_MONEY
   Inherits cMain
   ''' <summary>
   ''' Holds the SQL text of the most recent statement built by any member. Each method overwrites
   ''' it, and the catch blocks in ADD and FILL print it for diagnosis.
   ''' </summary>
   Public strSQL As String
   ''' <summary>
   ''' The single command shared by every property and method. Its placeholders are positional "?"
   ''' marks, so parameters must be added in the same order as the marks appear in CommandText.
   ''' </summary>
   Public prikaz As New O.VAR.myOLEDB.Command
   ''' <remarks>Primary Key</remarks>
   Public ID_MENU_MONEY
   ''' <summary>
   ''' These column caches are declared without a type, so they are Object and can hold Nothing or
   ''' DBNull. ADD and UPDATE read them, FILL and the FLUSH-mode getters fill them, and the
   ''' non-FLUSH setters assign them.
   ''' </summary>
   Private sID_MONEY
   Private sID_MENU
   Private sNOTE1
   Private sNOTE2
   Private sNOTE3
   Private sNOTE4
   Private sSTAMP_TICKS
   Private sID_PERSON
   Private sRANK

   ''' <summary>
   ''' Stores the key that every WHERE clause in this class filters on. It also copies both
   ''' connections onto the shared command so statements can run at once.
   ''' </summary>
   Sub New(ByVal x_ID_MENU_MONEY As String)
      ID_MENU_MONEY = x_ID_MENU_MONEY
      prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
      prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
   End Sub

   ''' <summary>
   ''' Leaves ID_MENU_MONEY unset, so before any row-level call the caller must assign the key, or
   ''' use only the methods that take their own key or none at all.
   ''' </summary>
   Sub New()
      prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
      prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
   End Sub

   ''' <summary>
   ''' Appends an unnamed parameter at the end of the current list. Callers must invoke it exactly
   ''' where the key's "?" falls: last for the single-row statements, and twice in COPY.
   ''' </summary>
   Private Sub AddKeyParameter(ByVal key As Object)
      Dim ParamaterKey As New OleDbParameter
      ParamaterKey.Value = key
      prikaz.Parameters.Add(ParamaterKey)
   End Sub

   ''' <summary>
   ''' Internal variable: sID_MONEY
   ''' Table column field: ID_MONEY
   ''' </summary>
   ''' <value>ID_MONEY See: sID_MONEY</value>
   ''' <returns>ID_MONEY See: sID_MONEY</returns>
   Property ID_MONEY() As Integer
      Get
         ' In FLUSH mode the getter reads the column straight from the database and refreshes the
         ' cache. Otherwise it returns whatever the cache holds from FILL, a setter or an earlier
         ' read.
         If FLUSH Then
            strSQL = " SELECT ID_MONEY FROM ZB_LIBARY_MENU_MONEY"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddKeyParameter(ID_MENU_MONEY)
            Try
               sID_MONEY = prikaz.ExecuteScalar
               ' A NULL column becomes Nothing, and any exception from the query also leaves
               ' Nothing instead of propagating, so a failed read looks the same as an empty
               ' column.
               If sID_MONEY Is DBNull.Value Then sID_MONEY = Nothing
            Catch
               sID_MONEY = Nothing
            End Try
         End If
         ' This second check covers values loaded by FILL, which copies DBNull from the row into
         ' the field unchanged.
         If sID_MONEY Is DBNull.Value Then sID_MONEY = Nothing
         ' The property is Integer, so a Nothing field comes back as 0. Callers cannot tell a NULL
         ' or failed read from a stored zero.
         Return sID_MONEY
      End Get
      Set(ByVal value As Integer)
         ' In FLUSH mode the write goes to the database immediately and the cache is not updated.
         ' Outside FLUSH mode only the cache changes until ADD or UPDATE runs.
         If FLUSH Then
            prikaz.Parameters.Clear()
            Dim Paramater As New OleDbParameter
            Dim ParamaterSTAMP_TICKS As New OleDbParameter
            strSQL = "UPDATE ZB_LIBARY_MENU_MONEY"
            strSQL &= " SET ID_MONEY = ?,STAMP_TICKS=?"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            ' Because value is an Integer, IsNothing is false here, so the number itself is always
            ' sent and zero is written as 0.
            If Not IsNothing(value) Then
               Paramater.Value = value
            Else
               Paramater.Value = DBNull.Value
            End If
            ' Every single-column write also stamps the row with the current DateTime.Now.Ticks,
            ' so STAMP_TICKS shows the time of the last change made through a property.
            ParamaterSTAMP_TICKS.Value = DateTime.Now.Ticks
            ' The order is the value, then the stamp, then the key, matching the three "?" marks
            ' in SET ... WHERE. Reordering these Adds would write values into the wrong columns.
            prikaz.Parameters.Add(Paramater)
            prikaz.Parameters.Add(ParamaterSTAMP_TICKS)
            AddKeyParameter(ID_MENU_MONEY)
            prikaz.ExecuteNonQuery()
         Else
            If Not IsNothing(value) Then
               sID_MONEY = value
            Else
               sID_MONEY = Nothing
            End If
         End If
      End Set
   End Property
   ''' <summary>
   ''' Internal variable: sID_MENU
   ''' Table column field: ID_MENU
   ''' </summary>
   ''' <value>ID_MENU See: sID_MENU</value>
   ''' <returns>ID_MENU See: sID_MENU</returns>
   Property ID_MENU() As Integer
      Get
         ' Follows the same FLUSH-driven read path as ID_MONEY, but for column ID_MENU. A NULL,
         ' missing or failed value reads back as 0.
         If FLUSH Then
            strSQL = " SELECT ID_MENU FROM ZB_LIBARY_MENU_MONEY"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddKeyParameter(ID_MENU_MONEY)
            Try
               sID_MENU = prikaz.ExecuteScalar
               If sID_MENU Is DBNull.Value Then sID_MENU = Nothing
            Catch
               sID_MENU = Nothing
            End Try
         End If
         If sID_MENU Is DBNull.Value Then sID_MENU = Nothing
         Return sID_MENU
      End Get
      Set(ByVal value As Integer)
         ' Follows the same immediate single-column UPDATE as ID_MONEY, stamping STAMP_TICKS and
         ' filtering on the current key.
         If FLUSH Then
            prikaz.Parameters.Clear()
            Dim Paramater As New OleDbParameter
            Dim ParamaterSTAMP_TICKS As New OleDbParameter
            strSQL = "UPDATE ZB_LIBARY_MENU_MONEY"
            strSQL &= " SET ID_MENU = ?,STAMP_TICKS=?"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            If Not IsNothing(value) Then
               Paramater.Value = value
            Else
               Paramater.Value = DBNull.Value
            End If
            ParamaterSTAMP_TICKS.Value = DateTime.Now.Ticks
            prikaz.Parameters.Add(Paramater)
            prikaz.Parameters.Add(ParamaterSTAMP_TICKS)
            AddKeyParameter(ID_MENU_MONEY)
            prikaz.ExecuteNonQuery()
         Else
            If Not IsNothing(value) Then
               sID_MENU = value
            Else
               sID_MENU = Nothing
            End If
         End If
      End Set
   End Property
   ''' <summary>
   ''' Internal variable: sNOTE1
   ''' Table column field: NOTE1
   ''' </summary>
   ''' <value>NOTE1 See: sNOTE1</value>
   ''' <returns>NOTE1 See: sNOTE1</returns>
   Property NOTE1() As String
      Get
         If FLUSH Then
            strSQL = " SELECT NOTE1 FROM ZB_LIBARY_MENU_MONEY"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddKeyParameter(ID_MENU_MONEY)
            Try
               sNOTE1 = prikaz.ExecuteScalar
               If sNOTE1 Is DBNull.Value Then sNOTE1 = Nothing
            Catch
               sNOTE1 = Nothing
            End Try
         End If
         If sNOTE1 Is DBNull.Value Then sNOTE1 = Nothing
         ' When the inherited UseHtmlEncoding flag is set, the stored text is passed through
         ' O.SS.html.ConvertToHTML_back with True before it is returned. Otherwise the raw column
         ' text is returned.
         If UseHtmlEncoding Then
            Return O.SS.html.ConvertToHTML_back(sNOTE1, True)
         Else
            Return sNOTE1
         End If
      End Get
      Set(ByVal value As String)
         If FLUSH Then
            prikaz.Parameters.Clear()
            Dim Paramater As New OleDbParameter
            Dim ParamaterSTAMP_TICKS As New OleDbParameter
            strSQL = "UPDATE ZB_LIBARY_MENU_MONEY"
            strSQL &= " SET NOTE1 = ?,STAMP_TICKS=?"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            ' A Nothing string is written as SQL NULL, so an unset note clears the column rather
            ' than storing an empty string.
            If IsNothing(value) OrElse IsDBNull(value) Then
               Paramater.Value = DBNull.Value
            Else
               Paramater.Value = value
            End If
            ParamaterSTAMP_TICKS.Value = DateTime.Now.Ticks
            prikaz.Parameters.Add(Paramater)
            prikaz.Parameters.Add(ParamaterSTAMP_TICKS)
            AddKeyParameter(ID_MENU_MONEY)
            prikaz.ExecuteNonQuery()
         Else
            ' Outside FLUSH mode the cache takes the string as given. The HTML conversion applies
            ' only on the way out, not here.
            If value Is Nothing Then
               sNOTE1 = Nothing
            Else
               sNOTE1 = value
            End If
         End If
      End Set
   End Property
   ''' <summary>
   ''' Internal variable: sNOTE2
   ''' Table column field: NOTE2
   ''' </summary>
   ''' <value>NOTE2 See: sNOTE2</value>
   ''' <returns>NOTE2 See: sNOTE2</returns>
   Property NOTE2() As String
      Get
         ' Same read path as NOTE1 for column NOTE2, including the optional HTML conversion on
         ' return.
         If FLUSH Then
            strSQL = " SELECT NOTE2 FROM ZB_LIBARY_MENU_MONEY"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddKeyParameter(ID_MENU_MONEY)
            Try
               sNOTE2 = prikaz.ExecuteScalar
               If sNOTE2 Is DBNull.Value Then sNOTE2 = Nothing
            Catch
               sNOTE2 = Nothing
            End Try
         End If
         If sNOTE2 Is DBNull.Value Then sNOTE2 = Nothing
         If UseHtmlEncoding Then
            Return O.SS.html.ConvertToHTML_back(sNOTE2, True)
         Else
            Return sNOTE2
         End If
      End Get
      Set(ByVal value As String)
         ' Same immediate UPDATE as NOTE1, with Nothing stored as NULL and STAMP_TICKS set to the
         ' current ticks.
         If FLUSH Then
            prikaz.Parameters.Clear()
            Dim Paramater As New OleDbParameter
            Dim ParamaterSTAMP_TICKS As New OleDbParameter
            strSQL = "UPDATE ZB_LIBARY_MENU_MONEY"
            strSQL &= " SET NOTE2 = ?,STAMP_TICKS=?"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            If IsNothing(value) OrElse IsDBNull(value) Then
               Paramater.Value = DBNull.Value
            Else
               Paramater.Value = value
            End If
            ParamaterSTAMP_TICKS.Value = DateTime.Now.Ticks
            prikaz.Parameters.Add(Paramater)
            prikaz.Parameters.Add(ParamaterSTAMP_TICKS)
            AddKeyParameter(ID_MENU_MONEY)
            prikaz.ExecuteNonQuery()
         Else
            If value Is Nothing Then
               sNOTE2 = Nothing
            Else
               sNOTE2 = value
            End If
         End If
      End Set
   End Property
   ''' <summary>
   ''' Internal variable: sNOTE3
   ''' Table column field: NOTE3
   ''' </summary>
   ''' <value>NOTE3 See: sNOTE3</value>
   ''' <returns>NOTE3 See: sNOTE3</returns>
   Property NOTE3() As String
      Get
         ' Same read path as NOTE1 for column NOTE3.
         If FLUSH Then
            strSQL = " SELECT NOTE3 FROM ZB_LIBARY_MENU_MONEY"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddKeyParameter(ID_MENU_MONEY)
            Try
               sNOTE3 = prikaz.ExecuteScalar
               If sNOTE3 Is DBNull.Value Then sNOTE3 = Nothing
            Catch
               sNOTE3 = Nothing
            End Try
         End If
         If sNOTE3 Is DBNull.Value Then sNOTE3 = Nothing
         If UseHtmlEncoding Then
            Return O.SS.html.ConvertToHTML_back(sNOTE3, True)
         Else
            Return sNOTE3
         End If
      End Get
      Set(ByVal value As String)
         If FLUSH Then
            prikaz.Parameters.Clear()
            Dim Paramater As New OleDbParameter
            Dim ParamaterSTAMP_TICKS As New OleDbParameter
            strSQL = "UPDATE ZB_LIBARY_MENU_MONEY"
            strSQL &= " SET NOTE3 = ?,STAMP_TICKS=?"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            If IsNothing(value) OrElse IsDBNull(value) Then
               Paramater.Value = DBNull.Value
            Else
               Paramater.Value = value
            End If
            ParamaterSTAMP_TICKS.Value = DateTime.Now.Ticks
            prikaz.Parameters.Add(Paramater)
            prikaz.Parameters.Add(ParamaterSTAMP_TICKS)
            AddKeyParameter(ID_MENU_MONEY)
            prikaz.ExecuteNonQuery()
         Else
            If value Is Nothing Then
               sNOTE3 = Nothing
            Else
               sNOTE3 = value
            End If
         End If
      End Set
   End Property
   ''' <summary>
   ''' Internal variable: sNOTE4
   ''' Table column field: NOTE4
   ''' </summary>
   ''' <value>NOTE4 See: sNOTE4</value>
   ''' <returns>NOTE4 See: sNOTE4</returns>
   Property NOTE4() As String
      Get
         ' Same read path as NOTE1 for column NOTE4.
         If FLUSH Then
            strSQL = " SELECT NOTE4 FROM ZB_LIBARY_MENU_MONEY"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddKeyParameter(ID_MENU_MONEY)
            Try
               sNOTE4 = prikaz.ExecuteScalar
               If sNOTE4 Is DBNull.Value Then sNOTE4 = Nothing
            Catch
               sNOTE4 = Nothing
            End Try
         End If
         If sNOTE4 Is DBNull.Value Then sNOTE4 = Nothing
         If UseHtmlEncoding Then
            Return O.SS.html.ConvertToHTML_back(sNOTE4, True)
         Else
            Return sNOTE4
         End If
      End Get
      Set(ByVal value As String)
         If FLUSH Then
            prikaz.Parameters.Clear()
            Dim Paramater As New OleDbParameter
            Dim ParamaterSTAMP_TICKS As New OleDbParameter
            strSQL = "UPDATE ZB_LIBARY_MENU_MONEY"
            strSQL &= " SET NOTE4 = ?,STAMP_TICKS=?"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            If IsNothing(value) OrElse IsDBNull(value) Then
               Paramater.Value = DBNull.Value
            Else
               Paramater.Value = value
            End If
            ParamaterSTAMP_TICKS.Value = DateTime.Now.Ticks
            prikaz.Parameters.Add(Paramater)
            prikaz.Parameters.Add(ParamaterSTAMP_TICKS)
            AddKeyParameter(ID_MENU_MONEY)
            prikaz.ExecuteNonQuery()
         Else
            If value Is Nothing Then
               sNOTE4 = Nothing
            Else
               sNOTE4 = value
            End If
         End If
      End Set
   End Property
   ''' <summary>
   ''' Internal variable: sSTAMP_TICKS
   ''' Table column field: STAMP_TICKS
   ''' </summary>
   ''' <returns>STAMP_TICKS See: sSTAMP_TICKS</returns>
   ReadOnly Property STAMP_TICKS() As Long
      Get
         ' This property never reads the column. Each call stores the current tick count in the
         ' cache, so ADD or UPDATE run after reading it write that new stamp. Without such a read,
         ' they write whatever FILL loaded, or NULL.
         sSTAMP_TICKS = DateTime.Now.Ticks()
         Return sSTAMP_TICKS
      End Get
   End Property
   ''' <summary>
   ''' Internal variable: sID_PERSON
   ''' Table column field: ID_PERSON
   ''' </summary>
   ''' <value>ID_PERSON See: sID_PERSON</value>
   ''' <returns>ID_PERSON See: sID_PERSON</returns>
   Property ID_PERSON() As Integer
      Get
         ' Same FLUSH-driven read as ID_MONEY for column ID_PERSON, where NULL or failure becomes
         ' 0.
         If FLUSH Then
            strSQL = " SELECT ID_PERSON FROM ZB_LIBARY_MENU_MONEY"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddKeyParameter(ID_MENU_MONEY)
            Try
               sID_PERSON = prikaz.ExecuteScalar
               If sID_PERSON Is DBNull.Value Then sID_PERSON = Nothing
            Catch
               sID_PERSON = Nothing
            End Try
         End If
         If sID_PERSON Is DBNull.Value Then sID_PERSON = Nothing
         Return sID_PERSON
      End Get
      Set(ByVal value As Integer)
         If FLUSH Then
            prikaz.Parameters.Clear()
            Dim Paramater As New OleDbParameter
            Dim ParamaterSTAMP_TICKS As New OleDbParameter
            strSQL = "UPDATE ZB_LIBARY_MENU_MONEY"
            strSQL &= " SET ID_PERSON = ?,STAMP_TICKS=?"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            If Not IsNothing(value) Then
               Paramater.Value = value
            Else
               Paramater.Value = DBNull.Value
            End If
            ParamaterSTAMP_TICKS.Value = DateTime.Now.Ticks
            prikaz.Parameters.Add(Paramater)
            prikaz.Parameters.Add(ParamaterSTAMP_TICKS)
            AddKeyParameter(ID_MENU_MONEY)
            prikaz.ExecuteNonQuery()
         Else
            If Not IsNothing(value) Then
               sID_PERSON = value
            Else
               sID_PERSON = Nothing
            End If
         End If
      End Set
   End Property
   ''' <summary>
   ''' Internal variable: sRANK
   ''' Table column field: RANK
   ''' </summary>
   ''' <value>RANK See: sRANK</value>
   ''' <returns>RANK See: sRANK</returns>
   Property RANK() As Integer
      Get
         ' Same FLUSH-driven read as ID_MONEY for column RANK, where NULL or failure becomes 0.
         If FLUSH Then
            strSQL = " SELECT RANK FROM ZB_LIBARY_MENU_MONEY"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddKeyParameter(ID_MENU_MONEY)
            Try
               sRANK = prikaz.ExecuteScalar
               If sRANK Is DBNull.Value Then sRANK = Nothing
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
            Dim Paramater As New OleDbParameter
            Dim ParamaterSTAMP_TICKS As New OleDbParameter
            strSQL = "UPDATE ZB_LIBARY_MENU_MONEY"
            strSQL &= " SET RANK = ?,STAMP_TICKS=?"
            strSQL &= " WHERE "
            strSQL &= " ID_MENU_MONEY = ?"
            prikaz.CommandText = strSQL
            If Not IsNothing(value) Then
               Paramater.Value = value
            Else
               Paramater.Value = DBNull.Value
            End If
            ParamaterSTAMP_TICKS.Value = DateTime.Now.Ticks
            prikaz.Parameters.Add(Paramater)
            prikaz.Parameters.Add(ParamaterSTAMP_TICKS)
            AddKeyParameter(ID_MENU_MONEY)
            prikaz.ExecuteNonQuery()
         Else
            If Not IsNothing(value) Then
               sRANK = value
            Else
               sRANK = Nothing
            End If
         End If
      End Set
   End Property
   ''' <summary>
   ''' In SINGLE_USER mode this returns a fresh negative key below the current minimum instead of
   ''' the maximum. In any other mode it returns the largest key. On any exception, including a
   ''' result that cannot convert to Integer, it returns 0.
   ''' </summary>
   Public ReadOnly Property maxID_MENU_MONEY() As Integer
      Get
         strSQL = " SELECT max(ID_MENU_MONEY)"
         strSQL &= " FROM ZB_LIBARY_MENU_MONEY"
         prikaz.CommandText = strSQL
         Try
            If O.VAR.SharedVariables.Mode = O.VAR.eMode.SINGLE_USER Then
               Dim num As Integer
               ' This replaces the max query set just above, so in SINGLE_USER mode only the min
               ' query runs.
               strSQL = " SELECT min(ID_MENU_MONEY)"
               strSQL &= " FROM ZB_LIBARY_MENU_MONEY"
               prikaz.CommandText = strSQL
               num = prikaz.ExecuteScalar
               ' Example: a minimum of 5 gives 3, which is not negative, so -2 is used; a minimum
               ' of -4 gives -6. The result is therefore always -2 or lower, and SELECTDATA's
               ' "ID_MENU_MONEY>-1" filter leaves such rows out.
               num -= 2
               If num >= 0 Then num = -2
               Return num
            Else
               Return prikaz.ExecuteScalar
            End If
         Catch
            Debug.Write(Err.Description)
            Return 0
         End Try
      End Get
   End Property
   ''' <summary>
   ''' Returns the smallest key. If the query throws, Exit Property leaves the Integer default, so
   ''' the result is 0.
   ''' </summary>
   Public ReadOnly Property minID_MENU_MONEY() As Integer
      Get
         strSQL = " SELECT min(ID_MENU_MONEY)"
         strSQL &= " FROM ZB_LIBARY_MENU_MONEY"
         prikaz.CommandText = strSQL
         Try
            Return prikaz.ExecuteScalar
         Catch
            Debug.Write(Err.Description)
            Exit Property
         End Try
      End Get
   End Property
   ''' <summary>
   ''' Returns the row count, optionally filtered. Any failure also yields 0 through Exit Property.
   ''' </summary>
   Public ReadOnly Property RecordCount(ByVal con As String) As Integer
      Get
         strSQL = " SELECT count(*) "
         strSQL &= " FROM ZB_LIBARY_MENU_MONEY a "
         ' A non-empty con is appended verbatim as the WHERE clause and can refer to columns
         ' through the alias "a". An empty string counts the whole table.
         If Not (con = "") Then
            strSQL &= " WHERE " & con
         End If
         prikaz.CommandText = strSQL
         Try
            Return prikaz.ExecuteScalar
         Catch
            Debug.Write(Err.Description)
            Exit Property
         End Try
      End Get
   End Property

   ''' <summary>Variable sID_MONEYs property for assynchronous purposes</summary>
   Public Sub ID_MONEYOnThread()
      ' The OnThread subs take no arguments so they can serve as thread entry points. Marking the
      ' thread as background keeps it from holding the process open.
      Threading.Thread.CurrentThread.IsBackground = True
      ' FLUSH is forced on just for the assignment below and then restored. This turns the cached
      ' value into an immediate single-column UPDATE without changing the caller's mode.
      Dim OldFLUSH As Boolean = FLUSH
      FLUSH = True
      ' Assigning the cache back through the property runs the FLUSH setter, which writes the
      ' cached value and a new STAMP_TICKS for the current key. For Integer columns a Nothing
      ' cache is written as 0.
      ID_MONEY = sID_MONEY
      FLUSH = OldFLUSH
   End Sub
   ''' <summary>Variable sID_MENUs property for assynchronous purposes</summary>
   Public Sub ID_MENUOnThread()
      Threading.Thread.CurrentThread.IsBackground = True
      Dim OldFLUSH As Boolean = FLUSH
      FLUSH = True
      ID_MENU = sID_MENU
      FLUSH = OldFLUSH
   End Sub
   ''' <summary>Variable sNOTE1s property for assynchronous purposes</summary>
   Public Sub NOTE1OnThread()
      Threading.Thread.CurrentThread.IsBackground = True
      Dim OldFLUSH As Boolean = FLUSH
      FLUSH = True
      NOTE1 = sNOTE1
      FLUSH = OldFLUSH
   End Sub
   ''' <summary>Variable sNOTE2s property for assynchronous purposes</summary>
   Public Sub NOTE2OnThread()
      Threading.Thread.CurrentThread.IsBackground = True
      Dim OldFLUSH As Boolean = FLUSH
      FLUSH = True
      NOTE2 = sNOTE2
      FLUSH = OldFLUSH
   End Sub
   ''' <summary>Variable sNOTE3s property for assynchronous purposes</summary>
   Public Sub NOTE3OnThread()
      Threading.Thread.CurrentThread.IsBackground = True
      Dim OldFLUSH As Boolean = FLUSH
      FLUSH = True
      NOTE3 = sNOTE3
      FLUSH = OldFLUSH
   End Sub
   ''' <summary>Variable sNOTE4s property for assynchronous purposes</summary>
   Public Sub NOTE4OnThread()
      Threading.Thread.CurrentThread.IsBackground = True
      Dim OldFLUSH As Boolean = FLUSH
      FLUSH = True
      NOTE4 = sNOTE4
      FLUSH = OldFLUSH
   End Sub
   ''' <summary>Variable sID_PERSONs property for assynchronous purposes</summary>
   Public Sub ID_PERSONOnThread()
      ' Same pattern for ID_PERSON. Like the others it works on this instance's shared command and
      ' FLUSH flag, so it changes state that other calls on the same object also use.
      Threading.Thread.CurrentThread.IsBackground = True
      Dim OldFLUSH As Boolean = FLUSH
      FLUSH = True
      ID_PERSON = sID_PERSON
      FLUSH = OldFLUSH
   End Sub
   ''' <summary>Variable sRANKs property for assynchronous purposes</summary>
   Public Sub RANKOnThread()
      Threading.Thread.CurrentThread.IsBackground = True
      Dim OldFLUSH As Boolean = FLUSH
      FLUSH = True
      RANK = sRANK
      FLUSH = OldFLUSH
   End Sub

   ''' <summary>
   ''' Duplicates the row keyed sourceID under destinationID with INSERT ... SELECT, copying
   ''' STAMP_TICKS unchanged rather than re-stamping it.
   ''' </summary>
   Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
      strSQL = " INSERT INTO ZB_LIBARY_MENU_MONEY(ID_MONEY, ID_MENU, NOTE1, NOTE2, NOTE3, NOTE4, STAMP_TICKS, ID_PERSON, RANK, ID_MENU_MONEY)"
      strSQL &= " SELECT ID_MONEY, ID_MENU, NOTE1, NOTE2, NOTE3, NOTE4, STAMP_TICKS, ID_PERSON, RANK, ? FROM ZB_LIBARY_MENU_MONEY"
      strSQL &= "  WHERE ID_MENU_MONEY = ?"
      Try
         prikaz.CommandText = strSQL
         prikaz.Parameters.Clear()
         ' The destination key is added first because its "?" sits in the SELECT list, ahead of
         ' the source key's "?" in the WHERE clause.
         AddKeyParameter(destinationID)
         AddKeyParameter(sourceID)
         ' If no row matches sourceID, nothing is inserted and True is still returned. False means
         ' only that the statement threw, for example on a duplicate destination key.
         prikaz.ExecuteNonQuery()
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>
   ''' DELETE USE WITH EXTREM CARE!
   ''' deletes the selected record from the table
   ''' </summary>
   ''' <param name="UseSession">if you want this to be a rollback function</param>
   Public Function DELETE(ByVal UseSession As Boolean) As Boolean
      ' Deletes the row for the object's current key and reports failure as False rather than
      ' throwing.
      strSQL = " DELETE FROM ZB_LIBARY_MENU_MONEY"
      strSQL &= " WHERE  ID_MENU_MONEY = ?"
      prikaz.CommandText = strSQL
      prikaz.Parameters.Clear()
      AddKeyParameter(ID_MENU_MONEY)
      Try
         prikaz.ExecuteNonQuery()
         Return True
      Catch
         Debug.WriteLine(Err.Description)
         Return False
      End Try
   End Function
   ''' <summary>
   ''' The literal False selects the Boolean overload, so this deletes the object's own key and not
   ''' a key passed as text.
   ''' </summary>
   Public Function DELETE() As Boolean
      Return DELETE(False)
   End Function
   ''' <summary>
   ''' The parameter has the same name as the key field and hides it inside this body, so the key
   ''' passed in is deleted and the object's own key is left alone.
   ''' </summary>
   Public Function DELETE(ByVal ID_MENU_MONEY As String) As Boolean
      ' Removes only the row that matches the key passed in.
      strSQL = " DELETE FROM ZB_LIBARY_MENU_MONEY"
      strSQL &= " WHERE  ID_MENU_MONEY = ?"
      prikaz.CommandText = strSQL
      prikaz.Parameters.Clear()
      AddKeyParameter(ID_MENU_MONEY)
      Try
         prikaz.ExecuteNonQuery()
         Return True
      Catch
         Debug.WriteLine(Err.Description)
         Return False
      End Try
   End Function

   ''' <summary>
   ''' USE WITH EXTREM CARE!
   ''' deletes the whole table content
   ''' </summary>
   Public Function DELETEALL() As Boolean
      strSQL = "DELETE FROM ZB_LIBARY_MENU_MONEY"
      Try
         prikaz.CommandText = strSQL
         ' There is no WHERE clause, so every row in the table is removed. Failure returns False.
         prikaz.ExecuteNonQuery()
         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Adds one record to table
   ''' </summary>
   Public Function ADD() As Boolean
      ' Inserts the cached values under the current key. Outside FLUSH mode, set the properties or
      ' call FILL first, because with FLUSH set the setters do not update the caches.
      Return ADD(False)
   End Function

   Public Function ADD(ByVal UseSession As Boolean) As Boolean
      ' Parameters must follow the column list order, the nine data columns and then the key,
      ' since each "?" binds by position.
      prikaz.Parameters.Clear()
      Dim ParamaterID_MONEY As New OleDbParameter
      Dim ParamaterID_MENU As New OleDbParameter
      Dim ParamaterNOTE1 As New OleDbParameter
      Dim ParamaterNOTE2 As New OleDbParameter
      Dim ParamaterNOTE3 As New OleDbParameter
      Dim ParamaterNOTE4 As New OleDbParameter
      Dim ParamaterSTAMP_TICKS As New OleDbParameter
      Dim ParamaterID_PERSON As New OleDbParameter
      Dim ParamaterRANK As New OleDbParameter
      strSQL = "INSERT INTO ZB_LIBARY_MENU_MONEY(ID_MONEY, ID_MENU, NOTE1, NOTE2, NOTE3, NOTE4, STAMP_TICKS, ID_PERSON, RANK, ID_MENU_MONEY)"
      strSQL &= " VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
      prikaz.CommandText = strSQL
      ' Each Nothing cache becomes SQL NULL. A DBNull loaded by FILL is not Nothing and passes
      ' through, which also yields NULL.
      If Not IsNothing(sID_MONEY) Then
         ParamaterID_MONEY.Value = sID_MONEY
      Else
         ParamaterID_MONEY.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterID_MONEY)
      If Not IsNothing(sID_MENU) Then
         ParamaterID_MENU.Value = sID_MENU
      Else
         ParamaterID_MENU.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterID_MENU)
      If Not IsNothing(sNOTE1) Then
         ParamaterNOTE1.Value = sNOTE1
      Else
         ParamaterNOTE1.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterNOTE1)
      If Not IsNothing(sNOTE2) Then
         ParamaterNOTE2.Value = sNOTE2
      Else
         ParamaterNOTE2.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterNOTE2)
      If Not IsNothing(sNOTE3) Then
         ParamaterNOTE3.Value = sNOTE3
      Else
         ParamaterNOTE3.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterNOTE3)
      If Not IsNothing(sNOTE4) Then
         ParamaterNOTE4.Value = sNOTE4
      Else
         ParamaterNOTE4.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterNOTE4)
      ' sSTAMP_TICKS is set only by FILL or by reading STAMP_TICKS. If neither has happened, the
      ' inserted row gets a NULL stamp.
      If Not IsNothing(sSTAMP_TICKS) Then
         ParamaterSTAMP_TICKS.Value = sSTAMP_TICKS
      Else
         ParamaterSTAMP_TICKS.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterSTAMP_TICKS)
      If Not IsNothing(sID_PERSON) Then
         ParamaterID_PERSON.Value = sID_PERSON
      Else
         ParamaterID_PERSON.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterID_PERSON)
      If Not IsNothing(sRANK) Then
         ParamaterRANK.Value = sRANK
      Else
         ParamaterRANK.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterRANK)
      ' The key goes last, matching the final column, ID_MENU_MONEY, in the INSERT list.
      Dim ParamaterID_MENU_MONEY As New OleDbParameter
      ParamaterID_MENU_MONEY.Value = ID_MENU_MONEY
      prikaz.Parameters.Add(ParamaterID_MENU_MONEY)
      Try
         prikaz.ExecuteNonQuery()
         Return True
      Catch
         ' On failure, for example when the key already exists, the error and the SQL text are
         ' written to the debug output and False is returned.
         Debug.WriteLine(Err.Description)
         Debug.WriteLine(strSQL)
         Return False
      End Try
   End Function

   ''' <summary>
   ''' fills all properties of this class with values from table
   ''' </summary>
   Public Function FILL() As Boolean
      ' The unfiltered CommandText set here is replaced two lines later by the keyed query, and
      ' only that one is executed.
      strSQL = " SELECT ID_MONEY, ID_MENU, NOTE1, NOTE2, NOTE3, NOTE4, STAMP_TICKS, ID_PERSON, RANK, ID_MENU_MONEY FROM ZB_LIBARY_MENU_MONEY"
      prikaz.CommandText = strSQL
      strSQL &= " WHERE "
      strSQL &= " ID_MENU_MONEY = ?"
      prikaz.CommandText = strSQL
      prikaz.Parameters.Clear()
      AddKeyParameter(ID_MENU_MONEY)
      myDao.SelectCommand = prikaz
      Dim dtDataTable As New DataTable
      ' Fill runs outside the Try, so errors from the adapter propagate to the caller instead of
      ' returning False.
      myDao.Fill(dtDataTable)
      Try
         Dim pocetRiadkov As Integer = dtDataTable.Rows.Count - 1
         ' If no row matches, the loop does not run, the caches keep their old values and True is
         ' still returned. If several rows matched, the last one would win.
         For i = 0 To pocetRiadkov
            ' Column values are copied as they are, so NULLs land in the caches as DBNull. The
            ' getters and ADD/UPDATE handle that case.
            sID_MONEY = dtDataTable.Rows(i)("ID_MONEY")
            sID_MENU = dtDataTable.Rows(i)("ID_MENU")
            sNOTE1 = dtDataTable.Rows(i)("NOTE1")
            sNOTE2 = dtDataTable.Rows(i)("NOTE2")
            sNOTE3 = dtDataTable.Rows(i)("NOTE3")
            sNOTE4 = dtDataTable.Rows(i)("NOTE4")
            sSTAMP_TICKS = dtDataTable.Rows(i)("STAMP_TICKS")
            sID_PERSON = dtDataTable.Rows(i)("ID_PERSON")
            sRANK = dtDataTable.Rows(i)("RANK")
         Next
         Return True
      Catch
         Debug.WriteLine(Err.Description)
         Debug.WriteLine(strSQL)
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Updates the currently selected record
   ''' </summary>
   Public Function UPDATE() As Boolean
      Return UPDATE(False)
   End Function

   ''' <summary>
   ''' Rewrites all nine data columns of the current key's row from the caches in one statement.
   ''' Unlike the property setters, it does not refresh STAMP_TICKS on its own.
   ''' </summary>
   Public Function UPDATE(ByVal UseSession As Boolean) As Boolean
      prikaz.Parameters.Clear()
      Dim ParamaterID_MONEY As New OleDbParameter
      Dim ParamaterID_MENU As New OleDbParameter
      Dim ParamaterNOTE1 As New OleDbParameter
      Dim ParamaterNOTE2 As New OleDbParameter
      Dim ParamaterNOTE3 As New OleDbParameter
      Dim ParamaterNOTE4 As New OleDbParameter
      Dim ParamaterSTAMP_TICKS As New OleDbParameter
      Dim ParamaterID_PERSON As New OleDbParameter
      Dim ParamaterRANK As New OleDbParameter
      strSQL = " UPDATE ZB_LIBARY_MENU_MONEY"
      strSQL &= " SET  ID_MONEY=?,ID_MENU=?,NOTE1=?,NOTE2=?,NOTE3=?,NOTE4=?,STAMP_TICKS=?,ID_PERSON=?,RANK=?"
      strSQL &= " WHERE  ID_MENU_MONEY = ?"
      prikaz.CommandText = strSQL
      If Not IsNothing(sID_MONEY) Then
         ParamaterID_MONEY.Value = sID_MONEY
      Else
         ParamaterID_MONEY.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterID_MONEY)
      If Not IsNothing(sID_MENU) Then
         ParamaterID_MENU.Value = sID_MENU
      Else
         ParamaterID_MENU.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterID_MENU)
      If Not IsNothing(sNOTE1) Then
         ParamaterNOTE1.Value = sNOTE1
      Else
         ParamaterNOTE1.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterNOTE1)
      If Not IsNothing(sNOTE2) Then
         ParamaterNOTE2.Value = sNOTE2
      Else
         ParamaterNOTE2.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterNOTE2)
      If Not IsNothing(sNOTE3) Then
         ParamaterNOTE3.Value = sNOTE3
      Else
         ParamaterNOTE3.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterNOTE3)
      If Not IsNothing(sNOTE4) Then
         ParamaterNOTE4.Value = sNOTE4
      Else
         ParamaterNOTE4.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterNOTE4)
      If Not IsNothing(sSTAMP_TICKS) Then
         ParamaterSTAMP_TICKS.Value = sSTAMP_TICKS
      Else
         ParamaterSTAMP_TICKS.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterSTAMP_TICKS)
      If Not IsNothing(sID_PERSON) Then
         ParamaterID_PERSON.Value = sID_PERSON
      Else
         ParamaterID_PERSON.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterID_PERSON)
      If Not IsNothing(sRANK) Then
         ParamaterRANK.Value = sRANK
      Else
         ParamaterRANK.Value = DBNull.Value
      End If
      prikaz.Parameters.Add(ParamaterRANK)
      ' The key is appended last to match the single "?" in the WHERE clause, after the nine SET
      ' values.
      AddKeyParameter(ID_MENU_MONEY)
      Try
         prikaz.ExecuteNonQuery()
         Return True
      Catch
         Debug.WriteLine(Err.Description)
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Checks for existance of record
   ''' </summary>
   Public Function EXISTS(ByVal ID_MENU_MONEY As String) As Boolean
      ' Counts the rows with the given key. The parameter hides the object's own key field, so the
      ' key passed in is the one checked.
      strSQL = " SELECT count(ID_MENU_MONEY) from ZB_LIBARY_MENU_MONEY"
      strSQL &= " WHERE  ID_MENU_MONEY = ?"
      prikaz.CommandText = strSQL
      prikaz.Parameters.Clear()
      AddKeyParameter(ID_MENU_MONEY)
      Try
         ' Any count above zero means the row exists. A query failure is logged and reported as
         ' False, the same answer as a missing row.
         Dim uID As Integer = prikaz.ExecuteScalar
         If uID > 0 Then Return True
         Return False
      Catch
         Debug.WriteLine(Err.Description)
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Gets all records
   ''' </summary>
   Public Function SELECTDATA() As DataTable
      strSQL = "SELECT ID_MONEY, ID_MENU, NOTE1, NOTE2, NOTE3, NOTE4, STAMP_TICKS, ID_PERSON, RANK, ID_MENU_MONEY FROM ZB_LIBARY_MENU_MONEY"
      ' Rows with negative keys, such as those produced by maxID_MENU_MONEY in SINGLE_USER mode,
      ' are left out. The rest are sorted by key.
      strSQL &= "  WHERE ID_MENU_MONEY>-1"
      strSQL &= "  ORDER BY ID_MENU_MONEY"
      prikaz.CommandText = strSQL
      myDao.SelectCommand = prikaz
      Dim dt As New DataTable
      myDao.Fill(dt)
      ' The whole table is run through O.SS.html.ConvertTableHTML_back with True before it is
      ' returned, whatever the UseHtmlEncoding setting.
      O.SS.html.ConvertTableHTML_back(dt, True)
      Return dt
   End Function

   ''' <summary>
   ''' Starts the DELETE function in a new thread.
   ''' </summary>
   Public Sub DELETEOnThread()
      ' Runs DELETE() for the current key on a background thread. FLUSH is not changed because
      ' DELETE does not depend on it.
      Threading.Thread.CurrentThread.IsBackground = True
      DELETE()
   End Sub

   ''' <summary>
   ''' Starts the ADD function in a new thread.
   ''' </summary>
   Public Sub ADDOnThread()
      ' Runs ADD() on a background thread using whatever the caches hold when the thread starts.
      Threading.Thread.CurrentThread.IsBackground = True
      ADD()
   End Sub

   ''' <summary>
   ''' Starts the UPDATE function in a new thread.
   ''' </summary>
   Public Sub UPDATEOnThread()
      ' Runs UPDATE() on a background thread, writing all cached columns for the current key.
      Threading.Thread.CurrentThread.IsBackground = True
      UPDATE()
   End Sub

End Class
