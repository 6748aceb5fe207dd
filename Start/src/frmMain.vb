''' <summary>
''' The main window: one menu entry per job of the parts, each opening the part's own form or control.
''' </summary>
Public Class frmMain
    Inherits MAIN.UI.frmUImain

    Friend WithEvents Menu As New MenuStrip

    Public Sub New()
        MyBase.New()
        Me.Text = MAIN.VAR.SharedVariables.ApplicationName
        Me.Size = New Size(900, 600)
        Me.Controls.Add(Menu)
        Me.MainMenuStrip = Menu
        AddUIEntries()
        AddOfficeEntries()
        AddComparerEntries()
        AddCollectionEntries()
        AddDataEntries()
        AddLicenceEntries()
        ' area entries
    End Sub

    ''' <summary>Adds a top menu and its entries; each entry runs its handler.</summary>
    Friend Function AddMenu(ByVal title As String, ParamArray entries() As Object) As ToolStripMenuItem
        Dim top As New ToolStripMenuItem(title)
        For i As Integer = 0 To entries.Length - 1 Step 2
            Dim d As [Delegate] = entries(i + 1) ' a lambda passed as Object has a delegate type of its own
            Dim act As Action = [Delegate].CreateDelegate(GetType(Action), d.Target, d.Method)
            top.DropDownItems.Add(CStr(entries(i)), Nothing, Sub(s, e) act())
        Next
        Menu.Items.Add(top)
        Return top
    End Function

    ''' <summary>Hosts a control of a part in a plain window.</summary>
    Friend Shared Function Host(ByVal c As Control, ByVal title As String, Optional ByVal w As Integer = 800, Optional ByVal h As Integer = 500) As Form
        Dim f As New Form With {.Text = title, .Size = New Size(w, h)}
        c.Dock = DockStyle.Fill
        f.Controls.Add(c)
        Return f
    End Function

End Class
