' Brings a local database schema in line with a reference schema by running DDL statements.
' CreateAktualHashTable and CreateAktualHashTableIndex read information_schema for the database
' named by the server connection. Each builds a Hashtable that maps every upper-cased table name
' to an ArrayList of cTableCheck entries. CompareTables and CompareIndexes each build that map
' themselves and fetch the reference map from CreateVyvojMirror. They then issue ALTER, CREATE
' TABLE or CREATE INDEX for what differs or is missing. Every method shares one Command and one
' DataAdapter and overwrites CommandText before each statement, so the constructor must set both
' connections before any other call.
Option Explicit On
Imports System.Collections
Imports O.VAR.myOLEDB
Public Class DatabaseSynchron
    Private cTCH As cTableCheck
    Private hTCH As New Hashtable
    Private hICH As New Hashtable
    Private a As New ArrayList
    Private prikaz As New Command
    Private myDao As New DataAdapter
    ''' <summary>
    ''' Copies both connections onto the shared command; the schema queries later read the database
    ''' name from ConnectionServer, so it must be set here.
    ''' </summary>
    Public Sub New()
        prikaz.ConnectionLocal = O.VAR.Connect.ConnectionLocal
        prikaz.ConnectionServer = O.VAR.Connect.ConnectionServer
    End Sub
    ''' <summary>
    ''' Returns a map of table name to the indexed columns of that table, taken from
    ''' information_schema.STATISTICS. A column that sits in several indexes appears once per index
    ''' row.
    ''' </summary>
    Public Function CreateAktualHashTableIndex() As Hashtable
        Dim vysledek1 As ArrayList
        Dim op As cTableCheck
        Dim vysl As New Hashtable
        Dim vsl As New ArrayList
        Dim i As Integer
        Dim x As Integer
        Dim q As Integer
        Dim dtrs As DataTable
        Dim drr As DataRow
        Dim p As String
        ' DISTINCT keeps table names unique, so the Hashtable.Add at the end of the loop never
        ' meets a duplicate key and never throws for one.
        p = "SELECT DISTINCT UPPER(TABLE_NAME)as TABLE_NAME"
        p = p & " FROM information_schema.tables a"
        ' Both sides are upper-cased, so the schema match ignores case. Doubling apostrophes keeps
        ' a database name that contains a quote inside the SQL string literal.
        p = p & " WHERE UPPER(table_schema) = '" & prikaz.ConnectionServer.Database.ToUpper.Replace("'", "''") & "'"
        prikaz.CommandText = p
        myDao.SelectCommand = prikaz
        Dim dtrsTables As New DataTable
        myDao.Fill(dtrsTables)
        For i = 0 To dtrsTables.Rows.Count - 1
            vsl.Add(dtrsTables.Rows(i)(0))
        Next
        p = "SELECT UPPER(COLUMN_NAME) as COLUMN_NAME, UPPER(INDEX_NAME) as INDEX_NAME,UPPER(TABLE_NAME) as TABLE_NAME,NULLABLE"
        p = p & " FROM information_schema.STATISTICS WHERE UPPER(TABLE_SCHEMA)='" & prikaz.ConnectionServer.Database.ToUpper.Replace("'", "''") & "'"
        prikaz.CommandText = p
        prikaz.CommandText = p
        myDao.SelectCommand = prikaz
        dtrs = New DataTable
        Dim dtrsSubTables As New DataTable
        myDao.Fill(dtrs)
        ' For each table, copies the schema of the statistics result and imports only that table's
        ' rows. Both names are upper-cased by the query, so plain equality matches them.
        For i = 0 To dtrsTables.Rows.Count - 1
            dtrsSubTables.Clear()
            dtrsSubTables = dtrs.Clone
            For x = 0 To dtrs.Rows.Count - 1
                If dtrs.Rows(x)("TABLE_NAME").ToString = vsl(i) Then
                    drr = dtrs.Rows(x)
                    dtrsSubTables.ImportRow(drr)
                End If
            Next
            vysledek1 = New ArrayList
            For q = 0 To dtrsSubTables.Rows.Count - 1
                op = New cTableCheck
                op.ColumnName = dtrsSubTables.Rows(q)("COLUMN_NAME").ToString

                op.ColumnType = dtrsSubTables.Rows(q)("INDEX_NAME").ToString
                op.TableName = dtrsSubTables.Rows(q)("TABLE_NAME").ToString.ToUpper
                ' A nullable index column is marked None, and any other value marks it Primary.
                ' The index name is stored in ColumnType, not IndexName.
                If dtrsSubTables.Rows(q)("NULLABLE") = "YES" Then
                    op.IndexType = eIndexType.None
                Else
                    op.IndexType = eIndexType.Primary
                End If

                vysledek1.Add(op)
            Next
            ' A table with no index rows still gets a key, mapped to an empty list.
            vysl.Add(vsl(i), vysledek1)
        Next
        Return vysl
    End Function
    ''' <summary>
    ''' Returns a map of table name to its columns (name, data type, character length), built the
    ''' same way as the index map but from information_schema.columns.
    ''' </summary>
    Public Function CreateAktualHashTable() As Hashtable
        Dim vysledek1 As ArrayList
        Dim op As cTableCheck
        Dim vysl As New Hashtable
        Dim vsl As New ArrayList
        Dim i As Integer
        Dim x As Integer
        Dim q As Integer
        Dim dtrs, dtrsTables As DataTable
        Dim drr As DataRow
        Dim dtrsSubTables As New DataTable
        Dim p As String
        dtrs = New DataTable
        p = "SELECT DISTINCT UPPER(TABLE_NAME)as TABLE_NAME"
        p = p & " FROM information_schema.tables a"
        p = p & " WHERE UPPER(table_schema) = '" & prikaz.ConnectionServer.Database.ToUpper.Replace("'", "''") & "'"
        prikaz.CommandText = p
        myDao.SelectCommand = prikaz
        dtrsTables = New DataTable
        myDao.Fill(dtrsTables)
        For i = 0 To dtrsTables.Rows.Count - 1
            vsl.Add(dtrsTables.Rows(i)(0))
        Next
        p = "SELECT DISTINCT UPPER(TABLE_NAME)as TABLE_NAME,UPPER(COLUMN_NAME) as COLUMN_NAME, UPPER(DATA_TYPE) as DATA_TYPE,UPPER(CHARACTER_MAXIMUM_LENGTH) as CHARACTER_MAXIMUM_LENGTH, ORDINAL_POSITION"
        p = p & " FROM information_schema.columns a"
        p = p & " WHERE UPPER(table_schema) = '" & prikaz.ConnectionServer.Database.ToUpper.Replace("'", "''") & "'"
        ' Sorting by ordinal position before filtering per table keeps each list in the table's
        ' column order. CREATE TABLE in CompareTables relies on that order.
        p = p & " ORDER BY ORDINAL_POSITION"
        prikaz.CommandText = p
        myDao.SelectCommand = prikaz
        myDao.Fill(dtrs)
        For i = 0 To dtrsTables.Rows.Count - 1
            dtrsSubTables.Clear()
            dtrsSubTables = dtrs.Clone
            For x = 0 To dtrs.Rows.Count - 1
                If dtrs.Rows(x)("TABLE_NAME").ToString = vsl(i) Then
                    drr = dtrs.Rows(x)
                    dtrsSubTables.ImportRow(drr)
                End If
            Next
            vysledek1 = New ArrayList
            For q = 0 To dtrsSubTables.Rows.Count - 1
                op = New cTableCheck
                ' The length comes back as a string or DBNull. Non-character types have a NULL
                ' length, the conversion throws, and -1 is stored to mean "no length". For
                ' example, "50" becomes 50.
                Try
                    op.ColumnLen = dtrsSubTables.Rows(q)("CHARACTER_MAXIMUM_LENGTH")
                Catch
                    op.ColumnLen = -1
                End Try
                op.ColumnName = dtrsSubTables.Rows(q)("COLUMN_NAME").ToString
                op.ColumnType = dtrsSubTables.Rows(q)("DATA_TYPE").ToString
                op.TableName = dtrsSubTables.Rows(q)("TABLE_NAME").ToString.ToUpper
                vysledek1.Add(op)
            Next
            vysl.Add(vsl(i), vysledek1)
        Next
        Return vysl
    End Function
    ''' <summary>
    ''' For each reference table, adds missing columns and changes differing ones when the table
    ''' exists locally, or creates the whole table when it does not.
    ''' </summary>
    Public Function CompareTables() As String
        Dim sql As String = ""
        Dim LocHash, RemHash As Hashtable
        Dim pArr, aArr As ArrayList
        Dim Remcol, Loccol As cTableCheck
        Dim matchIndex As Integer
        Dim i, a As Integer
        Dim TableName As String
        Dim CR As New CreateVyvojMirror
        pArr = New ArrayList
        aArr = New ArrayList
        Dim varchartype As Boolean = False
        Dim pr As String
        matchIndex = -1
        RemHash = CR.Check
        LocHash = CreateAktualHashTable()
        prikaz.CanStop = False
        For Each TableName In RemHash.Keys
            ' Hashtable keys compare case-sensitively; local keys are upper-cased, so the
            ' reference name is upper-cased before the lookup.
            If LocHash.ContainsKey(TableName.ToUpper) Then
                pArr = CType(RemHash(TableName.ToUpper), ArrayList)
                aArr = CType(LocHash(TableName.ToUpper), ArrayList)
                varchartype = False
                For i = 0 To pArr.Count - 1
                    Remcol = CType(pArr(i), cTableCheck)
                    matchIndex = -1
                    'pomucka nutna !!!!!
                    For a = 0 To aArr.Count - 1
                        Loccol = CType(aArr(a), cTableCheck)
                        If Remcol.ColumnName = Loccol.ColumnName Then
                            matchIndex = a
                            Exit For
                        End If
                    Next a
                    If Not matchIndex = -1 Then
                        Loccol = CType(aArr(matchIndex), cTableCheck)
                    Else
                        Loccol = Nothing
                    End If
                    If Not Loccol Is Nothing Then
                        If Remcol.ColumnName = Loccol.ColumnName Then    'must do it
                            ' Only the data type is compared, not the length. VARCHAR(50) against
                            ' VARCHAR(100) runs nothing, while INT against VARCHAR(20) runs "ALTER
                            ' TABLE T  MODIFY C VARCHAR(20)".
                            varchartype = (Remcol.ColumnType <> Loccol.ColumnType)  'do it
                            If varchartype Then
                                If Remcol.ColumnLen > -1 Then
                                    pr = "ALTER TABLE " + Remcol.TableName + "  MODIFY " + Remcol.ColumnName + " " + Remcol.ColumnType + "(" + Remcol.ColumnLen.ToString + ")"
                                Else
                                    pr = "ALTER TABLE " + Remcol.TableName + "  MODIFY " + Remcol.ColumnName + " " + Remcol.ColumnType
                                End If
                                prikaz.CommandText = pr
                                prikaz.ExecuteNonQuery()
                            End If
                        End If
                    End If
                    ' A reference column with no local match is added; with ColumnLen -1 no "(n)"
                    ' suffix is written.
                    If Loccol Is Nothing Then
                        If Remcol.ColumnLen > -1 Then
                            pr = "ALTER TABLE " + Remcol.TableName + "  ADD " + Remcol.ColumnName + " " + Remcol.ColumnType + "(" + Remcol.ColumnLen.ToString + ")"
                        Else
                            pr = "ALTER TABLE " + Remcol.TableName + "  ADD " + Remcol.ColumnName + " " + Remcol.ColumnType
                        End If
                        prikaz.CommandText = pr
                        prikaz.ExecuteNonQuery()
                    End If

                Next
            Else
                pArr = CType(RemHash(TableName), ArrayList)
                ' Builds one statement, for example "CREATE TABLE T(ID INT,NAME VARCHAR (30 ))".
                ' The comma is skipped after the last column.
                pr = "CREATE TABLE " + TableName + "("
                For i = 0 To pArr.Count - 1
                    Remcol = CType(pArr(i), cTableCheck)
                    pr = pr + Remcol.ColumnName
                    pr = pr + " "
                    pr = pr + Remcol.ColumnType
                    If Remcol.ColumnLen > -1 Then
                        pr = pr + " ("
                        pr = pr + Remcol.ColumnLen.ToString
                        pr = pr + " )"
                    End If
                    If i < pArr.Count - 1 Then pr = pr + ","
                Next i
                pr = pr + ")"
                prikaz.CommandText = pr
                ' A failed CREATE TABLE is only written to debug output and the loop goes on,
                ' whereas a failed ALTER propagates and ends the whole comparison.
                Try
                    prikaz.ExecuteNonQuery()
                Catch
                    Debug.WriteLine(Err.Description)
                End Try
            End If
        Next
        Return sql
    End Function
    ''' <summary>
    ''' Creates an index for each reference index column that is found under no local index of the
    ''' same table. The loop keys are table names, as in CreateAktualHashTableIndex.
    ''' </summary>
    Public Function CompareIndexes() As String
        Dim sql As String = ""
        Dim LocHash, RemHash As Hashtable
        Dim pArr, aArr As ArrayList
        Dim Remcol, Loccol As cTableCheck
        Dim matchIndex As Integer
        Dim i, a As Integer
        Dim indexname As String
        Dim CR As New CreateVyvojMirror
        pArr = New ArrayList
        aArr = New ArrayList
        Dim varchartype As Boolean = False
        Dim pr As String
        matchIndex = -1
        RemHash = CR.CheckIndexes  'CheckIndexes
        LocHash = CreateAktualHashTableIndex() 'CreateAktualHashTableIndex
        prikaz.CanStop = False
        For Each indexname In RemHash.Keys
            ' Tables absent locally are skipped entirely, so none of their indexes are created
            ' here.
            If LocHash.ContainsKey(indexname.ToUpper) Then
                pArr = CType(RemHash(indexname.ToUpper), ArrayList)
                aArr = CType(LocHash(indexname.ToUpper), ArrayList)
                varchartype = False
                For i = 0 To pArr.Count - 1
                    Remcol = CType(pArr(i), cTableCheck)
                    matchIndex = -1
                    'pomucka nutna !!!!!
                    For a = 0 To aArr.Count - 1
                        Loccol = CType(aArr(a), cTableCheck)
                        If Remcol.ColumnName = Loccol.ColumnName Then
                            matchIndex = a
                            Exit For
                        End If
                    Next a

                    If Not matchIndex = -1 Then
                        Loccol = CType(aArr(matchIndex), cTableCheck)
                    Else
                        Loccol = Nothing
                    End If
                    ' A column already in any local index counts as covered. Otherwise, for
                    ' example, EMAIL in USERS marked Primary gives "CREATE UNIQUE INDEX
                    ' UNIQUE_EMAIL ON USERS (EMAIL)"; anything else gives "IND_EMAIL".
                    If Loccol Is Nothing Then
                        If Remcol.IndexType = eIndexType.Primary Then
                            pr = "CREATE UNIQUE INDEX UNIQUE_" + Remcol.ColumnName + " ON " + Remcol.TableName + " (" + Remcol.ColumnName + ")"
                        Else
                            pr = "CREATE INDEX IND_" + Remcol.ColumnName + " ON " + Remcol.TableName + " (" + Remcol.ColumnName + ")"
                        End If
                        prikaz.CommandText = pr
                        prikaz.ExecuteNonQuery()
                    End If
                Next
            Else

            End If
        Next
        Return sql
    End Function
End Class
