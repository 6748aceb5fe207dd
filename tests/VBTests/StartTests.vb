Imports O.VAR
Imports Xunit

''' <summary>The start (017) with a server that refuses it, and the Office code lists it opens in Offline mode.</summary>
Public Class StartTests
    Implements IDisposable

    Private ReadOnly mode As eMode = SharedVariables.Mode
    Private ReadOnly design As Boolean = SharedVariables.DesignMode
    Private ReadOnly server As String = Connect.ConnectionStringServer
    Private ReadOnly dir As String = Environment.CurrentDirectory

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = dir
        Connect.ConnectionStringServer = server
        SharedVariables.Mode = mode
        SharedVariables.DesignMode = design
    End Sub

    ''' <summary>Runs action while a timer hands every visible window to answer.</summary>
    Friend Shared Sub Answering(ByVal answer As Action(Of Form), ByVal action As Action)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Visible Then answer(f)
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub NoToTheOfflineQuestionEndsTheStart()
        ' a program folder whose settings name a password the server refuses
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "start" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "config"))
        IO.File.WriteAllText(IO.Path.Combine(folder, "config", "DBMSsettings.xml"),
                             IO.File.ReadAllText(Start.frmMain.SettingsFile).Replace("<Password>office</Password>", "<Password>wrong</Password>"))
        If Connect.ConnectionServer IsNot Nothing Then Connect.ConnectionServer.Close()
        Environment.CurrentDirectory = folder
        Dim asked As Integer = 0, opened As New List(Of String)
        Answering(Sub(f)
                      If f.GetType().Name.Contains("MessageBox") Then
                          asked += 1
                          f.DialogResult = DialogResult.No
                      Else
                          opened.Add(f.GetType().Name) ' the licence gate or the main window: the start went on
                          f.Close()
                      End If
                  End Sub, Sub() Start.Program.Main({}))
        Assert.Equal(1, asked)
        Assert.Empty(opened)
        Assert.Equal(eMode.Mixed, SharedVariables.Mode)
    End Sub

    <Fact>
    Public Sub OfflineCodeListShowsTheSeededColumns()
        SharedVariables.DesignMode = False
        SharedVariables.Mode = eMode.Offline
        MAIN.VAR.SharedVariables.Culture = Globalization.CultureInfo.CurrentCulture ' as the start sets it
        Dim f As New Form
        f.Controls.Add(New Office.UI.controlC_POMER With {.Dock = DockStyle.Fill})
        ' an empty list answers its opening with a message box
        Answering(Sub(w) If w IsNot f Then w.Close(), Sub()
                                                          f.Show()
                                                          Application.DoEvents()
                                                      End Sub)
        Try
            Dim g = CType(f.Controls.Find("epOgrid1", True)(0), DataGridView)
            Assert.True(g.Columns.Contains("NAZOV"))
            Assert.False(g.Columns("ID_POMER").Visible)
        Finally
            f.Close()
        End Try
    End Sub

End Class
