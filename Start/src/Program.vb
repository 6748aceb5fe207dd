Imports System.Globalization
Imports System.Resources

''' <summary>
''' The program start: sets the shared settings the parts read, passes the licence gate and opens the main window.
''' </summary>
Public Class Program

    <STAThread()>
    Public Shared Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Global.MAIN.VAR.SharedVariables.ApplicationName = "Office"
        Global.MAIN.VAR.SharedVariables.VersionMajor = 1
        Global.MAIN.VAR.SharedVariables.VersionMinor = 0
        Global.MAIN.VAR.SharedVariables.Culture = CultureInfo.CurrentCulture
        Global.MAIN.VAR.SharedVariables.Rm = New ResourceManager("MAIN.UI.mainUI", GetType(Global.MAIN.UI.frmUI).Assembly)
        Global.MAIN.VAR.SharedVariables.Argument = String.Join(" ", args)
        Global.MAIN.UI.EPOcolors.ColorSchema = Global.MAIN.UI.EPOcolors.eColorSchema.EPOBLUE
        ' data layer
        Global.O.VAR.SharedVariables.DesignMode = False
        Global.O.VAR.SharedVariables.Mode = Global.O.VAR.eMode.Mixed
        Global.O.VAR.Connect.ConnectionStringServer = New Global.LoginDBMS.cLoadConnString().LoadConnectionString(frmMain.SettingsFile)
        Dim online As Boolean
        Global.O.VAR.Connect.OpenConnectionServer(online)
        If Not online Then Return ' the server is down and the off-line question was answered No
        ' licence gate
        If Not New Global.MAIN.licence.EPOlicense().Licence() Then Return
        Application.Run(New frmMain)
    End Sub

End Class
