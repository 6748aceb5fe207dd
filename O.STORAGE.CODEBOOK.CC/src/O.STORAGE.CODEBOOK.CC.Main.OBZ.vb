''' <summary>
''' Maps one row of table C_BANKY, keyed by ID_BANKY, onto an object that can either cache column
''' values or read and write them straight to the database, depending on the inherited FLUSH flag.
''' When FLUSH is True, each column property's getter runs its own SELECT and its setter runs its
''' own UPDATE that also stamps STAMP_TICKS. When FLUSH is False, setters only fill private fields,
''' which ADD, UPDATE and FILL later move to or from the table in one statement. Every statement
''' shares the single command object prikaz and the strSQL buffer, so each method clears and
''' rebuilds its text and positional parameters before executing. Helpers give the min and max ID,
''' row counts with a free-form filter, copy, delete, existence checks and a full table read, plus
''' parameterless wrappers meant as thread entry points.
''' </summary>
Public Class CC_BANKY
    Inherits O.STORAGE.CODEBOOK.cMain
    ''' <summary>
    ''' Shared SQL buffer, overwritten by every method before use, so after a call it holds the last
    ''' statement built, which FILL and ADD print on failure.
    ''' </summary>
    Public strSQL As String
    ''' <summary>
    ''' One command object reused by every statement on this instance. Its parameter list is
    ''' positional, so values must be added in the same order as the ? marks in CommandText.
    ''' </summary>
    Public prikaz As New O.VAR.myOLEDB.Command
    ''' <summary>
    ''' DATAROW
    ''' </summary>
    ''' <remarks></remarks>
    Public ID_BANKY 'as Integer

    ''' <summary>
    ''' Cached column values. They are untyped so FILL can store DBNull from the table as is; the
    ''' getters turn DBNull into Nothing before returning.
    ''' </summary>
    Private sNAZ_BANKY 'As String
    Private sKOD_BANKY 'As String
    Private sPOZN1 'As String
    Private sPOZN2 'As String
    Private sPOZN3 'As String
    Private sPOZN4 'As String
    ''' <summary>
    ''' Set only by FILL and by reading STAMP_TICKS; ADD and UPDATE write whatever it holds, or NULL
    ''' if it was never set.
    ''' </summary>
    Private sSTAMP_TICKS 'As Long

    ''' <summary>
    ''' USED WITH DAO ADO NET WRAPER
    ''' </summary>
    ''' <param name="x_ID_BANKY"></param>
    ''' <remarks></remarks>
    Sub New(ByVal x_ID_BANKY As String)
        ' Binds the instance to an existing or intended row; the connection setup below matches
        ' the parameterless constructor.
        Me.ID_BANKY = x_ID_BANKY
        ' Points the command at the ConnectionCiselnik connection, marks it as a codebook command
        ' and gives it the server connection; what these do is decided inside the command class.
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
        prikaz.IsCodebook = True
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer

    End Sub

    ''' <summary>
    ''' USED WITH DAO ADO NET WRAPER
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()

        ' Leaves ID_BANKY as Nothing, so ID_BANKY must be assigned before any per-row method such
        ' as FILL, ADD, UPDATE or DELETE is called.
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionCiselnik
    prikaz.IsCodebook = True
    prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
End Sub

''' <summary>
'''  NAZ_BANKY 
''' </summary>
''' <value>NVARCHAR(255)</value>
''' <returns>NVARCHAR(255)</returns>
''' <remarks></remarks>
Public Property NAZ_BANKY() As String
Get
' With FLUSH on, the getter ignores the cached value and re-reads the column for ID_BANKY, storing
' the result back in the field. A failing query is swallowed and yields Nothing rather than an
' exception.
If MyBase.FLUSH = True Then
         strSQL = " SELECT NAZ_BANKY FROM C_BANKY"
         strSQL += " WHERE "
         strSQL &= " ID_BANKY =?"
         ' Parameters are cleared after the text is set but before the single ID parameter is
         ' added, so no leftover values from an earlier statement shift the ? positions.
         prikaz.CommandText = strSQL
         prikaz.Parameters.Clear()
         AddIdParameter(Me.ID_BANKY)

        Try
            sNAZ_BANKY = prikaz.ExecuteScalar

            ' A NULL column comes back as DBNull and is mapped to Nothing so callers only see
            ' Nothing for missing values.
            If sNAZ_BANKY Is System.DBNull.Value Then sNAZ_BANKY = Nothing

        Catch
            sNAZ_BANKY = Nothing


        End Try
End If
' Repeats the DBNull check for the cached path, where FILL may have stored DBNull without going
' through the query above.
If sNAZ_BANKY Is System.DBNull.Value Then sNAZ_BANKY = Nothing
' When the inherited UseHtmlEncoding flag is set, the value is passed through
' O.SS.html.ConvertToHTML_back before it is returned; the field itself is left unchanged.
If UseHtmlEncoding = True Then
            Return O.SS.html.ConvertToHTML_back(sNAZ_BANKY, True)
        Else
            Return sNAZ_BANKY
        End If
End Get
    Set(ByVal Value As String)
        ' With FLUSH on, the assignment goes straight to the database and the cached field is not
        ' updated, so a later read without FLUSH still shows the old cached value.
        If MyBase.FLUSH = True Then
            prikaz.Parameters.Clear()
            Dim parameterNAZ_BANKY As New System.Data.OleDb.OleDbParameter
            Dim parameterSTAMP_TICKS As New System.Data.OleDb.OleDbParameter
            strSQL = "UPDATE C_BANKY"
            strSQL += " SET NAZ_BANKY = ?,STAMP_TICKS=?"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            ' Nothing becomes DBNull so the column is set to NULL; any other string, including an
            ' empty one, is written as is.
            If Not (Value Is Nothing AndAlso Not IsDBNull(Value)) Then
                parameterNAZ_BANKY.Value = Value
            Else
                parameterNAZ_BANKY.Value = System.DBNull.Value
            End If
            ' Each immediate write also refreshes STAMP_TICKS to the current time in DateTime
            ' ticks (100-nanosecond units).
            parameterSTAMP_TICKS.Value = System.DateTime.Now.Ticks
            ' Order matches the placeholders: column value, then stamp, then the ID for the WHERE
            ' clause.
            prikaz.Parameters.Add(parameterNAZ_BANKY)
            prikaz.Parameters.Add(parameterSTAMP_TICKS)
            AddIdParameter(Me.ID_BANKY)
            prikaz.ExecuteNonQuery()
        Else
            ' With FLUSH off, the value is only cached for a later ADD or UPDATE; no database call
            ' happens.
            If Value Is Nothing Then
                sNAZ_BANKY = Nothing
            Else
                sNAZ_BANKY = Value
            End If
        End If
    End Set
End Property


''' <summary>
'''  KOD_BANKY 
''' </summary>
''' <value>NVARCHAR(255)</value>
''' <returns>NVARCHAR(255)</returns>
''' <remarks></remarks>
Public Property KOD_BANKY() As String
    Get
        ' Same read-through pattern as NAZ_BANKY, for the KOD_BANKY column.
        If MyBase.FLUSH = True Then
            strSQL = " SELECT KOD_BANKY FROM C_BANKY"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddIdParameter(Me.ID_BANKY)

            Try
                sKOD_BANKY = prikaz.ExecuteScalar

                If sKOD_BANKY Is System.DBNull.Value Then sKOD_BANKY = Nothing

            Catch
                sKOD_BANKY = Nothing


            End Try
        End If
        If sKOD_BANKY Is System.DBNull.Value Then sKOD_BANKY = Nothing
        If UseHtmlEncoding = True Then
            Return O.SS.html.ConvertToHTML_back(sKOD_BANKY, True)
        Else
            Return sKOD_BANKY
        End If
    End Get
    Set(ByVal Value As String)
        ' Same immediate-write pattern as NAZ_BANKY: value, fresh stamp, then ID, in placeholder
        ' order.
        If MyBase.FLUSH = True Then
            prikaz.Parameters.Clear()
            Dim parameterKOD_BANKY As New System.Data.OleDb.OleDbParameter
            Dim parameterSTAMP_TICKS As New System.Data.OleDb.OleDbParameter
            strSQL = "UPDATE C_BANKY"
            strSQL += " SET KOD_BANKY = ?,STAMP_TICKS=?"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            If Not (Value Is Nothing AndAlso Not IsDBNull(Value)) Then
                parameterKOD_BANKY.Value = Value
            Else
                parameterKOD_BANKY.Value = System.DBNull.Value
            End If
            parameterSTAMP_TICKS.Value = System.DateTime.Now.Ticks
            prikaz.Parameters.Add(parameterKOD_BANKY)
            prikaz.Parameters.Add(parameterSTAMP_TICKS)
            AddIdParameter(Me.ID_BANKY)
            prikaz.ExecuteNonQuery()
        Else
            If Value Is Nothing Then
                sKOD_BANKY = Nothing
            Else
                sKOD_BANKY = Value
            End If
        End If
    End Set
End Property


''' <summary>
'''  POZN1 
''' </summary>
''' <value>NVARCHAR(255)</value>
''' <returns>NVARCHAR(255)</returns>
''' <remarks></remarks>
Public Property POZN1() As String
    Get
        ' Same read-through pattern, for POZN1; errors and NULL both give Nothing.
        If MyBase.FLUSH = True Then
            strSQL = " SELECT POZN1 FROM C_BANKY"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddIdParameter(Me.ID_BANKY)

            Try
                sPOZN1 = prikaz.ExecuteScalar

                If sPOZN1 Is System.DBNull.Value Then sPOZN1 = Nothing

            Catch
                sPOZN1 = Nothing


            End Try
        End If
        If sPOZN1 Is System.DBNull.Value Then sPOZN1 = Nothing
        If UseHtmlEncoding = True Then
            Return O.SS.html.ConvertToHTML_back(sPOZN1, True)
        Else
            Return sPOZN1
        End If
    End Get
    Set(ByVal Value As String)
        ' Immediate write of POZN1 plus a new stamp when FLUSH is on; otherwise only cached.
        If MyBase.FLUSH = True Then
            prikaz.Parameters.Clear()
            Dim parameterPOZN1 As New System.Data.OleDb.OleDbParameter
            Dim parameterSTAMP_TICKS As New System.Data.OleDb.OleDbParameter
            strSQL = "UPDATE C_BANKY"
            strSQL += " SET POZN1 = ?,STAMP_TICKS=?"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            If Not (Value Is Nothing AndAlso Not IsDBNull(Value)) Then
                parameterPOZN1.Value = Value
            Else
                parameterPOZN1.Value = System.DBNull.Value
            End If
            parameterSTAMP_TICKS.Value = System.DateTime.Now.Ticks
            prikaz.Parameters.Add(parameterPOZN1)
            prikaz.Parameters.Add(parameterSTAMP_TICKS)
            AddIdParameter(Me.ID_BANKY)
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


''' <summary>
'''  POZN2 
''' </summary>
''' <value>NVARCHAR(255)</value>
''' <returns>NVARCHAR(255)</returns>
''' <remarks></remarks>
Public Property POZN2() As String
    Get
        ' Same read-through pattern, for POZN2.
        If MyBase.FLUSH = True Then
            strSQL = " SELECT POZN2 FROM C_BANKY"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddIdParameter(Me.ID_BANKY)

            Try
                sPOZN2 = prikaz.ExecuteScalar

                If sPOZN2 Is System.DBNull.Value Then sPOZN2 = Nothing

            Catch
                sPOZN2 = Nothing


            End Try
        End If
        If sPOZN2 Is System.DBNull.Value Then sPOZN2 = Nothing
        If UseHtmlEncoding = True Then
            Return O.SS.html.ConvertToHTML_back(sPOZN2, True)
        Else
            Return sPOZN2
        End If
    End Get
    Set(ByVal Value As String)
        ' Immediate write of POZN2 plus a new stamp when FLUSH is on; otherwise only cached.
        If MyBase.FLUSH = True Then
            prikaz.Parameters.Clear()
            Dim parameterPOZN2 As New System.Data.OleDb.OleDbParameter
            Dim parameterSTAMP_TICKS As New System.Data.OleDb.OleDbParameter
            strSQL = "UPDATE C_BANKY"
            strSQL += " SET POZN2 = ?,STAMP_TICKS=?"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            If Not (Value Is Nothing AndAlso Not IsDBNull(Value)) Then
                parameterPOZN2.Value = Value
            Else
                parameterPOZN2.Value = System.DBNull.Value
            End If
            parameterSTAMP_TICKS.Value = System.DateTime.Now.Ticks
            prikaz.Parameters.Add(parameterPOZN2)
            prikaz.Parameters.Add(parameterSTAMP_TICKS)
            AddIdParameter(Me.ID_BANKY)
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


''' <summary>
'''  POZN3 
''' </summary>
''' <value>NVARCHAR(255)</value>
''' <returns>NVARCHAR(255)</returns>
''' <remarks></remarks>
Public Property POZN3() As String
    Get
        ' Same read-through pattern, for POZN3.
        If MyBase.FLUSH = True Then
            strSQL = " SELECT POZN3 FROM C_BANKY"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddIdParameter(Me.ID_BANKY)

            Try
                sPOZN3 = prikaz.ExecuteScalar

                If sPOZN3 Is System.DBNull.Value Then sPOZN3 = Nothing

            Catch
                sPOZN3 = Nothing


            End Try
        End If
        If sPOZN3 Is System.DBNull.Value Then sPOZN3 = Nothing
        If UseHtmlEncoding = True Then
            Return O.SS.html.ConvertToHTML_back(sPOZN3, True)
        Else
            Return sPOZN3
        End If
    End Get
    Set(ByVal Value As String)
        ' Immediate write of POZN3 plus a new stamp when FLUSH is on; otherwise only cached.
        If MyBase.FLUSH = True Then
            prikaz.Parameters.Clear()
            Dim parameterPOZN3 As New System.Data.OleDb.OleDbParameter
            Dim parameterSTAMP_TICKS As New System.Data.OleDb.OleDbParameter
            strSQL = "UPDATE C_BANKY"
            strSQL += " SET POZN3 = ?,STAMP_TICKS=?"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            If Not (Value Is Nothing AndAlso Not IsDBNull(Value)) Then
                parameterPOZN3.Value = Value
            Else
                parameterPOZN3.Value = System.DBNull.Value
            End If
            parameterSTAMP_TICKS.Value = System.DateTime.Now.Ticks
            prikaz.Parameters.Add(parameterPOZN3)
            prikaz.Parameters.Add(parameterSTAMP_TICKS)
            AddIdParameter(Me.ID_BANKY)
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


''' <summary>
'''  POZN4 
''' </summary>
''' <value>NVARCHAR(255)</value>
''' <returns>NVARCHAR(255)</returns>
''' <remarks></remarks>
Public Property POZN4() As String
    Get
        ' Same read-through pattern, for POZN4.
        If MyBase.FLUSH = True Then
            strSQL = " SELECT POZN4 FROM C_BANKY"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            AddIdParameter(Me.ID_BANKY)

            Try
                sPOZN4 = prikaz.ExecuteScalar

                If sPOZN4 Is System.DBNull.Value Then sPOZN4 = Nothing

            Catch
                sPOZN4 = Nothing


            End Try
        End If
        If sPOZN4 Is System.DBNull.Value Then sPOZN4 = Nothing
        If UseHtmlEncoding = True Then
            Return O.SS.html.ConvertToHTML_back(sPOZN4, True)
        Else
            Return sPOZN4
        End If
    End Get
    Set(ByVal Value As String)
        ' Immediate write of POZN4 plus a new stamp when FLUSH is on; otherwise only cached.
        If MyBase.FLUSH = True Then
            prikaz.Parameters.Clear()
            Dim parameterPOZN4 As New System.Data.OleDb.OleDbParameter
            Dim parameterSTAMP_TICKS As New System.Data.OleDb.OleDbParameter
            strSQL = "UPDATE C_BANKY"
            strSQL += " SET POZN4 = ?,STAMP_TICKS=?"
            strSQL += " WHERE "
            strSQL &= " ID_BANKY =?"
            prikaz.CommandText = strSQL
            If Not (Value Is Nothing AndAlso Not IsDBNull(Value)) Then
                parameterPOZN4.Value = Value
            Else
                parameterPOZN4.Value = System.DBNull.Value
            End If
            parameterSTAMP_TICKS.Value = System.DateTime.Now.Ticks
            prikaz.Parameters.Add(parameterPOZN4)
            prikaz.Parameters.Add(parameterSTAMP_TICKS)
            AddIdParameter(Me.ID_BANKY)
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
    ''' STAMP_TICKS 
    ''' </summary>
    ''' <value></value>
    ''' <returns>BIGINT</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property STAMP_TICKS() As Long
        Get
            ' Reading this property does not return the stored stamp. It replaces the cached stamp
            ' with the current time, so reading it before ADD or UPDATE makes those calls write a
            ' fresh stamp.
            sSTAMP_TICKS = Date.Now.Ticks
            Return sSTAMP_TICKS
        End Get
    End Property

    ''' <summary>
    ''' Maximal of ID_BANKY 
    ''' </summary>
    ''' <value></value>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property maxID_BANKY() As Integer
        Get
            ' Returns the current largest ID as is, not a next free value; callers must add to it
            ' themselves.
            strSQL = " SELECT max(ID_BANKY)"
            strSQL += " FROM C_BANKY"
            prikaz.Parameters.Clear()
            prikaz.CommandText = strSQL

            Try
                ' In Test mode the result is instead derived from the smallest ID to give a
                ' negative value. Example: min 5 gives 3, which is not negative, so -2 is
                ' returned; min -4 gives -6. SELECTDATA's ID_BANKY>-1 filter leaves such rows out.
                If O.VAR.SharedVariables.Mode = O.VAR.eMode.Test Then
                    strSQL = " SELECT min(ID_BANKY)"
                    strSQL += " FROM C_BANKY"
                    prikaz.CommandText = strSQL
                    Dim intMaxID As Integer = prikaz.ExecuteScalar
                    intMaxID -= 2
                    If intMaxID >= 0 Then intMaxID = -2
                    Return intMaxID
                End If
                ' On an empty table the aggregate is NULL; converting it to Integer throws, so the
                ' Catch returns 0, as it does for any other error.
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)
                Return 0

            End Try

        End Get
    End Property

    ''' <summary>
    ''' Minimal of ID_BANKY 
    ''' </summary>
    ''' <value></value>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property minID_BANKY() As Integer
        Get
            ' Smallest ID in the table. On an error nothing is returned explicitly, so the Integer
            ' default 0 comes back, which cannot be told apart from a real 0.
            strSQL = " SELECT min(ID_BANKY)"
            strSQL += " FROM C_BANKY"
            prikaz.Parameters.Clear()
            prikaz.CommandText = strSQL

            Try
                Return prikaz.ExecuteScalar
            Catch
                Debug.Write(Err.Description)

            End Try

        End Get
    End Property

    ''' <summary>
    ''' Default property, so an instance can be indexed with a filter string. con is appended as raw
    ''' SQL after WHERE and may refer to the table through alias a; an empty string counts every
    ''' row. On error the Integer default 0 is returned.
    ''' </summary>
    Default Public ReadOnly Property RecordCount(ByVal con As String) As Integer
        Get
            strSQL = " SELECT count(*) "
            strSQL += " FROM C_BANKY a "
            If con <> "" Then strSQL += " WHERE " & con

            prikaz.Parameters.Clear()
            prikaz.CommandText = strSQL

            Try
                Return prikaz.ExecuteScalar

            Catch
                Debug.Write(Err.Description)
            End Try
        End Get
    End Property


    '-----------------------Threads--------------------
    Public Sub NAZ_BANKYOnThread()
        ' Marked as background so a pending write does not keep the process alive on exit.
        System.Threading.Thread.CurrentThread.IsBackground = True
        ' Forces an immediate write of the cached value through the property setter, then restores
        ' the caller's FLUSH setting. The flag is instance state, so other property calls on this
        ' object during the write also see FLUSH as True.
        Dim mFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = True
        NAZ_BANKY = sNAZ_BANKY
        Me.FLUSH = mFLUSH
    End Sub
    Public Sub KOD_BANKYOnThread()
        ' Same as NAZ_BANKYOnThread, for KOD_BANKY.
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim mFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = True
        KOD_BANKY = sKOD_BANKY
        Me.FLUSH = mFLUSH
    End Sub
    Public Sub POZN1OnThread()
        ' Same as NAZ_BANKYOnThread, for POZN1.
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim mFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = True
        POZN1 = sPOZN1
        Me.FLUSH = mFLUSH
    End Sub
    Public Sub POZN2OnThread()
        ' Same as NAZ_BANKYOnThread, for POZN2.
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim mFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = True
        POZN2 = sPOZN2
        Me.FLUSH = mFLUSH
    End Sub
    Public Sub POZN3OnThread()
        ' Same as NAZ_BANKYOnThread, for POZN3.
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim mFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = True
        POZN3 = sPOZN3
        Me.FLUSH = mFLUSH
    End Sub
    Public Sub POZN4OnThread()
        ' Same as NAZ_BANKYOnThread, for POZN4.
        System.Threading.Thread.CurrentThread.IsBackground = True
        Dim mFLUSH As Boolean = Me.FLUSH
        Me.FLUSH = True
        POZN4 = sPOZN4
        Me.FLUSH = mFLUSH
    End Sub

    ''' <summary>
    ''' Duplicates a row under a new ID with one INSERT ... SELECT, keeping the source's
    ''' STAMP_TICKS. If sourceID matches no row, nothing is inserted and True is still returned.
    ''' </summary>
    Public Function COPY(ByVal sourceID As String, ByVal destinationID As String) As Boolean
        strSQL = " INSERT INTO C_BANKY(NAZ_BANKY, KOD_BANKY, POZN1, POZN2, POZN3, POZN4, STAMP_TICKS, ID_BANKY)"
        strSQL &= " SELECT NAZ_BANKY, KOD_BANKY, POZN1, POZN2, POZN3, POZN4, STAMP_TICKS, ? FROM C_BANKY"
        strSQL &= "  WHERE ID_BANKY = ?"
        Try
            prikaz.CommandText = strSQL
            prikaz.Parameters.Clear()
            ' The destination ID is bound first because its ? appears in the SELECT list, before
            ' the WHERE placeholder that takes sourceID.
            AddIdParameter(destinationID)
            AddIdParameter(sourceID)
            prikaz.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' DELETE USED DataRow.ID_BANKY
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DELETE() As Boolean
        ' Deletes the row for the instance's ID_BANKY. True means the statement ran, not that a
        ' row existed.
        strSQL = " DELETE FROM C_BANKY"
        strSQL += " WHERE  ID_BANKY =?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(Me.ID_BANKY)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' DELETE SPECIFIED ID_BANKY
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DELETE(ByVal ID_BANKY As String) As Boolean
        ' The parameter hides the field, so this deletes the given ID and leaves the instance's
        ' own key untouched.
        strSQL = " DELETE FROM C_BANKY"
        strSQL += " WHERE  ID_BANKY =?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_BANKY)
        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' DELETE all records
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function DELETEALL() As Boolean
        ' No WHERE clause: removes every row of C_BANKY, including negative test IDs.
        strSQL = "DELETE FROM C_BANKY"
        Try

            prikaz.Parameters.Clear()
            prikaz.CommandText = strSQL
            prikaz.ExecuteNonQuery()


            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts a row built from the cached fields and ID_BANKY. Fields never set are inserted as
    ''' NULL, and the stamp is only current if STAMP_TICKS was read or FILL ran first.
    ''' </summary>
    Public Function ADD() As Boolean
        Dim ret As Boolean

        prikaz.Parameters.Clear()

        Dim insertID_BANKY As New System.Data.OleDb.OleDbParameter
        Dim insertNAZ_BANKY As New System.Data.OleDb.OleDbParameter
        Dim insertKOD_BANKY As New System.Data.OleDb.OleDbParameter
        Dim insertPOZN1 As New System.Data.OleDb.OleDbParameter
        Dim insertPOZN2 As New System.Data.OleDb.OleDbParameter
        Dim insertPOZN3 As New System.Data.OleDb.OleDbParameter
        Dim insertPOZN4 As New System.Data.OleDb.OleDbParameter
        Dim insertSTAMP_TICKS As New System.Data.OleDb.OleDbParameter

        strSQL = " INSERT INTO C_BANKY(NAZ_BANKY, KOD_BANKY, POZN1, POZN2, POZN3, POZN4, STAMP_TICKS, ID_BANKY)"
        strSQL += " VALUES (?, ?, ?, ?, ?, ?, ?, ?)"
        prikaz.CommandText = strSQL
        If Not (sNAZ_BANKY Is Nothing AndAlso Not IsDBNull(sNAZ_BANKY)) Then
            insertNAZ_BANKY.Value = sNAZ_BANKY
        Else
            insertNAZ_BANKY.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(insertNAZ_BANKY)

        If Not (sKOD_BANKY Is Nothing AndAlso Not IsDBNull(sKOD_BANKY)) Then
            insertKOD_BANKY.Value = sKOD_BANKY
        Else
            insertKOD_BANKY.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(insertKOD_BANKY)

        If Not (sPOZN1 Is Nothing AndAlso Not IsDBNull(sPOZN1)) Then
            insertPOZN1.Value = sPOZN1
        Else
            insertPOZN1.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(insertPOZN1)

        If Not (sPOZN2 Is Nothing AndAlso Not IsDBNull(sPOZN2)) Then
            insertPOZN2.Value = sPOZN2
        Else
            insertPOZN2.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(insertPOZN2)

        If Not (sPOZN3 Is Nothing AndAlso Not IsDBNull(sPOZN3)) Then
            insertPOZN3.Value = sPOZN3
        Else
            insertPOZN3.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(insertPOZN3)

        If Not (sPOZN4 Is Nothing AndAlso Not IsDBNull(sPOZN4)) Then
            insertPOZN4.Value = sPOZN4
        Else
            insertPOZN4.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(insertPOZN4)

        ' sSTAMP_TICKS is untyped, so it can be Nothing here when neither FILL nor the STAMP_TICKS
        ' getter has set it.
        If Not (sSTAMP_TICKS Is Nothing AndAlso Not IsDBNull(sSTAMP_TICKS)) Then
            insertSTAMP_TICKS.Value = sSTAMP_TICKS
        Else
            insertSTAMP_TICKS.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(insertSTAMP_TICKS)

        ' ID is added last to match its last place in the column list; unlike other columns,
        ' Nothing is not mapped to DBNull.
        insertID_BANKY.Value = ID_BANKY
        prikaz.Parameters.Add(insertID_BANKY)
        Try
            prikaz.ExecuteNonQuery()
            ret = True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            ret = False
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Loads the cached fields from the row for ID_BANKY. Later rows overwrite earlier ones, and
    ''' with no match the fields keep their old values while True is still returned.
    ''' </summary>
    Public Function FILL() As Boolean

        strSQL = " SELECT NAZ_BANKY, KOD_BANKY, POZN1, POZN2, POZN3, POZN4, STAMP_TICKS, ID_BANKY FROM C_BANKY"
        prikaz.CommandText = strSQL
        strSQL += " WHERE "
        strSQL &= " ID_BANKY =?"

        ' Only this second assignment counts; the text set two lines above lacked the WHERE clause
        ' and is replaced here.
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(Me.ID_BANKY)
        myDao.SelectCommand = prikaz
        Dim mydata As New DataTable
        ' The fill runs before the Try, so a failing query raises to the caller instead of
        ' returning False.
        myDao.Fill(mydata)
        Try

            Dim d As Integer
            For d = 0 To mydata.Rows.Count - 1
                ' Column values are copied as is, so NULL columns put DBNull into the fields; the
                ' getters and the DBNull mapping in ADD and UPDATE handle that.
                sNAZ_BANKY = mydata.Rows(d)("NAZ_BANKY")
                sKOD_BANKY = mydata.Rows(d)("KOD_BANKY")
                sPOZN1 = mydata.Rows(d)("POZN1")
                sPOZN2 = mydata.Rows(d)("POZN2")
                sPOZN3 = mydata.Rows(d)("POZN3")
                sPOZN4 = mydata.Rows(d)("POZN4")
                sSTAMP_TICKS = mydata.Rows(d)("STAMP_TICKS")
            Next d
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Debug.WriteLine(strSQL)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' UPDATE USED DataRow.ID_BANKY
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UPDATE() As Boolean
        ' Overwrites every column of the row for ID_BANKY from the cache, so any field not loaded
        ' or set becomes NULL in the table.
        prikaz.Parameters.Clear()
        Dim updateNAZ_BANKY As New System.Data.OleDb.OleDbParameter
        Dim updateKOD_BANKY As New System.Data.OleDb.OleDbParameter
        Dim updatePOZN1 As New System.Data.OleDb.OleDbParameter
        Dim updatePOZN2 As New System.Data.OleDb.OleDbParameter
        Dim updatePOZN3 As New System.Data.OleDb.OleDbParameter
        Dim updatePOZN4 As New System.Data.OleDb.OleDbParameter
        Dim updateSTAMP_TICKS As New System.Data.OleDb.OleDbParameter

        strSQL = " UPDATE C_BANKY"
        strSQL += " SET  NAZ_BANKY=?,KOD_BANKY=?,POZN1=?,POZN2=?,POZN3=?,POZN4=?,STAMP_TICKS=?"
        strSQL += " WHERE  ID_BANKY =?"
        prikaz.CommandText = strSQL

        If Not (sNAZ_BANKY Is Nothing AndAlso Not IsDBNull(sNAZ_BANKY)) Then
            updateNAZ_BANKY.Value = sNAZ_BANKY
        Else
            updateNAZ_BANKY.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(updateNAZ_BANKY)


        If Not (sKOD_BANKY Is Nothing AndAlso Not IsDBNull(sKOD_BANKY)) Then
            updateKOD_BANKY.Value = sKOD_BANKY
        Else
            updateKOD_BANKY.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(updateKOD_BANKY)


        If Not (sPOZN1 Is Nothing AndAlso Not IsDBNull(sPOZN1)) Then
            updatePOZN1.Value = sPOZN1
        Else
            updatePOZN1.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(updatePOZN1)


        If Not (sPOZN2 Is Nothing AndAlso Not IsDBNull(sPOZN2)) Then
            updatePOZN2.Value = sPOZN2
        Else
            updatePOZN2.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(updatePOZN2)


        If Not (sPOZN3 Is Nothing AndAlso Not IsDBNull(sPOZN3)) Then
            updatePOZN3.Value = sPOZN3
        Else
            updatePOZN3.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(updatePOZN3)


        If Not (sPOZN4 Is Nothing AndAlso Not IsDBNull(sPOZN4)) Then
            updatePOZN4.Value = sPOZN4
        Else
            updatePOZN4.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(updatePOZN4)


        ' The stamp is written from the cache as is; it is not refreshed unless STAMP_TICKS was
        ' read first.
        If Not (sSTAMP_TICKS Is Nothing AndAlso Not IsDBNull(sSTAMP_TICKS)) Then
            updateSTAMP_TICKS.Value = sSTAMP_TICKS
        Else
            updateSTAMP_TICKS.Value = System.DBNull.Value
        End If
        prikaz.Parameters.Add(updateSTAMP_TICKS)
        ' The key goes last to match the WHERE placeholder that follows the seven SET
        ' placeholders.
        AddIdParameter(Me.ID_BANKY)


        Try
            prikaz.ExecuteNonQuery()
            Return True
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' EXISTS ID_BANKY
    ''' </summary>
    ''' <param name="ID_BANKY">ID_BANKY</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EXISTS(ByVal ID_BANKY As String) As Boolean
        ' Counts matching rows for the given ID. A False result can also mean the query failed,
        ' since errors are caught and reported as False.
        strSQL = " SELECT count(ID_BANKY) from C_BANKY"
        strSQL += " WHERE  ID_BANKY =?"
        prikaz.CommandText = strSQL
        prikaz.Parameters.Clear()
        AddIdParameter(ID_BANKY)
        Try
            Dim pom As Integer = prikaz.ExecuteScalar
            If pom > 0 Then Return True Else Return False
        Catch
            Debug.WriteLine(Err.Description)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns all rows with a non-negative ID, ordered by ID. Test rows with negative IDs from
    ''' maxID_BANKY are left out, and text cells go through O.SS.html.ConvertTableHTML_back. Fill
    ''' errors are not caught.
    ''' </summary>
    Public Function SELECTDATA() As DataTable
        strSQL = "SELECT NAZ_BANKY, KOD_BANKY, POZN1, POZN2, POZN3, POZN4, STAMP_TICKS, ID_BANKY FROM C_BANKY"
        strSQL += "  WHERE ID_BANKY>-1"
        strSQL += "  ORDER BY ID_BANKY"
        prikaz.Parameters.Clear()
        prikaz.CommandText = strSQL
        myDao.SelectCommand = prikaz
        Dim mydata As New DataTable
        myDao.Fill(mydata)
        O.SS.html.ConvertTableHTML_back(mydata, True)
        Return mydata

    End Function

    ''' <summary>
    ''' Adds an unnamed positional parameter at the end of the list. Callers must add it after the
    ''' value parameters whose ? marks come earlier in the SQL.
    ''' </summary>
    Private Sub AddIdParameter(ByVal value As Object)
        Dim parameterID_BANKY As New System.Data.OleDb.OleDbParameter
        parameterID_BANKY.Value = value
        prikaz.Parameters.Add(parameterID_BANKY)
    End Sub

#Region "threadovanie"
    ''' <summary>
    ''' Parameterless wrapper usable as a thread start; the Boolean result of DELETE is discarded.
    ''' </summary>
    Public Sub DELETEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Me.DELETE()
    End Sub
    ''' <summary>
    ''' Background-thread wrapper for ADD; failure is only visible in the debug output.
    ''' </summary>
    Public Sub ADDOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Me.ADD()
    End Sub

    ''' <summary>
    ''' Background-thread wrapper for UPDATE; because prikaz and strSQL are shared, other statements
    ''' on the same instance during the call use the same command object.
    ''' </summary>
    Public Sub UPDATEOnThread()
        System.Threading.Thread.CurrentThread.IsBackground = True
        Me.UPDATE()
    End Sub


#End Region
End Class
