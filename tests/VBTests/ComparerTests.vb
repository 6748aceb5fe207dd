Imports System.Data.Odbc
Imports DatabaseComparer
Imports Xunit

''' <summary>Tests that change the process-wide server connection of O.VAR run alone.</summary>
<CollectionDefinition("Server connection", DisableParallelization:=True)>
Public Class ServerConnectionCollection
End Class

''' <summary>
''' The server schema comparer (007) on a database of its own on the MariaDB server: the main
''' window's "Check database" entry builds it from nothing, then restores a dropped column and index.
''' </summary>
<Collection("Server connection")>
Public Class ComparerTests

    ''' <summary>The server of the shipped settings file, as the start reads it.</summary>
    Private Shared ReadOnly Server As String = New LoginDBMS.cLoadConnString().LoadConnectionString(Start.frmMain.SettingsFile)

    Private Shared Sub Exec(ByVal sql As String)
        Using c As New OdbcConnection(Server)
            c.Open()
            Call New OdbcCommand(sql, c).ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Scalar(ByVal sql As String) As Object
        Using c As New OdbcConnection(Server)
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
    Public Sub CheckDatabaseCreatesTablesThenRestoresDroppedColumnAndIndex()
        Exec("DROP DATABASE IF EXISTS cmp_test")
        Exec("CREATE DATABASE cmp_test")
        Dim design As Boolean = O.VAR.SharedVariables.DesignMode, mode As O.VAR.eMode = O.VAR.SharedVariables.Mode
        O.VAR.SharedVariables.Mode = O.VAR.eMode.Online
        O.VAR.SharedVariables.DesignMode = True ' no offline prompt: a server that is down fails the test
        Dim old As String = UseServer(Text.RegularExpressions.Regex.Replace(Server, "DATABASE=[^;]*", "DATABASE=cmp_test"))
        O.VAR.SharedVariables.DesignMode = False
        Try
            Dim first As String = Start.frmMain.CheckDatabase()
            Assert.Contains("Table created: META_AUDIT", first)
            Dim expected As Hashtable = New CreateVyvojMirror().Check()
            Assert.Equal(CLng(expected.Count), CLng(Scalar("SELECT COUNT(*) FROM information_schema.tables WHERE table_schema='cmp_test'")))
            Assert.StartsWith("Nothing to do", Start.frmMain.CheckDatabase())

            Exec("ALTER TABLE cmp_test.META_AUDIT DROP COLUMN METANOTE2")
            Exec("ALTER TABLE cmp_test.META_AUDIT DROP INDEX UNIQUE_ID_AUDIT")
            Exec("ALTER TABLE cmp_test.META_AUDIT MODIFY ID_META VARCHAR(20)")
            Dim second As String = Start.frmMain.CheckDatabase()
            Assert.Contains("Column added: META_AUDIT.METANOTE2 VARCHAR", second)
            Assert.Contains("Column modified: META_AUDIT.ID_META VARCHAR -> INT", second)
            Assert.Contains("Indexes created: META_AUDIT (1)", second)
            Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM information_schema.statistics WHERE table_schema='cmp_test' AND table_name='META_AUDIT' AND column_name='ID_AUDIT' AND non_unique=0")))
            Assert.StartsWith("Nothing to do", Start.frmMain.CheckDatabase())
        Finally
            O.VAR.SharedVariables.DesignMode = True
            UseServer(old)
            O.VAR.SharedVariables.DesignMode = design
            O.VAR.SharedVariables.Mode = mode
            Exec("DROP DATABASE IF EXISTS cmp_test")
        End Try
    End Sub

End Class
