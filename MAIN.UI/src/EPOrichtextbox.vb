' A user control wraps a RichTextBox (rtx) for viewing and editing XML-like text. It loads and
' saves files through dialogs and streams, reformats text by round-tripping it through an
' XmlDocument, colors schema type names and bracket characters, and searches using frmFind
' windows. Focus and paint handlers redraw a rounded background in EPOcolors shades through
' DrawElipse, with pActive choosing the shade. Each text change is rebroadcast through the shared
' TextChangedLORVATRO event, but only by instances whose Name qualifies.
Imports System.IO
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Public Class EPOrichtextBox
    Public IsEmpty As Boolean = False
    ''' <summary>
    ''' ParseLine compares whole words to these names, case-sensitively, and colors matches blue
    ''' bold. The array is Shared, so every instance highlights the same set.
    ''' </summary>
    Public Shared keywords As String() = {"anyURI", "base64Binary", "boolean", "byte", "date", "dateTime", "decimal", "double", "duration", "ENTITIY", "float", "gDay", "gMonth", "gMonthDay", "gYear", "gYearMonth", "hexBinary", "ID", "IDREF", "integer", "int", "language", "long", "Name", "NCName", "negativeInteger", "NMTOKEN", "nonNegativeInteger", "nonPositiveInteger", "normalizedString", "NOTATION", "positiveInteger", "QName", "short", "string", "time", "token", "unsignedByte", "unsignedInt", "unsignedLong", "unsignedShort", "XmlSchemaElement", "XmlSchemaAttribute"}
    ''' <summary>
    ''' Only "&lt;" and "&gt;" are separators in ParseLine, so "/" and "?" turn red only when they
    ''' stand alone as a word. For example, "&lt;br /&gt;" yields "/" on its own, while "/tag" in
    ''' "&lt;/tag&gt;" stays one uncolored word.
    ''' </summary>
    Public Shared operators As String() = {"<", "/", ">", "?"}
    Public Delegate Sub TextChangedLORVATROEventHandler(ByVal e As System.EventArgs, ByVal text As String)
    ''' <summary>
    ''' The event is Shared, so one handler receives changes from every qualifying instance. No
    ''' sender is passed, only the EventArgs and the full text.
    ''' </summary>
    Public Shared Event TextChangedLORVATRO As TextChangedLORVATROEventHandler
    ''' <summary>
    ''' This is the corner diameter that DrawElipse uses, as a percent of the control height.
    ''' </summary>
    Private pRatio As Integer = 3
    ''' <summary>
    ''' It picks the active or unactive background shade in DrawRectangle. Leave resets it to False.
    ''' </summary>
    Private pActive As Boolean = False
    ''' <summary>
    ''' LoadSTREAM records this path and OpenXMLEditor opens it. FormatXML also goes through
    ''' LoadSTREAM, so after formatting it holds "tmp.xml".
    ''' </summary>
    Private pfileName As String
    Private pfileEditor As String
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Every instance subscribes to the same frmFind event, so each search reaches all of them,
        ' and myFind filters by Name.
        AddHandler frmFind.myFind, AddressOf myFind
        rtx.BorderStyle = BorderStyle.None

    End Sub

    Public Property Ratio() As Integer
        Get
            Return pRatio
        End Get
        Set(value As Integer)
        End Set
    End Property
    ''' <summary>
    ''' With focus it paints two layers: a full-size fill in the foreground color, then a fill inset
    ''' by 4% of the height in the background color. The strip left between them forms a frame.
    ''' Without focus it paints one full-size background fill, which removes the frame.
    ''' </summary>
    Public Sub DrawRectangle(ByVal draw As Boolean)
        If draw Then ' focus
            If pActive = False Then
                DrawElipse(EPOcolors.foreColorControls, pRatio, 0)
                DrawElipse(EPOcolors.background(EPOcolors.enm.unactive), pRatio, 4)
            Else
                DrawElipse(EPOcolors.foreColorControls, pRatio, 0)
                DrawElipse(EPOcolors.background(EPOcolors.enm.active), pRatio, 4)
            End If

        Else
            If pActive = False Then
                DrawElipse(EPOcolors.background(EPOcolors.enm.unactive), pRatio, 0)
            Else

                DrawElipse(EPOcolors.background(EPOcolors.enm.active), pRatio, 0)
            End If
        End If

    End Sub

    Private Sub EPOtextbox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtx.Enter

    End Sub
    ''' <summary>
    ''' This keeps the menu button the same color as the text area so it blends in. It runs after
    ''' Leave and on every paint.
    ''' </summary>
    Private Sub ChangeColors()
        btnMenu.BackColor = rtx.BackColor
        btnMenu.Color = rtx.BackColor

    End Sub
    ''' <summary>
    ''' The order matters: the state and the rtx color change first, then ChangePosition of the
    ''' button colors follows. The unframed redraw comes last so the focus ring disappears in the
    ''' new shade.
    ''' </summary>
    Private Sub EPOtextbox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtx.Leave
        pActive = False
        rtx.BackColor = EPOcolors.background(EPOcolors.enm.unactive)
        ChangeColors()
        DrawElipse(EPOcolors.background(EPOcolors.enm.unactive), pRatio, 0)

    End Sub
    ''' <summary>
    ''' F3 and Ctrl+F each open a new find window. Ctrl+Space replaces the whole text with the
    ''' clipboard text rather than inserting at the caret. The ModifierKeys test is an exact
    ''' equality, so Ctrl+Shift+Space does not match.
    ''' </summary>
    Private Sub LORVATRORichtextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtx.KeyDown
        If e.KeyCode = Keys.F3 Then
            showFind()

        ElseIf Control.ModifierKeys = Keys.Control And e.KeyCode = Keys.Space Then
            Me.rtx.Text = GetClipboardText()
        ElseIf Control.ModifierKeys = Keys.Control And e.KeyCode = Keys.F Then
            showFind()

        End If

    End Sub
    Private Sub showFind()
        ' The control passes its own Name so that searches from this window come back tagged for
        ' this instance only.
        Dim frm As New frmFind(Me.Name)
        frm.Show()
    End Sub
    ''' <summary>
    ''' It returns the clipboard's Unicode text, or Nothing when no Unicode text is present.
    ''' </summary>
    Public Function GetClipboardText() As String

        Dim ObjectA As IDataObject = Clipboard.GetDataObject()
        With ObjectA
            If .GetDataPresent(DataFormats.UnicodeText) Then
                Return CType(.GetData(DataFormats.UnicodeText), String)
            Else
                Return Nothing
            End If
        End With


    End Function
    ''' <summary>
    ''' The Static i keeps the next start index between calls, so repeated searches step through
    ''' matches. For example, searching "ab" in "abab" finds 0 and sets i to 1, then finds 2 and
    ''' sets i to 3. The third search misses, shows "Not found" and resets i to 0, so the next
    ''' search wraps to the start.
    ''' </summary>
    Private Sub myFind(ByVal str As String, ByVal rtxt As String, ByVal options As System.Windows.Forms.RichTextBoxFinds)
        Static i As Integer = 0
        If Me.Name = rtxt Then
            ' The search is skipped when the text is empty or only whitespace.
            If rtx.Text.Trim.Length = 0 Then Exit Sub
            ' The text may have shrunk since the last search, so i is pulled back to 0 to stay
            ' within the current text.
            If i > rtx.TextLength Then
                i = 0
            End If
            Dim intStartPos As Integer
            intStartPos = rtx.Find(str, i, options)

            If intStartPos <> -1 Then
                rtx.SelectionStart = intStartPos
                Me.Select()
                i = intStartPos + 1
            Else
                Dim msb As New msgboxLORVATRO(msgboxLORVATRO.dlg.information, "Not found", "") : msb.ShowDialog()
                i = 0
            End If
            rtx.Focus()
        End If
    End Sub

#Region "Files"
    ''' <summary>
    ''' The path is stored before opening, even if reading later fails. The reader detects the
    ''' encoding from a byte-order mark. Because it is constructed outside the Try, an unopenable
    ''' file throws to the caller instead of returning False.
    ''' </summary>
    Public Function LoadSTREAM(ByVal fileName As String) As Boolean
        Me.pfileName = fileName
        Dim objReader As StreamReader
        objReader = New StreamReader(fileName, True)

        Dim fileContent As String = Nothing
        Try
            fileContent = objReader.ReadToEnd()
            objReader.Close()
            rtx.Text = fileContent
            Return True
        Catch
            objReader.Close()
            Return False
        End Try
    End Function
    Public Sub clear()

        rtx.Clear()
    End Sub
    ''' <summary>
    ''' Returns the chosen path, or Nothing when the dialog is cancelled or writing fails.
    ''' </summary>
    Public Function Save() As String
        Dim saveDlg As New SaveFileDialog

        saveDlg.DefaultExt = "*.xml"
        saveDlg.Filter = "XML files (*.xml)|*.xml;|All files (*.*)|*.*"

        Dim result As DialogResult = saveDlg.ShowDialog()

        ' A cancelled dialog and a failed write both end with Nothing.
        If result = Windows.Forms.DialogResult.OK Then

            If Not SaveSTREAM(saveDlg.FileName) Then Return Nothing
            Return saveDlg.FileName
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' This mirrors Save. It returns the chosen path after a successful load, and Nothing on cancel
    ''' or read failure. A successful load also updates pfileName through LoadSTREAM.
    ''' </summary>
    Public Function Loads() As String
        Dim loadDlg As New OpenFileDialog

        loadDlg.DefaultExt = "*.xml"
        loadDlg.Filter = "XML files (*.xml)|*.xml;|All files (*.*)|*.*"

        Dim result As DialogResult = loadDlg.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then

            If Not LoadSTREAM(loadDlg.FileName) Then Return Nothing
            Return loadDlg.FileName
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' The file is overwritten in UTF-8. The text is split on "\n" and each piece is written with
    ''' WriteLine, so every line, including the last, ends with Environment.NewLine. For example,
    ''' "a\nb" is written as "a", newline, "b", newline. The writer is created outside the Try, so
    ''' open failures throw rather than return False.
    ''' </summary>
    Public Function SaveSTREAM(ByVal fileName As String) As Boolean

        Dim objWriter As New System.IO.StreamWriter(fileName, _
                                                    Append:=False, _
                                                    encoding:=System.Text.Encoding.UTF8)


        Dim str As String = ""

        str = rtx.Text

        Dim p_rgxFindNewLine As Regex = New Regex("\n")
        Dim aryLines() As String = p_rgxFindNewLine.Split(str)

        Try
            For Each sLine As String In aryLines
                objWriter.WriteLine(sLine)

            Next
            objWriter.Close()
            Return True
        Catch

            objWriter.Close()

            Return False
        End Try

    End Function
    ''' <summary>
    ''' The text is parsed, saved as "tmp.xml" in the current working directory, and read back, so
    ''' the box then shows the layout XmlDocument writes. It returns False only for empty text. A
    ''' parse or IO error is swallowed, so it still returns True and the text is left unchanged.
    ''' </summary>
    Public Function FormatXML() As Boolean
        Dim doc As New Xml.XmlDocument
        ' With no resolver, external resources referenced by the XML, such as DTDs, are not
        ' fetched.
        doc.XmlResolver = Nothing

        If rtx.Text.Length = 0 Then Return False

        Try

            doc.LoadXml(rtx.Text)

            doc.Save("tmp.xml")

            LoadSTREAM("tmp.xml")
        Catch

        End Try
        Return True
    End Function
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        FormatXML()
    End Sub


    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.rtx.Text = GetClipboardText()

    End Sub
#End Region

#Region "highlightText"
    ''' <summary>
    ''' Names are compared in upper case. For example, "rtxtSend2" raises the shared event and
    ''' "rtxtReceive" does not.
    ''' </summary>
    Private Sub rtx_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtx.TextChanged
        Dim upperName As String = UCase(Me.Name)
        ChangePosition()
        If upperName.StartsWith("RTXTSEND") Or upperName = "EPORICHTEXTBOX1" Then
            RaiseEvent TextChangedLORVATRO(e, rtx.Text)
        End If

    End Sub
    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.rtxHighLightSyntax()

    End Sub
    ''' <summary>
    ''' This colors every "&lt;...&gt;" span dark gray, without bold.
    ''' </summary>
    Public Sub HighLightSyntax2()
        CreateColor("<.[^>]*>", Color.DarkGray, False)
    End Sub
    ''' <summary>
    ''' On each pass the regex finds the next match in the text from i onward. rtx.Find then locates
    ''' that matched text from i, so the position comes from the box rather than from the regex. For
    ''' example, in "&lt;a&gt;x&lt;b&gt;" the first pass colors 0–2 and sets i to 3. The next pass
    ''' matches "&lt;b&gt;" and colors it at 4. The loop ends when Find returns -1 or i passes the
    ''' end.
    ''' </summary>
    Private Sub CreateColor(ByVal myPattern As String, ByVal myColor As Color, ByVal myBold As Boolean)
        Dim i As Int32 = 0
        Dim len As Int32 = 0
        Dim str = rtx.Text
        While (i > -1)
            If i > rtx.Text.Length Then Exit Sub

            str = rtx.Text.Substring(i)
            Dim r As Regex = New Regex(myPattern)

            Dim s As String = Regex.Match(str, myPattern).Value
            i = rtx.Find(s, i, RichTextBoxFinds.MatchCase)
            len = s.Length

            If i = -1 Then Exit Sub

            rtx.[Select](i, len)
            rtx.SelectionColor = myColor
            If myBold Then
                rtx.SelectionFont = New Font("Arial", 8, FontStyle.Bold)
            End If
            ' Advancing by at least one character keeps the loop moving when the pattern matches
            ' an empty string.
            i = i + Math.Max(len, 1)
            If len > rtx.Text.Length Then i = -1
        End While
        Return
    End Sub
    ''' <summary>
    ''' This gets or replaces the whole text. Setting it raises TextChanged like any edit.
    ''' </summary>
    Public Property Caption() As String
        Get
            Return rtx.Text
        End Get
        Set(ByVal Value As String)
            rtx.Text = Value
        End Set
    End Property


    ''' <summary>
    ''' The capturing group makes Split keep each separator as its own item. Each piece is then
    ''' inserted at the caret after setting the selection color and font, so the styling applies to
    ''' the inserted text. For example, 'type="string"' splits into "type", "=", "", quote,
    ''' "string", quote, and only "string" turns blue bold.
    ''' </summary>
    Private Sub ParseLine(ByVal line As String)
        ' Declare regular expression: ([ \t{}<>():;=&"])
        Dim separateWordsPattern As New Regex("([ \t{}<>():;=&""])") 'vb.net
        Dim words As String() = separateWordsPattern.Split(line)
        For Each word As String In words
            rtx.SelectionColor = Color.Black
            rtx.SelectionFont = New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
            ' A keyword match skips the operator check, so blue always wins over red.
            Dim twas_keyword As Boolean = False
            For i As Integer = 0 To keywords.Length - 1
                If (keywords(i) = word) Then
                    rtx.SelectionColor = Color.Blue
                    rtx.SelectionFont = New Font("Arial", 8, FontStyle.Bold)
                    twas_keyword = True
                End If
            Next

            Dim j As Integer = 0
            While j < operators.Length AndAlso Not twas_keyword
                If operators(j) = word Then 'vb.net
                    rtx.SelectionColor = Color.Red
                    rtx.SelectionFont = New Font("Arial", 8, FontStyle.Bold)
                End If
                j += 1
            End While

            ' Assigning SelectedText inserts at the caret and leaves the caret after the inserted
            ' word, so the pieces build up in order.
            rtx.SelectedText = word
        Next


        ' The line break between lines is inserted by HighLightSyntax.
    End Sub
    'Highlight all critical key words & sybols upon load
    'Calls some method or function to handle critical key words & symbols
    'passed into it from highlight()
    Private Sub HighLightSyntax(ByVal input As String)

        ' For empty input nothing is inserted, so the box stays empty after the caller clears it.
        If input Is Nothing OrElse input = "" Then Exit Sub
        Dim lineBreak As New Regex("\n") 'vb.net
        ' Only "\n" splits lines. A preceding "\r" stays attached to the end of the line.
        Dim lines() As String = lineBreak.Split(input)
        ' Finds string counting for every "/n" found. sets each line jumbled to into array lines.
        For lineIndex As Integer = 0 To lines.Length - 1
            ' After an insert the selection is empty, so this adds only a line break, and only
            ' before lines after the first.
            If lineIndex > 0 Then rtx.SelectedText = rtx.SelectedText + Environment.NewLine

            ParseLine(lines(lineIndex))

        Next
    End Sub


    ''' <summary>
    ''' Captures the text before clearing it, then rebuilds it piece by piece at the caret. Clearing
    ''' and every inserted piece each raise TextChanged, so one highlight run fires
    ''' TextChangedLORVATRO many times on instances whose name qualifies.
    ''' </summary>
    Public Sub rtxHighLightSyntax()
        Dim content As String = Me.rtx.Text
        ' This is measured before the box is cleared, so it reflects the original content.
        Me.IsEmpty = (content Is Nothing) OrElse (content = String.Empty)
        Dim initialSelectionPosition As Integer = rtx.SelectionStart
        rtx.Text = ""

        HighLightSyntax(content)
        ' The caret goes back to the same character index it had before the rebuild.
        rtx.SelectionStart = initialSelectionPosition

    End Sub
    ''' <summary>
    ''' Every character is reset to black regular Arial 8. Then the character at the old caret index
    ''' is selected, which leaves a one-character selection there.
    ''' </summary>
    Public Sub rtxHighLightSyntaxBLACK()
        Dim content As String = Me.rtx.Text
        Dim initialSelectionPosition As Integer = rtx.SelectionStart

        rtx.SelectAll()
        rtx.SelectionColor = Color.Black
        rtx.SelectionFont = New Font("Arial", 8, FontStyle.Regular)
        rtx.SelectionStart = initialSelectionPosition
        rtx.Select(initialSelectionPosition, 1)
    End Sub
#End Region

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The whole text is replaced with the converter's result.
        rtx.Text = ClassSharedFunctions.ConvertToHTML_(rtx.Text)
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        rtx.Text = ClassSharedFunctions.ConvertToHTML_back(rtx.Text)
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        rtxHighLightSyntaxBLACK()
    End Sub

    ''' <summary>
    ''' The control body is filled with rtx's background color, without a frame, and then the menu
    ''' button color is synced.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        DrawElipse(rtx.BackColor, pRatio, 0)

        ChangeColors()


    End Sub

    ''' <summary>
    ''' This paints a rounded rectangle directly on the control's window. The corner diameter d is
    ''' the height times ratioPercent divided by 100. Four filled circles form the corners and three
    ''' rectangles fill the middle and the top and bottom edges. Depression is a percent of the
    ''' height that insets every shape. For example, with width 200, height 100, ratio 3 and
    ''' depression 0, d is 3 and the corner circles sit at x 0 or 196 and y 0 or 96.
    ''' </summary>
    Private Sub DrawElipse(ByVal myColor As Color, Optional ByVal ratioPercent As Byte = 90, Optional ByVal depression As Byte = 0)


        Dim ptr As IntPtr
        Dim myGraphics As Drawing.Graphics

        Dim sizeW As Double = CDbl(Me.Width)

        Dim sizeH As Double = CDbl(Me.Height)
        Dim newSizeW As Double
        Dim newSizeH As Double
        Dim d As Double
        ' Doubles are converted to Integer where Rectangle needs them, so fractional sizes such as
        ' d/2 = 1.5 are rounded.
        d = CDbl(Me.Height * ratioPercent) / 100
        Dim drawWidth As Double
        Dim drawHeigh As Double

        newSizeW = sizeW - d
        newSizeH = sizeH - d

        drawWidth = (Me.Height * depression) / 100
        drawHeigh = (Me.Height * depression) / 100

        ptr = Me.Handle
        myGraphics = Graphics.FromHwnd(ptr)
        Dim myBrush As New SolidBrush(myColor)
        Dim myBrushRect As New SolidBrush(Drawing.Color.White)
        Dim myBrushFrame As New SolidBrush(Drawing.Color.Black)


        myGraphics.FillPie(myBrush, New Rectangle(0 + drawWidth, 0 + drawHeigh, d, d), 0, 360)
        myGraphics.FillPie(myBrush, New Rectangle(CInt((newSizeW - drawWidth) - 1), 0 + drawHeigh, d, d), 0, 360)
        myGraphics.FillPie(myBrush, New Rectangle(0 + drawWidth, CInt((newSizeH - drawHeigh) - 1), d, d), 0, 360)
        myGraphics.FillPie(myBrush, New Rectangle(CInt((newSizeW - drawWidth) - 1), CInt((newSizeH - drawHeigh) - 1), d, d), 0, 360)

        myGraphics.FillRectangle(myBrush, New Rectangle(0 + drawWidth, (d / 2) + drawHeigh, newSizeW + d - (2 * drawWidth), newSizeH - (2 * drawHeigh)))
        myGraphics.FillRectangle(myBrush, New Rectangle(d / 2 + drawWidth, 0 + drawHeigh, newSizeW - (2 * drawWidth), d / 2))
        myGraphics.FillRectangle(myBrush, New Rectangle(d / 2 + drawWidth, newSizeH + (d / 2) - drawHeigh, newSizeW - (2 * drawWidth), d / 2))
        ' The brushes and the window Graphics are released on every call because each draw creates
        ' new ones.
        myBrush.Dispose()
        myBrushRect.Dispose()
        myBrushFrame.Dispose()
        myGraphics.Dispose()


    End Sub

    Private Sub rtx_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtx.MouseMove

    End Sub
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub EPOrichtextBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This sets the color of the control's own surface around the text area.
        Me.BackColor = EPOcolors.backColorControls

    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        showFind()
    End Sub

    Private Sub btnMenu_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu.myClick
        Dim pt As Point
        pt.X = 10
        pt.Y = 10

        ' The context menu opens 10 pixels right of and below the menu button's corner.
        ContextMenuStrip1.Show(btnMenu, pt)
    End Sub

    Private Sub btnUndoRight_myClick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The right-hand button redoes the last undone edit.
        rtx.Redo()

    End Sub

    Private Sub btnUndoLeft_myClick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The left-hand button undoes the last edit.
        rtx.Undo()
    End Sub
    Private Sub ChangePosition()

        Dim i As Integer = rtx.GetPositionFromCharIndex(0).Y
    End Sub
    Private Function CheckNewLine(ByVal input As String) As Boolean

        If CChar(input.Substring(input.Length - 1, 1)).GetHashCode = 655370 Then
            Return True
        Else
            Return False
        End If


    End Function

    Private Sub rtx_VScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtx.VScroll
        ChangePosition()
    End Sub
    Private pshowUndoLeft As Boolean = True
    Public Property showUndoLeft() As Boolean
        Get
            Return pshowUndoLeft
        End Get
        Set(ByVal Value As Boolean)
            pshowUndoLeft = Value

        End Set
    End Property
    Private pshowUndoRight As Boolean = True
    Public Property showUndoRight() As Boolean
        Get
            Return pshowUndoRight
        End Get
        Set(ByVal Value As Boolean)
            pshowUndoRight = Value

        End Set
    End Property
    Private pshowMenu As Boolean = True
    ''' <summary>
    ''' Only this property changes a visible control; the two undo properties above only store the
    ''' value.
    ''' </summary>
    Public Property showMenu() As Boolean
        Get
            Return pshowMenu
        End Get
        Set(ByVal value As Boolean)
            pshowMenu = value
            btnMenu.Visible = value

        End Set
    End Property

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub
    ''' <summary>
    ''' Process.Start with a file path opens it in the program the shell associates with it. If no
    ''' file is loaded or the start fails, the error text is shown instead.
    ''' </summary>
    Private Sub OpenXMLEditor()

        Try
            Process.Start(pfileName)

        Catch
            MessageBox.Show(Err.Description, msgboxLORVATRO.dlg.exclamation)
        End Try
    End Sub
    Private Sub btnEditor2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItem13_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenXMLEditor()
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Save()
    End Sub

    Private Sub FormatXMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatXMLToolStripMenuItem.Click
        FormatXML()

    End Sub

    Private Sub SaveXMLToFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveXMLToFileToolStripMenuItem.Click
        Save()

    End Sub

    Private Sub PasteFromClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteFromClipboardToolStripMenuItem.Click
        ' The clipboard text replaces all current content rather than inserting at the caret.
        Me.rtx.Text = GetClipboardText()

    End Sub

    Private Sub HighLightSyntaxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighLightSyntaxToolStripMenuItem.Click
        Me.rtxHighLightSyntax()

    End Sub

    Private Sub NormalSyntaxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NormalSyntaxToolStripMenuItem.Click
        rtxHighLightSyntaxBLACK()

    End Sub

    Private Sub HTMLUnicodeEncodingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HTMLUnicodeEncodingToolStripMenuItem.Click
        ' Like the older menu handler above, this replaces the whole text with the converted
        ' result.
        rtx.Text = ClassSharedFunctions.ConvertToHTML_(rtx.Text)

    End Sub

    Private Sub HTMLUnicodecharEncodingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HTMLUnicodecharEncodingToolStripMenuItem.Click
        rtx.Text = ClassSharedFunctions.ConvertToHTML_back(rtx.Text)
    End Sub

    Private Sub FindToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindToolStripMenuItem.Click
        showFind()

    End Sub

    Private Sub OpenXMLEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenXMLEditorToolStripMenuItem.Click
        OpenXMLEditor()

    End Sub
End Class
