<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResult
    Inherits MAIN.UI.frmUI

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResult))
        Me.btnClose = New MAIN.UI.EPObutton
        Me.btnSaveAS = New MAIN.UI.EPObutton
        Me.btnSave = New MAIN.UI.EPObutton
        Me.richResult = New MAIN.UI.EPOrichtextBoxXML2
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnClose.Caption = "Close"
        Me.btnClose.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnClose.ColorBack = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = Nothing
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.Info = Nothing
        Me.btnClose.Location = New System.Drawing.Point(551, 431)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Ratio = CType(25, Byte)
        Me.btnClose.RectangleTextBox = False
        Me.btnClose.Size = New System.Drawing.Size(65, 23)
        Me.btnClose.TabIndex = 21
        Me.btnClose.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.UseBackColorSame = False
        Me.btnClose.UseRectangle = True
        Me.btnClose.useResolution = False
        '
        'btnSaveAS
        '
        Me.btnSaveAS.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAS.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSaveAS.Caption = Nothing
        Me.btnSaveAS.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnSaveAS.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSaveAS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveAS.Image = CType(resources.GetObject("btnSaveAS.Image"), System.Drawing.Image)
        Me.btnSaveAS.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSaveAS.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSaveAS.Info = "Save as selected file"
        Me.btnSaveAS.Location = New System.Drawing.Point(42, 432)
        Me.btnSaveAS.Name = "btnSaveAS"
        Me.btnSaveAS.Ratio = CType(25, Byte)
        Me.btnSaveAS.RectangleTextBox = False
        Me.btnSaveAS.Size = New System.Drawing.Size(35, 23)
        Me.btnSaveAS.TabIndex = 65
        Me.btnSaveAS.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSaveAS.UseBackColorSame = False
        Me.btnSaveAS.UseRectangle = True
        Me.btnSaveAS.useResolution = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSave.Caption = Nothing
        Me.btnSave.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnSave.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.Info = "Save selected file"
        Me.btnSave.Location = New System.Drawing.Point(6, 432)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Ratio = CType(25, Byte)
        Me.btnSave.RectangleTextBox = False
        Me.btnSave.Size = New System.Drawing.Size(35, 23)
        Me.btnSave.TabIndex = 66
        Me.btnSave.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.UseBackColorSame = False
        Me.btnSave.UseRectangle = True
        Me.btnSave.useResolution = False
        '
        'richResult
        '
        Me.richResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.richResult.Caption = ""
        Me.richResult.FileName1 = Nothing
        Me.richResult.FileName2 = Nothing
        Me.richResult.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.richResult.Location = New System.Drawing.Point(6, 27)
        Me.richResult.Name = "richResult"
        Me.richResult.Ratio = CType(3, Byte)
        Me.richResult.ShowEditor = True
        Me.richResult.showMenu = True
        Me.richResult.showUndoLeft = True
        Me.richResult.showUndoRight = True
        Me.richResult.Size = New System.Drawing.Size(610, 398)
        Me.richResult.TabIndex = 67
        Me.richResult.XSLT = False
        '
        'frmResult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "XSLT"
        Me.ClientSize = New System.Drawing.Size(623, 457)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnSaveAS)
        Me.Controls.Add(Me.richResult)
        Me.Controls.Add(Me.btnClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmResult"
        Me.Ratio = CType(5, Byte)
        Me.Text = "XSLT"
        Me.TopMost = True
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.richResult, 0)
        Me.Controls.SetChildIndex(Me.btnSaveAS, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As MAIN.UI.EPObutton
    Friend WithEvents btnSaveAS As MAIN.UI.EPObutton
    Friend WithEvents btnSave As MAIN.UI.EPObutton
    Friend WithEvents richResult As MAIN.UI.EPOrichtextBoxXML2
End Class
