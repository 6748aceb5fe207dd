Imports DatabaseComparer

Partial Class frmMain

    ''' <summary>
    ''' The server schema comparer (007): brings the server database to the reference schema of
    ''' CreateVyvojMirror and reports what it changed.
    ''' </summary>
    Private Sub AddComparerEntries()
        AddMenu("Databáza", "Check database", Sub() MessageBox.Show(CheckDatabase(), "Check database"))
    End Sub

    ''' <summary>
    ''' Runs CompareTables, then CompareIndexes (it skips tables the server lacks), in Online mode,
    ''' the only mode in which DatabaseSynchron reads and writes the server.
    ''' </summary>
    Public Shared Function CheckDatabase() As String
        Dim mode As O.VAR.eMode = O.VAR.SharedVariables.Mode
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Online
        Try
            Dim ds As New DatabaseSynchron
            Dim t0 As Hashtable = ds.CreateAktualHashTable(), i0 As Hashtable = ds.CreateAktualHashTableIndex()
            ds.CompareTables()
            ds.CompareIndexes()
            Dim t1 As Hashtable = ds.CreateAktualHashTable(), i1 As Hashtable = ds.CreateAktualHashTableIndex()
            Dim r As New Text.StringBuilder
            For Each tn As String In t1.Keys
                If Not t0.ContainsKey(tn) Then r.AppendLine("Table created: " & tn) : Continue For
                For Each c As cTableCheck In t1(tn)
                    Dim o As cTableCheck = Nothing
                    For Each x As cTableCheck In t0(tn)
                        If x.ColumnName = c.ColumnName Then o = x
                    Next
                    If o Is Nothing Then
                        r.AppendLine("Column added: " & tn & "." & c.ColumnName & " " & c.ColumnType)
                    ElseIf o.ColumnType <> c.ColumnType OrElse o.ColumnLen <> c.ColumnLen Then
                        r.AppendLine("Column modified: " & tn & "." & c.ColumnName & " " & o.ColumnType & " -> " & c.ColumnType)
                    End If
                Next
            Next
            For Each tn As String In i1.Keys
                Dim n0 As Integer = If(i0.ContainsKey(tn), CType(i0(tn), ArrayList).Count, 0)
                If CType(i1(tn), ArrayList).Count > n0 Then r.AppendLine("Indexes created: " & tn & " (" & (CType(i1(tn), ArrayList).Count - n0) & ")")
            Next
            Return If(r.Length = 0, "Nothing to do: the server database matches the reference schema.", r.ToString)
        Finally
            O.VAR.SharedVariables.Mode = mode
        End Try
    End Function

End Class
