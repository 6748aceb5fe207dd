Imports O.STORAGE.codebook
Imports O.VAR
Imports O.VAR.SharedVariables.ConverTable
Imports O.SS
Imports System.Data.OleDb

''' <summary>
''' Maps rows of table C_KS, keyed by ID_KS, to an object. Each text column has a property that
''' either reads and writes the database directly (when FLUSH is set) or works on a cached field.
''' FILL loads the whole cache, and ADD and UPDATE write it back in one statement. All SQL runs
''' through the single prikaz command using positional ? parameters.
''' </summary>
Public Class CC_KS
  Inherits cMain
  ''' <summary>
  ''' Holds the text of the statement built most recently; every method overwrites it, and ADD and
  ''' FILL print it to debug output when they fail.
  ''' </summary>
  Public strSQL As String
  ''' <summary>
  ''' One command object is shared by every method. Each method replaces CommandText, and most clear
  ''' Parameters first, so two calls running at once on one instance would share the same parameter
  ''' list.
  ''' </summary>
  Public prikaz As New myOLEDB.Command
  ''' <summary>
  ''' Key of the row this instance stands for. It is untyped and is passed as-is into each WHERE
  ''' ID_KS = ? parameter, so it must be assigned before any keyed call.
  ''' </summary>
  Public ID_KS
  ''' <summary>
  ''' The cached column fields are declared without a type, so they are Object and can hold
  ''' DBNull.Value exactly as FILL reads it; the getters turn that into Nothing.
  ''' </summary>
  Private sNAZ_KS
  Private sKOD_KS
  Private sPOZN1
  Private sPOZN2
  Private sPOZN3
  Private sPOZN4
  Private sSTAMP_TICKS

  ''' <summary>
  ''' Binds the instance to an existing key and sets up the shared command the same way the
  ''' parameterless constructor does.
  ''' </summary>
  Public Sub New(ByVal x_ID_KS As String)
    ID_KS = x_ID_KS
    prikaz.ConnectionLocal = VAR.Connect.ConnectionCiselnik
    prikaz.IsCodebook = True
    prikaz.ConnectionServer = VAR.Connect.ConnectionServer
  End Sub

  ''' <summary>
  ''' Leaves ID_KS unset, so it has to be assigned before the properties, FILL, ADD, UPDATE or
  ''' DELETE are used.
  ''' </summary>
  Public Sub New()
    prikaz.ConnectionLocal = VAR.Connect.ConnectionCiselnik
    prikaz.IsCodebook = True
    prikaz.ConnectionServer = VAR.Connect.ConnectionServer
  End Sub

  Public Property NAZ_KS As String
    Get
      ' With FLUSH set, the getter fetches the column fresh from the database; otherwise it
      ' returns the cached value from FILL or from the setter.
      If Me.FLUSH Then

        prikaz.Parameters.Clear()
        strSQL = " SELECT NAZ_KS FROM C_KS"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL
        AddIdParameter(ID_KS)
        Try
          ' ExecuteScalar gives Nothing when no row matches and DBNull.Value when the column is
          ' NULL, and both end up as Nothing. Any query error also yields Nothing instead of
          ' throwing.
          sNAZ_KS = prikaz.ExecuteScalar()
          If sNAZ_KS Is DBNull.Value Then sNAZ_KS = Nothing
        Catch
          sNAZ_KS = Nothing
        End Try
      End If
      ' This check is needed for the cached path, because FILL stores DBNull.Value straight from
      ' the row.
      If sNAZ_KS Is DBNull.Value Then sNAZ_KS = Nothing
      ' UseHtmlEncoding and html come from cMain; when the switch is on, the value is passed
      ' through ConvertToHTML_back before it is returned.
      If UseHtmlEncoding Then
        Return html.ConvertToHTML_back(sNAZ_KS, True)
      Else
        Return sNAZ_KS
      End If
    End Get
    Set(ByVal Value As String)
      If Me.FLUSH Then
        prikaz.Parameters.Clear()
        ' NullValue is False only when Value is Nothing. For example, Value "abc" gives True and
        ' binds "abc", an empty string "" also gives True and is stored as an empty string, and
        ' Nothing gives False, which binds DBNull and sets the column to NULL.
        Dim NullValue As Boolean = IIf(Value Is Nothing And Not (IsDBNull(Value)), 0, 1)

        strSQL = "UPDATE C_KS"
        ' Every single-column write also sets STAMP_TICKS to the current Date.Now.Ticks.
        strSQL = strSQL & " SET NAZ_KS = ?,STAMP_TICKS=?"
        strSQL = strSQL & " WHERE "

        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL

        ' These local parameter variables reuse the field names and hide the fields inside this
        ' block, so a direct database write leaves the cached sNAZ_KS unchanged.
        Dim sNAZ_KS As OleDbParameter
        sNAZ_KS = New OleDbParameter
        Dim sSTAMP_TICKS As OleDbParameter
        sSTAMP_TICKS = New OleDbParameter

        If NullValue Then sNAZ_KS.Value = Value
        If Not NullValue Then sNAZ_KS.Value = DBNull.Value


        sSTAMP_TICKS.Value = Date.Now.Ticks
        ' Parameters are added in placeholder order: the value, then the stamp, then the key
        ' through AddIdParameter.
        prikaz.Parameters.Add(sNAZ_KS)
        prikaz.Parameters.Add(sSTAMP_TICKS)
        AddIdParameter(ID_KS)
        ' Unlike the getter, this write has no Try, so a database error reaches the caller.
        prikaz.ExecuteNonQuery()
      Else
        ' Without FLUSH only the cache changes; ADD, UPDATE or NAZ_KSOnThread later write it to
        ' the database.
        If Value Is Nothing Then
          sNAZ_KS = Nothing
        Else
          sNAZ_KS = Value
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Follows the same read and write pattern as NAZ_KS, applied to column KOD_KS.
  ''' </summary>
  Public Property KOD_KS As String
    Get
      If Me.FLUSH Then

        prikaz.Parameters.Clear()
        strSQL = " SELECT KOD_KS FROM C_KS"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL
        AddIdParameter(ID_KS)
        Try
          sKOD_KS = prikaz.ExecuteScalar()
          If sKOD_KS Is DBNull.Value Then sKOD_KS = Nothing
        Catch
          sKOD_KS = Nothing
        End Try
      End If
      If sKOD_KS Is DBNull.Value Then sKOD_KS = Nothing
      If UseHtmlEncoding Then
        Return html.ConvertToHTML_back(sKOD_KS, True)
      Else
        Return sKOD_KS
      End If
    End Get
    Set(ByVal Value As String)
      If Me.FLUSH Then
        prikaz.Parameters.Clear()
        Dim NullValue As Boolean = IIf(Value Is Nothing And Not (IsDBNull(Value)), 0, 1)

        strSQL = "UPDATE C_KS"
        strSQL = strSQL & " SET KOD_KS = ?,STAMP_TICKS=?"
        strSQL = strSQL & " WHERE "

        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL

        Dim sKOD_KS As OleDbParameter
        sKOD_KS = New OleDbParameter
        Dim sSTAMP_TICKS As OleDbParameter
        sSTAMP_TICKS = New OleDbParameter

        If NullValue Then sKOD_KS.Value = Value
        If Not NullValue Then sKOD_KS.Value = DBNull.Value


        sSTAMP_TICKS.Value = Date.Now.Ticks
        prikaz.Parameters.Add(sKOD_KS)
        prikaz.Parameters.Add(sSTAMP_TICKS)
        AddIdParameter(ID_KS)
        prikaz.ExecuteNonQuery()
      Else
        If Value Is Nothing Then
          sKOD_KS = Nothing
        Else
          sKOD_KS = Value
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Follows the same pattern for POZN1; POZN2, POZN3 and POZN4 below repeat it, each for its own
  ''' column.
  ''' </summary>
  Public Property POZN1 As String
    Get
      If Me.FLUSH Then

        prikaz.Parameters.Clear()
        strSQL = " SELECT POZN1 FROM C_KS"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL
        AddIdParameter(ID_KS)
        Try
          sPOZN1 = prikaz.ExecuteScalar()
          If sPOZN1 Is DBNull.Value Then sPOZN1 = Nothing
        Catch
          sPOZN1 = Nothing
        End Try
      End If
      If sPOZN1 Is DBNull.Value Then sPOZN1 = Nothing
      If UseHtmlEncoding Then
        Return html.ConvertToHTML_back(sPOZN1, True)
      Else
        Return sPOZN1
      End If
    End Get
    Set(ByVal Value As String)
      If Me.FLUSH Then
        prikaz.Parameters.Clear()
        Dim NullValue As Boolean = IIf(Value Is Nothing And Not (IsDBNull(Value)), 0, 1)

        strSQL = "UPDATE C_KS"
        strSQL = strSQL & " SET POZN1 = ?,STAMP_TICKS=?"
        strSQL = strSQL & " WHERE "

        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL

        Dim sPOZN1 As OleDbParameter
        sPOZN1 = New OleDbParameter
        Dim sSTAMP_TICKS As OleDbParameter
        sSTAMP_TICKS = New OleDbParameter

        If NullValue Then sPOZN1.Value = Value
        If Not NullValue Then sPOZN1.Value = DBNull.Value


        sSTAMP_TICKS.Value = Date.Now.Ticks
        prikaz.Parameters.Add(sPOZN1)
        prikaz.Parameters.Add(sSTAMP_TICKS)
        AddIdParameter(ID_KS)
        prikaz.ExecuteNonQuery()
      Else
        If Value Is Nothing Then
          sPOZN1 = Nothing
        Else
          sPOZN1 = Value
        End If
      End If
    End Set
  End Property

  Public Property POZN2 As String
    Get
      If Me.FLUSH Then

        prikaz.Parameters.Clear()
        strSQL = " SELECT POZN2 FROM C_KS"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL
        AddIdParameter(ID_KS)
        Try
          sPOZN2 = prikaz.ExecuteScalar()
          If sPOZN2 Is DBNull.Value Then sPOZN2 = Nothing
        Catch
          sPOZN2 = Nothing
        End Try
      End If
      If sPOZN2 Is DBNull.Value Then sPOZN2 = Nothing
      If UseHtmlEncoding Then
        Return html.ConvertToHTML_back(sPOZN2, True)
      Else
        Return sPOZN2
      End If
    End Get
    Set(ByVal Value As String)
      If Me.FLUSH Then
        prikaz.Parameters.Clear()
        Dim NullValue As Boolean = IIf(Value Is Nothing And Not (IsDBNull(Value)), 0, 1)

        strSQL = "UPDATE C_KS"
        strSQL = strSQL & " SET POZN2 = ?,STAMP_TICKS=?"
        strSQL = strSQL & " WHERE "

        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL

        Dim sPOZN2 As OleDbParameter
        sPOZN2 = New OleDbParameter
        Dim sSTAMP_TICKS As OleDbParameter
        sSTAMP_TICKS = New OleDbParameter

        If NullValue Then sPOZN2.Value = Value
        If Not NullValue Then sPOZN2.Value = DBNull.Value


        sSTAMP_TICKS.Value = Date.Now.Ticks
        prikaz.Parameters.Add(sPOZN2)
        prikaz.Parameters.Add(sSTAMP_TICKS)
        AddIdParameter(ID_KS)
        prikaz.ExecuteNonQuery()
      Else
        If Value Is Nothing Then
          sPOZN2 = Nothing
        Else
          sPOZN2 = Value
        End If
      End If
    End Set
  End Property

  Public Property POZN3 As String
    Get
      If Me.FLUSH Then

        prikaz.Parameters.Clear()
        strSQL = " SELECT POZN3 FROM C_KS"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL
        AddIdParameter(ID_KS)
        Try
          sPOZN3 = prikaz.ExecuteScalar()
          If sPOZN3 Is DBNull.Value Then sPOZN3 = Nothing
        Catch
          sPOZN3 = Nothing
        End Try
      End If
      If sPOZN3 Is DBNull.Value Then sPOZN3 = Nothing
      If UseHtmlEncoding Then
        Return html.ConvertToHTML_back(sPOZN3, True)
      Else
        Return sPOZN3
      End If
    End Get
    Set(ByVal Value As String)
      If Me.FLUSH Then
        prikaz.Parameters.Clear()
        Dim NullValue As Boolean = IIf(Value Is Nothing And Not (IsDBNull(Value)), 0, 1)

        strSQL = "UPDATE C_KS"
        strSQL = strSQL & " SET POZN3 = ?,STAMP_TICKS=?"
        strSQL = strSQL & " WHERE "

        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL

        Dim sPOZN3 As OleDbParameter
        sPOZN3 = New OleDbParameter
        Dim sSTAMP_TICKS As OleDbParameter
        sSTAMP_TICKS = New OleDbParameter

        If NullValue Then sPOZN3.Value = Value
        If Not NullValue Then sPOZN3.Value = DBNull.Value


        sSTAMP_TICKS.Value = Date.Now.Ticks
        prikaz.Parameters.Add(sPOZN3)
        prikaz.Parameters.Add(sSTAMP_TICKS)
        AddIdParameter(ID_KS)
        prikaz.ExecuteNonQuery()
      Else
        If Value Is Nothing Then
          sPOZN3 = Nothing
        Else
          sPOZN3 = Value
        End If
      End If
    End Set
  End Property

  Public Property POZN4 As String
    Get
      If Me.FLUSH Then

        prikaz.Parameters.Clear()
        strSQL = " SELECT POZN4 FROM C_KS"
        strSQL = strSQL & " WHERE "
        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL
        AddIdParameter(ID_KS)
        Try
          sPOZN4 = prikaz.ExecuteScalar()
          If sPOZN4 Is DBNull.Value Then sPOZN4 = Nothing
        Catch
          sPOZN4 = Nothing
        End Try
      End If
      If sPOZN4 Is DBNull.Value Then sPOZN4 = Nothing
      If UseHtmlEncoding Then
        Return html.ConvertToHTML_back(sPOZN4, True)
      Else
        Return sPOZN4
      End If
    End Get
    Set(ByVal Value As String)
      If Me.FLUSH Then
        prikaz.Parameters.Clear()
        Dim NullValue As Boolean = IIf(Value Is Nothing And Not (IsDBNull(Value)), 0, 1)

        strSQL = "UPDATE C_KS"
        strSQL = strSQL & " SET POZN4 = ?,STAMP_TICKS=?"
        strSQL = strSQL & " WHERE "

        strSQL = strSQL & " ID_KS = ?"

        prikaz.CommandText = strSQL

        Dim sPOZN4 As OleDbParameter
        sPOZN4 = New OleDbParameter
        Dim sSTAMP_TICKS As OleDbParameter
        sSTAMP_TICKS = New OleDbParameter

        If NullValue Then sPOZN4.Value = Value
        If Not NullValue Then sPOZN4.Value = DBNull.Value


        sSTAMP_TICKS.Value = Date.Now.Ticks
        prikaz.Parameters.Add(sPOZN4)
        prikaz.Parameters.Add(sSTAMP_TICKS)
        AddIdParameter(ID_KS)
        prikaz.ExecuteNonQuery()
      Else
        If Value Is Nothing Then
          sPOZN4 = Nothing
        Else
          sPOZN4 = Value
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Reading this returns the current ticks (100-nanosecond intervals) and also stores them in
  ''' sSTAMP_TICKS, so a later ADD or UPDATE writes this fresh stamp instead of the one FILL loaded.
  ''' </summary>
  Public ReadOnly Property STAMP_TICKS As Long
    Get
      sSTAMP_TICKS = Date.Now.Ticks
      Return sSTAMP_TICKS
    End Get
  End Property

  Public ReadOnly Property maxID_KS As Integer
    Get
      strSQL = " SELECT max(ID_KS)"
      strSQL = strSQL & " FROM C_KS"
      prikaz.CommandText = strSQL
      Try
        ' In NEXTVERSION mode the result is a new key below all existing ones, and it is never
        ' above -2. For example, a minimum of 5 gives 3, which is then forced to -2, while a
        ' minimum of -4 gives -6, which is returned as is.
        If O.VAR.SharedVariables.Mode = eMode.NEXTVERSION Then
          strSQL = " SELECT min(ID_KS)"
          strSQL = strSQL & " FROM C_KS"
          prikaz.CommandText = strSQL
          Dim Min As Integer
          ' On an empty table min returns DBNull, the conversion to Integer throws, and the Catch
          ' returns 0.
          Min = prikaz.ExecuteScalar()
          Min = Min - 2
          If Min >= 0 Then Min = -2
          Return Min
        End If
        ' Outside NEXTVERSION mode this returns the highest existing key; an empty table fails the
        ' same conversion and yields 0.
        Return prikaz.ExecuteScalar()
      Catch
        Debug.Write(Err.Description)
        Return 0
      End Try
    End Get
  End Property

  ''' <summary>
  ''' Returns the lowest key. On an error no value is returned explicitly, so the caller gets the
  ''' Integer default of 0.
  ''' </summary>
  Public ReadOnly Property minID_KS As Integer
    Get
      strSQL = " SELECT min(ID_KS)"
      strSQL = strSQL & " FROM C_KS"
      prikaz.CommandText = strSQL
      Try
        Return prikaz.ExecuteScalar()
      Catch
        Debug.Write(Err.Description)
      End Try
    End Get
  End Property

  ''' <summary>
  ''' The con string is appended word for word after WHERE, and the table is aliased as a, so a
  ''' condition can use a.column. An empty string counts every row, and an error gives 0.
  ''' </summary>
  Public ReadOnly Property RecordCount(ByVal con As String) As Integer
    Get
      strSQL = " SELECT count(*) "
      strSQL = strSQL & " FROM C_KS a "
      If Not con = "" Then strSQL = strSQL & " WHERE " & con
      prikaz.CommandText = strSQL
      Try
        Return prikaz.ExecuteScalar()
      Catch
        Debug.Write(Err.Description)
      End Try
    End Get
  End Property

  ''' <summary>
  ''' Meant as a thread entry point. It marks the thread as background so it does not keep the
  ''' process alive, forces FLUSH so the setter writes the cached value to the database, and then
  ''' restores FLUSH. A cached Nothing is written as NULL.
  ''' </summary>
  Public Sub NAZ_KSOnThread()
    System.Threading.Thread.CurrentThread.IsBackground = True
    Dim tmpFLUSH = FLUSH
    FLUSH = True
    NAZ_KS = sNAZ_KS
    FLUSH = tmpFLUSH
  End Sub


  ''' <summary>
  ''' Works like NAZ_KSOnThread for KOD_KS; the POZN variants below do the same for their own
  ''' columns.
  ''' </summary>
  Public Sub KOD_KSOnThread()
    System.Threading.Thread.CurrentThread.IsBackground = True
    Dim tmpFLUSH = FLUSH
    FLUSH = True
    KOD_KS = sKOD_KS
    FLUSH = tmpFLUSH
  End Sub


  Public Sub POZN1OnThread()
    System.Threading.Thread.CurrentThread.IsBackground = True
    Dim tmpFLUSH = FLUSH
    FLUSH = True
    POZN1 = sPOZN1
    FLUSH = tmpFLUSH
  End Sub


  Public Sub POZN2OnThread()
    System.Threading.Thread.CurrentThread.IsBackground = True
    Dim tmpFLUSH = FLUSH
    FLUSH = True
    POZN2 = sPOZN2
    FLUSH = tmpFLUSH
  End Sub


  Public Sub POZN3OnThread()
    System.Threading.Thread.CurrentThread.IsBackground = True
    Dim tmpFLUSH = FLUSH
    FLUSH = True
    POZN3 = sPOZN3
    FLUSH = tmpFLUSH
  End Sub


  Public Sub POZN4OnThread()
    System.Threading.Thread.CurrentThread.IsBackground = True
    Dim tmpFLUSH = FLUSH
    FLUSH = True
    POZN4 = sPOZN4
    FLUSH = tmpFLUSH
  End Sub

  ''' <summary>
  ''' Duplicates the row with key sourceID under key destinationID, copying STAMP_TICKS unchanged.
  ''' It returns False on any error.
  ''' </summary>
  Public Function COPY(sourceID As String, destinationID As String) As Boolean

    strSQL = " INSERT INTO C_KS(NAZ_KS, KOD_KS, POZN1, POZN2, POZN3, POZN4, STAMP_TICKS, ID_KS)"
    strSQL = strSQL & " SELECT NAZ_KS, KOD_KS, POZN1, POZN2, POZN3, POZN4, STAMP_TICKS, ?" & " FROM C_KS"
    strSQL = strSQL & "  WHERE ID_KS = ?"
    Try
      prikaz.Parameters.Clear()
      prikaz.CommandText = strSQL
      ' The destination key is bound first because its ? sits in the SELECT list before the WHERE
      ' ?; OleDb binds by position, so swapping the two calls would change which row is read and
      ' which key is written.
      AddIdParameter(destinationID)
      AddIdParameter(sourceID)
      prikaz.ExecuteNonQuery()
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Deletes the row with this instance's ID_KS. True means only that the statement ran, even if no
  ''' row matched.
  ''' </summary>
  Public Function DELETE() As Boolean

    prikaz.Parameters.Clear()
    strSQL = " DELETE FROM C_KS"
    strSQL = strSQL & " WHERE " & " ID_KS = ?"

    prikaz.CommandText = strSQL
    AddIdParameter(ID_KS)
    Try
      prikaz.ExecuteNonQuery()
      Return True
    Catch
      Debug.WriteLine(Err.Description)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' This parameter hides the field, so the key given here is deleted and the instance's own ID_KS
  ''' is ignored.
  ''' </summary>
  Public Function DELETE(ByVal ID_KS As String) As Boolean

    prikaz.Parameters.Clear()
    strSQL = " DELETE FROM C_KS"
    strSQL = strSQL & " WHERE " & " ID_KS = ?"

    prikaz.CommandText = strSQL
    AddIdParameter(ID_KS)
    Try
      prikaz.ExecuteNonQuery()
      Return True
    Catch
      Debug.WriteLine(Err.Description)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Removes every row of C_KS; the statement has no placeholders.
  ''' </summary>
  Public Function DELETEALL() As Boolean

    strSQL = "DELETE FROM C_KS"
    Try
      prikaz.CommandText = strSQL
      prikaz.ExecuteNonQuery()
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Inserts the cached field values as a new row under ID_KS. Parameters are appended in the same
  ''' order as the column list, with the key last.
  ''' </summary>
  Public Function ADD() As Boolean
    prikaz.Parameters.Clear()
    Dim pNAZ_KS As OleDbParameter
    pNAZ_KS = New OleDbParameter
    Dim pKOD_KS As OleDbParameter
    pKOD_KS = New OleDbParameter
    Dim pPOZN1 As OleDbParameter
    pPOZN1 = New OleDbParameter
    Dim pPOZN2 As OleDbParameter
    pPOZN2 = New OleDbParameter
    Dim pPOZN3 As OleDbParameter
    pPOZN3 = New OleDbParameter
    Dim pPOZN4 As OleDbParameter
    pPOZN4 = New OleDbParameter
    Dim pSTAMP_TICKS As OleDbParameter
    pSTAMP_TICKS = New OleDbParameter

    Dim pID_KS As OleDbParameter
    pID_KS = New OleDbParameter

    strSQL = " INSERT INTO C_KS(NAZ_KS, KOD_KS, POZN1, POZN2, POZN3, POZN4, STAMP_TICKS, ID_KS)"
    strSQL = strSQL & " VALUES (?, ?, ?, ?, ?, ?, ?, ?)"

    prikaz.CommandText = strSQL

    ' Uses the same NullValue rule as the setters. A cached DBNull from FILL is not Nothing, so
    ' NullValue is True and DBNull passes through unchanged; both cases store NULL.
    Dim NullValue As Boolean = IIf(sNAZ_KS Is Nothing And Not (IsDBNull(sNAZ_KS)), 0, 1)
    If NullValue Then pNAZ_KS.Value = sNAZ_KS
    If Not NullValue Then pNAZ_KS.Value = DBNull.Value

    prikaz.Parameters.Add(pNAZ_KS)

    NullValue = IIf(sKOD_KS Is Nothing And Not (IsDBNull(sKOD_KS)), 0, 1)
    If NullValue Then pKOD_KS.Value = sKOD_KS
    If Not NullValue Then pKOD_KS.Value = DBNull.Value

    prikaz.Parameters.Add(pKOD_KS)

    NullValue = IIf(sPOZN1 Is Nothing And Not (IsDBNull(sPOZN1)), 0, 1)
    If NullValue Then pPOZN1.Value = sPOZN1
    If Not NullValue Then pPOZN1.Value = DBNull.Value

    prikaz.Parameters.Add(pPOZN1)

    NullValue = IIf(sPOZN2 Is Nothing And Not (IsDBNull(sPOZN2)), 0, 1)
    If NullValue Then pPOZN2.Value = sPOZN2
    If Not NullValue Then pPOZN2.Value = DBNull.Value

    prikaz.Parameters.Add(pPOZN2)

    NullValue = IIf(sPOZN3 Is Nothing And Not (IsDBNull(sPOZN3)), 0, 1)
    If NullValue Then pPOZN3.Value = sPOZN3
    If Not NullValue Then pPOZN3.Value = DBNull.Value

    prikaz.Parameters.Add(pPOZN3)

    NullValue = IIf(sPOZN4 Is Nothing And Not (IsDBNull(sPOZN4)), 0, 1)
    If NullValue Then pPOZN4.Value = sPOZN4
    If Not NullValue Then pPOZN4.Value = DBNull.Value

    prikaz.Parameters.Add(pPOZN4)

    ' sSTAMP_TICKS stays Nothing unless FILL loaded it or STAMP_TICKS was read, so a new instance
    ' inserts a NULL stamp.
    NullValue = IIf(sSTAMP_TICKS Is Nothing And Not (IsDBNull(sSTAMP_TICKS)), 0, 1)
    If NullValue Then pSTAMP_TICKS.Value = sSTAMP_TICKS
    If Not NullValue Then pSTAMP_TICKS.Value = DBNull.Value

    prikaz.Parameters.Add(pSTAMP_TICKS)

    ' Binding the key directly here has the same effect as calling AddIdParameter.
    pID_KS.Value = ID_KS

    prikaz.Parameters.Add(pID_KS)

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
  ''' Loads every column of the row with key ID_KS into the cache without HTML conversion; the
  ''' getters convert on read.
  ''' </summary>
  Public Function FILL() As Boolean

    prikaz.Parameters.Clear()
    strSQL = " SELECT NAZ_KS, KOD_KS, POZN1, POZN2, POZN3, POZN4, STAMP_TICKS, ID_KS FROM C_KS"
    prikaz.CommandText = strSQL
    strSQL = strSQL & " WHERE " & " ID_KS = ?"
    prikaz.CommandText = strSQL
    AddIdParameter(ID_KS)
    myDao.SelectCommand = prikaz
    Dim i As Integer
    Dim myTable As New DataTable
    ' Fill runs before the Try, so errors from the fetch reach the caller, and only the copy loop
    ' is guarded.
    myDao.Fill(myTable)
    Try
      ' When no row matches, the cache keeps its old values and True is returned. If several rows
      ' matched, the last one would win.
      For i = 0 To myTable.Rows.Count - 1
        sNAZ_KS = myTable.Rows(i)("NAZ_KS")
        sKOD_KS = myTable.Rows(i)("KOD_KS")
        sPOZN1 = myTable.Rows(i)("POZN1")
        sPOZN2 = myTable.Rows(i)("POZN2")
        sPOZN3 = myTable.Rows(i)("POZN3")
        sPOZN4 = myTable.Rows(i)("POZN4")
        sSTAMP_TICKS = myTable.Rows(i)("STAMP_TICKS")
      Next
      Return True
    Catch
      Debug.WriteLine(Err.Description)
      Debug.WriteLine(strSQL)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Writes every cached field to the row with key ID_KS in a single statement.
  ''' </summary>
  Public Function UPDATE() As Boolean
    prikaz.Parameters.Clear()
    Dim pNAZ_KS As OleDbParameter
    pNAZ_KS = New OleDbParameter
    Dim pKOD_KS As OleDbParameter
    pKOD_KS = New OleDbParameter
    Dim pPOZN1 As OleDbParameter
    pPOZN1 = New OleDbParameter
    Dim pPOZN2 As OleDbParameter
    pPOZN2 = New OleDbParameter
    Dim pPOZN3 As OleDbParameter
    pPOZN3 = New OleDbParameter
    Dim pPOZN4 As OleDbParameter
    pPOZN4 = New OleDbParameter
    Dim pSTAMP_TICKS As OleDbParameter
    pSTAMP_TICKS = New OleDbParameter


    strSQL = " UPDATE C_KS"
    strSQL = strSQL & " SET  NAZ_KS=?,KOD_KS=?,POZN1=?,POZN2=?,POZN3=?,POZN4=?,STAMP_TICKS=?"
    strSQL = strSQL & " WHERE " & " ID_KS = ?"

    prikaz.CommandText = strSQL

    Dim NullValue As Boolean = IIf(sNAZ_KS Is Nothing And Not (IsDBNull(sNAZ_KS)), 0, 1)
    If NullValue Then pNAZ_KS.Value = sNAZ_KS
    If Not NullValue Then pNAZ_KS.Value = DBNull.Value

    prikaz.Parameters.Add(pNAZ_KS)

    NullValue = IIf(sKOD_KS Is Nothing And Not (IsDBNull(sKOD_KS)), 0, 1)
    If NullValue Then pKOD_KS.Value = sKOD_KS
    If Not NullValue Then pKOD_KS.Value = DBNull.Value

    prikaz.Parameters.Add(pKOD_KS)

    NullValue = IIf(sPOZN1 Is Nothing And Not (IsDBNull(sPOZN1)), 0, 1)
    If NullValue Then pPOZN1.Value = sPOZN1
    If Not NullValue Then pPOZN1.Value = DBNull.Value

    prikaz.Parameters.Add(pPOZN1)

    NullValue = IIf(sPOZN2 Is Nothing And Not (IsDBNull(sPOZN2)), 0, 1)
    If NullValue Then pPOZN2.Value = sPOZN2
    If Not NullValue Then pPOZN2.Value = DBNull.Value

    prikaz.Parameters.Add(pPOZN2)

    NullValue = IIf(sPOZN3 Is Nothing And Not (IsDBNull(sPOZN3)), 0, 1)
    If NullValue Then pPOZN3.Value = sPOZN3
    If Not NullValue Then pPOZN3.Value = DBNull.Value

    prikaz.Parameters.Add(pPOZN3)

    NullValue = IIf(sPOZN4 Is Nothing And Not (IsDBNull(sPOZN4)), 0, 1)
    If NullValue Then pPOZN4.Value = sPOZN4
    If Not NullValue Then pPOZN4.Value = DBNull.Value

    prikaz.Parameters.Add(pPOZN4)

    ' The stamp is written as cached; reading STAMP_TICKS beforehand makes it the current time.
    NullValue = IIf(sSTAMP_TICKS Is Nothing And Not (IsDBNull(sSTAMP_TICKS)), 0, 1)
    If NullValue Then pSTAMP_TICKS.Value = sSTAMP_TICKS
    If Not NullValue Then pSTAMP_TICKS.Value = DBNull.Value

    prikaz.Parameters.Add(pSTAMP_TICKS)

    ' The key comes last, matching the WHERE ? that follows the seven SET placeholders.
    AddIdParameter(ID_KS)

    Try
      prikaz.ExecuteNonQuery()
      Return True
    Catch
      Debug.WriteLine(Err.Description)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The parameter hides the field, so the key given here is checked. Because an error also returns
  ''' False, False does not tell a missing row apart from a failed query.
  ''' </summary>
  Public Function EXISTS(ByVal ID_KS As String) As Boolean
    prikaz.Parameters.Clear()
    strSQL = " SELECT count(ID_KS) from C_KS"
    strSQL = strSQL & " WHERE " & " ID_KS = ?"

    prikaz.CommandText = strSQL
    AddIdParameter(ID_KS)
    Try
      Dim count As Integer
      count = prikaz.ExecuteScalar()
      If count > 0 Then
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
  ''' Returns all rows with a key of 0 or more, sorted by key. Negative keys, such as those maxID_KS
  ''' produces in NEXTVERSION mode, are left out.
  ''' </summary>
  Public Function SELECTDATA() As DataTable

    strSQL = "SELECT NAZ_KS, KOD_KS, POZN1, POZN2, POZN3, POZN4, STAMP_TICKS, ID_KS FROM C_KS"
    strSQL = strSQL & "  WHERE ID_KS>-1"
    strSQL = strSQL & "  ORDER BY ID_KS"

    prikaz.CommandText = strSQL
    myDao.SelectCommand = prikaz
    Dim myTable As New DataTable
    myDao.Fill(myTable)
    ' Decodes every cell in place with the same HTML conversion the getters use.
    html.ConvertTableHTML_back(myTable, True)
    Return myTable
  End Function

  ''' <summary>
  ''' Appends an unnamed parameter. OleDb matches ? placeholders by position, so calls must follow
  ''' the placeholder order of the statement.
  ''' </summary>
  Private Sub AddIdParameter(ByVal value As Object)
    Dim pID As New OleDbParameter
    pID.Value = value
    prikaz.Parameters.Add(pID)
  End Sub

  ''' <summary>
  ''' Thread entry point that marks the thread as background and discards DELETE's Boolean result.
  ''' </summary>
  Public Sub DELETEOnThread()
    System.Threading.Thread.CurrentThread.IsBackground = True
    DELETE()
  End Sub
  ''' <summary>
  ''' Thread entry point for ADD, which inserts the cached values; its result is discarded.
  ''' </summary>
  Public Sub ADDOnThread()
    System.Threading.Thread.CurrentThread.IsBackground = True
    ADD()
  End Sub
  ''' <summary>
  ''' Thread entry point for UPDATE, which writes all cached fields; its result is discarded.
  ''' </summary>
  Public Sub UPDATEOnThread()
    System.Threading.Thread.CurrentThread.IsBackground = True
    UPDATE()
  End Sub

End Class
