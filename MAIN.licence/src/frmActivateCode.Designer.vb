Partial Class frmActivateCode
    Inherits MAIN.UI.frmUI

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents btnClose As MAIN.UI.EPObutton
    Friend WithEvents btnOK As MAIN.UI.EPObutton
    Friend WithEvents lblEnterActivationCode As MAIN.UI.EPOlabel
    Friend WithEvents txtLicence As MAIN.UI.EPOtextbox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnClose = New MAIN.UI.EPObutton
        Me.btnOK = New MAIN.UI.EPObutton
        Me.txtLicence = New MAIN.UI.EPOtextbox
        Me.lblEnterActivationCode = New MAIN.UI.EPOlabel
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnClose.Caption = "Zrušiť"
        Me.btnClose.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.btnClose.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = Nothing
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.Info = Nothing
        Me.btnClose.Location = New System.Drawing.Point(141, 87)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Ratio = 25
        Me.btnClose.RectangleTextBox = False
        Me.btnClose.Size = New System.Drawing.Size(60, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.UseBackColorSame = False
        Me.btnClose.UseRectangle = True
        Me.btnClose.useResolution = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnOK.Caption = "OK"
        Me.btnOK.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.btnOK.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Image = Nothing
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.Info = Nothing
        Me.btnOK.Location = New System.Drawing.Point(205, 87)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Ratio = 25
        Me.btnOK.RectangleTextBox = False
        Me.btnOK.Size = New System.Drawing.Size(60, 23)
        Me.btnOK.TabIndex = 11
        Me.btnOK.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.UseBackColorSame = False
        Me.btnOK.UseRectangle = True
        Me.btnOK.useResolution = False
        '
        'txtLicence
        '
        Me.txtLicence.Active = False
        Me.txtLicence.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtLicence.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLicence.CanBeBlank = True
        Me.txtLicence.Caption = ""
        Me.txtLicence.Color = System.Drawing.Color.White
        Me.txtLicence.IsEmail = False
        Me.txtLicence.Location = New System.Drawing.Point(10, 60)
        Me.txtLicence.Multiline = False
        Me.txtLicence.Name = "txtLicence"
        Me.txtLicence.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtLicence.Ratio = 60
        Me.txtLicence.RectangleTextBox = False
        Me.txtLicence.Size = New System.Drawing.Size(257, 20)
        Me.txtLicence.TabIndex = 36
        Me.txtLicence.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLicence.useResolution = False
        Me.txtLicence.Value = ""
        '
        'lblEnterActivationCode
        '
        Me.lblEnterActivationCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblEnterActivationCode.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblEnterActivationCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblEnterActivationCode.Location = New System.Drawing.Point(9, 31)
        Me.lblEnterActivationCode.Name = "lblEnterActivationCode"
        Me.lblEnterActivationCode.Size = New System.Drawing.Size(136, 23)
        Me.lblEnterActivationCode.TabIndex = 37
        Me.lblEnterActivationCode.Text = "Zadajte aktivačný kód"
        Me.lblEnterActivationCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEnterActivationCode.useResolution = False
        '
        'frmActivateCode
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Caption = "Aktivácia programu"
        Me.ClientSize = New System.Drawing.Size(276, 119)
        Me.Controls.Add(Me.lblEnterActivationCode)
        Me.Controls.Add(Me.txtLicence)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmActivateCode"
        Me.Text = "Aktivácia programu"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.txtLicence, 0)
        Me.Controls.SetChildIndex(Me.lblEnterActivationCode, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
