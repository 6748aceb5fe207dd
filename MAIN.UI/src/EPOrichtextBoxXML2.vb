' Hosts two rich text panes for editing XML: rtx holds the file to send and rtx2 holds the input
' to an XSLT transform, shown only when XSLT mode is on. The load and save helpers move text
' between the panes and disk and keep the paths in pFileName1 and pFileName2. Pretty-printing
' reparses the text and writes it through a scratch tmp.xml. Turning XSLT on moves the text into
' rtx2. When a stylesheet is set, XslCompiledTransform turns pFileName2 into a derived output
' file, which becomes pFileName1 and is loaded into rtx. Context menus add syntax colouring, find
' through frmFind's shared event, HTML conversion through ClassSharedFunctions, and per-character
' font changes through a hidden RichTextBox.
Option Explicit On

Imports System.Text.RegularExpressions
Imports System.IO
Imports MAIN.VAR

Public Class EPOrichtextBoxXML2


    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Schema type names that ParseLine paints blue and bold. A token must equal an entry exactly,
    ''' so "xs:string" matches only because the colon split leaves "string" as a token of its own.
    ''' </summary>
    Public Shared keywords As String() = New String() _
      {"anyURI", "base64Binary", "boolean", "byte", "date", "dateTime", "decimal", "double", "duration", "ENTITIY", "float", "gDay", "gMonth", _
   "gMonthDay", "gYear", "gYearMonth", "hexBinary", "ID", "IDREF", "integer", "int", "language", "long", "Name", "NCName", "negativeInteger", _
   "NMTOKEN", "nonNegativeInteger", "nonPositiveInteger", "normalizedString", "NOTATION", "positiveInteger", "QName", "short", "string", "time", _
   "token", "unsignedByte", "unsignedInt", "unsignedLong", "unsignedShort", "XmlSchemaElement", "XmlSchemaAttribute"}

    ''' <summary>
    ''' Tokens ParseLine paints red and bold when no keyword matched. "/" and "?" are not split
    ''' characters, so they match only after a delimiter. After a closing quote, "/&gt;" yields "/"
    ''' and "&gt;", but in "&lt;a/&gt;" the slash stays inside "a/".
    ''' </summary>
    Public Shared operators As String() = New String() {"<", "/", ">", "?"}


    ''' <summary>
    ''' Last path each pane was loaded from or saved to; loading tmp.xml leaves them alone.
    ''' pFileName2_orig is the base that CreateTransformedName builds the output name from.
    ''' </summary>
    Private pFileName1_orig, pFileName2_orig As String

    Private pFileEditor As String

    ''' <summary>
    ''' Scratch box for the formatting methods: they copy the selected RTF here, restyle it one
    ''' character at a time, then copy it back.
    ''' </summary>
    Private rtbTemp As New RichTextBox

    Private pShowEditor As Boolean = True

    ''' <summary>
    ''' These events are Shared, so handlers attach to the class and a raise from any instance
    ''' reaches every handler. Only the event arguments tell the sources apart.
    ''' </summary>
    Public Shared Event TextChangedLORVATRO(ByVal e As System.EventArgs, ByVal text As String)
    Public Shared Event OpenXMLEditorEvent(ByVal FileName As String)
    Public Shared Event XSLTChangedLORVATRO(ByVal state As Boolean)

    ''' <summary>
    ''' The constructor subscribes to frmFind's shared myFind event, so every instance hears each
    ''' search and myFind filters by name. Setting XSLT to False collapses the second pane and hides
    ''' the stylesheet controls; with no paths set and rtx2 empty, nothing is moved.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        AddHandler frmFind.myFind, AddressOf myFind
        rtx.BorderStyle = System.Windows.Forms.BorderStyle.None
        XSLT = False
    End Sub

    Public Property Caption() As String
        Get
            Return rtx.Text
        End Get
        Set(ByVal Value As String)
            rtx.Text = Value
        End Set

    End Property


    ''' <summary>
    ''' Set only by rtxHighLightSyntax, from the text it is about to recolour.
    ''' </summary>
    Public IsEmpty As Boolean = False


    ''' <summary>
    ''' Corner diameter as a percent of the control height in DrawElipse; at 3 with a height of 100
    ''' pixels the corners are 3 pixels wide.
    ''' </summary>
    Private pRatio As Integer = 3
    ''' <summary>
    ''' Chooses the active or inactive background in DrawRectangle; the Leave handler sets it back
    ''' to False.
    ''' </summary>
    Private pActive As Boolean = False

    Private pXMLEPOTab As New SharedClassClasses.XMLEPOTab

    ''' <summary>
    ''' Loads a tab's settings into the control and returns False if any step throws. Order matters:
    ''' the XSLT setter runs first, with the paths and stylesheet text left from before, and only
    ''' then are both paths and their _orig copies replaced. Example: UseXSL True, FileNameXSL
    ''' "C:\s\map.xsl" and FileNameXML "C:\d\in.xml" end with pFileName1 = "C:\d\in_map.xml".
    ''' FileNameSend stays in pFileName1 only if no transform runs.
    ''' </summary>
    Public Function XMLEPOTabSet(ByVal XMLEPOTab As SharedClassClasses.XMLEPOTab) As Boolean
        Try
            pXMLEPOTab = XMLEPOTab
            XSLT = pXMLEPOTab.UseXSL
            txtXSLT.Text = pXMLEPOTab.FileNameXSL
            pFileName2 = pXMLEPOTab.FileNameXML 'FilePath
            pFileName2_orig = pXMLEPOTab.FileNameXML
            pFileName1 = pXMLEPOTab.FileNameSend
            pFileName1_orig = pXMLEPOTab.FileNameSend
            ' Transforms only a tab that uses XSLT and names a stylesheet, as the XSLT setter does;
            ' otherwise the send file stays the tab's own.
            If XSLT And txtXSLT.TextLength > 0 Then ApplyTransformation(pFileName2, txtXSLT.Text, CreateTransformedName)
            Return True
        Catch
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Shows or hides the two menu entries that open an external editor.
    ''' </summary>
    Public Property ShowEditor() As Boolean
        Get
            Return pShowEditor
        End Get
        Set(ByVal Value As Boolean)
            pShowEditor = Value
            OpenXMLEditorToolStripMenuItem.Visible = Value
            ToolStripMenuItem6.Visible = Value
        End Set
    End Property
    ''' <summary>
    ''' Copies the current mode, stylesheet path and both file paths back into the held settings
    ''' object and returns it, or Nothing if that throws. After a transform, FileNameSend carries
    ''' the derived output path.
    ''' </summary>
    Public Function XMLEPOTabGet() As SharedClassClasses.XMLEPOTab

        Try
            pXMLEPOTab.UseXSL = XSLT
            pXMLEPOTab.FileNameXSL = txtXSLT.Text
            pXMLEPOTab.FileNameXML = pFileName2
            pXMLEPOTab.FileNameSend = pFileName1
            Return pXMLEPOTab
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    Public Property Ratio() As Integer
        Get
            Return pRatio
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property
    Private pFileName1 As String
    Public Property FileName1() As String
        Get
            Return pFileName1
        End Get
        Set(ByVal Value As String)
            pFileName1 = Value
        End Set
    End Property
    Private pFileName2 As String
    Public Property FileName2() As String
        Get
            Return pFileName2
        End Get
        Set(ByVal Value As String)
            pFileName2 = Value
        End Set
    End Property


    ''' <summary>
    ''' Draws the rounded frame. With draw True the shape is filled in the foreground colour and
    ''' then refilled, inset by 4 percent of the height, in the background colour, which leaves a
    ''' thin border ring. With draw False the whole shape is filled in the background colour, which
    ''' erases the ring. Example: a height of 50 gives a 2 pixel inset.
    ''' </summary>
    Public Overloads Sub DrawRectangle(ByVal draw As Boolean)
        If draw = True Then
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


    Private Sub EPOtextbox_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles rtx.Enter

    End Sub

    ''' <summary>
    ''' Keeps the menu button's colours matching the text box background.
    ''' </summary>
    Private Sub ChangeColors()
        btnMenu.BackColor = rtx.BackColor
        btnMenu.Color = rtx.BackColor
    End Sub

    ''' <summary>
    ''' Leaving the text box returns it to the inactive look: background colour, button colours and
    ''' a borderless fill of the frame.
    ''' </summary>
    Private Sub EPOtextbox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles rtx.Leave
        pActive = False
        rtx.BackColor = EPOcolors.background(EPOcolors.enm.unactive)

        ChangeColors()
        DrawElipse(EPOcolors.background(EPOcolors.enm.unactive), pRatio, 0)

    End Sub

    ''' <summary>
    ''' F3 and Ctrl+F open the find window; Ctrl+Space replaces the whole text with the clipboard
    ''' text. ModifierKeys must equal Control exactly, so with Shift also held these keys do
    ''' nothing.
    ''' </summary>
    Private Sub LORVATRORichtextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles rtx.KeyDown

        If e.KeyCode = Keys.F3 Then
            ShowFind(Me.Name, rtx.Name)
        ElseIf (Control.ModifierKeys = Keys.Control) And (e.KeyCode = Keys.Space) Then
            rtx.Text = GetClipboardText()
        ElseIf (Control.ModifierKeys = Keys.Control) And (e.KeyCode = Keys.F) Then
            ShowFind(Me.Name, rtx.Name)
        End If


    End Sub
    ''' <summary>
    ''' Opens a non-modal find window kept on top and passes it this control's Name. Searches then
    ''' arrive in myFind through the shared event the constructor subscribed to.
    ''' </summary>
    Private Sub ShowFind(ByVal ComponentName As String, ByVal RichTextName As String)
        Dim frm As New frmFind(ComponentName)
        frm.TopMost = True
        frm.Show()
        frm.TopMost = True


    End Sub

    ''' <summary>
    ''' Returns the clipboard's Unicode text, or Nothing when it holds none. Callers assign the
    ''' result straight to rtx.Text, so a clipboard without text empties the box.
    ''' </summary>
    Public Function GetClipboardText() As String
        Dim RetData As String
        Dim data As IDataObject
        'Retrieve the data from the clipboard.
        data = Clipboard.GetDataObject

        If data.GetDataPresent(DataFormats.UnicodeText) Then
            RetData = data.GetData(DataFormats.UnicodeText)
            Return RetData 'Return IDataObject result. 
        Else
            data = Nothing
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Searches rtx starting one character after the previous hit. lastFind is Static, so it keeps
    ''' its value between calls for this instance. Example: in "abab", searching "ab" finds 0, then
    ''' 2, then shows "Not found." and wraps to 0 so the next search starts over.
    ''' </summary>
    Private Sub myFind(ByVal str As String, ByVal rtxt As String, ByVal options As RichTextBoxFinds)
        Static lastFind As Integer = 0
        Dim intSearchedText As Integer


        ' Every subscribed instance receives each search; only the one whose Name equals rtxt acts
        ' on it.
        If Me.Name = rtxt Then
            If rtx.Text.Trim.Length = 0 Then Exit Sub

            ' If the text got shorter than the saved start, Find would be out of range, so the
            ' search restarts at the top.
            If lastFind > Me.rtx.TextLength Then lastFind = 0


            intSearchedText = Me.rtx.Find(str, lastFind, options)

            If intSearchedText <> -1 Then
                'inizio di selezione
                Me.rtx.SelectionStart = intSearchedText

                Me.Select()

                lastFind = intSearchedText + 1

                'Mette il focus
                rtx.Focus()

            Else
                MsgBox("Not found.", MsgBoxStyle.Information)
                lastFind = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reads a file into rtx, detecting the encoding from a byte order mark. tmp.xml is
    ''' FormatXML1's scratch file, so reloading it keeps the recorded paths; any other name becomes
    ''' the send file. The reader opens before the Try, so a missing path throws to the caller
    ''' instead of returning False.
    ''' </summary>
    Public Function LoadSTREAM1(ByVal FileName As String) As Boolean
        If FileName <> "tmp.xml" Then
            pFileName1 = FileName
            pFileName1_orig = FileName

        End If

        Dim file = New System.IO.StreamReader(FileName, True)
        Dim line As String = Nothing
        Try
            line = file.ReadToEnd()
            file.Close()
            rtx.Text = line
            Return True
        Catch ex As Exception
            file.Close()
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Does for rtx2 and pFileName2 what LoadSTREAM1 does for rtx; FormatXML2 is its only caller.
    ''' </summary>
    Private Function LoadSTREAM2(ByVal FileName As String) As Boolean
        If FileName <> "tmp.xml" Then
            pFileName2 = FileName
            pFileName2_orig = FileName

        End If

        Dim file = New System.IO.StreamReader(FileName, True)
        Dim line As String = Nothing
        Try
            line = file.ReadToEnd()
            file.Close()
            rtx2.Text = line
            Return True
        Catch ex As Exception
            file.Close()
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Empties both panes but keeps every recorded path.
    ''' </summary>
    Public Sub Clear()
        rtx.Clear()
        rtx2.Clear()
    End Sub
    ''' <summary>
    ''' Asks for a target path and writes rtx there. Returns the chosen path, or Nothing on cancel,
    ''' whether or not the write succeeded.
    ''' </summary>
    Public Function Save1() As String
        Dim sf As New SaveFileDialog
        sf.DefaultExt = "*.xml"
        sf.Filter = "XML files (*.xml)|*.xml;|All files (*.*)|*.*"
        Dim dr As DialogResult = sf.ShowDialog
        If dr = DialogResult.OK Then
            SaveSTREAM1(sf.FileName)
            Return sf.FileName
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Writes rtx to the given path. Exceptions that escape SaveSTREAM1, such as a bad path when
    ''' the writer opens, are shown in a message box and return False.
    ''' </summary>
    Public Function Save1(ByVal fileName As String) As Boolean
        Try
            SaveSTREAM1(fileName)
        Catch ex As Exception
            MsgBox(Err.Description)
            Return False
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Save1 for the input pane rtx2.
    ''' </summary>
    Public Function Save2() As String
        Dim sf As New SaveFileDialog
        sf.DefaultExt = "*.xml"
        sf.Filter = "XML files (*.xml)|*.xml;|All files (*.*)|*.*"
        Dim dr As DialogResult = sf.ShowDialog
        If dr = DialogResult.OK Then
            SaveSTREAM2(sf.FileName)
            Return sf.FileName
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Lets the user pick a file, loads it into rtx as the new send file, and returns its path or
    ''' Nothing on cancel.
    ''' </summary>
    Public Function Loads() As String
        Dim [of] As New OpenFileDialog
        [of].DefaultExt = "*.xml"
        [of].Filter = "XML files (*.xml)|*.xml;|All files (*.*)|*.*"
        Dim dr As DialogResult = [of].ShowDialog
        If dr = DialogResult.OK Then
            LoadSTREAM1([of].FileName)
            Return [of].FileName
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Writes rtx as UTF-8 with a byte order mark and records the path. A Nothing path returns
    ''' Nothing, which this Boolean function yields as False. The text is split on "\n" and each
    ''' piece is written with WriteLine, so "a\nb" becomes "a", line break, "b", line break: the
    ''' file always ends with a break.
    ''' </summary>
    Public Function SaveSTREAM1(ByVal fileName As String) As Boolean

        If fileName Is Nothing Then Return Nothing

        pFileName1_orig = fileName
        Dim sw As New StreamWriter(fileName, False, System.Text.Encoding.UTF8)

        Dim strText As String = rtx.Text


        Dim toSplit As New Regex("\n")

        Dim lines() As String = toSplit.Split(strText)
        Try
            For Each line As String In lines
                sw.WriteLine(line)
            Next
            sw.Close()
            Return True
        Catch ex As Exception
            sw.Close()
            Return False
        End Try

    End Function
    ''' <summary>
    ''' The same for rtx2 and pFileName2_orig. Saving the input under a new path changes the output
    ''' name CreateTransformedName derives.
    ''' </summary>
    Public Function SaveSTREAM2(ByVal fileName As String) As Boolean

        If fileName Is Nothing Then Return Nothing

        pFileName2_orig = fileName
        Dim sw As New StreamWriter(fileName, False, System.Text.Encoding.UTF8)

        Dim strText As String = rtx2.Text


        Dim toSplit As New Regex("\n")

        Dim lines() As String = toSplit.Split(strText)

        Try
            For Each line As String In lines
                sw.WriteLine(line)
            Next
            sw.Close()
            Return True
        Catch ex As Exception
            sw.Close()
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Pretty-prints rtx: parses it, saves it to tmp.xml in the current directory, then reloads it.
    ''' With XmlResolver set to Nothing, no external DTD or entity is fetched while parsing. Text
    ''' that is not well-formed is left as it is and still returns True; only an empty box returns
    ''' False.
    ''' </summary>
    Public Function FormatXML1() As Boolean
        Dim doc As New Xml.XmlDocument()
        doc.XmlResolver = Nothing
        If rtx.Text.Length = 0 Then Return False
        Try
            doc.LoadXml(rtx.Text)
            doc.Save("tmp.xml")
            LoadSTREAM1("tmp.xml")
        Catch

        End Try
        Return True
    End Function
    ''' <summary>
    ''' The same reformatting for rtx2, reloaded through LoadSTREAM2.
    ''' </summary>
    Public Function FormatXML2() As Boolean
        Dim doc As New Xml.XmlDocument()
        doc.XmlResolver = Nothing
        If rtx2.Text.Length = 0 Then Return False
        Try
            doc.LoadXml(rtx2.Text)
            doc.Save("tmp.xml")
            LoadSTREAM2("tmp.xml")
        Catch

        End Try
        Return True
    End Function

    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs)
        FormatXML1()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs)
        rtx.Text = GetClipboardText()
    End Sub

    ''' <summary>
    ''' Raises the shared text event only when the upper-cased Name starts with RTXTSEND or equals
    ''' EPORICHTEXTBOX1. Each insertion rtxHighLightSyntax makes also passes through here.
    ''' </summary>
    Private Sub rtx_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rtx.TextChanged
        Dim cName As String = UCase(Me.Name)
        ChangePosition()
        If cName.StartsWith("RTXTSEND") Or cName = "EPORICHTEXTBOX1" Then
            RaiseEvent TextChangedLORVATRO(e, rtx.Text)
            'INVIA SEGNALE
        End If
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As Object, ByVal e As EventArgs)
        rtxHighLightSyntax()
    End Sub

    ''' <summary>
    ''' Greys each tag: "&lt;", any one character, then everything up to the next "&gt;".
    ''' </summary>
    Public Sub HighLightSyntax2()
        Dim myPattern As String = "<.[^>]*>"
        CreateColor(myPattern, Color.DarkGray, False)

    End Sub
    ''' <summary>
    ''' Colours successive matches of myPattern in rtx. Each pass takes the first regex match in the
    ''' text from intStart on, then Find locates that exact string from intStart, case-sensitively,
    ''' and selects it. The next pass starts one character past the match. Example: in
    ''' "&lt;a&gt;x&lt;/a&gt;", "&lt;a&gt;" is found at 0 with length 3, so the next pass starts at
    ''' 4 and finds "&lt;/a&gt;" at 4.
    ''' </summary>
    Private Sub CreateColor(ByVal myPattern As String, ByVal myColor As Color, ByVal myBold As Boolean)
        Dim intStart As Integer = 0
        Dim intLen As Integer = 0
        Dim line As String = rtx.Text
        Dim res As String

        While intStart > -1

            If intStart > rtx.Text.Length Then Exit Sub
            line = rtx.Text.Substring(intStart)
            Dim reg As New Regex(myPattern)

            res = Regex.Match(line, myPattern).Value
            intStart = rtx.Find(res, intStart, RichTextBoxFinds.MatchCase)

            intLen = res.Length

            If intStart = -1 Then Exit Sub

            ' Highlight and color it
            rtx.[Select](intStart, intLen)
            rtx.SelectionColor = myColor
            If myBold Then rtx.SelectionFont = New System.Drawing.Font("Arial", 8.0F, FontStyle.Bold)


            ' Starting point for next search is the end of the current one
            intStart = intStart + intLen + 1
            If intLen > rtx.Text.Length Then intStart = -1


        End While
    End Sub

    ''' <summary>
    ''' Rebuilds one line in rtx token by token, inserting each in its chosen colour and font. The
    ''' capturing group keeps each delimiter as a token, and adjacent delimiters leave empty tokens
    ''' that insert nothing. Example: type="string" yields "type", "=", "", a quote, "string", a
    ''' quote and ""; only "string" turns blue and bold.
    ''' </summary>
    Private Sub ParseLine(ByVal line As String)
        Dim keyword As Integer = 0
        Dim keywordFound As Boolean = False

        'spazio, {, }, <, >, (, ), :, ;, =, <TAB>
        Dim toSplit As New Regex("([ \t{}<>():;=&""])")
        Dim tokens() As String

        tokens = toSplit.Split(line)

        For Each token As String In tokens

            'Fa il reset del colore a nero
            rtx.SelectionColor = Color.Black
            ' Every token starts as black regular text; a match below overrides this.
            rtx.SelectionFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0F, FontStyle.Regular)


            'Controlla(itera) lista per vedere se il token è contenuto
            keywordFound = False
            keyword = 0
            ' Compares the token with each keyword using =. A match paints it blue and bold and
            ' sets the flag that skips the operator check.
            While keyword < keywords.Length
                If keywords(keyword) = token Then

                    'Fa il colore diverso
                    rtx.SelectionColor = Color.Blue
                    rtx.SelectionFont = New System.Drawing.Font("Arial", 8.0F, FontStyle.Bold)

                    'sets the flag to true
                    keywordFound = True
                End If
                ' Interlocked.Increment adds one to keyword, moving the loop to the next entry.
                Math.Min(System.Threading.Interlocked.Increment(keyword), keyword - 1)
            End While

            'Se la word non è quella da ricercare
            keyword = 0
            ' Only tokens that matched no keyword are compared with the operators.
            While keyword < operators.Length And keywordFound = False
                If operators(keyword) = token Then
                    rtx.SelectionColor = Color.Red
                    rtx.SelectionFont = New System.Drawing.Font("Arial", 8.0F, FontStyle.Bold)
                End If
                Math.Min(System.Threading.Interlocked.Increment(keyword), keyword - 1)
            End While

            ' rtx was cleared and each insertion leaves the caret after itself, so assigning
            ' SelectedText appends the token in the colour and font just set.
            rtx.SelectedText = token
        Next token

        ' The selection is empty after the insertions, so this appends a line break. The last line
        ' gets one too, so the rebuilt text ends with a break the original may lack.
        rtx.SelectedText = rtx.SelectedText + Environment.NewLine
    End Sub

    ' Parse keywords to particular color
    ' PRIVATE USE ONLY
    Private Sub HighLightSyntax(ByVal input As String)

        ' Nothing or an empty string leaves rtx as it is; otherwise each "\n"-separated line is
        ' rebuilt in order.
        If input Is Nothing OrElse input = "" Then Exit Sub
        Dim toSplit As New Regex("\n")
        Dim lines() As String = toSplit.Split(input)
        For Each line As String In lines
            ParseLine(line)
        Next line
    End Sub

    ''' <summary>
    ''' Recolours rtx by clearing it and rebuilding it from a saved copy, then restores the caret.
    ''' ParseLine appends at the selection, so without the clear the coloured copy would be added
    ''' after the old text.
    ''' </summary>
    Public Sub rtxHighLightSyntax()
        Dim t As String
        Dim selectionStart As Integer

        t = rtx.Text
        Me.IsEmpty = ((t Is Nothing) OrElse (t = String.Empty))
        selectionStart = rtx.SelectionStart


        rtx.Text = ""
        HighLightSyntax(t)
        rtx.SelectionStart = selectionStart
    End Sub
    ''' <summary>
    ''' Resets all of rtx to black Arial 8 regular, restores the caret, and selects the one
    ''' character after it.
    ''' </summary>
    Public Sub rtxHighLightSyntaxBLACK()
        Dim t As String
        Dim selectionStart As Integer

        t = rtx.Text
        selectionStart = rtx.SelectionStart

        rtx.SelectAll()
        rtx.SelectionColor = Color.Black
        rtx.SelectionFont = New System.Drawing.Font("Arial", 8.0F, FontStyle.Regular)
        rtx.SelectionStart = selectionStart

        rtx.Select(selectionStart, 1)
    End Sub
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As EventArgs)
        rtx.Text = ClassSharedFunctions.ConvertToHTML_(rtx.Text)
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As Object, ByVal e As EventArgs)
        rtx.Text = ClassSharedFunctions.ConvertToHTML_back(rtx.Text)
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As EventArgs)
        rtxHighLightSyntaxBLACK()
    End Sub


    ''' <summary>
    ''' On every paint, fills the rounded background in the text box colour and brings the menu
    ''' button's colours in line.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        DrawElipse(rtx.BackColor, pRatio)
        ChangeColors()
    End Sub
    ''' <summary>
    ''' Paints a rounded rectangle straight onto the control's window: a circle at each corner plus
    ''' a middle band and top and bottom strips between them. ratio is the corner diameter and
    ''' depression an inset, both as percents of the height. Example: width 300, height 100, ratio 3
    ''' and depression 4 give diameter 3, inset 4, and corner circles at (4, 4) and at x = 297 - 4 -
    ''' 1 = 292. Both parameters are Byte, so pRatio above 255 overflows on the call.
    ''' </summary>
    Private Sub DrawElipse(ByVal myColor As System.Drawing.Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim brush As SolidBrush
        Dim brushSfumyBottom As SolidBrush
        Dim brushSfumyTop As SolidBrush
        Dim diameter As Double
        Dim myHandle As IntPtr
        Dim keyHandle As New IntPtr
        myHandle = keyHandle
        brush = New SolidBrush(myColor)
        brushSfumyBottom = New SolidBrush(Color.White)
        brushSfumyTop = New SolidBrush(Color.Black)

        diameter = (Me.Height * ratio) / 100


        Dim elipseW As Double
        Dim elipseH As Double
        Dim Dep As Double
        elipseW = Me.Width - diameter
        elipseH = Me.Height - diameter
        Dep = (Me.Height * depression) / 100


        myHandle = Me.Handle

        Dim g As Drawing.Graphics
        ' Drawing through the window handle happens outside a paint cycle, so the result lasts
        ' only until the next repaint, when OnPaint fills the shape again.
        g = Drawing.Graphics.FromHwnd(myHandle)

        Dim ret1 As New Rectangle(CInt(0.0 + Dep), CInt(0.0 + Dep), CInt(diameter), CInt(diameter))
        g.FillPie(brush, ret1, 0, 360)
        Dim ret2 As New Rectangle(CInt(elipseW - Dep - 1), CInt(0 + Dep), CInt(diameter), CInt(diameter))
        g.FillPie(brush, ret2, 0, 360)
        Dim ret3 As New Rectangle(CInt(0.0 + Dep), CInt(elipseH - Dep - 1), CInt(diameter), CInt(diameter))
        g.FillPie(brush, ret3, 0, 360)
        Dim ret4 As New Rectangle(CInt(elipseW - Dep - 1), CInt(elipseH - Dep - 1), CInt(diameter), CInt(diameter))
        g.FillPie(brush, ret4, 0, 360)

        Dim ret5 As New Rectangle(CInt(0.0 + Dep), CInt(diameter / 2 + Dep), CInt(elipseW + diameter - 2 * Dep), CInt(elipseH - 2 * Dep))
        g.FillRectangle(brush, ret5)
        Dim ret6 As New Rectangle(CInt(diameter / 2 + Dep), CInt(0.0 + Dep), CInt(elipseW - 2 * Dep), CInt(diameter / 2))
        g.FillRectangle(brush, ret6)
        Dim ret7 As New Rectangle(CInt(diameter / 2 + Dep), CInt(elipseH + diameter / 2 - Dep), CInt(elipseW - 2 * Dep), CInt(diameter / 2))
        g.FillRectangle(brush, ret7)
        g.Dispose()
        brush.Dispose()
        brushSfumyBottom.Dispose()
        brushSfumyTop.Dispose()

    End Sub

    Private Sub rtx_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rtx.MouseMove

    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    ''' <summary>
    ''' Applies the shared control background colour on load.
    ''' </summary>
    Private Sub EPOrichtextBoxXML2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = EPOcolors.backColorControls

    End Sub

    Private Sub MenuItem11_Click(ByVal sender As Object, ByVal e As EventArgs)
        ShowFind(Me.Name, rtx.Name)
    End Sub

    ''' <summary>
    ''' Opens the main context menu 10 pixels right of and below the menu button's corner.
    ''' </summary>
    Private Sub btnMenu_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu.myClick

        Dim p As Point
        p.X = 10
        p.Y = 10
        ContextMenuStrip1.Show(btnMenu, p)
    End Sub

    Private Sub btnUndoRight_myClick(ByVal sender As Object, ByVal e As System.EventArgs)
        rtx.Redo()
    End Sub

    Private Sub btnUndoLeft_myClick(ByVal sender As Object, ByVal e As System.EventArgs)
        rtx.Undo()
    End Sub
    Private Sub ChangePosition()
        Dim pos As Integer

        pos = rtx.GetPositionFromCharIndex(0).Y

    End Sub
    ''' <summary>
    ''' Takes the last character of text and compares its hash code with a fixed value. text must
    ''' not be empty, or Substring throws.
    ''' </summary>
    Private Function CheckNewLine(ByVal text As String) As Boolean


        Dim c As Char = text.Substring(text.Length - 1, 1)
        Dim i As Integer = c.GetHashCode

        If i = 655370 Then Return True Else Return False
    End Function
    Private Sub rtx_VScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtx.VScroll
        ChangePosition()

    End Sub

    Private pShowUndoLeft As Boolean = True
    Public Property showUndoLeft() As Boolean
        Get
            Return pShowUndoLeft
        End Get
        Set(ByVal Value As Boolean)
            pShowUndoLeft = Value

        End Set
    End Property

    Private pShowUndoRight As Boolean = True
    Public Property showUndoRight() As Boolean
        Get
            Return pShowUndoRight
        End Get
        Set(ByVal Value As Boolean)
            pShowUndoRight = Value

        End Set
    End Property
    Private pshowMenu As Boolean = True
    ''' <summary>
    ''' Setting this also shows or hides the menu button.
    ''' </summary>
    Public Property showMenu() As Boolean
        Get
            Return pshowMenu
        End Get
        Set(ByVal Value As Boolean)
            pshowMenu = Value

            btnMenu.Visible = Value
        End Set
    End Property
    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    ''' <summary>
    ''' Opens FileName with the program the shell associates with it; any failure is shown in a
    ''' message box.
    ''' </summary>
    Private Sub OpenXMLEditor(ByVal FileName As String)
        Try
            System.Diagnostics.Process.Start(FileName)

        Catch
            MessageBox.Show(Err.Description, msgboxLORVATRO.dlg.err)

        End Try

    End Sub
    Private Sub btnEditor2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItem13_Click_1(ByVal sender As Object, ByVal e As EventArgs)
        OpenXMLEditor(pFileName1)
    End Sub


    Private Sub MenuItem14_Click(ByVal sender As Object, ByVal e As EventArgs)
        Save1()
    End Sub

    Private Sub FormatXMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatXMLToolStripMenuItem.Click
        FormatXML1()

    End Sub

    Private Sub SaveXMLToFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles toolSaveAs.Click
        Save1()
    End Sub

    Private Sub PasteFromClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rtx.Text = GetClipboardText()
    End Sub

    Private Sub HighLightSyntaxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rtxHighLightSyntax()
    End Sub

    Private Sub NormalSyntaxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        rtxHighLightSyntaxBLACK()
    End Sub

    Private Sub HTMLUnicodeEncodingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HTMLUnicodeEncodingToolStripMenuItem.Click
        rtx.Text = ClassSharedFunctions.ConvertToHTML_(rtx.Text)
    End Sub

    Private Sub HTMLUnicodecharEncodingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HTMLUnicodecharEncodingToolStripMenuItem.Click
        rtx.Text = ClassSharedFunctions.ConvertToHTML_back(rtx.Text)
    End Sub

    Private Sub FindToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindToolStripMenuItem.Click
        ShowFind(Me.Name, rtx.Name)
    End Sub

    ''' <summary>
    ''' Leaves opening the editor to whatever handles the shared event, passing the current send
    ''' file.
    ''' </summary>
    Private Sub OpenXMLEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenXMLEditorToolStripMenuItem.Click
        RaiseEvent OpenXMLEditorEvent(pFileName1)
    End Sub


    '################################################################XSLT ADDS
    'Attention pFile1 take the value of the file to send.

    Private bXSLT As Boolean = False
    ''' <summary>
    ''' Goes through the property, so the panes and paths are rearranged before listeners hear the
    ''' new state.
    ''' </summary>
    Private Sub mnuItemTransformation_Click(sender As System.Object, e As System.EventArgs) Handles mnuItemTransformation.Click


        XSLT = Not XSLT
        RaiseEvent XSLTChangedLORVATRO(XSLT)
    End Sub
    ''' <summary>
    ''' Switching on moves the current text into rtx2, empties rtx for the output, and shows the
    ''' stylesheet controls. Switching off collapses the second pane and moves any input back into
    ''' rtx. Each assignment repeats these moves, even when the value is unchanged.
    ''' </summary>
    Public Property XSLT() As Boolean
        Get
            Return bXSLT
        End Get
        Set(ByVal Value As Boolean)
            SplitContainer1.Panel2Collapsed = Not Value
            bXSLT = Value

            btnEdit.Visible = Value
            btnOpenFile.Visible = Value
            btnRefresh.Visible = Value
            lblXSLT.Visible = Value
            txtXSLT.Visible = Value

            If bXSLT = False Then
                If pFileName2 IsNot Nothing Then pFileName1 = pFileName2 ' pFileName2 contains the input Xml file. pfileName1 the file to send
                If rtx2.TextLength > 0 Then
                    rtx.Text = rtx2.Text
                    rtx2.Text = ""
                End If
            Else
                rtx2.Text = rtx.Text
                rtx.Text = ""
                ' pfileName1 the file to send becomes the input file; the output is named after it.
                If pFileName1 IsNot Nothing Then pFileName2 = pFileName1 : pFileName2_orig = pFileName1
                ' A transform runs only when a stylesheet path is already entered; otherwise rtx
                ' stays empty until one is chosen.
                If txtXSLT.TextLength > 0 Then ApplyTransformation(pFileName2, txtXSLT.Text, CreateTransformedName)

            End If
        End Set
    End Property

    ''' <summary>
    ''' Lets the user pick a stylesheet and transforms at once. DoEvents and Refresh let the control
    ''' repaint after the dialog closes and before the transform starts.
    ''' </summary>
    Private Sub btnOpenFile_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenFile.Click



        Dim ofd As New OpenFileDialog
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True
        ofd.AddExtension = True
        ofd.DefaultExt = "*.xsl"
        ofd.Filter = "XSL files (*.xsl)|*.xsl;|XSLT files (*.xslt)|*.xslt;|All files (*.*)|*.*"
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtXSLT.Text = ofd.FileName
            Application.DoEvents()

            Refresh()
            ApplyTransformation(pFileName2, txtXSLT.Text, CreateTransformedName)
        End If

    End Sub
    ''' <summary>
    ''' Builds the output path next to the original input as "&lt;input name&gt;_&lt;stylesheet
    ''' name&gt;.xml", deletes any file already there, and makes it the send file. Example:
    ''' "C:\data\order.xml" with "C:\x\map.xslt" gives "C:\data\order_map.xml". Callers pass it as
    ''' an argument, so it runs before ApplyTransformation checks its input.
    ''' </summary>
    Private Function CreateTransformedName() As String
        Dim xs As String = Path.GetDirectoryName(pFileName2_orig) & "\" & Path.GetFileNameWithoutExtension(pFileName2_orig) & "_" & _
   Path.GetFileNameWithoutExtension(txtXSLT.Text) & ".xml"
        If File.Exists(xs) Then File.Delete(xs)
        pFileName1 = xs
        Return xs
    End Function
    ''' <summary>
    ''' Compiles the stylesheet and transforms the input file into OutPutXML, showing any error in a
    ''' message box. Either way it then loads OutPutXML into rtx, which records it as the send file,
    ''' and pretty-prints it. Errors in that step are swallowed: if no output file exists the reader
    ''' throws and rtx keeps its earlier text.
    ''' </summary>
    Sub ApplyTransformation(ByVal FileNameXML As String, ByVal FileNameXSLT As String, ByVal OutPutXML As String)
        'Métodos rq se utilizan: Load Para cargar el archivo .XSL con las reglas de transformación. Transform que recibe como 
        'parámetros el archivo .XML nuevo, el archivo .XSL y el retorno, que en este caso se va a escribir un archivo físico.

        If FileNameXML Is Nothing Then
            Debug.WriteLine("No input file for the transofrmation!")
            Exit Sub
        End If

        Dim Transformador As New Xml.Xsl.XslCompiledTransform
        Try


            Transformador.Load(FileNameXSLT)
            Transformador.Transform(FileNameXML, OutPutXML)

        Catch
            MsgBox("XSLT transformation " & Err.Description)
        End Try

        Try
            LoadSTREAM1(OutPutXML)
            FormatXML1()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs the transform again with the current paths, for example after the input or stylesheet
    ''' changed on disk.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As System.Object, e As System.EventArgs) Handles btnRefresh.Click
        ApplyTransformation(pFileName2, txtXSLT.Text, CreateTransformedName)
    End Sub

    ''' <summary>
    ''' Saves rtx to the send file; in transform mode that is the derived output path.
    ''' </summary>
    Private Sub toolSave_Click(sender As System.Object, e As System.EventArgs) Handles toolSave.Click
        SaveSTREAM1(pFileName1)
    End Sub

    Private Sub ToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem2.Click
        FormatXML2()
    End Sub

    ''' <summary>
    ''' Saves the input pane back to its own file.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem3.Click
        SaveSTREAM2(pFileName2)
    End Sub

    Private Sub ToolStripMenuItem7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Save2()
    End Sub

    Private Sub ToolStripMenuItem8_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem8.Click
        rtx2.Text = ClassSharedFunctions.ConvertToHTML_(rtx2.Text)
    End Sub

    Private Sub ToolStripMenuItem9_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem9.Click
        rtx2.Text = ClassSharedFunctions.ConvertToHTML_back(rtx2.Text)
    End Sub

    Private Sub ToolStripMenuItem10_Click(sender As System.Object, e As System.EventArgs)
        ShowFind(Me.Name, rtx2.Name)
    End Sub

    ''' <summary>
    ''' Opens the input pane's context menu next to its button.
    ''' </summary>
    Private Sub EpObutton1_myClick(sender As System.Object, e As System.EventArgs) Handles btnMenu2.myClick
        Dim p As Point
        p.X = 10
        p.Y = 10
        ContextMenuStrip2.Show(btnMenu2, p)
    End Sub

    ''' <summary>
    ''' Opens the stylesheet's text in a separate editor window and shows read errors in a message
    ''' box. When that window raises Saved, Saved below takes the path and transforms again.
    ''' </summary>
    Private Sub btnEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnEdit.Click

        If txtXSLT.TextLength > 0 Then

            Dim line As String = Nothing
            Try
                Dim file = New System.IO.StreamReader(txtXSLT.Text, True)
                line = file.ReadToEnd()
                file.Close()

                Dim frm As New frmResult(line, txtXSLT.Text)
                frm.TopMost = True
                AddHandler frm.Saved, AddressOf Saved
                frm.Show()
                frm.TopMost = True

            Catch
                MsgBox(Err.Description)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Takes the saved stylesheet path and runs the transform again, so the output follows each
    ''' save made in the editor.
    ''' </summary>
    Public Sub Saved(ByVal FileName As String)
        txtXSLT.Text = FileName
        ApplyTransformation(pFileName2, txtXSLT.Text, CreateTransformedName)
    End Sub

    Private Sub SplitContainer1_Panel1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel1.Paint

    End Sub

    Private Sub ToolStripMenuItem14_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem14.Click
        ' The menu caption is parsed as the size, so each size entry's text must be a number in
        ' the current culture, or Convert.ToSingle throws.
        ChangeFontSize(Convert.ToSingle(Me.ToolStripMenuItem14.Text))
    End Sub

    ''' <summary>
    ''' Sets the font size of the selection. For a caret or a single character with one font,
    ''' SelectionFont is changed directly. Otherwise the selected RTF is copied into rtbTemp, where
    ''' it starts at index 0. Each character gets a new font that keeps its own family and style,
    ''' and the result is pasted back and reselected. Working per character is needed because
    ''' SelectionFont is Nothing when the selection mixes fonts. Sizes of 0 or less throw.
    ''' </summary>
    Sub ChangeFontSize(ByVal fontSize As Single)
        Dim i, selStart, selLength, selEnd As Integer

        If fontSize <= 0 Then
            Throw New System.InvalidProgramException("Invalid font size parameter to ChangeFontSize")
        End If

        ' Record current selection
        selStart = rtx.SelectionStart
        selLength = rtx.SelectionLength


        ' Compute coordinates
        selEnd = 0


        If (selLength <= 1 AndAlso Not rtx.SelectionFont Is Nothing) Then
            rtx.SelectionFont = New Font( _
                rtx.SelectionFont.FontFamily, _
                fontSize, _
                rtx.SelectionFont.Style)
        Else
            ' Ok, we have to grind it out char by char
            rtbTemp.Rtf = rtx.SelectedRtf
            For i = 0 To selLength - 1
                rtbTemp.Select(selEnd + i, 1)
                rtbTemp.SelectionFont = New Font( _
                    rtbTemp.SelectionFont.FontFamily, _
                    fontSize, _
                    rtbTemp.SelectionFont.Style)
            Next
            rtbTemp.Select(selEnd, selLength) ' reselect all
            rtx.SelectedRtf = rtbTemp.SelectedRtf

            ' Restore selection
            rtx.Select(selStart, selLength)
        End If

    End Sub
    ''' <summary>
    ''' Same scheme as ChangeFontSize, but it replaces the family while each character keeps its
    ''' size and style; the menu handlers pass their caption as the family name.
    ''' </summary>
    Sub ChangeFont(ByVal fontFamily As String)
        Dim i, selStart, selLength, selEnd As Integer


        ' Record current selection
        selStart = rtx.SelectionStart
        selLength = rtx.SelectionLength


        ' Compute coordinates
        selEnd = 0

        If (selLength <= 1 AndAlso Not rtx.SelectionFont Is Nothing) Then
            rtx.SelectionFont = New Font( _
                fontFamily, _
                rtx.SelectionFont.Size, _
                rtx.SelectionFont.Style)
        Else
            ' Ok, we have to grind it out char by char
            rtbTemp.Rtf = rtx.SelectedRtf
            For i = 0 To selLength - 1
                rtbTemp.Select(selEnd + i, 1)
                rtbTemp.SelectionFont = New Font( _
                    fontFamily, _
                    rtbTemp.SelectionFont.Size, _
                    rtbTemp.SelectionFont.Style)
            Next
            rtbTemp.Select(selEnd, selLength) ' reselect all
            rtx.SelectedRtf = rtbTemp.SelectedRtf

            ' Restore selection
            rtx.Select(selStart, selLength)
        End If

    End Sub

    ''' <summary>
    ''' Same scheme for colour. The SelectionFont test only chooses the direct path; the new colour
    ''' does not depend on it.
    ''' </summary>
    Sub ChangeFontColor(ByVal newColor As Color)
        Dim i, selStart, selLength, selEnd As Integer
        ' Record current selection
        selStart = rtx.SelectionStart
        selLength = rtx.SelectionLength


        selEnd = 0

        If (selLength <= 1 AndAlso Not rtx.SelectionFont Is Nothing) Then
            rtx.SelectionColor = newColor

        Else
            ' Ok, we have to grind it out char by char
            rtbTemp.Rtf = rtx.SelectedRtf
            For i = 0 To selLength - 1
                rtbTemp.Select(selEnd + i, 1)
                rtbTemp.SelectionColor = newColor
            Next
            rtbTemp.Select(selEnd, selLength) ' reselect all
            rtx.SelectedRtf = rtbTemp.SelectedRtf

            ' Restore selection
            rtx.Select(selStart, selLength)
        End If

    End Sub
    ''' <summary>
    ''' Adds or removes one style flag and keeps the others. Only a single Bold, Italic, Strikeout
    ''' or Underline is accepted; combined flags such as Bold Or Italic throw. Example: removing
    ''' Bold from Bold Or Italic through Style And Not style leaves Italic.
    ''' </summary>
    Sub ChangeFontStyle(ByVal style As FontStyle, ByVal [add] As Boolean)
        Dim i, selStart, selLength, selEnd As Integer

        If (Not _
            (style = FontStyle.Bold _
            OrElse style = FontStyle.Italic _
            OrElse style = FontStyle.Strikeout _
             OrElse style = FontStyle.Underline)) Then

            Throw New System.InvalidProgramException("Invalid style parameter to ChangeFontStyle")
        End If

        ' Record current selection
        selStart = rtx.SelectionStart
        selLength = rtx.SelectionLength

        ' Compute coordinates
        selEnd = 0


        If (selLength <= 1 AndAlso Not rtx.SelectionFont Is Nothing) Then
            If ([add]) Then
                rtx.SelectionFont = New Font( _
                    rtx.SelectionFont, _
                    rtx.SelectionFont.Style Or style)
            Else
                rtx.SelectionFont = New Font( _
                    rtx.SelectionFont, _
                    rtx.SelectionFont.Style And Not style)
            End If
        Else
            '  Ok, we have to grind it out char by char
            rtbTemp.Rtf = rtx.SelectedRtf
            For i = 0 To selLength - 1

                rtbTemp.Select(selEnd + i, 1)
                If ([add]) Then
                    rtbTemp.SelectionFont = New Font( _
                        rtbTemp.SelectionFont, _
                        rtbTemp.SelectionFont.Style Or style)
                Else
                    rtbTemp.SelectionFont = New Font( _
                        rtbTemp.SelectionFont, _
                        rtbTemp.SelectionFont.Style And Not style)
                End If
            Next
            rtbTemp.Select(selEnd, selLength) ' reselect all
            rtx.SelectedRtf = rtbTemp.SelectedRtf

            ' Restore selection
            rtx.Select(selStart, selLength)
        End If

    End Sub

    Private Sub ToolStripMenuItem21_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem21.Click

        ChangeFontSize(Convert.ToSingle(Me.ToolStripMenuItem21.Text))
    End Sub

    Private Sub ToolStripMenuItem15_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem15.Click

        ChangeFontSize(Convert.ToSingle(Me.ToolStripMenuItem15.Text))
    End Sub

    Private Sub ToolStripMenuItem16_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem16.Click
        ChangeFontSize(Convert.ToSingle(Me.ToolStripMenuItem16.Text))
    End Sub

    Private Sub ToolStripMenuItem17_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem17.Click
        ChangeFontSize(Convert.ToSingle(Me.ToolStripMenuItem17.Text))
    End Sub

    Private Sub ToolStripMenuItem18_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem18.Click
        ChangeFontSize(Convert.ToSingle(Me.ToolStripMenuItem18.Text))
    End Sub

    Private Sub ToolStripMenuItem19_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem19.Click
        ChangeFontSize(Convert.ToSingle(Me.ToolStripMenuItem19.Text))
    End Sub

    Private Sub ToolStripMenuItem20_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem20.Click

        ChangeFontSize(Convert.ToSingle(Me.ToolStripMenuItem20.Text))
    End Sub

    Private Sub TimesNewRomanToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TimesNewRomanToolStripMenuItem.Click
        ChangeFont(TimesNewRomanToolStripMenuItem.Text)
    End Sub

    Private Sub FontToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FontToolStripMenuItem.Click

    End Sub

    Private Sub ArialToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ArialToolStripMenuItem.Click
        ChangeFont(ArialToolStripMenuItem.Text)
    End Sub

    Private Sub MicrosotfSansSerifToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MicrosotfSansSerifToolStripMenuItem.Click
        ChangeFont(MicrosotfSansSerifToolStripMenuItem.Text)
    End Sub

    Private Sub TahomaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TahomaToolStripMenuItem.Click
        ChangeFont(TahomaToolStripMenuItem.Text)
    End Sub

    Private Sub TimesNewRomanToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles TimesNewRomanToolStripMenuItem1.Click
        ChangeFont(TimesNewRomanToolStripMenuItem1.Text)
    End Sub

    Private Sub VerdanaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles VerdanaToolStripMenuItem.Click
        ChangeFont(VerdanaToolStripMenuItem.Text)
    End Sub

    ''' <summary>
    ''' The Static flag flips on every click and starts as add, so clicks alternate bold on and off
    ''' whatever the selection shows.
    ''' </summary>
    Private Sub BoldToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BoldToolStripMenuItem.Click
        Static add As Boolean = True
        ChangeFontStyle(FontStyle.Bold, add)
        add = Not add
    End Sub

    ''' <summary>
    ''' The same alternation for italic.
    ''' </summary>
    Private Sub IndexToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Static add As Boolean = True
        ChangeFontStyle(FontStyle.Italic, add)
        add = Not add
    End Sub

    Private Sub ColorToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ColorToolStripMenuItem.Click

    End Sub

    Private Sub RedToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RedToolStripMenuItem.Click
        ChangeFontColor(Color.Red)
    End Sub

    Private Sub GreenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GreenToolStripMenuItem.Click
        ChangeFontColor(Color.Green)
    End Sub

    Private Sub BlueToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlueToolStripMenuItem.Click
        ChangeFontColor(Color.Blue)
    End Sub

    Private Sub BlackToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BlackToolStripMenuItem.Click
        ChangeFontColor(Color.Black)
    End Sub

    ''' <summary>
    ''' Reloads the send file from disk, replacing any unsaved edits in rtx.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click_1(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem10.Click
        If pFileName1 IsNot Nothing Then LoadSTREAM1(pFileName1)
    End Sub
End Class
