Partial Class EPOrichtextBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EPOrichtextBoxXML2))
        Me.rtx = New System.Windows.Forms.RichTextBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.FormatXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveXMLToFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.PasteFromClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.HighLightSyntaxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NormalSyntaxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.HTMLUnicodeEncodingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HTMLUnicodecharEncodingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.OpenXMLEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnMenu = New MAIN.UI.EPObutton
        Me.ContextMenuStrip1.SuspendLayout()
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
        Me.rtx.Location = New System.Drawing.Point(8, 16)
        Me.rtx.Name = "rtx"
        Me.rtx.Size = New System.Drawing.Size(504, 392)
        Me.rtx.TabIndex = 0
        Me.rtx.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FormatXMLToolStripMenuItem, Me.SaveXMLToFileToolStripMenuItem, Me.ToolStripMenuItem1, Me.PasteFromClipboardToolStripMenuItem, Me.ToolStripMenuItem2, Me.HighLightSyntaxToolStripMenuItem, Me.NormalSyntaxToolStripMenuItem, Me.ToolStripMenuItem3, Me.HTMLUnicodeEncodingToolStripMenuItem, Me.HTMLUnicodecharEncodingToolStripMenuItem, Me.ToolStripMenuItem4, Me.FindToolStripMenuItem, Me.ToolStripMenuItem5, Me.OpenXMLEditorToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(228, 232)
        '
        'FormatXMLToolStripMenuItem
        '
        Me.FormatXMLToolStripMenuItem.Name = "FormatXMLToolStripMenuItem"
        Me.FormatXMLToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FormatXMLToolStripMenuItem.Text = "Format XML"
        '
        'SaveXMLToFileToolStripMenuItem
        '
        Me.SaveXMLToFileToolStripMenuItem.Name = "SaveXMLToFileToolStripMenuItem"
        Me.SaveXMLToFileToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SaveXMLToFileToolStripMenuItem.Text = "Save XML to a file"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(224, 6)
        '
        'PasteFromClipboardToolStripMenuItem
        '
        Me.PasteFromClipboardToolStripMenuItem.Name = "PasteFromClipboardToolStripMenuItem"
        Me.PasteFromClipboardToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.PasteFromClipboardToolStripMenuItem.Text = "Paste from clipboard"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(224, 6)
        '
        'HighLightSyntaxToolStripMenuItem
        '
        Me.HighLightSyntaxToolStripMenuItem.Name = "HighLightSyntaxToolStripMenuItem"
        Me.HighLightSyntaxToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.HighLightSyntaxToolStripMenuItem.Text = "HighLightSyntax"
        '
        'NormalSyntaxToolStripMenuItem
        '
        Me.NormalSyntaxToolStripMenuItem.Name = "NormalSyntaxToolStripMenuItem"
        Me.NormalSyntaxToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.NormalSyntaxToolStripMenuItem.Text = "NormalSyntax"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(224, 6)
        '
        'HTMLUnicodeEncodingToolStripMenuItem
        '
        Me.HTMLUnicodeEncodingToolStripMenuItem.Name = "HTMLUnicodeEncodingToolStripMenuItem"
        Me.HTMLUnicodeEncodingToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.HTMLUnicodeEncodingToolStripMenuItem.Text = "HTML Unicode encoding"
        '
        'HTMLUnicodecharEncodingToolStripMenuItem
        '
        Me.HTMLUnicodecharEncodingToolStripMenuItem.Name = "HTMLUnicodecharEncodingToolStripMenuItem"
        Me.HTMLUnicodecharEncodingToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.HTMLUnicodecharEncodingToolStripMenuItem.Text = "HTML Unicode(char) encoding"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(224, 6)
        '
        'FindToolStripMenuItem
        '
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.FindToolStripMenuItem.Text = "Find"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(224, 6)
        '
        'OpenXMLEditorToolStripMenuItem
        '
        Me.OpenXMLEditorToolStripMenuItem.Name = "OpenXMLEditorToolStripMenuItem"
        Me.OpenXMLEditorToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.OpenXMLEditorToolStripMenuItem.Text = "Open XML Editor"
        '
        'btnMenu
        '
        Me.btnMenu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenu.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.btnMenu.Caption = Nothing
        Me.btnMenu.Color = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.btnMenu.ColorBack = System.Drawing.Color.White
        Me.btnMenu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenu.Image = CType(resources.GetObject("btnMenu.Image"), System.Drawing.Image)
        Me.btnMenu.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnMenu.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnMenu.Info = Nothing
        Me.btnMenu.Location = New System.Drawing.Point(464, 2)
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
        'EPOrichtextBox
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.btnMenu)
        Me.Controls.Add(Me.rtx)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.Name = "EPOrichtextBox"
        Me.Size = New System.Drawing.Size(520, 416)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents rtx As System.Windows.Forms.RichTextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents FormatXMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveXMLToFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PasteFromClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HighLightSyntaxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NormalSyntaxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HTMLUnicodeEncodingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HTMLUnicodecharEncodingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FindToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenXMLEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnMenu As MAIN.UI.EPObutton
End Class
