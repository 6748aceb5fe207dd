<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EPOrichtextBoxXML2
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EPOrichtextBoxXML2))
        Me.rtx = New System.Windows.Forms.RichTextBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FormatXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolSave = New System.Windows.Forms.ToolStripMenuItem
        Me.toolSaveAs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.HTMLUnicodeEncodingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HTMLUnicodecharEncodingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.OpenXMLEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuItemTransformation = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
        Me.FontToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TimesNewRomanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MicrosotfSansSerifToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TahomaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TimesNewRomanToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.VerdanaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem
        Me.BoldToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BlackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.rtx2 = New System.Windows.Forms.RichTextBox
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem
        Me.lblXSLT = New System.Windows.Forms.Label
        Me.txtXSLT = New System.Windows.Forms.TextBox
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.btnOpenFile = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.btnMenu = New EPObutton
        Me.btnMenu2 = New EPObutton
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rtx
        '
        Me.rtx.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtx.BackColor = System.Drawing.Color.White
        Me.rtx.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtx.ContextMenuStrip = Me.ContextMenuStrip1
        Me.rtx.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.rtx.Location = New System.Drawing.Point(3, 31)
        Me.rtx.Name = "rtx"
        Me.rtx.Size = New System.Drawing.Size(705, 181)
        Me.rtx.TabIndex = 0
        Me.rtx.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FormatXMLToolStripMenuItem, Me.toolSave, Me.toolSaveAs, Me.ToolStripMenuItem10, Me.ToolStripMenuItem1, Me.HTMLUnicodeEncodingToolStripMenuItem, Me.HTMLUnicodecharEncodingToolStripMenuItem, Me.ToolStripMenuItem4, Me.FindToolStripMenuItem, Me.ToolStripMenuItem5, Me.OpenXMLEditorToolStripMenuItem, Me.ToolStripMenuItem6, Me.mnuItemTransformation, Me.ToolStripMenuItem12, Me.FontToolStripMenuItem, Me.SizeToolStripMenuItem, Me.BoldToolStripMenuItem, Me.IndexToolStripMenuItem, Me.ColorToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(278, 364)
        '
        'FormatXMLToolStripMenuItem
        '
        Me.FormatXMLToolStripMenuItem.Name = "FormatXMLToolStripMenuItem"
        Me.FormatXMLToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.FormatXMLToolStripMenuItem.Text = "Format XML"
        '
        'toolSave
        '
        Me.toolSave.Name = "toolSave"
        Me.toolSave.Size = New System.Drawing.Size(277, 22)
        Me.toolSave.Text = "Save"
        '
        'toolSaveAs
        '
        Me.toolSaveAs.Image = CType(resources.GetObject("toolSaveAs.Image"), System.Drawing.Image)
        Me.toolSaveAs.Name = "toolSaveAs"
        Me.toolSaveAs.Size = New System.Drawing.Size(277, 22)
        Me.toolSaveAs.Text = "Save XML as"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(274, 6)
        '
        'HTMLUnicodeEncodingToolStripMenuItem
        '
        Me.HTMLUnicodeEncodingToolStripMenuItem.Name = "HTMLUnicodeEncodingToolStripMenuItem"
        Me.HTMLUnicodeEncodingToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.HTMLUnicodeEncodingToolStripMenuItem.Text = "HTML Unicode encoding"
        '
        'HTMLUnicodecharEncodingToolStripMenuItem
        '
        Me.HTMLUnicodecharEncodingToolStripMenuItem.Name = "HTMLUnicodecharEncodingToolStripMenuItem"
        Me.HTMLUnicodecharEncodingToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.HTMLUnicodecharEncodingToolStripMenuItem.Text = "HTML Unicode(char) encoding"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(274, 6)
        '
        'FindToolStripMenuItem
        '
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.FindToolStripMenuItem.Text = "Find"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(274, 6)
        '
        'OpenXMLEditorToolStripMenuItem
        '
        Me.OpenXMLEditorToolStripMenuItem.Name = "OpenXMLEditorToolStripMenuItem"
        Me.OpenXMLEditorToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.OpenXMLEditorToolStripMenuItem.Text = "Open XML Editor"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(274, 6)
        '
        'mnuItemTransformation
        '
        Me.mnuItemTransformation.Name = "mnuItemTransformation"
        Me.mnuItemTransformation.Size = New System.Drawing.Size(277, 22)
        Me.mnuItemTransformation.Text = "Show / hide  xslt transformation window"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(274, 6)
        '
        'FontToolStripMenuItem
        '
        Me.FontToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TimesNewRomanToolStripMenuItem, Me.ArialToolStripMenuItem, Me.MicrosotfSansSerifToolStripMenuItem, Me.TahomaToolStripMenuItem, Me.TimesNewRomanToolStripMenuItem1, Me.VerdanaToolStripMenuItem})
        Me.FontToolStripMenuItem.Name = "FontToolStripMenuItem"
        Me.FontToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.FontToolStripMenuItem.Text = "Font"
        '
        'TimesNewRomanToolStripMenuItem
        '
        Me.TimesNewRomanToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.TimesNewRomanToolStripMenuItem.Name = "TimesNewRomanToolStripMenuItem"
        Me.TimesNewRomanToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.TimesNewRomanToolStripMenuItem.Text = "Arial"
        '
        'ArialToolStripMenuItem
        '
        Me.ArialToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ArialToolStripMenuItem.Name = "ArialToolStripMenuItem"
        Me.ArialToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ArialToolStripMenuItem.Text = "Courier New"
        '
        'MicrosotfSansSerifToolStripMenuItem
        '
        Me.MicrosotfSansSerifToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.MicrosotfSansSerifToolStripMenuItem.Name = "MicrosotfSansSerifToolStripMenuItem"
        Me.MicrosotfSansSerifToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.MicrosotfSansSerifToolStripMenuItem.Text = "Microsoft Sans Serif"
        '
        'TahomaToolStripMenuItem
        '
        Me.TahomaToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.TahomaToolStripMenuItem.Name = "TahomaToolStripMenuItem"
        Me.TahomaToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.TahomaToolStripMenuItem.Text = "Tahoma"
        '
        'TimesNewRomanToolStripMenuItem1
        '
        Me.TimesNewRomanToolStripMenuItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.TimesNewRomanToolStripMenuItem1.Name = "TimesNewRomanToolStripMenuItem1"
        Me.TimesNewRomanToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.TimesNewRomanToolStripMenuItem1.Text = "Times New Roman"
        '
        'VerdanaToolStripMenuItem
        '
        Me.VerdanaToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.VerdanaToolStripMenuItem.Name = "VerdanaToolStripMenuItem"
        Me.VerdanaToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.VerdanaToolStripMenuItem.Text = "Verdana"
        '
        'SizeToolStripMenuItem
        '
        Me.SizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem14, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16, Me.ToolStripMenuItem17, Me.ToolStripMenuItem18, Me.ToolStripMenuItem19, Me.ToolStripMenuItem20, Me.ToolStripMenuItem21})
        Me.SizeToolStripMenuItem.Name = "SizeToolStripMenuItem"
        Me.SizeToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.SizeToolStripMenuItem.Text = "Size"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem14.Text = "8"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem15.Text = "10"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem16.Text = "12"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem17.Text = "14"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem18.Text = "16"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem19.Text = "18"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem20.Text = "20"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripMenuItem21.Text = "22"
        '
        'BoldToolStripMenuItem
        '
        Me.BoldToolStripMenuItem.Name = "BoldToolStripMenuItem"
        Me.BoldToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.BoldToolStripMenuItem.Text = "Bold"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.IndexToolStripMenuItem.Text = "Italic"
        '
        'ColorToolStripMenuItem
        '
        Me.ColorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RedToolStripMenuItem, Me.GreenToolStripMenuItem, Me.BlueToolStripMenuItem, Me.BlackToolStripMenuItem})
        Me.ColorToolStripMenuItem.Name = "ColorToolStripMenuItem"
        Me.ColorToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.ColorToolStripMenuItem.Text = "Color"
        '
        'RedToolStripMenuItem
        '
        Me.RedToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.RedToolStripMenuItem.Name = "RedToolStripMenuItem"
        Me.RedToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.RedToolStripMenuItem.Text = "Red"
        '
        'GreenToolStripMenuItem
        '
        Me.GreenToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.GreenToolStripMenuItem.Name = "GreenToolStripMenuItem"
        Me.GreenToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.GreenToolStripMenuItem.Text = "Green"
        '
        'BlueToolStripMenuItem
        '
        Me.BlueToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.BlueToolStripMenuItem.Name = "BlueToolStripMenuItem"
        Me.BlueToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.BlueToolStripMenuItem.Text = "Blue"
        '
        'BlackToolStripMenuItem
        '
        Me.BlackToolStripMenuItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.BlackToolStripMenuItem.Name = "BlackToolStripMenuItem"
        Me.BlackToolStripMenuItem.Size = New System.Drawing.Size(114, 22)
        Me.BlackToolStripMenuItem.Text = "Black"
        '
        'rtx2
        '
        Me.rtx2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtx2.BackColor = System.Drawing.Color.White
        Me.rtx2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtx2.ContextMenuStrip = Me.ContextMenuStrip2
        Me.rtx2.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.rtx2.Location = New System.Drawing.Point(3, 3)
        Me.rtx2.Name = "rtx2"
        Me.rtx2.Size = New System.Drawing.Size(705, 191)
        Me.rtx2.TabIndex = 3
        Me.rtx2.Text = ""
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem7, Me.ToolStripSeparator1, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripSeparator2, Me.ToolStripMenuItem11})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(228, 148)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(227, 22)
        Me.ToolStripMenuItem2.Text = "Format XML"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(227, 22)
        Me.ToolStripMenuItem3.Text = "Save"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = CType(resources.GetObject("ToolStripMenuItem7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(227, 22)
        Me.ToolStripMenuItem7.Text = "Save XML as"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(224, 6)
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(227, 22)
        Me.ToolStripMenuItem8.Text = "HTML Unicode encoding"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(227, 22)
        Me.ToolStripMenuItem9.Text = "HTML Unicode(char) encoding"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(224, 6)
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(227, 22)
        Me.ToolStripMenuItem11.Text = "Open XML Editor"
        '
        'lblXSLT
        '
        Me.lblXSLT.AutoSize = True
        Me.lblXSLT.BackColor = System.Drawing.Color.White
        Me.lblXSLT.Location = New System.Drawing.Point(4, 9)
        Me.lblXSLT.Name = "lblXSLT"
        Me.lblXSLT.Size = New System.Drawing.Size(53, 14)
        Me.lblXSLT.TabIndex = 4
        Me.lblXSLT.Text = "XSLT file:"
        Me.lblXSLT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtXSLT
        '
        Me.txtXSLT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtXSLT.Location = New System.Drawing.Point(60, 6)
        Me.txtXSLT.Name = "txtXSLT"
        Me.txtXSLT.Size = New System.Drawing.Size(324, 20)
        Me.txtXSLT.TabIndex = 5
        '
        'btnRefresh
        '
        Me.btnRefresh.BackColor = System.Drawing.Color.White
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRefresh.Image = CType(resources.GetObject("btnRefresh.Image"), System.Drawing.Image)
        Me.btnRefresh.Location = New System.Drawing.Point(417, 6)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(25, 20)
        Me.btnRefresh.TabIndex = 7
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'btnOpenFile
        '
        Me.btnOpenFile.BackColor = System.Drawing.Color.White
        Me.btnOpenFile.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOpenFile.Image = CType(resources.GetObject("btnOpenFile.Image"), System.Drawing.Image)
        Me.btnOpenFile.Location = New System.Drawing.Point(390, 6)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.Size = New System.Drawing.Size(25, 20)
        Me.btnOpenFile.TabIndex = 6
        Me.btnOpenFile.UseVisualStyleBackColor = False
        '
        'btnEdit
        '
        Me.btnEdit.BackColor = System.Drawing.Color.White
        Me.btnEdit.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEdit.Image = CType(resources.GetObject("btnEdit.Image"), System.Drawing.Image)
        Me.btnEdit.Location = New System.Drawing.Point(444, 6)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(25, 20)
        Me.btnEdit.TabIndex = 10
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Panel1.Controls.Add(Me.rtx)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnMenu)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblXSLT)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnEdit)
        Me.SplitContainer1.Panel1.Controls.Add(Me.txtXSLT)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnRefresh)
        Me.SplitContainer1.Panel1.Controls.Add(Me.btnOpenFile)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnMenu2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.rtx2)
        Me.SplitContainer1.Size = New System.Drawing.Size(711, 416)
        Me.SplitContainer1.SplitterDistance = 215
        Me.SplitContainer1.TabIndex = 11
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.White
        Me.btnMenu.Caption = Nothing
        Me.btnMenu.Color = System.Drawing.Color.White
        Me.btnMenu.ColorBack = System.Drawing.Color.White
        Me.btnMenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu.Image = CType(resources.GetObject("btnMenu.Image"), System.Drawing.Image)
        Me.btnMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnMenu.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnMenu.Info = Nothing
        Me.btnMenu.Location = New System.Drawing.Point(676, 1)
        Me.btnMenu.Name = "btnMenu"
        Me.btnMenu.Ratio = 25
        Me.btnMenu.RectangleTextBox = False
        Me.btnMenu.Size = New System.Drawing.Size(32, 22)
        Me.btnMenu.TabIndex = 2
        Me.btnMenu.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnMenu.UseBackColorSame = True
        Me.btnMenu.UseRectangle = False
        Me.btnMenu.useResolution = False
        '
        'btnMenu2
        '
        Me.btnMenu2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu2.BackColor = System.Drawing.Color.White
        Me.btnMenu2.Caption = Nothing
        Me.btnMenu2.Color = System.Drawing.Color.White
        Me.btnMenu2.ColorBack = System.Drawing.Color.White
        Me.btnMenu2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu2.Image = CType(resources.GetObject("btnMenu2.Image"), System.Drawing.Image)
        Me.btnMenu2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnMenu2.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnMenu2.Info = Nothing
        Me.btnMenu2.Location = New System.Drawing.Point(676, 6)
        Me.btnMenu2.Name = "btnMenu2"
        Me.btnMenu2.Ratio = 25
        Me.btnMenu2.RectangleTextBox = False
        Me.btnMenu2.Size = New System.Drawing.Size(32, 22)
        Me.btnMenu2.TabIndex = 9
        Me.btnMenu2.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnMenu2.UseBackColorSame = True
        Me.btnMenu2.UseRectangle = False
        Me.btnMenu2.useResolution = False
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(277, 22)
        Me.ToolStripMenuItem10.Text = "Reload"
        '
        'EPOrichtextBoxXML2
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Name = "EPOrichtextBoxXML2"
        Me.Size = New System.Drawing.Size(711, 416)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents rtx As System.Windows.Forms.RichTextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FormatXMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HTMLUnicodeEncodingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HTMLUnicodecharEncodingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FindToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenXMLEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMenu As EPObutton
    Public WithEvents rtx2 As System.Windows.Forms.RichTextBox
    Friend WithEvents lblXSLT As System.Windows.Forms.Label
    Friend WithEvents txtXSLT As System.Windows.Forms.TextBox
    Friend WithEvents btnOpenFile As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuItemTransformation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMenu2 As EPObutton
    Friend WithEvents toolSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem11 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolStripMenuItem12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimesNewRomanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MicrosotfSansSerifToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TahomaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimesNewRomanToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerdanaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoldToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem18 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem19 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem20 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
End Class
