Partial Class frmRegistrationCode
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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.btnClose = New MAIN.UI.EPObutton
		Me.btnOK = New MAIN.UI.EPObutton
		Me.lblLicenceCode = New MAIN.UI.EPOlabel
		Me.txtLicenceCode = New MAIN.UI.EPOtextbox
		Me.SuspendLayout()
		'
		'btnClose
		'
		Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
		Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
		Me.btnClose.Caption = "Close"
		Me.btnClose.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
		Me.btnClose.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnClose.Image = Nothing
		Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnClose.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnClose.Info = Nothing
		Me.btnClose.Location = New System.Drawing.Point(137, 93)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Ratio = 25
		Me.btnClose.RectangleTextBox = False
		Me.btnClose.Size = New System.Drawing.Size(60, 22)
		Me.btnClose.TabIndex = 2
		Me.btnClose.TextAling = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnClose.UseBackColorSame = True
		Me.btnClose.UseRectangle = True
		Me.btnClose.useResolution = False
		'
		'btnOK
		'
		Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
		Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
		Me.btnOK.Caption = "OK"
		Me.btnOK.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
		Me.btnOK.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnOK.Image = Nothing
		Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnOK.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnOK.Info = Nothing
		Me.btnOK.Location = New System.Drawing.Point(203, 93)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Ratio = 25
		Me.btnOK.RectangleTextBox = False
		Me.btnOK.Size = New System.Drawing.Size(60, 22)
		Me.btnOK.TabIndex = 1
		Me.btnOK.TextAling = System.Drawing.ContentAlignment.MiddleCenter
		Me.btnOK.UseBackColorSame = True
		Me.btnOK.UseRectangle = True
		Me.btnOK.useResolution = False
		'
		'lblLicenceCode
		'
		Me.lblLicenceCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.lblLicenceCode.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
		Me.lblLicenceCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
		Me.lblLicenceCode.Location = New System.Drawing.Point(9, 31)
		Me.lblLicenceCode.Name = "lblLicenceCode"
		Me.lblLicenceCode.Size = New System.Drawing.Size(136, 23)
		Me.lblLicenceCode.TabIndex = 37
		Me.lblLicenceCode.Text = "Enter licence code"
		Me.lblLicenceCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblLicenceCode.useResolution = False
		'
		'txtLicenceCode
		'
		Me.txtLicenceCode.Active = False
		Me.txtLicenceCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.txtLicenceCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
		Me.txtLicenceCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.txtLicenceCode.CanBeBlank = False
		Me.txtLicenceCode.Caption = ""
		Me.txtLicenceCode.Color = System.Drawing.Color.White
		Me.txtLicenceCode.IsEmail = False
		Me.txtLicenceCode.Location = New System.Drawing.Point(12, 63)
		Me.txtLicenceCode.Multiline = False
		Me.txtLicenceCode.Name = "txtLicenceCode"
		Me.txtLicenceCode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
		Me.txtLicenceCode.Ratio = 80
		Me.txtLicenceCode.RectangleTextBox = False
		Me.txtLicenceCode.Size = New System.Drawing.Size(250, 20)
		Me.txtLicenceCode.TabIndex = 38
		Me.txtLicenceCode.TextAling = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtLicenceCode.useResolution = False
		Me.txtLicenceCode.Value = ""
		'
		'frmRegistrationCode
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.Caption = "Licence Code"
		Me.ClientSize = New System.Drawing.Size(274, 125)
		Me.Controls.Add(Me.txtLicenceCode)
		Me.Controls.Add(Me.lblLicenceCode)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.btnOK)
		Me.Name = "frmRegistrationCode"
		Me.Text = "Licence Code"
		Me.Controls.SetChildIndex(Me.btnOK, 0)
		Me.Controls.SetChildIndex(Me.btnClose, 0)
		Me.Controls.SetChildIndex(Me.lblLicenceCode, 0)
		Me.Controls.SetChildIndex(Me.txtLicenceCode, 0)
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents txtLicenceCode As MAIN.UI.EPOtextbox
	Friend WithEvents btnClose As MAIN.UI.EPObutton
	Friend WithEvents btnOK As MAIN.UI.EPObutton
	Friend WithEvents lblLicenceCode As MAIN.UI.EPOlabel

End Class
