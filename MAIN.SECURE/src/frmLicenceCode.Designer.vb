<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicenceCode
    Inherits MAIN.UI.frmUI

#Region " Windows form designer declarations "
    Private components As System.ComponentModel.IContainer
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    Friend WithEvents richResult As MAIN.UI.EPOrichtextBoxXML2
    Friend WithEvents btnOK As MAIN.UI.EPObutton
    Friend WithEvents btnSaveAs As MAIN.UI.EPObutton
    Friend WithEvents btnCancel As MAIN.UI.EPObutton
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicenceCode))
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.richResult = New MAIN.UI.EPOrichtextBoxXML2
        Me.btnOK = New MAIN.UI.LORVATROButton
        Me.btnSaveAs = New MAIN.UI.LORVATROButton
        Me.btnCancel = New MAIN.UI.LORVATROButton
        Me.SuspendLayout()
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
        Me.richResult.Location = New System.Drawing.Point(2, 22)
        Me.richResult.Name = "richResult"
        Me.richResult.Ratio = 3
        Me.richResult.ShowEditor = True
        Me.richResult.showMenu = True
        Me.richResult.showUndoLeft = True
        Me.richResult.showUndoRight = True
        Me.richResult.Size = New System.Drawing.Size(800, 462)
        Me.richResult.TabIndex = 0
        Me.richResult.XSLT = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnOK.Caption = "OK"
        Me.btnOK.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnOK.ColorBack = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Image = Nothing
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.Info = Nothing
        Me.btnOK.Location = New System.Drawing.Point(733, 487)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Ratio = 25
        Me.btnOK.RectangleTextBox = False
        Me.btnOK.Size = New System.Drawing.Size(65, 23)
        Me.btnOK.TabIndex = 66
        Me.btnOK.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.UseBackColorSame = False
        Me.btnOK.UseRectangle = True
        Me.btnOK.useResolution = False
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveAs.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSaveAs.Caption = Nothing
        Me.btnSaveAs.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnSaveAs.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSaveAs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveAs.Image = CType(resources.GetObject("btnSaveAs.Image"), System.Drawing.Image)
        Me.btnSaveAs.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSaveAs.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSaveAs.Info = "Save as selected file"
        Me.btnSaveAs.Location = New System.Drawing.Point(8, 487)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Ratio = 25
        Me.btnSaveAs.RectangleTextBox = False
        Me.btnSaveAs.Size = New System.Drawing.Size(35, 23)
        Me.btnSaveAs.TabIndex = 68
        Me.btnSaveAs.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSaveAs.UseBackColorSame = False
        Me.btnSaveAs.UseRectangle = True
        Me.btnSaveAs.useResolution = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCancel.Caption = "Cancel"
        Me.btnCancel.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCancel.ColorBack = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = Nothing
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.Info = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(662, 487)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Ratio = 25
        Me.btnCancel.RectangleTextBox = False
        Me.btnCancel.Size = New System.Drawing.Size(65, 23)
        Me.btnCancel.TabIndex = 69
        Me.btnCancel.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.UseBackColorSame = False
        Me.btnCancel.UseRectangle = True
        Me.btnCancel.useResolution = False
        '
        'frmLicenceCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "Licence code"
        Me.ClientSize = New System.Drawing.Size(805, 515)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSaveAs)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.richResult)
        Me.Name = "frmLicenceCode"
        Me.Ratio = 4
        Me.Text = "Licence code"
        Me.Controls.SetChildIndex(Me.richResult, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnSaveAs, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
