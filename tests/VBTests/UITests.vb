Imports System.IO
Imports System.Reflection
Imports MAIN.UI
Imports Xunit

''' <summary>The jobs of MAIN.UI (008) through its real controls and forms, shown under Xvfb.</summary>
Public Class UITests

    ''' <summary>
    ''' The search is recursive through child controls and takes the first match. If there is none,
    ''' indexing the empty result throws.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Raises a protected On... method, as a click or key would.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        ' This finds a non-public instance method taking exactly the runtime type of e, e.g.
        ' OnKeyPress with KeyPressEventArgs, and calls it with e.
        c.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Shared Sub Click(ByVal c As Control)
        Raise(c, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' It processes the message queue every 10 ms until done is true or ms pass, then returns
    ''' done() one last time so the caller can assert it.
    ''' </summary>
    Private Shared Function Pump(ByVal done As Func(Of Boolean), Optional ByVal ms As Integer = 5000) As Boolean
        Dim sw = Diagnostics.Stopwatch.StartNew()
        While Not done() AndAlso sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return done()
    End Function

    ''' <summary>Answers the next modal window of type T (shown by ShowDialog) with the given action.</summary>
    Private Shared Sub Answer(Of T As Form)(ByVal act As Action(Of T))
        ' ShowDialog blocks the caller in a modal loop, so the answer comes from a Forms timer
        ' that ticks inside that loop. It must be set up before the action that opens the dialog.
        ' The timer stops on the first visible match, so it answers only once.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If TypeOf f Is T AndAlso f.Visible Then
                                        tm.Stop()
                                        Try
                                            act(CType(f, T))
                                        Catch
                                            f.Close() ' a failed answer must not leave the test waiting on the dialog
                                        End Try
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>
    ''' The control fills a 700 by 500 form, and one DoEvents lets handles and layout exist before
    ''' the test touches it. The caller disposes the form.
    ''' </summary>
    Private Shared Function Shown(ByVal c As Control) As Form
        Dim f As New Form With {.Size = New Size(700, 500)}
        c.Dock = DockStyle.Fill
        f.Controls.Add(c)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' The folder name is unique per call. The config subfolder is where the folder controls write
    ''' their state file, which FolderJob reads.
    ''' </summary>
    Private Shared Function TempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "uitest_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(d, "config"))
        Return d
    End Function

    ''' <summary>Expands the tree from the drive root down to dir and selects its node.</summary>
    Private Shared Function SelectFolder(ByVal tree As TreeView, ByVal dir As String) As TreeNode
        ' The path is split on forward slashes, e.g. "/tmp/uitest_x/old" becomes tmp, uitest_x and
        ' old. Each part must match a child's text at the next level, and First throws if it does
        ' not. Each node is expanded so its children exist before the next lookup.
        Dim nodes As TreeNodeCollection = tree.Nodes
        Dim n As TreeNode = Nothing
        For Each part As String In dir.Trim("/"c).Split("/"c)
            n = nodes.Cast(Of TreeNode).First(Function(x) x.Text = part)
            n.Expand()
            nodes = n.Nodes
        Next
        tree.SelectedNode = n
        Return n
    End Function

    <Fact>
    Public Sub XmlEditorTransformsWithStylesheetEditedInResultWindowAndSaves()
        Dim d As String = TempDir()
        File.WriteAllText(Path.Combine(d, "order.xml"), "<order><item>pen</item></order>")
        Dim xsl As String = Path.Combine(d, "map.xsl")
        ' The {0} placeholder sets a prefix, so "A:" turns order/item into <r>A:pen</r>.
        Dim sheet As String = "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform""><xsl:template match=""/""><r>{0}<xsl:value-of select=""order/item""/></r></xsl:template></xsl:stylesheet>"
        File.WriteAllText(xsl, String.Format(sheet, "A:"))
        Dim ed As New EPOrichtextBoxXML2 With {.Name = "rtxtXmlJob"}
        Using f As Form = Shown(ed)
            ' Reload is exercised while no file is loaded yet.
            Ctl(Of RichTextBox)(ed, "rtx").ContextMenuStrip.Items("ToolStripMenuItem10").PerformClick() ' Reload before any file
            ed.LoadSTREAM1(Path.Combine(d, "order.xml"))
            ed.XSLT = True
            ' With XSLT on, Saved transforms the loaded XML. The asserts expect the result in
            ' order_map.xml and also in Caption.
            ed.Saved(xsl)
            Dim outFile As String = Path.Combine(d, "order_map.xml")
            Assert.Contains("<r>A:pen</r>", File.ReadAllText(outFile))
            Assert.Contains("<r>A:pen</r>", ed.Caption)
            ' Edit on a stylesheet that is gone shows the error and stays in the editor.
            Ctl(Of TextBox)(ed, "txtXSLT").Text = xsl & ".gone"
            ' Edit on a missing stylesheet shows a message box. This timer closes any form whose
            ' type is MessageBoxForm, so the click returns instead of waiting on it.
            Dim box As New Timer With {.Interval = 50}
            AddHandler box.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList.ForEach(Sub(x) x.Close())
            box.Start()
            Click(Ctl(Of Control)(ed, "btnEdit"))
            box.Stop()
            Ctl(Of TextBox)(ed, "txtXSLT").Text = xsl
            ' The stylesheet is edited in frmResult; its Save writes it and the editor transforms again.
            Click(Ctl(Of Control)(ed, "btnEdit"))
            ' Single also asserts that exactly one frmResult is open after Edit.
            Dim r As frmResult = Application.OpenForms.OfType(Of frmResult)().Single()
            Ctl(Of RichTextBox)(r, "rtx").Text = String.Format(sheet, "B:")
            Click(Ctl(Of Control)(r, "btnSave"))
            r.Close()
            Assert.Contains("B:", File.ReadAllText(xsl))
            Assert.Contains("<r>B:pen</r>", ed.Caption)
            ' Save writes the result back to its file, Save As to another.
            Dim rtx As RichTextBox = Ctl(Of RichTextBox)(ed, "rtx")
            rtx.Text = "<r>edited</r>"
            ' toolSave writes the edited text to the transform's output file, not to order.xml.
            rtx.ContextMenuStrip.Items("toolSave").PerformClick()
            Assert.Contains("<r>edited</r>", File.ReadAllText(outFile))
            Assert.True(ed.Save1(Path.Combine(d, "copy.xml")))
            Assert.Contains("<r>edited</r>", File.ReadAllText(Path.Combine(d, "copy.xml")))
            ' A tab that doesn't use XSLT keeps its own send file.
            Dim order As String = Path.Combine(d, "order.xml")
            ' With UseXSL False, FileName1 must stay the send file, even though an XSL file is
            ' named.
            Assert.True(ed.XMLEPOTabSet(New SharedClassClasses.XMLEPOTab With {.UseXSL = False, .FileNameXSL = xsl, .FileNameXML = order, .FileNameSend = order}))
            Assert.Equal(order, ed.FileName1)
        End Using
    End Sub

    ''' <summary>The editor's "Open XML Editor" makes the main window open its file in a second editor window.</summary>
    <Fact>
    Public Sub OpenXmlEditorOpensTheFileInASecondEditorWindow()
        Dim file As String = Path.Combine(TempDir(), "order.xml")
        IO.File.WriteAllText(file, "<order>pen</order>")
        Using main As New Start.frmMain
            ' Menus are found by their visible text, and Last picks the most recently opened "XML
            ' editor" window.
            Dim tools = main.MainMenuStrip.Items.OfType(Of ToolStripMenuItem).First(Function(i) i.Text = "Tools")
            tools.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "XML editor").PerformClick()
            Dim first As Form = Application.OpenForms.OfType(Of Form).Last(Function(f) f.Text = "XML editor")
            Dim ed As EPOrichtextBoxXML2 = Ctl(Of EPOrichtextBoxXML2)(first, "rtxtXMLEditor")
            ed.LoadSTREAM1(file)
            ' The second window must be a new one, and its editor must show the file's content.
            Ctl(Of RichTextBox)(ed, "rtx").ContextMenuStrip.Items("OpenXMLEditorToolStripMenuItem").PerformClick()
            Dim second As Form = Application.OpenForms.OfType(Of Form).Last(Function(f) f.Text = "XML editor")
            Assert.NotSame(first, second)
            Assert.Equal("<order>pen</order>", Ctl(Of EPOrichtextBoxXML2)(second, "rtxtXMLEditor").Caption)
            second.Close()
            first.Close()
        End Using
    End Sub

    ''' <summary>Selects dir, creates "made" in it through frmFolderCreate, then deletes dir/old after Yes.</summary>
    Private Shared Sub FolderJob(ByVal c As Control, ByVal create As Action, ByVal delete As Action)
        ' The current directory is saved and restored in Finally.
        Dim cwd As String = Environment.CurrentDirectory
        Dim d As String = TempDir()
        Directory.CreateDirectory(Path.Combine(d, "old"))
        Try
            Using f As Form = Shown(c)
                Dim tree As TreeView = Ctl(Of TreeView)(c, "TreeView1")
                SelectFolder(tree, d)
                ' AppPath is given with a trailing slash. The state file expected below is
                ' config/<control Name>.xml under d, which is why callers give the control a Name.
                CallByName(c, "AppPath", CallType.Let, d & "/")
                ' The answer is registered before create(), so the modal frmFolderCreate gets
                ' filled in and submitted.
                Answer(Of frmFolderCreate)(Sub(fc)
                                               Ctl(Of EPOtextbox)(fc, "txtLorvatroFolder").TextBox.Text = "made"
                                               Click(Ctl(Of Control)(fc, "btnCreate"))
                                           End Sub)
                create()
                Assert.True(Directory.Exists(Path.Combine(d, "made")))
                ' The refresh saved the tree state and rebuilt the tree with the new folder.
                Assert.Contains(d, File.ReadAllText(Path.Combine(d, "config", c.Name & ".xml")))
                Assert.Equal(d, tree.SelectedNode.Tag)
                Assert.Contains("made", tree.SelectedNode.Nodes.Cast(Of TreeNode).Select(Function(x) x.Text))
                SelectFolder(tree, Path.Combine(d, "old"))
                ' OK confirms the delete prompt; deleting old happens only after that.
                Answer(Of msgboxLORVATRO)(Sub(m) Click(Ctl(Of Control)(m, "btnOK")))
                delete()
                Assert.False(Directory.Exists(Path.Combine(d, "old")))
            End Using
        Finally
            Environment.CurrentDirectory = cwd
        End Try
    End Sub

    <Fact>
    Public Sub FolderTreeCreatesSavesStateAndDeletesAfterYes()
        Dim fo As New EPOfolder With {.Name = "EPOfolderJob"}
        ' On EPOfolder, EpObutton2 creates a folder and EpObutton1 deletes one.
        FolderJob(fo, Sub() Click(Ctl(Of Control)(fo, "EpObutton2")), Sub() Click(Ctl(Of Control)(fo, "EpObutton1")))
    End Sub

    <Fact>
    Public Sub FolderBrowserCreatesSavesStateAndDeletesAfterYes()
        Dim br As New LORVATROBrowser With {.Name = "LORVATROBrowserJob"}
        ' On the browser, the first context-menu item creates a folder and the second deletes.
        FolderJob(br, Sub() br.ContextMenu.MenuItems(0).PerformClick(), Sub() br.ContextMenu.MenuItems(1).PerformClick())
    End Sub

    <Fact>
    Public Sub FolderTreeDeleteSubNodesRemovesEveryChild()
        ' No form is shown; nodes are added directly, so only the control's in-memory behaviour is
        ' tested.
        Dim fo As New EPOfolder
        Dim tree As TreeView = Ctl(Of TreeView)(fo, "TreeView1")
        Dim n As TreeNode = tree.Nodes.Add("root")
        n.Nodes.Add("a") : n.Nodes.Add("b") : n.Nodes.Add("c")
        tree.SelectedNode = n
        ' Checking the node adds it to CheckedNodes, and unchecking it must remove it from both
        ' CheckedNodes and aRoot.
        n.Tag = "root" : n.Checked = True
        Assert.Equal({"root"}, fo.CheckedNodes.ToArray())
        n.Checked = False
        Assert.Empty(fo.CheckedNodes)
        Assert.Empty(fo.aRoot) ' the unchecked folder is no root any more
        fo.deleteSubNodes()
        Assert.Equal(0, n.Nodes.Count)
    End Sub

    <Fact>
    Public Sub FolderTreeKeepsFolderWhenDeleteIsAnsweredNo()
        ' The current directory is restored in Finally.
        Dim cwd As String = Environment.CurrentDirectory
        Dim old As String = Path.Combine(TempDir(), "old")
        Directory.CreateDirectory(old)
        Dim fo As New EPOfolder
        Try
            Using f As Form = Shown(fo)
                SelectFolder(Ctl(Of TreeView)(fo, "TreeView1"), old)
                ' Cancel answers the delete prompt, so the folder must still exist.
                Answer(Of msgboxLORVATRO)(Sub(m) Click(Ctl(Of Control)(m, "btnCancel")))
                Click(Ctl(Of Control)(fo, "EpObutton1"))
                Assert.True(Directory.Exists(old))
            End Using
        Finally
            Environment.CurrentDirectory = cwd
        End Try
    End Sub

    <Fact>
    Public Sub FindReachesItsEditorAndStatusAndInfoCloseThemselves()
        ' In "one two one two", "two" starts at 4 and again at 12.
        Dim ed As New EPOrichtextBoxXML2 With {.Name = "rtxtFindJob", .Caption = "one two one two"}
        Using f As Form = Shown(ed)
            ' frmFind is given the editor's Name, which is how it reaches that editor, so the
            ' names must agree.
            Dim ff As New frmFind("rtxtFindJob")
            ff.Show()
            Ctl(Of TextBox)(ff, "comFind1").Text = "two"
            Click(Ctl(Of Control)(ff, "btnLorvaTroFind"))
            Assert.Equal(4, Ctl(Of RichTextBox)(ed, "rtx").SelectionStart)
            ' A second Find continues past the previous match.
            Click(Ctl(Of Control)(ff, "btnLorvaTroFind"))
            Assert.Equal(12, Ctl(Of RichTextBox)(ed, "rtx").SelectionStart)
            ff.Close()
        End Using
        Dim closedWith As String = Nothing
        ' StatusClosed is a shared event. The handler is removed afterwards so later tests are not
        ' affected.
        Dim h As frmStatus.StatusClosedEventHandler = Sub(t) closedWith = t
        AddHandler frmStatus.StatusClosed, h
        ' After TimeOut the status form is expected to close itself and report TimeOutText; Pump
        ' waits up to 5 seconds for its disposal.
        Dim st As New frmStatus With {.LORVATRO1 = "Saving", .TimeOut = 50, .TimeOutText = "done"}
        st.Show()
        st.Start()
        Assert.True(Pump(Function() st.IsDisposed))
        RemoveHandler frmStatus.StatusClosed, h
        Assert.Equal("done", closedWith)
        ' The info form must sit at myPosition and then dispose itself within Pump's 5 seconds.
        Dim inf As New frmInfo With {.myPosition = New Point(30, 40)}
        inf.Show()
        inf.Info = "hint"
        Assert.Equal(New Point(30, 40), inf.Location)
        Assert.True(Pump(Function() inf.IsDisposed))
    End Sub

    ''' <summary>
    ''' This subclass exposes the protected OnKeyPress. Handled being True means the box refused the
    ''' key.
    ''' </summary>
    Private Class NumProbe
        Inherits EPOnumbox
        ''' <summary>True when the box refuses the key.</summary>
        Public Function Press(ByVal c As Char) As Boolean
            Dim e As New KeyPressEventArgs(c)
            OnKeyPress(e)
            Return e.Handled
        End Function
    End Class

    ''' <summary>
    ''' The text is cleared, then each character is fed through OnKeyPress, and the resulting mask
    ''' text is returned.
    ''' </summary>
    Private Shared Function Typed(ByVal box As MaskedTextBox, ByVal keys As String) As String
        box.Text = ""
        For Each ch As Char In keys
            Raise(box, "OnKeyPress", New KeyPressEventArgs(ch))
        Next
        Return box.Text
    End Function

    <Fact>
    Public Sub InputBoxesTakeOnlyWhatTheirFormatAllows()
        Dim num As New NumProbe, rc As New LORVATROMaskedTextBoxRC, tel As New LORVATROMaskedTextBoxTel
        Dim sum As New LORVATROMaskedTextBoxSuma, tm As New LORVATROMaskedTime
        Using f As New Form
            f.Controls.AddRange(New Control() {num, rc, tel, sum, tm})
            f.Show()
            Assert.True(num.Press("x"c))
            Assert.True(num.Press("."c)) ' "0.00" has its point already
            Assert.False(num.Press("7"c))
            ' With "1.239" in the box, a key-up trims the value to two decimals, giving "1.23".
            num.TextBox.Text = "1.239"
            Raise(num.TextBox, "OnKeyUp", New KeyEventArgs(Keys.D9))
            Assert.Equal("1.23", num.Caption)
            Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            ' sk-SK uses a comma as its decimal separator, so Value must read and write the same
            ' numbers under it. The culture is restored in Finally.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("sk-SK")
            Try
                Assert.Equal(1.23, num.Value)
                num.Value = 2.5
                Assert.Equal(2.5, num.Value)
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
            ' In each masked box, the stray letter is not accepted, and the expected text is what
            ' the box shows.
            Assert.Equal("800101¤1234", Typed(rc.TextBox, "800101x1234"))
            Assert.True(rc.TextBox.MaskFull)
            Assert.Equal("0 905 123 456", Typed(tel.TextBox, "09a05123456"))
            Typed(sum.TextBox, "15x00")
            Assert.Equal("1500", sum.Caption)
            Assert.Equal("12:30", Typed(tm.TextBox, "12b30"))
        End Using
    End Sub

    ''' <summary>A file over 2 GB is listed in its place with its size in kB.</summary>
    <Fact>
    Public Sub FolderBrowserListsAFileOverTwoGigabytes()
        ' A file at a.txt and one at z.txt surround big.bin, to check that it keeps its sorted
        ' place.
        Dim d As String = TempDir()
        File.WriteAllText(Path.Combine(d, "a.txt"), "a")
        Using s As New FileStream(Path.Combine(d, "big.bin"), FileMode.Create)
            ' 3 << 30 is 3221225472 bytes, above Int32's 2147483647. At 1024 bytes per kB that is
            ' 3145728, the size expected in the list.
            s.SetLength(3L << 30)
        End Using
        File.WriteAllText(Path.Combine(d, "z.txt"), "z")
        Dim cwd As String = Environment.CurrentDirectory
        Dim br As New LORVATROBrowser
        Try
            Using f As Form = Shown(br)
                SelectFolder(Ctl(Of TreeView)(br, "TreeView1"), d)
                Dim list As ListView = Ctl(Of ListView)(br, "ListView1")
                Assert.Equal({"a.txt", "big.bin", "z.txt"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
                Assert.Equal("3145728", list.Items(1).SubItems(1).Text)
                ' Deleting a selected file keeps the folder's node.
                Dim n As TreeNode = Ctl(Of TreeView)(br, "TreeView1").SelectedNode
                n.Checked = True
                Assert.Equal({d}, br.CheckedNodes.ToArray())
                n.Checked = False
                Assert.Empty(br.CheckedNodes)
                Assert.Empty(br.aRoot)
                list.Items(0).Selected = True
                Answer(Of msgboxLORVATRO)(Sub(m) Click(Ctl(Of Control)(m, "btnOK")))
                ' With a.txt selected and OK answered, the second menu item deletes the file. The
                ' folder node must still belong to the tree.
                br.ContextMenu.MenuItems(1).PerformClick()
                Assert.NotNull(n.TreeView)
            End Using
        Finally
            Environment.CurrentDirectory = cwd
            ' The temporary folder and its 3 GB file are removed even if an assertion fails.
            Directory.Delete(d, True)
        End Try
    End Sub

    ''' <summary>Dragging the right edge of a frmUI form changes its width and keeps its height.</summary>
    <Fact>
    Public Sub FormRightEdgeDragChangesOnlyTheWidth()
        Using f As New frmUI
            Dim h As Integer = f.Height
            ' Hovering 3 pixels inside the right edge, then pressing and moving to x = 600, must
            ' set the width to 600 and leave the height unchanged.
            Raise(f, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, f.Width - 3, 150, 0))
            Raise(f, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, f.Width - 3, 150, 0))
            Raise(f, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 600, 150, 0))
            Assert.Equal(New Size(600, h), f.Size)
        End Using
    End Sub

    <Fact>
    Public Sub ButtonAndTextBoxScaleWhenTheResolutionChanges()
        Using b As New EPObutton With {.useResolution = True, .Width = 200}, t As New EPOtextbox With {.useResolution = True, .Width = 200}
            ' Going from 2 back to 1 must halve widths scaled by resolution, so 200 becomes 100.
            ClassSharedVariables.ResolutionConst = 2
            ClassSharedVariables.ResolutionConst = 1
            Assert.Equal(100, b.Width)
            Assert.Equal(100, t.Width)
        End Using
    End Sub

    '''<summary>The highlight draws the rounded panel's outline in its own dark colour.</summary>
    <Fact>
    Public Sub RoundedPanelHighlightDrawsItsOutline()
        EPOcolors.ColorSchema = EPOcolors.eColorSchema.EPOBLUE ' as the start sets it
        ' The panel is 100 by 40 pixels; the screen pixel at (50, 0) is on its top edge, where the
        ' outline is drawn.
        Using e As New LORVATROElypse With {.Size = New Size(100, 40)}, f As Form = Shown(e), shot As New Bitmap(1, 1)
            e.DrawRectangle(True)
            Using g As Graphics = Graphics.FromImage(shot)
                g.CopyFromScreen(e.PointToScreen(New Point(50, 0)), Point.Empty, shot.Size)
            End Using
            Assert.Equal(EPOcolors.backColorControlsDarkPlus.ToArgb(), shot.GetPixel(0, 0).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub MaskedBoxIsActiveWhileItHasTheFocus()
        ' Top 40 keeps the two boxes apart on the form.
        Dim tel As New LORVATROMaskedTextBoxTel, tm As New LORVATROMaskedTime With {.Top = 40}
        Using f As New Form
            f.Controls.AddRange(New Control() {tel, tm})
            f.Show()
            ' DoEvents lets the focus messages arrive before Active is read. Active must follow
            ' the focus from one box to the other.
            tel.TextBox.Focus()
            Application.DoEvents()
            Assert.True(tel.Active)
            tm.TextBox.Focus()
            Application.DoEvents()
            Assert.False(tel.Active)
            Assert.True(tm.Active)
        End Using
    End Sub

End Class
