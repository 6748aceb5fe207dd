<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFind
    Inherits MAIN.UI.frmUI

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnLORVATROEnd As MAIN.UI.EPObutton
    Friend WithEvents btnLorvaTroFind As MAIN.UI.EPObutton
    Friend WithEvents btnLorvaTroMore As MAIN.UI.EPObutton
    Friend WithEvents EpOlabel1 As MAIN.UI.EPOlabel
    Friend WithEvents chCase As MAIN.UI.EPOcheckbox
    Friend WithEvents chWhole As MAIN.UI.EPOcheckbox
    Friend WithEvents chUp As MAIN.UI.EPOcheckbox
    Friend WithEvents comFind1 As System.Windows.Forms.TextBox
    Friend WithEvents chDown As MAIN.UI.EPOcheckbox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFind))
        Me.btnLORVATROEnd = New MAIN.UI.EPObutton
        Me.btnLorvaTroFind = New MAIN.UI.EPObutton
        Me.btnLorvaTroMore = New MAIN.UI.EPObutton
        Me.EpOlabel1 = New MAIN.UI.EPOlabel
        Me.chCase = New MAIN.UI.EPOcheckbox
        Me.chWhole = New MAIN.UI.EPOcheckbox
        Me.chUp = New MAIN.UI.EPOcheckbox
        Me.chDown = New MAIN.UI.EPOcheckbox
        Me.comFind1 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'btnLORVATROEnd
        '
        Me.btnLORVATROEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLORVATROEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLORVATROEnd.Caption = "Close"
        Me.btnLORVATROEnd.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLORVATROEnd.ColorBack = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLORVATROEnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLORVATROEnd.Image = Nothing
        Me.btnLORVATROEnd.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLORVATROEnd.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLORVATROEnd.Info = Nothing
        Me.btnLORVATROEnd.Location = New System.Drawing.Point(169, 98)
        Me.btnLORVATROEnd.Name = "btnLORVATROEnd"
        Me.btnLORVATROEnd.Ratio = 25
        Me.btnLORVATROEnd.RectangleTextBox = False
        Me.btnLORVATROEnd.Size = New System.Drawing.Size(60, 23)
        Me.btnLORVATROEnd.TabIndex = 2
        Me.btnLORVATROEnd.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLORVATROEnd.UseBackColorSame = True
        Me.btnLORVATROEnd.UseRectangle = True
        Me.btnLORVATROEnd.useResolution = False
        '
        'btnLorvaTroFind
        '
        Me.btnLorvaTroFind.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLorvaTroFind.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLorvaTroFind.Caption = "Find"
        Me.btnLorvaTroFind.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLorvaTroFind.ColorBack = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLorvaTroFind.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLorvaTroFind.Image = Nothing
        Me.btnLorvaTroFind.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLorvaTroFind.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLorvaTroFind.Info = Nothing
        Me.btnLorvaTroFind.Location = New System.Drawing.Point(232, 98)
        Me.btnLorvaTroFind.Name = "btnLorvaTroFind"
        Me.btnLorvaTroFind.Ratio = 25
        Me.btnLorvaTroFind.RectangleTextBox = False
        Me.btnLorvaTroFind.Size = New System.Drawing.Size(60, 23)
        Me.btnLorvaTroFind.TabIndex = 1
        Me.btnLorvaTroFind.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLorvaTroFind.UseBackColorSame = True
        Me.btnLorvaTroFind.UseRectangle = True
        Me.btnLorvaTroFind.useResolution = False
        '
        'btnLorvaTroMore
        '
        Me.btnLorvaTroMore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLorvaTroMore.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLorvaTroMore.Caption = "More"
        Me.btnLorvaTroMore.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLorvaTroMore.ColorBack = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLorvaTroMore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLorvaTroMore.Image = Nothing
        Me.btnLorvaTroMore.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLorvaTroMore.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLorvaTroMore.Info = Nothing
        Me.btnLorvaTroMore.Location = New System.Drawing.Point(16, 97)
        Me.btnLorvaTroMore.Name = "btnLorvaTroMore"
        Me.btnLorvaTroMore.Ratio = 25
        Me.btnLorvaTroMore.RectangleTextBox = False
        Me.btnLorvaTroMore.Size = New System.Drawing.Size(60, 23)
        Me.btnLorvaTroMore.TabIndex = 7
        Me.btnLorvaTroMore.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLorvaTroMore.UseBackColorSame = True
        Me.btnLorvaTroMore.UseRectangle = True
        Me.btnLorvaTroMore.useResolution = False
        Me.btnLorvaTroMore.Visible = False
        '
        'EpOlabel1
        '
        Me.EpOlabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.EpOlabel1.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.EpOlabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EpOlabel1.ForeColor = System.Drawing.Color.Navy
        Me.EpOlabel1.Location = New System.Drawing.Point(8, 24)
        Me.EpOlabel1.Name = "EpOlabel1"
        Me.EpOlabel1.Size = New System.Drawing.Size(64, 23)
        Me.EpOlabel1.TabIndex = 4
        Me.EpOlabel1.Text = "Find what"
        Me.EpOlabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EpOlabel1.useResolution = False
        '
        'chCase
        '
        Me.chCase.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.chCase.Caption = "Match case"
        Me.chCase.Checked = False
        Me.chCase.Location = New System.Drawing.Point(16, 49)
        Me.chCase.Name = "chCase"
        Me.chCase.Size = New System.Drawing.Size(136, 20)
        Me.chCase.TabIndex = 3
        '
        'chWhole
        '
        Me.chWhole.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.chWhole.Caption = "Match whole word"
        Me.chWhole.Checked = False
        Me.chWhole.Location = New System.Drawing.Point(16, 73)
        Me.chWhole.Name = "chWhole"
        Me.chWhole.Size = New System.Drawing.Size(136, 20)
        Me.chWhole.TabIndex = 4
        '
        'chUp
        '
        Me.chUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.chUp.Caption = "Search up"
        Me.chUp.Checked = False
        Me.chUp.Location = New System.Drawing.Point(160, 49)
        Me.chUp.Name = "chUp"
        Me.chUp.Size = New System.Drawing.Size(136, 20)
        Me.chUp.TabIndex = 5
        '
        'chDown
        '
        Me.chDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.chDown.Caption = "Search down"
        Me.chDown.Checked = False
        Me.chDown.Location = New System.Drawing.Point(160, 73)
        Me.chDown.Name = "chDown"
        Me.chDown.Size = New System.Drawing.Size(136, 20)
        Me.chDown.TabIndex = 6
        '
        'comFind1
        '
        Me.comFind1.BackColor = System.Drawing.Color.White
        Me.comFind1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.comFind1.Location = New System.Drawing.Point(78, 26)
        Me.comFind1.Name = "comFind1"
        Me.comFind1.Size = New System.Drawing.Size(219, 20)
        Me.comFind1.TabIndex = 0
        '
        'frmFind
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Caption = "Find"
        Me.ClientSize = New System.Drawing.Size(304, 126)
        Me.Controls.Add(Me.comFind1)
        Me.Controls.Add(Me.chDown)
        Me.Controls.Add(Me.chUp)
        Me.Controls.Add(Me.chWhole)
        Me.Controls.Add(Me.chCase)
        Me.Controls.Add(Me.EpOlabel1)
        Me.Controls.Add(Me.btnLorvaTroMore)
        Me.Controls.Add(Me.btnLorvaTroFind)
        Me.Controls.Add(Me.btnLORVATROEnd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFind"
        Me.Ratio = 15
        Me.Text = "Find"
        Me.TopMost = True
        Me.Controls.SetChildIndex(Me.btnLORVATROEnd, 0)
        Me.Controls.SetChildIndex(Me.btnLorvaTroFind, 0)
        Me.Controls.SetChildIndex(Me.btnLorvaTroMore, 0)
        Me.Controls.SetChildIndex(Me.EpOlabel1, 0)
        Me.Controls.SetChildIndex(Me.chCase, 0)
        Me.Controls.SetChildIndex(Me.chWhole, 0)
        Me.Controls.SetChildIndex(Me.chUp, 0)
        Me.Controls.SetChildIndex(Me.chDown, 0)
        Me.Controls.SetChildIndex(Me.comFind1, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
