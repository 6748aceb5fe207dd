' Wraps one row of the C_STATE table, keyed by ID_STATE, and exposes its MARK, XSTATE, XSOURCE and
' XSTATE_SK columns as properties, along with table-wide queries and row commands. All SQL runs
' through the single shared command prikaz. Before each parameterised statement its positional ?
' parameters are cleared and then added again in placeholder order. The inherited FLUSH flag picks
' the mode. When it is set, each property get queries the database and each set updates that
' column at once. When it is clear, properties only read and write the private cache fields, which
' FILL loads and ADD or UPDATE persist.
Imports System.Threading
Imports O.VAR.SharedVariables
Public Class CC_STATE
	Inherits cMain
	Public strSQL As String
	''' <summary>
	''' Shared by every method. OLE DB binds ? placeholders by position, so each statement clears
	''' Parameters and adds its values in the exact order the placeholders appear.
	''' </summary>
	Public prikaz As New O.VAR.myOLEDB.Command
	''' <summary>
	''' Key of the row this instance stands for. The parameterless constructor leaves it unset until
	''' a caller assigns it.
	''' </summary>
	Public ID_STATE As Object
	''' <summary>
	''' Cached column values used when FLUSH is off. After FILL they can hold DBNull, which the
	''' getters turn into Nothing.
	''' </summary>
	Private sMARK, sXSTATE, sXSOURCE, sXSTATE_SK As Object
	Public Sub New(ByVal x_ID_STATE As String)
		ID_STATE = x_ID_STATE
		' Points the command at the local codebook connection and the server connection. Both
		' constructors do the same setup.
		prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
		prikaz.IsCodebook = True
		prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
	End Sub
	Public Sub New()
		prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
		prikaz.IsCodebook = True
		prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
	End Sub
	''' <summary>
	''' Appends an unnamed parameter, so it has to be called at the point in the sequence where the
	''' ID_STATE placeholder comes.
	''' </summary>
	Private Sub AddIDParameter(ByVal id As Object)
		Dim idParam As New System.Data.OleDb.OleDbParameter
		idParam.Value = id
		prikaz.Parameters.Add(idParam)
	End Sub
	Public Property MARK() As String
		Get
			' With FLUSH on, the value is read fresh from the database and cached. A missing row
			' or a failed query leaves the cache as Nothing.
			If FLUSH Then
			strSQL = " SELECT MARK FROM C_STATE"
			strSQL &= " WHERE "
			strSQL &= " ID_STATE = ?"
			prikaz.Parameters.Clear()
			AddIDParameter(ID_STATE)
			prikaz.CommandText = strSQL
			Try
				sMARK = prikaz.ExecuteScalar
				If sMARK Is System.DBNull.Value Then sMARK = Nothing
			Catch
				sMARK = Nothing
			End Try
			End If
			' Repeated outside the FLUSH branch because a cache loaded by FILL may still hold
			' DBNull.
			If sMARK Is System.DBNull.Value Then sMARK = Nothing
			If UseHtmlEncoding Then
				Return O.SS.html.ConvertToHTML_back(sMARK, True)
			Else
				Return sMARK
			End If
		End Get
		Set(ByVal value As String)
			' With FLUSH on, the column is written at once together with the current time in ticks
			' as STAMP_TICKS. Parameters go in the order MARK, STAMP_TICKS, ID_STATE to match the
			' placeholders.
			If FLUSH Then
			prikaz.Parameters.Clear()
				Dim myParam As New System.Data.OleDb.OleDbParameter, STAMPParam As New System.Data.OleDb.OleDbParameter
			strSQL = "UPDATE C_STATE"
				strSQL &= " SET MARK = ?,STAMP_TICKS=?"
			strSQL &= " WHERE "
					strSQL &= " ID_STATE = ?"
			prikaz.CommandText = strSQL
				' A Nothing value is sent as DBNull, so the column becomes NULL. Any other string,
				' including an empty one, is stored as given.
				If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
					myParam.Value = value
				Else
					myParam.Value = System.DBNull.Value
				End If
				STAMPParam.Value = Now.Ticks()
				prikaz.Parameters.Add(myParam)
				prikaz.Parameters.Add(STAMPParam)
				AddIDParameter(ID_STATE)
				prikaz.ExecuteNonQuery()
			Else
				' With FLUSH off only the cache changes. Nothing reaches the database until
				' UPDATE, ADD or MARKOnThread runs.
				If value Is Nothing Then
					sMARK = Nothing
				Else
					sMARK = value
				End If
			End If
		End Set
	End Property
	''' <summary>
	''' Same read and write pattern as MARK, applied to the XSTATE column.
	''' </summary>
	Public Property XSTATE() As String
		Get
			If FLUSH Then
			strSQL = " SELECT XSTATE FROM C_STATE"
			strSQL &= " WHERE "
			strSQL &= " ID_STATE = ?"
			prikaz.Parameters.Clear()
			AddIDParameter(ID_STATE)
			prikaz.CommandText = strSQL
			Try
				sXSTATE = prikaz.ExecuteScalar
				If sXSTATE Is System.DBNull.Value Then sXSTATE = Nothing
			Catch
				sXSTATE = Nothing
			End Try
			End If
			If sXSTATE Is System.DBNull.Value Then sXSTATE = Nothing
			If UseHtmlEncoding Then
				Return O.SS.html.ConvertToHTML_back(sXSTATE, True)
			Else
				Return sXSTATE
			End If
		End Get
		Set(ByVal value As String)
			If FLUSH Then
			prikaz.Parameters.Clear()
				Dim myParam As New System.Data.OleDb.OleDbParameter, STAMPParam As New System.Data.OleDb.OleDbParameter
			strSQL = "UPDATE C_STATE"
				strSQL &= " SET XSTATE = ?,STAMP_TICKS=?"
			strSQL &= " WHERE "
					strSQL &= " ID_STATE = ?"
			prikaz.CommandText = strSQL
				If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
					myParam.Value = value
				Else
					myParam.Value = System.DBNull.Value
				End If
				STAMPParam.Value = Now.Ticks()
				prikaz.Parameters.Add(myParam)
				prikaz.Parameters.Add(STAMPParam)
				AddIDParameter(ID_STATE)
				prikaz.ExecuteNonQuery()
			Else
				If value Is Nothing Then
					sXSTATE = Nothing
				Else
					sXSTATE = value
				End If
			End If
		End Set
	End Property
	''' <summary>
	''' Same read and write pattern as MARK, applied to the XSOURCE column.
	''' </summary>
	Public Property XSOURCE() As String
		Get
			If FLUSH Then
			strSQL = " SELECT XSOURCE FROM C_STATE"
			strSQL &= " WHERE "
			strSQL &= " ID_STATE = ?"
			prikaz.Parameters.Clear()
			AddIDParameter(ID_STATE)
			prikaz.CommandText = strSQL
			Try
				sXSOURCE = prikaz.ExecuteScalar
				If sXSOURCE Is System.DBNull.Value Then sXSOURCE = Nothing
			Catch
				sXSOURCE = Nothing
			End Try
			End If
			If sXSOURCE Is System.DBNull.Value Then sXSOURCE = Nothing
			If UseHtmlEncoding Then
				Return O.SS.html.ConvertToHTML_back(sXSOURCE, True)
			Else
				Return sXSOURCE
			End If
		End Get
		Set(ByVal value As String)
			If FLUSH Then
			prikaz.Parameters.Clear()
				Dim myParam As New System.Data.OleDb.OleDbParameter, STAMPParam As New System.Data.OleDb.OleDbParameter
			strSQL = "UPDATE C_STATE"
				strSQL &= " SET XSOURCE = ?,STAMP_TICKS=?"
			strSQL &= " WHERE "
					strSQL &= " ID_STATE = ?"
			prikaz.CommandText = strSQL
				If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
					myParam.Value = value
				Else
					myParam.Value = System.DBNull.Value
				End If
				STAMPParam.Value = Now.Ticks()
				prikaz.Parameters.Add(myParam)
				prikaz.Parameters.Add(STAMPParam)
				AddIDParameter(ID_STATE)
				prikaz.ExecuteNonQuery()
			Else
				If value Is Nothing Then
					sXSOURCE = Nothing
				Else
					sXSOURCE = value
				End If
			End If
		End Set
	End Property
	''' <summary>
	''' Same read and write pattern as MARK, applied to the XSTATE_SK column.
	''' </summary>
	Public Property XSTATE_SK() As String
		Get
			If FLUSH Then
			strSQL = " SELECT XSTATE_SK FROM C_STATE"
			strSQL &= " WHERE "
			strSQL &= " ID_STATE = ?"
			prikaz.Parameters.Clear()
			AddIDParameter(ID_STATE)
			prikaz.CommandText = strSQL
			Try
				sXSTATE_SK = prikaz.ExecuteScalar
				If sXSTATE_SK Is System.DBNull.Value Then sXSTATE_SK = Nothing
			Catch
				sXSTATE_SK = Nothing
			End Try
			End If
			If sXSTATE_SK Is System.DBNull.Value Then sXSTATE_SK = Nothing
			If UseHtmlEncoding Then
				Return O.SS.html.ConvertToHTML_back(sXSTATE_SK, True)
			Else
				Return sXSTATE_SK
			End If
		End Get
		Set(ByVal value As String)
			If FLUSH Then
			prikaz.Parameters.Clear()
				Dim myParam As New System.Data.OleDb.OleDbParameter, STAMPParam As New System.Data.OleDb.OleDbParameter
			strSQL = "UPDATE C_STATE"
				strSQL &= " SET XSTATE_SK = ?,STAMP_TICKS=?"
			strSQL &= " WHERE "
					strSQL &= " ID_STATE = ?"
			prikaz.CommandText = strSQL
				If Not (value Is Nothing AndAlso Not IsDBNull(value)) Then
					myParam.Value = value
				Else
					myParam.Value = System.DBNull.Value
				End If
				STAMPParam.Value = Now.Ticks()
				prikaz.Parameters.Add(myParam)
				prikaz.Parameters.Add(STAMPParam)
				AddIDParameter(ID_STATE)
				prikaz.ExecuteNonQuery()
			Else
				If value Is Nothing Then
					sXSTATE_SK = Nothing
				Else
					sXSTATE_SK = value
				End If
			End If
		End Set
	End Property
	Public ReadOnly Property maxID_STATE() As Integer
		Get
			strSQL = " SELECT max(ID_STATE)"
			strSQL &= " FROM C_STATE"
			prikaz.CommandText = strSQL
			Try
				Dim maxID As Integer
				' In SuplikReader mode the result is taken below the current minimum and forced
				' negative. For example, min 5 gives 3, which becomes -2, while min -4 gives -6.
				' In other modes the table maximum is returned.
				If Mode = O.VAR.eMode.SuplikReader Then
					strSQL = " SELECT min(ID_STATE)"
					strSQL &= " FROM C_STATE"
					prikaz.CommandText = strSQL
					maxID = prikaz.ExecuteScalar
					maxID -= 2
					If maxID >= 0 Then maxID = -2
					Return maxID
				End If
				Return prikaz.ExecuteScalar
			Catch
				Debug.Write(Err.Description)
				Return 0
			End Try
		End Get
	End Property
	Public ReadOnly Property minID_STATE() As Integer
		Get
			strSQL = " SELECT min(ID_STATE)"
			strSQL &= " FROM C_STATE"
			prikaz.CommandText = strSQL
			' On failure the Catch falls through with no Return, so the property yields the
			' Integer default of 0.
			Try
				Return prikaz.ExecuteScalar
			Catch
				Debug.Write(Err.Description)
			End Try
		End Get
	End Property
	''' <summary>
	''' Default property. con is raw WHERE text appended as is, and it may refer to the table
	''' through alias a. An empty string counts all rows. On failure the Catch falls through, so the
	''' result is 0.
	''' </summary>
	Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
		Get
		strSQL = " SELECT count(*) "
			strSQL &= " FROM C_STATE a "
			If con <> "" Then strSQL &= " WHERE " & con
		prikaz.CommandText = strSQL
		Try
			Return prikaz.ExecuteScalar
		Catch
			Debug.Write(Err.Description)
		End Try
		End Get
	End Property
	Public Sub MARKOnThread()
		System.Threading.Thread.CurrentThread.IsBackground = True
		' FLUSH is forced on only for the setter call so the cached MARK is written to the
		' database. It is then restored, leaving the instance's mode as it was.
		Dim old_FLUSH As Boolean = FLUSH
		FLUSH = True
		MARK = sMARK
		FLUSH = old_FLUSH
	End Sub
	''' <summary>
	''' Same as MARKOnThread, writing the cached XSTATE.
	''' </summary>
	Public Sub XSTATEOnThread()
		System.Threading.Thread.CurrentThread.IsBackground = True
		Dim old_FLUSH As Boolean = FLUSH
		FLUSH = True
		XSTATE = sXSTATE
		FLUSH = old_FLUSH
	End Sub
	''' <summary>
	''' Same as MARKOnThread, writing the cached XSOURCE.
	''' </summary>
	Public Sub XSOURCEOnThread()
		System.Threading.Thread.CurrentThread.IsBackground = True
		Dim old_FLUSH As Boolean = FLUSH
		FLUSH = True
		XSOURCE = sXSOURCE
		FLUSH = old_FLUSH
	End Sub
	''' <summary>
	''' Same as MARKOnThread, writing the cached XSTATE_SK.
	''' </summary>
	Public Sub XSTATE_SKOnThread()
		System.Threading.Thread.CurrentThread.IsBackground = True
		Dim old_FLUSH As Boolean = FLUSH
		FLUSH = True
		XSTATE_SK = sXSTATE_SK
		FLUSH = old_FLUSH
	End Sub
	Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
		strSQL = " INSERT INTO C_STATE(MARK, XSTATE, XSOURCE, XSTATE_SK, ID_STATE)"
		' The new key is spliced in as a quoted literal with single quotes doubled, while the
		' source key is bound as a parameter. The four data columns are copied from the source
		' row, and any error returns False.
		strSQL &= " SELECT MARK, XSTATE, XSOURCE, XSTATE_SK, '" & Replace(destinationID, "'", "''") & "' FROM C_STATE"
		strSQL &= "  WHERE ID_STATE = ?"
		prikaz.Parameters.Clear()
		AddIDParameter(sourceID)
		Try
			prikaz.CommandText = strSQL
			prikaz.ExecuteNonQuery()
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function
	''' <summary>
	''' Removes the row for this instance's ID_STATE. Errors are written to debug output and
	''' reported as False.
	''' </summary>
	Public Function DELETE() As Boolean
		strSQL = " DELETE FROM C_STATE"
		strSQL &= " WHERE  ID_STATE = ?"
		prikaz.Parameters.Clear()
		AddIDParameter(ID_STATE)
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
	''' The parameter shadows the field, so this deletes the given key and leaves the instance's
	''' ID_STATE untouched.
	''' </summary>
	Public Function DELETE(ByVal ID_STATE As String) As Boolean
		strSQL = " DELETE FROM C_STATE"
		strSQL = strSQL & " WHERE  ID_STATE = ?"
		prikaz.Parameters.Clear()
		AddIDParameter(ID_STATE)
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
	''' Empties the whole table. It takes no parameters, and any error is reported as False.
	''' </summary>
	Public Function DELETEALL() As Boolean
		strSQL = "DELETE FROM C_STATE"
		Try
			prikaz.CommandText = strSQL
			prikaz.ExecuteNonQuery()
			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function
	Public Function ADD() As Boolean
		prikaz.Parameters.Clear()
		Dim ID_STATEParam As New System.Data.OleDb.OleDbParameter, sMARKParam As New System.Data.OleDb.OleDbParameter, sXSTATEParam As New System.Data.OleDb.OleDbParameter, sXSOURCEParam As New System.Data.OleDb.OleDbParameter, sXSTATE_SKParam As New System.Data.OleDb.OleDbParameter
		' Inserts the cached values as a new row. The five parameters are added in column-list
		' order with the key last, and a Nothing cache becomes NULL.
		strSQL = " INSERT INTO C_STATE(MARK, XSTATE, XSOURCE, XSTATE_SK, ID_STATE)"
		strSQL &= " VALUES (?, ?, ?, ?, ?)"
		prikaz.CommandText = strSQL
		If Not (sMARK Is Nothing AndAlso Not IsDBNull(sMARK)) Then
			sMARKParam.Value = sMARK
		Else
			sMARKParam.Value = System.DBNull.Value
		End If
		prikaz.Parameters.Add(sMARKParam)
		If Not (sXSTATE Is Nothing AndAlso Not IsDBNull(sXSTATE)) Then
			sXSTATEParam.Value = sXSTATE
		Else
			sXSTATEParam.Value = System.DBNull.Value
		End If
		prikaz.Parameters.Add(sXSTATEParam)
		If Not (sXSOURCE Is Nothing AndAlso Not IsDBNull(sXSOURCE)) Then
			sXSOURCEParam.Value = sXSOURCE
		Else
			sXSOURCEParam.Value = System.DBNull.Value
		End If
		prikaz.Parameters.Add(sXSOURCEParam)
		If Not (sXSTATE_SK Is Nothing AndAlso Not IsDBNull(sXSTATE_SK)) Then
			sXSTATE_SKParam.Value = sXSTATE_SK
		Else
			sXSTATE_SKParam.Value = System.DBNull.Value
		End If
		prikaz.Parameters.Add(sXSTATE_SKParam)
		ID_STATEParam.Value = ID_STATE
		prikaz.Parameters.Add(ID_STATEParam)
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
	''' Loads the cache from the row with this ID_STATE. If several rows match, the last one wins,
	''' and if none match the cache keeps its earlier values. Errors raised by myDao.Fill occur
	''' before the Try and go to the caller.
	''' </summary>
	Public Function FILL() As Boolean
		strSQL = " SELECT MARK, XSTATE, XSOURCE, XSTATE_SK, ID_STATE FROM C_STATE"
		prikaz.CommandText = strSQL
		strSQL &= " WHERE "
		strSQL &= " ID_STATE = ?"
		prikaz.Parameters.Clear()
		AddIDParameter(ID_STATE)
		prikaz.CommandText = strSQL
		myDao.SelectCommand = prikaz
		Dim dtAble As New System.Data.DataTable
		myDao.Fill(dtAble)
		Try
			Dim cc As Integer
			For cc = 0 To dtAble.Rows.Count - 1
				sMARK = dtAble.Rows.Item(cc).Item("MARK")
				sXSTATE = dtAble.Rows.Item(cc).Item("XSTATE")
				sXSOURCE = dtAble.Rows.Item(cc).Item("XSOURCE")
				sXSTATE_SK = dtAble.Rows.Item(cc).Item("XSTATE_SK")
			Next
			Return True
		Catch
			Debug.WriteLine(Err.Description)
			Debug.WriteLine(strSQL)
			Return False
		End Try
	End Function
	''' <summary>
	''' Writes all four cached values back to the row with this ID_STATE in one statement. The key
	''' parameter goes last to match the WHERE clause.
	''' </summary>
	Public Function UPDATE() As Boolean
		prikaz.Parameters.Clear()
		Dim sMARKParam As New System.Data.OleDb.OleDbParameter, sXSTATEParam As New System.Data.OleDb.OleDbParameter, sXSOURCEParam As New System.Data.OleDb.OleDbParameter, sXSTATE_SKParam As New System.Data.OleDb.OleDbParameter
		strSQL = " UPDATE C_STATE"
		strSQL &= " SET  MARK=?,XSTATE=?,XSOURCE=?,XSTATE_SK=?"
		strSQL &= " WHERE  ID_STATE = ?"
		prikaz.CommandText = strSQL
		If Not (sMARK Is Nothing AndAlso Not IsDBNull(sMARK)) Then
			sMARKParam.Value = sMARK
		Else
			sMARKParam.Value = System.DBNull.Value
		End If
		prikaz.Parameters.Add(sMARKParam)
		If Not (sXSTATE Is Nothing AndAlso Not IsDBNull(sXSTATE)) Then
			sXSTATEParam.Value = sXSTATE
		Else
			sXSTATEParam.Value = System.DBNull.Value
		End If
		prikaz.Parameters.Add(sXSTATEParam)
		If Not (sXSOURCE Is Nothing AndAlso Not IsDBNull(sXSOURCE)) Then
			sXSOURCEParam.Value = sXSOURCE
		Else
			sXSOURCEParam.Value = System.DBNull.Value
		End If
		prikaz.Parameters.Add(sXSOURCEParam)
		If Not (sXSTATE_SK Is Nothing AndAlso Not IsDBNull(sXSTATE_SK)) Then
			sXSTATE_SKParam.Value = sXSTATE_SK
		Else
			sXSTATE_SKParam.Value = System.DBNull.Value
		End If
		prikaz.Parameters.Add(sXSTATE_SKParam)
		AddIDParameter(ID_STATE)
		Try
			prikaz.ExecuteNonQuery()
			Return True
		Catch
			Debug.WriteLine(Err.Description)
			Return False
		End Try
	End Function
	''' <summary>
	''' Counts rows with the given key. Any positive count gives True, and a query error also
	''' reports False.
	''' </summary>
	Public Function EXISTS(ByVal ID_STATE As String) As Boolean
		strSQL = " SELECT count(ID_STATE) from C_STATE"
		strSQL = strSQL & " WHERE  ID_STATE = ?"
		prikaz.Parameters.Clear()
		AddIDParameter(ID_STATE)
		prikaz.CommandText = strSQL
		Try
			Dim result As Integer = prikaz.ExecuteScalar
			If result > 0 Then Return True
			Return False
		Catch
			Debug.WriteLine(Err.Description)
			Return False
		End Try
	End Function
	Public Function SELECTDATA() As DataTable
		strSQL = "SELECT MARK, XSTATE, XSOURCE, XSTATE_SK, ID_STATE FROM C_STATE"
		' Rows with negative keys, such as those maxID_STATE returns in SuplikReader mode, are
		' left out. The whole table is then passed through ConvertTableHTML_back before it is
		' returned.
		strSQL &= "  WHERE ID_STATE>-1"
		strSQL &= "  ORDER BY ID_STATE"
		prikaz.CommandText = strSQL
		myDao.SelectCommand = prikaz
		Dim dtAble As New System.Data.DataTable
		myDao.Fill(dtAble)
		O.SS.html.ConvertTableHTML_back(dtAble, True)
		Return dtAble
	End Function
	''' <summary>
	''' Thread entry points mark the thread as background so it won't keep the process alive, then
	''' run DELETE, ADD or UPDATE. Their Boolean results are discarded.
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
