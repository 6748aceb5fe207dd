' Copies DataTables into a local database through one OLE DB command, and pulls tables from a
' MySQL server over ODBC to rebuild or reconcile the local copies. It also fills RTF templates
' with values taken from table rows. The constructor chooses the OLE DB connection from eAction.
' The SaveTable family then drops, recreates, empties and refills a target table, building CREATE
' and INSERT text from the DataTable column types. DownloadAllTables and SynchronizeAllTables get
' the server's primary-keyed tables from LoadAllTables, handle each table in turn and raise
' MySynchronFileChange after each one. The connection string and database name are shared fields,
' so a change made through any instance applies to every instance.
Imports O.VAR
Imports System.IO
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Globalization
Imports O.SS

Public Class Utils
    Inherits cMain
    Public Event MySynchronFileChange As MySynchronFileChangeEventHandler
    ''' <summary>
    ''' Raised once per table after it is processed, with a 1-based position and the total: for
    ''' example (ORDERS, 3, 10) after the third of ten tables.
    ''' </summary>
    Public Delegate Sub MySynchronFileChangeEventHandler(ByVal TableName As String, Aktual As Integer, Total As Integer)
    Private varKonst As connect
    Public strSQL As String
    ''' <summary>
    ''' The one OLE DB command used for every local statement on this instance. The constructor sets
    ''' its Connection, and only SaveTable fills it in later when it is still Nothing. CommandText
    ''' is overwritten for each statement, so calls on one instance must not overlap.
    ''' </summary>
    Public prikaz As New OleDbCommand
    ''' <summary>
    ''' Kept so DownloadAllTables and DownloadTable can create helper instances that choose the same
    ''' connection.
    ''' </summary>
    Private peAction As eAction

    Public Enum eAction
        PRINT
        OA
        CM
        ''' <summary>Report exports (014); no connection of its own, so SaveTable uses the local one.</summary>
        RTF
        Barcode
    End Enum

    ''' <summary>Today's date for file names, for example 20240131.</summary>
    Public Shared Function AktualnyDatum() As String
        Return Date.Now.ToString("yyyyMMdd")
    End Function

    ''' <summary>
    ''' OA uses OledbConnOA unless Mode is KOPIA, PRINT uses OledbConnPrint and CM uses the local
    ''' connection. RTF, Barcode and OA in KOPIA mode leave the Connection as Nothing, which
    ''' SaveTable later replaces with the local connection.
    ''' </summary>
    Public Sub New(ByVal e As eAction)
        MyBase.New()
        peAction = e

        If e = eAction.OA Then


            If O.VAR.SharedVariables.Mode <> eMode.KOPIA Then
                prikaz.Connection = connect.OledbConnOA
            End If
        ElseIf e = eAction.PRINT Then
            prikaz.Connection = connect.OledbConnPrint
        ElseIf e = eAction.CM Then
            prikaz.Connection = O.VAR.Connect.ConnectionLocal
        End If

    End Sub

    ''' <summary>
    ''' Shared backing field for both ConnectionString properties. It is read by every ODBC call in
    ''' this class: LoadAllTables, LoadTable and SynchronTablesServerToLocal.
    ''' </summary>
    Shared _ConnectionString As String = "DRIVER={MySQL ODBC 3.51 Driver};SERVER=203.0.113.10;DATABASE=appdb;UID=appuser;PASSWORD=<password>;OPTION=3"
    ''' <summary>
    ''' Instance-level access to the same shared field, so setting it through one instance changes
    ''' the server connection for all instances.
    ''' </summary>
    Public Property ConnectionString2() As String
        Get
            Return _ConnectionString
        End Get

        Set(ByVal Value As String)
            _ConnectionString = Value
        End Set
    End Property
    Public Shared Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get

        Set(ByVal Value As String)
            _ConnectionString = Value
        End Set
    End Property
    ''' <summary>
    ''' Schema name that LoadAllTables compares with UPPER(TABLE_SCHEMA). Both setters store it
    ''' upper-cased so that comparison can match.
    ''' </summary>
    Shared _Database As String = "appdb"
    Public Shared Property Database() As String
        Get
            Return _Database
        End Get

        Set(ByVal Value As String)
            ' For example, assigning "shopdb" stores "SHOPDB".
            _Database = Value.ToUpper
        End Set
    End Property
    ''' <summary>
    ''' Instance-level access to the same shared _Database field, with the same upper-casing.
    ''' </summary>
    Public Property Database2() As String
        Get
            Return _Database
        End Get

        Set(ByVal Value As String)
            _Database = Value.ToUpper
        End Set
    End Property


    ''' <summary>
    ''' Rewrites a local table in a fixed order: optional drop, optional create, optional delete,
    ''' then insert. Errors from the first three steps are only written to Debug, so a missing table
    ''' on drop or an existing one on create does not stop the run. The result is False only if
    ''' InsertData throws; per-row insert errors are shown in a message box inside InsertData and
    ''' still give True.
    ''' </summary>
    Public Function SaveTable(ByVal inputTable As DataTable, ByVal inputName As String, ByVal DropTable As Boolean, DeleteFromTable As Boolean) As Boolean

        ' Covers instances built with RTF or Barcode, or with OA in KOPIA mode, which have no
        ' connection yet.
        If prikaz.Connection Is Nothing Then
            prikaz.Connection = O.VAR.Connect.ConnectionLocal
        End If

        ' Drop and create only happen together. With DropTable False, the table must already exist
        ' with column names that match the DataTable.
        If DropTable = True Then
            Try
                prikaz.CommandText = "DROP TABLE " + inputName
                prikaz.ExecuteNonQuery()
            Catch
                Debug.WriteLine(Err.Description)
            End Try


            Dim sCreate As String
            Try
                sCreate = CreateTable(inputTable, inputName)
                prikaz.CommandText = sCreate
                prikaz.ExecuteNonQuery()
            Catch
                Debug.WriteLine(Err.Description)
            End Try
        End If

        ' When the table has just been recreated this deletes nothing. Its purpose is to empty an
        ' existing table when DropTable is False.
        If DeleteFromTable = True Then
            Try
                prikaz.CommandText = "DELETE FROM " + inputName
                prikaz.ExecuteNonQuery()
            Catch
                Debug.WriteLine(Err.Description)
            End Try
        End If

        Try
            InsertData(inputTable, inputName)

            Return True
        Catch ex As Exception
            MsgBox(Err.Description)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Unlike SaveTable, this always drops, recreates and empties the target and ignores every
    ''' error from those steps. It then writes the two tables side by side as one table, blocking
    ''' for one second after the inserts before it returns True.
    ''' </summary>
    Public Function SaveTable2(ByVal inputTable1 As DataTable, ByVal inputTable2 As DataTable, ByVal inputName As String) As Boolean
        Try
            prikaz.CommandText = "DROP TABLE " + inputName
            prikaz.ExecuteNonQuery()
        Catch ex As Exception
        End Try

        Dim sCreate As String
        Try
            sCreate = CreateTable2(inputTable1, inputTable2, inputName)
            prikaz.CommandText = sCreate
            prikaz.ExecuteNonQuery()
        Catch

        End Try

        Try
            prikaz.CommandText = "DELETE FROM " + inputName
            prikaz.ExecuteNonQuery()
        Catch ex As Exception
        Finally
        End Try

        Try
            InsertData2(inputTable1, inputTable2, inputName)

            Thread.Sleep(1000)

            Return True

        Catch ex As Exception
            MsgBox(Err.Description)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Copies inputTable and, when PrintAll is False, keeps only rows whose InputIndexName column,
    ''' as text, equals InputIndexValue. For example, index "ID" with value "42" keeps the rows
    ''' where ID is 42. When PrintAll is True the index arguments are ignored, which is why callers
    ''' pass "" for them.
    ''' </summary>
    Public Function SaveTableMDB(ByVal inputTable As DataTable, ByVal inputName As String, ByVal InputIndexName As String, ByVal InputIndexValue As String, ByVal PrintAll As Boolean, ByVal DropTable As Boolean, ByVal DeleteFromTable As Boolean) As Boolean
        Dim xTable As DataTable
        Dim xRow As DataRow


        ' Copy keeps the schema and Clear removes the rows, so ImportRow adds matching rows into a
        ' table with identical columns.
        xTable = inputTable.Copy()

        If PrintAll = False Then

            xTable.Clear()
            For i As Integer = 0 To inputTable.Rows.Count - 1
                If InputIndexValue = inputTable.Rows(i)(InputIndexName).ToString Then
                    xRow = inputTable.Rows(i)
                    xTable.ImportRow(xRow)
                End If
            Next
        End If
        Return SaveTable(xTable, inputName, DropTable, DeleteFromTable)


    End Function
    ''' <summary>
    ''' Filters each table on its first column (ItemArray(0)) against its own value, then merges the
    ''' two tables through SaveTable2. No return type is declared, so SaveTable2's Boolean comes
    ''' back as Object.
    ''' </summary>
    Public Function SaveTableMDB2(ByVal inputTable1 As DataTable, ByVal inputTable2 As DataTable, ByVal inputValue1 As String, ByVal inputValue2 As String, ByVal inputName As String)
        Dim xTable1 As DataTable
        Dim xTable2 As DataTable
        Dim xRow As DataRow
        Dim xRow2 As DataRow
        Dim xColName As String

        xTable1 = inputTable1.Copy
        xTable2 = inputTable2.Copy

        xTable1.Clear()
        xTable2.Clear()

        For i As Integer = 0 To inputTable1.Rows.Count - 1
            If inputValue1 = inputTable1.Rows(i).ItemArray(0).ToString Then
                xRow = inputTable1.Rows(i)
                xTable1.ImportRow(xRow)
            End If
        Next

        For i As Integer = 0 To inputTable2.Rows.Count - 1
            If inputValue2 = inputTable2.Rows(i).ItemArray(0).ToString Then
                xRow2 = inputTable2.Rows(i)
                xTable2.ImportRow(xRow2)
            End If
        Next


        ' Removes from the second table every column whose name also appears in the first, so the
        ' combined CREATE and INSERT never name a column twice. For example, ID,NAME plus ID,CITY
        ' becomes ID,NAME,CITY.
        For i As Integer = 0 To xTable1.Columns.Count - 1
            xColName = xTable1.Columns(i).ColumnName
            If xTable2.Columns.IndexOf(xColName) <> -1 Then
                xTable2.Columns.Remove(xColName)
            End If
        Next

        Return SaveTable2(xTable1, xTable2, inputName)


    End Function

    ''' <summary>
    ''' Builds a CREATE TABLE statement with column names used as they stand. String maps to
    ''' VARCHAR(255), Int32 to INTEGER, Decimal and Double to DOUBLE, and DateTime to DATETIME.
    ''' Int64 and every other type become VARCHAR(255). For example, ID Int32 and NAME String give
    ''' "create table T (ID INTEGER , NAME VARCHAR(255) )" spread over lines.
    ''' </summary>
    Private Function CreateTable(ByVal inputTable As DataTable, ByVal inputName As String) As String
        Dim sSql As String
        sSql = Nothing
        sSql = "create table " & inputName
        sSql = sSql & vbCrLf
        sSql = sSql & " ("

        For i As Integer = 0 To inputTable.Columns.Count - 1
            sSql = sSql & inputTable.Columns(i).ColumnName
            sSql = sSql & "    "

            If inputTable.Columns(i).DataType.Name.ToUpper = "STRING" Then
                sSql = sSql & " VARCHAR(255) "
            ElseIf inputTable.Columns(i).DataType.Name.ToUpper = "INT32" Then
                sSql = sSql & " INTEGER "
            ElseIf inputTable.Columns(i).DataType.Name.ToUpper = "INT" Then
                sSql = sSql & " INTEGER "
            ElseIf inputTable.Columns(i).DataType.Name.ToUpper.StartsWith("DECIMAL") Then
                sSql = sSql & " DOUBLE "
            ElseIf inputTable.Columns(i).DataType.Name.ToUpper.StartsWith("DOUBLE") Then
                sSql = sSql & " DOUBLE "
            ElseIf inputTable.Columns(i).DataType.Name.ToUpper.StartsWith("DATETIME") Then
                sSql = sSql & " DATETIME "
            ElseIf inputTable.Columns(i).DataType.Name.ToUpper = "INT64" Then
                sSql = sSql & " VARCHAR(255) "
            Else
                sSql = sSql & " VARCHAR(255) "
            End If
            ' Commas go only between column definitions, never after the last one.
            If i < inputTable.Columns.Count - 1 Then
                sSql = sSql & ","
            End If
            sSql = sSql & vbCrLf
        Next

        sSql = sSql & " )"
        Return sSql
    End Function
    ''' <summary>
    ''' Uses a coarser mapping than CreateTable: any type name starting with INT (Int16, Int32,
    ''' Int64) becomes INTEGER, and Double and DateTime fall through to VARCHAR(255). Every
    ''' first-table column is followed by a comma because the second table's columns come after it.
    ''' </summary>
    Private Function CreateTable2(ByVal inputTable1 As DataTable, ByVal inputTable2 As DataTable, ByVal inputName As String) As String
        Dim sSql As String
        sSql = Nothing
        sSql = "create table " & inputName
        sSql = sSql & vbCrLf
        sSql = sSql & " ("

        For i As Integer = 0 To inputTable1.Columns.Count - 1
            sSql = sSql & inputTable1.Columns(i).ColumnName
            sSql = sSql & "    "

            If inputTable1.Columns(i).DataType.Name.ToUpper = "STRING" Then
                sSql = sSql & " VARCHAR(255) "
            ElseIf inputTable1.Columns(i).DataType.Name.ToUpper.StartsWith("INT") Then
                sSql = sSql & " INTEGER "
            ElseIf inputTable1.Columns(i).DataType.Name.ToUpper.StartsWith("DECIMAL") Then
                sSql = sSql & " DOUBLE "
            Else
                sSql = sSql & " VARCHAR(255) "
            End If

            sSql = sSql & ","
            sSql = sSql & vbCrLf
        Next
        For i As Integer = 0 To inputTable2.Columns.Count - 1
            sSql = sSql & inputTable2.Columns(i).ColumnName
            sSql = sSql & "    "

            If inputTable2.Columns(i).DataType.Name.ToUpper = "STRING" Then
                sSql = sSql & " VARCHAR(255) "
            ElseIf inputTable2.Columns(i).DataType.Name.ToUpper.StartsWith("INT") Then
                sSql = sSql & " INTEGER "
            ElseIf inputTable2.Columns(i).DataType.Name.ToUpper.StartsWith("DECIMAL") Then
                sSql = sSql & " DOUBLE "
            Else
                sSql = sSql & " VARCHAR(255) "
            End If

            If i < inputTable2.Columns.Count - 1 Then
                sSql = sSql & ","
            End If
            sSql = sSql & vbCrLf
        Next
        sSql = sSql & " )"
        Return sSql
    End Function

    ''' <summary>
    ''' For each primary-keyed server table from LoadAllTables, loads all rows and rebuilds the
    ''' local table of the same name with drop, create, delete and insert. It reports progress after
    ''' each table.
    ''' </summary>
    Public Function DownloadAllTables() As Boolean
        Dim pListTables As New ArrayList
        Dim pListIndex As New ArrayList
        ' The helper instance gets its own OLE DB command, connected according to the same
        ' eAction.
        Dim c As New Utils(peAction)
        If LoadAllTables(pListTables, pListIndex) Then
            For i As Integer = 0 To pListTables.Count - 1
                ' With PrintAll True nothing is filtered. The key column name lands in the unused
                ' InputIndexValue slot.
                c.SaveTableMDB(LoadTable(CType(pListTables(i), String)), CType(pListTables(i), String), "", CType(pListIndex(i), String), True, True, True)
                RaiseEvent MySynchronFileChange(CStr(pListTables(i)), i + 1, pListTables.Count)
            Next
        End If
    End Function

    Public Function DownloadTable(ByVal TableName As String, ByVal TableIndex As String) As Boolean
        Dim c As New Utils(peAction)
        ' Does nothing unless both the table name and the key column name are non-empty.
        If TableName.Length > 0 And TableIndex.Length > 0 Then
            c.SaveTableMDB(LoadTable(TableName), TableName, "", TableIndex, True, True, True)
        End If

    End Function

    ''' <summary>
    ''' Reconciles every keyed server table into its local copy using this instance's command,
    ''' raising progress after each table.
    ''' </summary>
    Public Function SynchronizeAllTables(ByVal LastDateTime As DateTime) As Boolean

        Dim pListTables As New ArrayList
        Dim pListIndex As New ArrayList
        Dim c As New Utils(peAction)
        If LoadAllTables(pListTables, pListIndex) Then
            For i As Integer = 0 To pListTables.Count - 1
                SynchronTablesServerToLocal(CStr(pListTables(i)), CStr(pListIndex(i)), LastDateTime)
                RaiseEvent MySynchronFileChange(CStr(pListTables(i)), i + 1, pListTables.Count)
            Next
        End If
    End Function
    ''' <summary>
    ''' Reads information_schema.key_column_usage for columns of PRIMARY constraints in the schema
    ''' named by Database. It fills aTab and aInd in parallel, so aInd(i) is the key column of
    ''' aTab(i). A table with a composite key appears once per key column. Open and Fill errors are
    ''' not caught, so they reach the caller; otherwise the result is True.
    ''' </summary>
    Public Function LoadAllTables(ByRef aTab As ArrayList, ByRef aInd As ArrayList) As Boolean
        Dim PrikladClon As New OdbcCommand
        Dim SpojenieClon As New OdbcConnection
        Dim OdbcAdapter As New OdbcDataAdapter
        Dim CisloPartnera As String
        Dim sSql As String
        Dim i As Integer
        CisloPartnera = String.Empty
        ' Clearing first means the ByRef lists hold only this call's results, even if the caller
        ' reuses them.
        aTab.Clear()
        aInd.Clear()
        Dim returnTable As DataTable
        sSql = "SELECT TABLE_NAME,COLUMN_NAME from information_schema.key_column_usage a"
        sSql = sSql & " WHERE UPPER(TABLE_SCHEMA)='" & Database & "'"
        sSql = sSql & " AND CONSTRAINT_NAME='PRIMARY'"
        PrikladClon.CommandText = sSql
        SpojenieClon.ConnectionString = _ConnectionString


        SpojenieClon.Open()
        PrikladClon.Connection = SpojenieClon
        OdbcAdapter.SelectCommand = PrikladClon

        returnTable = New DataTable

        OdbcAdapter.Fill(returnTable)
        SpojenieClon.Close()


        For i = 0 To returnTable.Rows.Count - 1
            ' Names are compared upper-cased. META_OBJECT and META_OBJECT_PRINT in any casing are
            ' skipped, as is every table starting with W: "WORK_LOG" is dropped and "ORDERS" is
            ' kept.
            If returnTable.Rows(i)(0).ToString.ToUpper <> "META_OBJECT" And returnTable.Rows(i)(0).ToString.ToUpper <> "META_OBJECT_PRINT" And Not returnTable.Rows(i)(0).ToString.ToUpper.StartsWith("W") Then
                aTab.Add(returnTable.Rows(i)(0))
                aInd.Add(returnTable.Rows(i)(1))
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Opens a fresh ODBC connection per call and reads the whole table. It passes the result
    ''' through html.ConvertTableHTML_back every time, whereas SynchronTablesServerToLocal does so
    ''' only when UseEncryption is set.
    ''' </summary>
    Public Function LoadTable(ByVal TableName As String) As DataTable
        Dim PrikladClon As New OdbcCommand
        Dim SpojenieClon As New OdbcConnection
        Dim OdbcAdapter As New OdbcDataAdapter
        Dim CisloPartnera As String
        Dim pListData As ArrayList
        Dim sSql As String
        CisloPartnera = String.Empty
        pListData = New ArrayList
        Dim returnTable As DataTable
        sSql = "SELECT * FROM " + TableName
        PrikladClon.CommandText = sSql
        SpojenieClon.ConnectionString = _ConnectionString

        SpojenieClon.Open()
        PrikladClon.Connection = SpojenieClon
        OdbcAdapter.SelectCommand = PrikladClon

        returnTable = New DataTable

        OdbcAdapter.Fill(returnTable)
        SpojenieClon.Close()


        html.ConvertTableHTML_back(returnTable, True)


        Return returnTable
    End Function

    ''' <summary>
    ''' Runs only in LOKAL mode and returns True at once otherwise. Server keys and STAMP_TICKS go
    ''' into a local snapshot table named &lt;table&gt;_connect. Local rows missing from the
    ''' snapshot or older than it are deleted, then every snapshot key absent locally is fetched in
    ''' full and appended. Example: local 1(5), 2(7), 3 and server 1(9), 2(7), 4. This deletes 3 and
    ''' 1, then fetches 1 and 4.
    ''' </summary>
    Public Function SynchronTablesServerToLocal(ByVal TableSourceServer As String, ByVal TableIndexServer As String, ByVal AfterTime As DateTime) As Boolean
        Dim PrikladClon As New OdbcCommand
        Dim SpojenieClon As New OdbcConnection
        Dim OdbcAdapter As New OdbcDataAdapter
        Dim CisloPartnera As String
        Dim pListData As ArrayList
        Dim sSql As String = ""
        Dim i As Integer
        CisloPartnera = String.Empty

        Dim returnTable As New DataTable


        If O.VAR.SharedVariables.Mode <> eMode.LOKAL Then
            Return True
        End If

        Try

            SpojenieClon.ConnectionString = _ConnectionString
            SpojenieClon.Open()

            PrikladClon.Connection = SpojenieClon






            sSql = "SELECT " + TableIndexServer + ",STAMP_TICKS FROM " + TableSourceServer
            PrikladClon.CommandText = sSql

            OdbcAdapter.SelectCommand = PrikladClon


            OdbcAdapter.Fill(returnTable)

            ' Rebuilds the snapshot table on every call. The local table named TableSourceServer
            ' must already exist and have a STAMP_TICKS column for the statements below.
            Me.SaveTableMDB(returnTable, TableSourceServer + "_connect", "", TableIndexServer, True, True, True)


            ' These statements run locally through prikaz, comparing the local table with the
            ' snapshot just written. PrikladClon stays connected to the server for the fetch
            ' further down.
            prikaz.CommandText = "DELETE FROM " + TableSourceServer + " WHERE " + TableIndexServer + "  NOT IN (SELECT " + TableIndexServer + " FROM " + TableSourceServer + "_connect)"
            prikaz.ExecuteNonQuery()
            ' Deletes stale local rows, those whose STAMP_TICKS is lower than the server's. Their
            ' keys then count as missing, so the next query picks them up for refetching.
            prikaz.CommandText = "DELETE FROM " & TableSourceServer & " x  WHERE x." + TableIndexServer + " IN (SELECT a." + TableIndexServer + " FROM " + TableSourceServer + " a," + TableSourceServer + "_CONNECT b WHERE a." + TableIndexServer + "=b." + TableIndexServer + " AND a.STAMP_TICKS<b.STAMP_TICKS)"
            prikaz.ExecuteNonQuery()

            prikaz.CommandText = "SELECT " + TableIndexServer + " FROM " + TableSourceServer + "_CONNECT WHERE " + TableIndexServer + "  NOT IN (SELECT " + TableIndexServer + " FROM " + TableSourceServer + ")"
            Dim xResultDelete As OleDbDataReader
            ' The reader must be closed, as it is after the loop, before prikaz runs again inside
            ' SaveTableMDB.
            xResultDelete = prikaz.ExecuteReader

            Dim aIdLocal As New ArrayList
            Do While xResultDelete.Read

                aIdLocal.Add(xResultDelete(0))

            Loop
            xResultDelete.Close()
            Try
                If aIdLocal.Count > 0 Then
                    Dim idVALUE As String
                    For i = 0 To aIdLocal.Count - 1
                        ' Each key goes through Convert.ToInt64, so keys must be numeric; a
                        ' non-numeric key throws into the inner Catch and nothing is fetched. Keys
                        ' 1 and 4 build "1,4,".
                        idVALUE = idVALUE + Convert.ToInt64(aIdLocal(i)).ToString + ","
                    Next
                    ' Removes the trailing comma so the IN list is well formed, for example "1,4".
                    If idVALUE.EndsWith(",") Then idVALUE = idVALUE.Substring(0, idVALUE.Length - 1)

                    sSql = "SELECT * FROM " + TableSourceServer + " WHERE " + TableIndexServer + "  IN (" + idVALUE + ")"
                    PrikladClon.CommandText = sSql

                    OdbcAdapter.SelectCommand = PrikladClon

                    returnTable = New DataTable

                    OdbcAdapter.Fill(returnTable)

                    If O.SS.SharedVariables.UseEncryption Then html.ConvertTableHTML_back(returnTable, True)

                    ' DropTable and DeleteFromTable are False, so the fetched rows are appended
                    ' and the unchanged local rows stay.
                    Me.SaveTableMDB(returnTable, TableSourceServer, "", TableIndexServer, True, False, False)
                End If
            Catch
                Debug.WriteLine("Tabulka " + TableSourceServer + " nebola synchronizovana")
            End Try

        Catch
        End Try
        ' Reached even after a failure, because the outer Catch swallows every exception from the
        ' steps above.
        SpojenieClon.Close()

    End Function

    ''' <summary>
    ''' Sends one INSERT per row through prikaz. Text and DateTime values are quoted, DateTime
    ''' values are written day.month.year with 24-hour time, and other types go through
    ''' ValueLiteral. A failing row is shown in a message box and the loop continues, so the result
    ''' is always True.
    ''' </summary>
    Private Function InsertData(ByVal inputTable As DataTable, ByVal inputName As String) As Boolean
        Dim sInsert As String
        sInsert = Nothing
        Dim sKeys As String
        Dim sValues As String
        Dim sVal As String


        For i As Integer = 0 To inputTable.Rows.Count - 1
            ' Progress trace at rows 0, 500, 1000 and so on, followed by the total row count.
            If i Mod 500 = 0 Then Debug.WriteLine(i.ToString + " " + inputTable.Rows.Count.ToString)
            sKeys = ""
            sValues = ""
            For j As Integer = 0 To inputTable.Columns.Count - 1
                sKeys = sKeys + inputTable.Columns(j).ColumnName
                If j < inputTable.Columns.Count - 1 Then sKeys = sKeys + ","
                If inputTable.Columns(j).DataType.Name.ToUpper = "STRING" Or inputTable.Columns(j).DataType.Name.ToUpper = "VARCHAR" Or inputTable.Columns(j).DataType.Name.ToUpper = "DATETIME" Then
                    ' DBNull and an empty string both give "" from ToString, so either becomes
                    ' NULL.
                    If inputTable.Rows(i)(j).ToString = "" Then
                        sValues = sValues + "NULL"
                    Else
                        If Not inputTable.Columns(j).DataType.Name.ToUpper = "DATETIME" Then
                            sValues = sValues + "'" + inputTable.Rows(i)(j).ToString.Replace("'", "''") + "'"
                        Else
                            Try
                                sValues = sValues + "'" + Convert.ToDateTime(inputTable.Rows(i)(j)).ToString("dd.MM.yyyy HH:mm:ss") + "'"

                            Catch
                                ' A value that cannot convert to a date is stored as quoted text
                                ' with its single quotes doubled.
                                sValues = sValues + ("'" + inputTable.Rows(i)(j).ToString.Replace("'", "''") + "'")
                            End Try
                        End If
                    End If
                Else
                    If inputTable.Rows(i)(j).ToString = "" Then
                        sValues = sValues + "NULL"
                    Else
                        sVal = ValueLiteral(inputTable.Rows(i)(j))
                        sValues = sValues + sVal
                    End If
                End If
                If j < inputTable.Columns.Count - 1 Then sValues = sValues + ","
            Next

            ' For example, columns ID and NAME with values 7 and abc give "INSERT INTO T ( ID,NAME
            ' ) VALUES ( 7,'abc')".
            sInsert = "INSERT INTO " + inputName + " ( " + sKeys + " ) VALUES ( " + sValues + ")"

            Try

                prikaz.CommandText = sInsert
                prikaz.ExecuteNonQuery()

            Catch
                MsgBox(Err.Description)
            End Try
        Next
        Return True
    End Function

    ''' <summary>
    ''' Builds each INSERT from row i of the first table followed by row i of the second. The row
    ''' count comes from the first table, so the second needs at least as many rows, and its extra
    ''' rows are ignored. Unlike InsertData, DateTime values keep only the date part as
    ''' day.month.year.
    ''' </summary>
    Private Function InsertData2(ByVal inputTable1 As DataTable, ByVal inputTable2 As DataTable, ByVal inputName As String) As Boolean
        Dim sInsert As String
        sInsert = Nothing
        Dim sKeys As String
        Dim sValues As String

        For i As Integer = 0 To inputTable1.Rows.Count - 1
            sKeys = ""
            sValues = ""
            For j As Integer = 0 To inputTable1.Columns.Count - 1
                sKeys = sKeys + inputTable1.Columns(j).ColumnName
                ' A comma always follows here because the second table's columns are appended to
                ' the same list.
                sKeys = sKeys + ","


                If inputTable1.Columns(j).DataType.Name.ToUpper = "STRING" Or inputTable1.Columns(j).DataType.Name.ToUpper = "VARCHAR" Or inputTable1.Columns(j).DataType.Name.ToUpper = "DATETIME" Then
                    If inputTable1.Rows(i)(j).ToString = "" Then
                        sValues = sValues + "NULL"
                    Else
                        If Not inputTable1.Columns(j).DataType.Name.ToUpper = "DATETIME" Then
                            sValues = sValues + "'" + inputTable1.Rows(i)(j).ToString.Replace("'", "''") + "'"
                        Else
                            Try
                                sValues = sValues + "'" + Convert.ToDateTime(inputTable1.Rows(i)(j)).ToString("dd.MM.yyyy") + "'"
                            Catch
                                sValues = sValues + ("'" + inputTable1.Rows(i)(j).ToString.Replace("'", "''") + "'")
                            End Try
                        End If
                    End If
                Else
                    If inputTable1.Rows(i)(j).ToString = "" Then
                        sValues = sValues + "NULL"
                    Else
                        sValues = sValues + ValueLiteral(inputTable1.Rows(i)(j))
                    End If
                End If
                ' A comma always follows each first-table value because the second table's values
                ' come next.
                sValues = sValues + ","
            Next

            For j As Integer = 0 To inputTable2.Columns.Count - 1
                sKeys = sKeys + inputTable2.Columns(j).ColumnName
                If j < inputTable2.Columns.Count - 1 Then sKeys = sKeys + ","

                If inputTable2.Columns(j).DataType.Name.ToUpper = "STRING" Or inputTable2.Columns(j).DataType.Name.ToUpper = "VARCHAR" Or inputTable2.Columns(j).DataType.Name.ToUpper = "DATETIME" Then
                    If inputTable2.Rows(i)(j).ToString = "" Then
                        sValues = sValues + "NULL"
                    Else
                        If Not inputTable2.Columns(j).DataType.Name.ToUpper = "DATETIME" Then
                            sValues = sValues + "'" + inputTable2.Rows(i)(j).ToString.Replace("'", "''") + "'"
                        Else
                            Try
                                sValues = sValues + "'" + Convert.ToDateTime(inputTable2.Rows(i)(j)).ToString("dd.MM.yyyy") + "'"
                            Catch
                                sValues = sValues + ("'" + inputTable2.Rows(i)(j).ToString.Replace("'", "''") + "'")
                            End Try
                        End If
                    End If
                Else
                    If inputTable2.Rows(i)(j).ToString = "" Then
                        sValues = sValues + "NULL"
                    Else
                        sValues = sValues + ValueLiteral(inputTable2.Rows(i)(j))
                    End If
                End If

                If j < inputTable2.Columns.Count - 1 Then sValues = sValues + ","
            Next
            sInsert = "INSERT INTO " + inputName + " ( " + sKeys + " ) VALUES ( " + sValues + ")"

            Try

                prikaz.CommandText = sInsert
                prikaz.ExecuteNonQuery()

            Catch
                MsgBox(Err.Description)
            End Try
        Next
        Return True
    End Function

    ''' <summary>
    ''' Turns a non-empty value into SQL literal text. Numeric types use the invariant culture, so
    ''' 3.5 is written "3.5" even where the culture uses a decimal comma. Booleans become unquoted
    ''' True or False. Anything else is quoted with single quotes doubled, so it's becomes 'it''s'.
    ''' </summary>
    Private Shared Function ValueLiteral(ByVal value As Object) As String
        Select Case Type.GetTypeCode(value.GetType())
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return Convert.ToString(value, CultureInfo.InvariantCulture)
            Case TypeCode.Boolean
                Return If(CBool(value), "True", "False")
            Case Else
                Return "'" + value.ToString.Replace("'", "''") + "'"
        End Select
    End Function

    ''' <summary>
    ''' Returns a copy with the same schema that keeps only rows whose first column, as text, equals
    ''' InputValue. If no row matches, the result is an empty table.
    ''' </summary>
    Public Function RedukujTabulku(ByVal InputTable As DataTable, ByVal InputValue As String) As DataTable
        Dim xTable As DataTable
        Dim xRow As DataRow
        xTable = InputTable.Copy()
        xTable.Clear()

        For i As Integer = 0 To InputTable.Rows.Count - 1
            If InputValue = InputTable.Rows(i).ItemArray(0).ToString Then
                xRow = InputTable.Rows(i)
                xTable.ImportRow(xRow)
            End If
        Next

        Return xTable
    End Function

    ''' <summary>
    ''' Copies every row and then appends PocetPrazdnych rows whose cells are all DBNull; 3 rows
    ''' with a count of 2 give 5 rows. A count of zero or less adds nothing. An input with no rows
    ''' gives Nothing instead of a table.
    ''' </summary>
    Public Function PridajPrazdneZaznamy(ByVal InputTable As DataTable, ByVal PocetPrazdnych As Integer) As DataTable
        Dim xTable As DataTable
        Dim xRow As DataRow
        xTable = InputTable.Copy()
        xTable.Clear()

        For i As Integer = 0 To InputTable.Rows.Count - 1
            xRow = InputTable.Rows(i)
            xTable.ImportRow(xRow)
        Next
        If InputTable.Rows.Count > 0 Then

            For i As Integer = 0 To PocetPrazdnych - 1
                xRow = xTable.NewRow()
                For j As Integer = 0 To InputTable.Columns.Count - 1 'Stlpce
                    xRow(j) = DBNull.Value
                Next
                xTable.Rows.Add(xRow)
            Next
            Return xTable
        Else
            Return Nothing
        End If
    End Function


    ''' <summary>
    ''' Takes the InputTable rows whose first column equals InputValue and reads the RTF file. In
    ''' it, each "(%X1_COLUMN%)" placeholder is replaced with that column's value from the first
    ''' matching row, and likewise X2_ and X3_ from the first rows of table2 and table3. Each
    ''' placeholder is appended to Zobrazene, which is not cleared first. The filled text is written
    ''' to a _tmp copy and its path is returned. Any exception, including no matching row, shows a
    ''' message and returns Nothing.
    ''' </summary>
    Public Function ReplaceRtfValues(ByVal fileRTF As String, ByVal tableName As String, ByVal InputTable As DataTable, ByVal InputValue As String, ByRef Zobrazene As String, ByRef PriezviskoMeno As String, ByRef IdOsoba As Integer, Optional ByVal table2 As DataTable = Nothing, Optional ByVal table3 As DataTable = Nothing) As String
        Dim xTable As DataTable
        Dim Last_Name As String = ""
        Dim First_Name As String = ""
        Try
            xTable = InputTable.Copy()
            xTable.Clear()

            For i As Integer = 0 To InputTable.Rows.Count - 1
                If InputValue = InputTable.Rows(i).ItemArray(0).ToString Then
                    Dim xRow As DataRow
                    xRow = InputTable.Rows(i)
                    xTable.ImportRow(xRow)
                End If
            Next

            Dim sr As StreamReader = New StreamReader(fileRTF)
            Dim content As String = sr.ReadToEnd()
            sr.Close()
            sr = Nothing
            Dim value2 As String
            Dim value As String = Nothing

            For i As Integer = 0 To xTable.Columns.Count - 1
                ' Placeholders are prefixed and upper-cased, so the template must use upper case:
                ' column id_osoba matches (%X1_ID_OSOBA%).
                xTable.Columns(i).ColumnName = "X1_" + xTable.Columns(i).ColumnName
                Dim name2 As String = xTable.Columns(i).ColumnName.ToUpper
                ' A DBNull cell falls through to ToString and gives "", so its placeholder is
                ' replaced with empty text.
                If xTable.Rows(0)(i).GetType.Name = "DateTime" Then
                    Dim dat As Date = Convert.ToDateTime(xTable.Rows(0)(i))
                    value = dat.ToShortDateString
                Else
                    If xTable.Rows(0)(i).GetType.Name = "Decimal" Or xTable.Rows(0)(i).GetType.Name = "Double" Then
                        ' Rounds to a whole number with Math.Round's default round-half-to-even:
                        ' 12.6 becomes 13 and 2.5 becomes 2.
                        value = Math.Round(xTable.Rows(0)(i), 0).ToString
                    Else
                        value = xTable.Rows(0)(i).ToString()
                    End If
                End If

                value2 = "(%" + name2 + "%)"
                content = content.Replace(value2, value)

                Zobrazene = Zobrazene + value2 + vbCrLf

                If name2 = "X1_PRIEZVISKO" Then Last_Name = value
                If name2 = "X1_MENO" Then First_Name = value
                ' CInt throws on non-numeric text, which sends the whole method to its Catch and
                ' returns Nothing. A later table's ID_OSOBA overwrites an earlier one.
                If name2 = "X1_ID_OSOBA" Then IdOsoba = CInt(value)

            Next

            If Not table2 Is Nothing AndAlso table2.Rows.Count > 0 Then
                For i As Integer = 0 To table2.Columns.Count - 1
                    ' Renames columns on the caller's table2 itself, not a copy, so passing the
                    ' same table again yields names such as X2_X2_MENO.
                    table2.Columns(i).ColumnName = "X2_" + table2.Columns(i).ColumnName
                    Dim name2 As String = table2.Columns(i).ColumnName.ToUpper
                    If table2.Rows(0)(i).GetType.Name = "DateTime" Then
                        Dim dat As Date = Convert.ToDateTime(table2.Rows(0)(i))
                        value = dat.ToShortDateString
                    Else
                        If table2.Rows(0)(i).GetType.Name = "Decimal" Or table2.Rows(0)(i).GetType.Name = "Double" Then
                            value = Math.Round(table2.Rows(0)(i), 0).ToString
                        Else
                            value = table2.Rows(0)(i).ToString()
                        End If
                    End If
                    value2 = "(%" + name2 + "%)"
                    content = content.Replace(value2, value)

                    Zobrazene = Zobrazene + value2 + vbCrLf

                    If name2 = "X2_PRIEZVISKO" Then Last_Name = value
                    If name2 = "X2_MENO" Then First_Name = value
                    If name2 = "X2_ID_OSOBA" Then IdOsoba = CInt(value)

                Next
            End If


            If Not table3 Is Nothing AndAlso table3.Rows.Count > 0 Then
                For i As Integer = 0 To table3.Columns.Count - 1
                    ' Like table2, table3's columns are renamed in place. Its values are applied
                    ' last, so its PRIEZVISKO, MENO and ID_OSOBA win over the earlier tables.
                    table3.Columns(i).ColumnName = "X3_" + table3.Columns(i).ColumnName
                    Dim name2 As String = table3.Columns(i).ColumnName.ToUpper
                    If table3.Rows(0)(i).GetType.Name = "DateTime" Then
                        Dim dat As Date = Convert.ToDateTime(table3.Rows(0)(i))
                        value = dat.ToShortDateString
                    Else
                        If table3.Rows(0)(i).GetType.Name = "Decimal" Or table3.Rows(0)(i).GetType.Name = "Double" Then
                            value = Math.Round(table3.Rows(0)(i), 0).ToString
                        Else
                            value = table3.Rows(0)(i).ToString()
                        End If
                    End If
                    value2 = "(%" + name2 + "%)"
                    content = content.Replace(value2, value)

                    Zobrazene = Zobrazene + value2 + vbCrLf

                    If name2 = "X3_PRIEZVISKO" Then Last_Name = value
                    If name2 = "X3_MENO" Then First_Name = value
                    If name2 = "X3_ID_OSOBA" Then IdOsoba = CInt(value)
                Next
            End If


            Dim fileNameTmp As String = Path.GetFileNameWithoutExtension(fileRTF) + "_tmp.rtf"

            ' Places the copy beside the template: D:\forms\letter.rtf becomes
            ' D:\forms\letter_tmp.rtf, overwriting any earlier copy.
            fileNameTmp = fileRTF.Replace(Path.GetFileName(fileRTF), fileNameTmp)

            ' Encoding.GetEncoding(0) selects the system's default ANSI code page for the written
            ' text.
            Dim streamWrite As StreamWriter = New StreamWriter(fileNameTmp, False, System.Text.Encoding.GetEncoding(0))

            Dim lineSeparators As System.Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("\n")
            ' Splitting on LF and writing each piece with WriteLine replaces every LF with the
            ' writer's newline and adds one more after the last piece.
            Dim lines() As String = lineSeparators.Split(content)
            Try
                Dim line As String
                For Each line In lines
                    streamWrite.WriteLine(line)
                Next
                streamWrite.Close()
            Catch
                streamWrite.Close()
            End Try


            ' Built as surname, space, given name; when neither column was found the result is a
            ' single space.
            PriezviskoMeno = Last_Name + " " + First_Name
            Return fileNameTmp

        Catch ex As Exception
            MsgBox(ex.Message())
            Return Nothing
        End Try

    End Function


End Class
