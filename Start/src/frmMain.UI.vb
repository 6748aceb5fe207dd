Imports MAIN.UI

Partial Class frmMain

    ''' <summary>The jobs of MAIN.UI (008).</summary>
    Private Sub AddUIEntries()
        Dim appDir As String = Global.MAIN.VAR.SharedVariables.ApplicationDir
        ' The folder controls keep their tree state in <AppPath>config\<Name>.xml.
        IO.Directory.CreateDirectory(appDir & "config")
        ' The editor's "Open XML Editor" asks its host to open the file in an editor window of its own; the shared
        ' event is left when this window goes.
        Dim openEditor As EPOrichtextBoxXML2.OpenXMLEditorEventEventHandler = Sub(file) XmlEditorWindow(file).Show()
        AddHandler EPOrichtextBoxXML2.OpenXMLEditorEvent, openEditor
        AddHandler Disposed, Sub(s, e) RemoveHandler EPOrichtextBoxXML2.OpenXMLEditorEvent, openEditor
        AddMenu("Tools",
            "XML editor", New Action(Sub() XmlEditorWindow().Show()),
            "Folder browser", New Action(Sub() KeepDir(Host(New LORVATROBrowser With {.Name = "LORVATROBrowser1", .AppPath = appDir}, "Folder browser")).Show()),
            "Folder tree", New Action(Sub() KeepDir(Host(New EPOfolder With {.Name = "EPOfolder1", .AppPath = appDir}, "Folder tree", 340, 380)).Show()),
            "Find in XML editor", New Action(Sub() Call New frmFind("rtxtXMLEditor").Show()),
            "Status", New Action(Sub()
                          Dim s As New frmStatus With {.LORVATRO1 = "Status", .LORVATRO2 = Now.ToString(), .TimeOut = 3000, .TimeOutText = "closed"}
                          s.Show()
                          s.Start()
                      End Sub),
            "Info", New Action(Sub()
                        Dim i As New frmInfo With {.myPosition = New Point(Me.Left + 40, Me.Top + 60)}
                        i.Show()
                        i.Info = Global.MAIN.VAR.SharedVariables.ApplicationName & " " & Global.MAIN.VAR.SharedVariables.VersionMajor & "." & Global.MAIN.VAR.SharedVariables.VersionMinor
                    End Sub),
            "Input controls", New Action(Sub() InputWindow().Show()))
    End Sub

    ''' <summary>The XML editor hosted in a window, with Open; Save, Save As, XSLT and Find sit in its own menu.</summary>
    Private Function XmlEditorWindow(Optional ByVal file As String = Nothing) As Form
        Dim ed As New EPOrichtextBoxXML2 With {.Name = "rtxtXMLEditor"}
        If file IsNot Nothing Then ed.LoadSTREAM1(file)
        Dim f As Form = Host(ed, "XML editor")
        Dim m As New MenuStrip
        m.Items.Add("Open XML...", Nothing, Sub(s, e) ed.Loads())
        f.Controls.Add(m)
        ed.BringToFront() ' the editor fills what the menu leaves
        Return f
    End Function

    ''' <summary>
    ''' The folder controls move the current directory to the drive they list, while the parts read DATA\ and
    ''' config\ relative to it; while the window is open the directory is put back whenever the program is idle.
    ''' </summary>
    Private Function KeepDir(ByVal f As Form) As Form
        Dim dir As String = Environment.CurrentDirectory
        Dim back As EventHandler = Sub(s, e) Environment.CurrentDirectory = dir
        AddHandler Application.Idle, back
        AddHandler f.FormClosed, Sub(s, e) RemoveHandler Application.Idle, back
        Return f
    End Function

    ''' <summary>The numeric box and the masked boxes on one form.</summary>
    Private Function InputWindow() As Form
        Dim f As New Form With {.Text = "Input controls", .Size = New Size(360, 260)}
        Dim boxes() As Control = {New EPOnumbox, New LORVATROMaskedTextBoxRC, New LORVATROMaskedTextBoxTel,
                                  New LORVATROMaskedTextBoxSuma, New LORVATROMaskedTime}
        Dim captions() As String = {"Number", "ID number", "Phone", "Amount", "Time"}
        For i As Integer = 0 To boxes.Length - 1
            f.Controls.Add(New Label With {.Text = captions(i), .Location = New Point(16, 20 + i * 36), .AutoSize = True})
            boxes(i).Location = New Point(120, 16 + i * 36)
            boxes(i).Size = New Size(160, 20)
            boxes(i).Name = "box" & i
            f.Controls.Add(boxes(i))
        Next
        Return f
    End Function

End Class
