Imports O.VAR
Imports Xunit

''' <summary>
''' 010 myOLEDB over the OLE DB stand-in (DATA\OA.mdb, made from DATA\OA.sql) and the MariaDB that .ci/mariadb.sh
''' starts, with the server string read from the shipped config\DBMSsettings.xml as the start reads it; 006 settings.
''' </summary>
Public Class DataTests
    Implements IDisposable

    ''' <summary>
    ''' Flags kept for Dispose, as each test changes them.
    ''' </summary>
    Private ReadOnly mode As eMode = SharedVariables.Mode
    Private ReadOnly design As Boolean = SharedVariables.DesignMode
    ''' <summary>
    ''' Random.Next excludes its upper bound, so ids run from 100000 to 899999; every row a test
    ''' writes uses this id, and Dispose deletes by it.
    ''' </summary>
    Private ReadOnly id As Integer = New Random().Next(100000, 900000)

    Public Sub New()
        SharedVariables.Mode = eMode.Mixed
        SharedVariables.DesignMode = True ' no offline prompt: a server that is down fails the test
        Dim cs As String = New LoginDBMS.cLoadConnString().LoadConnectionString(Start.frmMain.SettingsFile), ok As Boolean
        ' The server connection is closed only when the string differs, so an open connection on
        ' the same server is reused from test to test.
        Dim changed As Boolean = Connect.ConnectionStringServer <> cs
        Connect.ConnectionStringServer = cs
        If changed Then Connect.ConnectionServer.Close()
        ' Success comes back through the ByRef argument; DesignMode is still on here, so a failure
        ' shows up in ok.
        Connect.OpenConnectionServer(ok)
        Assert.True(ok)
        SharedVariables.DesignMode = False
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Offline reaches only the local file and Online only the server, as the tests show, so
        ' the id's rows are deleted once in each mode; a test may have written to either.
        For Each m In {eMode.Offline, eMode.Online}
            SharedVariables.Mode = m
            Cmd("DELETE FROM META_TEXT WHERE ID_TEXT = ?", id).ExecuteNonQuery()
            Cmd("DELETE FROM META_OBJECT WHERE ID_META = ?", id).ExecuteNonQuery()
        Next
        SharedVariables.Mode = mode
        SharedVariables.DesignMode = design
    End Sub

    ''' <summary>A command on both shared connections, as the storage classes make them.</summary>
    Private Shared Function Cmd(ByVal sql As String, ParamArray values() As Object) As myOLEDB.Command
        ' Both shared connections go on every command; which one is used is decided by
        ' SharedVariables.Mode when the command runs. Values bind to the ? markers by position, in
        ' the order given.
        Dim c As New myOLEDB.Command(sql)
        c.ConnectionLocal = Connect.ConnectionLocal
        c.ConnectionServer = Connect.ConnectionServer
        For Each v As Object In values
            c.Parameters.Add(New OleDb.OleDbParameter With {.Value = v})
        Next
        Return c
    End Function

    Private Function Insert(ByVal name As String) As Integer
        ' Returns the affected row count, 1 in each mode including Mixed.
        Return Cmd("INSERT INTO META_TEXT (ID_TEXT, TEXTNAME, TEXTCONTROL, TEXTFORM) VALUES (?, ?, ?, ?)", id, name, "txt", "frm").ExecuteNonQuery()
    End Function

    Private Function Name(ByVal server As Boolean) As Object
        Dim c = Cmd("SELECT TEXTNAME FROM META_TEXT WHERE ID_TEXT = ?", id)
        ' ExecuteScalarServer reads the server whatever the mode, ExecuteScalar follows the mode;
        ' a missing row or NULL gives Nothing, otherwise the text goes through ConvertToHTML_back
        ' before it is compared.
        Dim v As Object = If(server, c.ExecuteScalarServer(), c.ExecuteScalar())
        Return If(v Is Nothing OrElse IsDBNull(v), Nothing, O.SS.html.ConvertToHTML_back(CStr(v), True))
    End Function

    <Fact>
    Public Sub OfflineWritesAndReadsTheLocalFileOnly()
        SharedVariables.Mode = eMode.Offline
        Assert.Equal(1, Insert("Žltý kôň"))
        Assert.Equal("Žltý kôň", Name(False))
        ' Reading the server after an offline insert shows that the row never reached it.
        SharedVariables.Mode = eMode.Online
        Assert.Null(Name(True))
    End Sub

    <Fact>
    Public Sub OnlineWritesAndReadsTheServerOnly()
        SharedVariables.Mode = eMode.Online
        Assert.Equal(1, Insert("server"))
        Assert.Equal("server", Name(True))
        Using r = Cmd("SELECT TEXTNAME FROM META_TEXT WHERE ID_TEXT = ?", id).ExecuteReaderServer()
            Assert.True(r.Read())
        End Using
        ' This adapter is built from a command carrying both connections, so in Online mode it
        ' reads the server row.
        Assert.Equal(1, New myOLEDB.DataAdapter(Cmd("SELECT TEXTNAME FROM META_TEXT WHERE ID_TEXT = " & id)).Fill(New DataTable))
        ' Built with only the local connection, this adapter still finds the server row in Online
        ' mode.
        Assert.Equal(1, New myOLEDB.DataAdapter("SELECT TEXTNAME FROM META_TEXT WHERE ID_TEXT = " & id, Connect.ConnectionLocal).Fill(New DataTable))
        ' Short, Single and Char values: types that the server parameters must map too
        Assert.Equal(1L, Convert.ToInt64(Cmd("SELECT COUNT(*) FROM META_TEXT WHERE ID_TEXT = ? AND ? IS NOT NULL AND ? IS NOT NULL AND ? IS NOT NULL", id, CShort(2), 1.5F, "x"c).ExecuteScalarServer()))
        SharedVariables.Mode = eMode.Offline
        Assert.Null(Name(False))
    End Sub

    <Fact>
    Public Sub MixedWritesBothAndReadsLocally()
        SharedVariables.Mode = eMode.Mixed
        Assert.Equal(1, Insert("both"))
        Assert.Equal("both", Name(False))
        Assert.Equal("both", Name(True))
    End Sub

    <Fact>
    Public Sub DataAdapterFillsInTheColumnOrderOfTheSchema()
        SharedVariables.Mode = eMode.Offline
        ' The ticks value is beyond the Int32 range, so reading it back checks that all 64 bits
        ' survive.
        Cmd("INSERT INTO META_OBJECT (ID_META, METAFILE, METATICKS, METADATETIME) VALUES (?, ?, ?, ?)", id, "a.txt", 637000000000000001L, New Date(2020, 1, 2)).ExecuteNonQuery()
        Dim da As New myOLEDB.DataAdapter
        da.SelectCommand = Cmd("SELECT * FROM META_OBJECT WHERE ID_META = ?", id)
        Dim t As New DataTable
        Assert.Equal(1, da.Fill(t))
        ' SELECT * returns the columns in the schema's order, where METATICKS sits at index 13.
        Assert.Equal("METATICKS", t.Columns(13).ColumnName)
        Assert.Equal(637000000000000001L, t.Rows(0)(13))
        Assert.Equal(New Date(2020, 1, 2), t.Rows(0)("METADATETIME"))
        Assert.Equal(GetType(Byte()), t.Columns("METABLOB").DataType)
    End Sub

    ''' <summary>A DateTime value is typed DBTimeStamp and a byte array VarBinary: both reach the server too.</summary>
    <Fact>
    Public Sub MixedSendsDatesAndBytesToTheServer()
        SharedVariables.Mode = eMode.Mixed
        ' In Mixed mode the insert reports 1 although it writes to both stores.
        Assert.Equal(1, Cmd("INSERT INTO META_OBJECT (ID_META, METADATETIME, METABLOB) VALUES (?, ?, ?)", id, New Date(2020, 1, 2), New Byte() {1, 2, 3}).ExecuteNonQuery())
        Assert.Equal(New Byte() {1, 2, 3}, Cmd("SELECT METABLOB FROM META_OBJECT WHERE ID_META = ?", id).ExecuteScalarServer())
        Assert.Equal(New Date(2020, 1, 2), Cmd("SELECT METADATETIME FROM META_OBJECT WHERE ID_META = ?", id).ExecuteScalarServer())
    End Sub

    ''' <summary>
    ''' Writes a DataSet "Configuration" with one "Connection" table; each row array fills the ten
    ''' columns in the order listed, so its second value is the Default flag.
    ''' </summary>
    Private Shared Function SettingsFile(ByVal ParamArray rows()() As String) As String
        Dim t As New DataTable("Connection")
        For Each c In {"ID", "Default", "Login", "Password", "Driver", "Server", "Database", "Option", "Description", "Type"}
            t.Columns.Add(c)
        Next
        For Each r In rows
            t.Rows.Add(r)
        Next
        Dim ds As New DataSet("Configuration")
        ds.Tables.Add(t)
        Dim file As String = IO.Path.GetTempFileName()
        ds.WriteXml(file)
        Return file
    End Function

    <Fact>
    Public Sub LoadConnectionStringTakesTheDefaultRow()
        Dim file = SettingsFile({"1", "0", "a", "b", "D1", "s1", "db1", "3", "", "SQL"}, {"2", "1", "u", "p", "D2", "s2", "db2", "5", "", "SQL"})
        ' Only the row whose Default is "1" is used; here the second row gives DRIVER=D2,
        ' SERVER=s2, DATABASE=db2, UID=u, PASSWORD=p, OPTION=5, and ID, Description and Type are
        ' left out.
        Assert.Equal("DRIVER=D2;SERVER=s2;DATABASE=db2;UID=u;PASSWORD=p;OPTION=5", New LoginDBMS.cLoadConnString().LoadConnectionString(file))
        ' With no default row the result is Nothing.
        Assert.Null(New LoginDBMS.cLoadConnString().LoadConnectionString(SettingsFile({"1", "0", "a", "b", "D1", "s1", "db1", "3", "", "SQL"})))
    End Sub

    <Fact>
    Public Sub FrmDBMSSavesTheEditedRowForTheNextLoad()
        Dim file As String = IO.Path.GetTempFileName()
        ' A copy is edited so the shipped settings file is left unchanged.
        IO.File.Copy(Start.frmMain.SettingsFile, file, True)
        Dim f As LoginDBMS.frmDBMS = Start.frmMain.OpenDBMS(file)
        f.Show()
        Dim server = CType(f.Controls.Find("txtServer", True)(0), MAIN.UI.EPOtextbox)
        Assert.Equal("127.0.0.1", server.Caption)
        server.Caption = "db.local"
        ' The protected OnClick is invoked through reflection to raise the save button's Click as
        ' a real click would.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Controls.Find("btnUlozit", True)(0), {EventArgs.Empty})
        ' The new server name does not appear as plain text in the saved file, yet
        ' LoadConnectionString and a fresh frmDBMS both read it back.
        Assert.DoesNotContain("db.local", IO.File.ReadAllText(file))
        Assert.Equal("DRIVER=MariaDB Unicode;SERVER=db.local;DATABASE=OA;UID=office;PASSWORD=office;OPTION=3", New LoginDBMS.cLoadConnString().LoadConnectionString(file))
        Assert.Equal("db.local", Start.frmMain.OpenDBMS(file).myServer)
    End Sub

End Class
