Imports System.Data.Odbc
Imports DatabaseComparer
Imports Xunit

''' <summary>
''' The server schema comparer (007) through the main window's "Check database" entry, on a database of its own
''' on the MariaDB server, made from the shipped server schema DATA\server.sql less a table, a column and an index.
''' </summary>
Public Class ComparerTests

    ''' <summary>The server of the shipped settings file, as the start reads it.</summary>
    Private Shared ReadOnly Server As String = New LoginDBMS.cLoadConnString().LoadConnectionString(Start.frmMain.SettingsFile)

    ''' <summary>A database of this test run (one per process, so runs side by side don't meet).</summary>
    Private Shared ReadOnly Db As String = "cmp_test_" & Process.GetCurrentProcess().Id
    Private Shared ReadOnly Test As String = Text.RegularExpressions.Regex.Replace(Server, "DATABASE=[^;]*", "DATABASE=" & Db)

    Private Shared Sub Exec(ByVal cs As String, ParamArray sql() As String)
        Using c As New OdbcConnection(cs)
            c.Open()
            For Each q As String In sql
                Call New OdbcCommand(q, c).ExecuteNonQuery()
            Next
        End Using
    End Sub

    Private Shared Function Scalar(ByVal sql As String) As Object
        Using c As New OdbcConnection(Test)
            c.Open()
            Return New OdbcCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    ''' <summary>Reopens O.VAR's shared server connection on another string (none: left closed) and returns the old string.</summary>
    Private Shared Function UseServer(ByVal cs As String) As String
        Dim old As String = O.VAR.Connect.ConnectionStringServer, ok As Boolean
        O.VAR.Connect.ConnectionStringServer = cs
        O.VAR.Connect.ConnectionServer.Close()
        If cs <> "" Then O.VAR.Connect.OpenConnectionServer(ok)
        Return old
    End Function

    <Fact>
    Public Sub CheckDatabaseRestoresTableColumnTypeAndIndexOfServerSchema()
        Exec(Server, "DROP DATABASE IF EXISTS " & Db, "CREATE DATABASE " & Db & " CHARACTER SET utf8mb4")
        Dim script As String = IO.File.ReadAllText(IO.Path.Combine(Environment.CurrentDirectory, "DATA", "server.sql"))
        Exec(Test, script.Split({";" & vbLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(q) q.Trim <> "").ToArray)
        Exec(Test, "DROP TABLE C_TITUL", "ALTER TABLE META_TEXT DROP COLUMN TEXTFORM", "ALTER TABLE C_KS DROP PRIMARY KEY",
             "ALTER TABLE C_JAZYK MODIFY SKR INT", "ALTER TABLE C_JAZYK ALTER STAMP_TICKS SET DEFAULT 7")
        Dim design As Boolean = O.VAR.SharedVariables.DesignMode, mode As O.VAR.eMode = O.VAR.SharedVariables.Mode
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Online
        O.VAR.SharedVariables.DesignMode = True ' no offline prompt: a server that is down fails the test
        Dim old As String = UseServer(Test)
        O.VAR.SharedVariables.DesignMode = False
        Try
            Dim first As String = Start.frmMain.CheckDatabase()
            Assert.Contains("Table created: C_TITUL", first)
            Assert.Contains("Indexes created: C_TITUL (1)", first)
            Assert.Contains("Column added: META_TEXT.TEXTFORM VARCHAR", first)
            Assert.Contains("Indexes created: C_KS (1)", first)
            ' the reference list has the script's types: the one column changed here is the only one modified
            Assert.Equal("Column modified: C_JAZYK.SKR INT -> VARCHAR", first.Split({vbCrLf, vbLf}, StringSplitOptions.None).Single(Function(l) l.StartsWith("Column modified")))
            ' a matching column after the changed one is left as it is (its default stays)
            Assert.Equal("7", CStr(Scalar("SELECT COLUMN_DEFAULT FROM information_schema.columns WHERE table_schema=DATABASE() AND table_name='C_JAZYK' AND column_name='STAMP_TICKS'")))
            Assert.Equal(CLng(New CreateVyvojMirror().Check().Count), CLng(Scalar("SELECT COUNT(*) FROM information_schema.tables WHERE table_schema=DATABASE()")))
            Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM information_schema.statistics WHERE table_schema=DATABASE() AND table_name='C_KS' AND column_name='ID_KS' AND non_unique=0")))
            Assert.StartsWith("Nothing to do", Start.frmMain.CheckDatabase())
        Finally
            O.VAR.SharedVariables.DesignMode = True
            UseServer(old)
            O.VAR.SharedVariables.DesignMode = design
            O.VAR.SharedVariables.Mode = mode
            Exec(Server, "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
