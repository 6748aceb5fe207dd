Partial Public Class frmRegistration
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
    Friend WithEvents btnSaveAndClose As MAIN.UI.EPObutton
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblOrganization As System.Windows.Forms.Label
    Friend WithEvents lblStreet As System.Windows.Forms.Label
    Friend WithEvents lblTown As System.Windows.Forms.Label
    Friend WithEvents lblTel As System.Windows.Forms.Label
    Friend WithEvents lblCountry As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents txtName As MAIN.UI.EPOtextbox
    Friend WithEvents TxtOrganization As MAIN.UI.EPOtextbox
    Friend WithEvents txtAddress As MAIN.UI.EPOtextbox
    Friend WithEvents txtCity As MAIN.UI.EPOtextbox
    Friend WithEvents txtCountry As MAIN.UI.EPOtextbox
    Friend WithEvents txtemail As MAIN.UI.EPOtextbox
    Friend WithEvents txtPhone As MAIN.UI.EPOtextbox
    Friend WithEvents lblPSC As System.Windows.Forms.Label
    Friend WithEvents txtZip As MAIN.UI.EPOtextbox
    Friend WithEvents btnSendRegistrationData As MAIN.UI.EPObutton

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnSaveAndClose = New MAIN.UI.EPObutton()
        Me.txtName = New MAIN.UI.EPOtextbox()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.lblOrganization = New System.Windows.Forms.Label()
        Me.TxtOrganization = New MAIN.UI.EPOtextbox()
        Me.lblStreet = New System.Windows.Forms.Label()
        Me.txtAddress = New MAIN.UI.EPOtextbox()
        Me.lblTown = New System.Windows.Forms.Label()
        Me.txtCity = New MAIN.UI.EPOtextbox()
        Me.lblTel = New System.Windows.Forms.Label()
        Me.txtPhone = New MAIN.UI.EPOtextbox()
        Me.lblCountry = New System.Windows.Forms.Label()
        Me.txtCountry = New MAIN.UI.EPOtextbox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.txtemail = New MAIN.UI.EPOtextbox()
        Me.lblPSC = New System.Windows.Forms.Label()
        Me.txtZip = New MAIN.UI.EPOtextbox()
        Me.btnSendRegistrationData = New MAIN.UI.EPObutton()
        Me.SuspendLayout()
        '
        'btnSaveAndClose
        '
        Me.btnSaveAndClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSaveAndClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSaveAndClose.Caption = "Uložiť a zavrieť"
        Me.btnSaveAndClose.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.btnSaveAndClose.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSaveAndClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveAndClose.Image = Nothing
        Me.btnSaveAndClose.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSaveAndClose.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSaveAndClose.Info = Nothing
        Me.btnSaveAndClose.Location = New System.Drawing.Point(6, 313)
        Me.btnSaveAndClose.Name = "btnSaveAndClose"
        Me.btnSaveAndClose.Ratio = 25
        Me.btnSaveAndClose.RectangleTextBox = False
        Me.btnSaveAndClose.Size = New System.Drawing.Size(142, 24)
        Me.btnSaveAndClose.TabIndex = 9
        Me.btnSaveAndClose.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSaveAndClose.UseBackColorSame = False
        Me.btnSaveAndClose.UseRectangle = True
        Me.btnSaveAndClose.useResolution = False
        '
        'txtName
        '
        Me.txtName.Active = False
        Me.txtName.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtName.CanBeBlank = False
        Me.txtName.Caption = ""
        Me.txtName.Color = System.Drawing.Color.White
        Me.txtName.IsEmail = False
        Me.txtName.Location = New System.Drawing.Point(20, 62)
        Me.txtName.Multiline = False
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtName.Ratio = 80
        Me.txtName.RectangleTextBox = False
        Me.txtName.Size = New System.Drawing.Size(272, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.useResolution = False
        Me.txtName.Value = ""
        '
        'lblUser
        '
        Me.lblUser.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblUser.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblUser.Location = New System.Drawing.Point(20, 46)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(136, 16)
        Me.lblUser.TabIndex = 47
        Me.lblUser.Text = "Užívateľ*:"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOrganization
        '
        Me.lblOrganization.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblOrganization.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblOrganization.Location = New System.Drawing.Point(20, 86)
        Me.lblOrganization.Name = "lblOrganization"
        Me.lblOrganization.Size = New System.Drawing.Size(100, 16)
        Me.lblOrganization.TabIndex = 2
        Me.lblOrganization.Text = "Organizácia*:"
        Me.lblOrganization.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtOrganization
        '
        Me.TxtOrganization.Active = False
        Me.TxtOrganization.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.TxtOrganization.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.TxtOrganization.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TxtOrganization.CanBeBlank = False
        Me.TxtOrganization.Caption = ""
        Me.TxtOrganization.Color = System.Drawing.Color.White
        Me.TxtOrganization.IsEmail = False
        Me.TxtOrganization.Location = New System.Drawing.Point(20, 102)
        Me.TxtOrganization.Multiline = False
        Me.TxtOrganization.Name = "TxtOrganization"
        Me.TxtOrganization.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.TxtOrganization.Ratio = 80
        Me.TxtOrganization.RectangleTextBox = False
        Me.TxtOrganization.Size = New System.Drawing.Size(272, 20)
        Me.TxtOrganization.TabIndex = 1
        Me.TxtOrganization.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.TxtOrganization.useResolution = False
        Me.TxtOrganization.Value = ""
        '
        'lblStreet
        '
        Me.lblStreet.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblStreet.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblStreet.Location = New System.Drawing.Point(20, 126)
        Me.lblStreet.Name = "lblStreet"
        Me.lblStreet.Size = New System.Drawing.Size(100, 16)
        Me.lblStreet.TabIndex = 51
        Me.lblStreet.Text = "Ulica*:"
        Me.lblStreet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAddress
        '
        Me.txtAddress.Active = False
        Me.txtAddress.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAddress.CanBeBlank = False
        Me.txtAddress.Caption = ""
        Me.txtAddress.Color = System.Drawing.Color.White
        Me.txtAddress.IsEmail = False
        Me.txtAddress.Location = New System.Drawing.Point(20, 142)
        Me.txtAddress.Multiline = False
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtAddress.Ratio = 80
        Me.txtAddress.RectangleTextBox = False
        Me.txtAddress.Size = New System.Drawing.Size(272, 20)
        Me.txtAddress.TabIndex = 2
        Me.txtAddress.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress.useResolution = False
        Me.txtAddress.Value = ""
        '
        'lblTown
        '
        Me.lblTown.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblTown.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblTown.Location = New System.Drawing.Point(20, 166)
        Me.lblTown.Name = "lblTown"
        Me.lblTown.Size = New System.Drawing.Size(100, 16)
        Me.lblTown.TabIndex = 53
        Me.lblTown.Text = "Mesto*:"
        Me.lblTown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCity
        '
        Me.txtCity.Active = False
        Me.txtCity.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtCity.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtCity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCity.CanBeBlank = False
        Me.txtCity.Caption = ""
        Me.txtCity.Color = System.Drawing.Color.White
        Me.txtCity.IsEmail = False
        Me.txtCity.Location = New System.Drawing.Point(20, 182)
        Me.txtCity.Multiline = False
        Me.txtCity.Name = "txtCity"
        Me.txtCity.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCity.Ratio = 80
        Me.txtCity.RectangleTextBox = False
        Me.txtCity.Size = New System.Drawing.Size(142, 20)
        Me.txtCity.TabIndex = 3
        Me.txtCity.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCity.useResolution = False
        Me.txtCity.Value = ""
        '
        'lblTel
        '
        Me.lblTel.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblTel.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblTel.Location = New System.Drawing.Point(180, 206)
        Me.lblTel.Name = "lblTel"
        Me.lblTel.Size = New System.Drawing.Size(86, 16)
        Me.lblTel.TabIndex = 59
        Me.lblTel.Text = "Tel:"
        Me.lblTel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPhone
        '
        Me.txtPhone.Active = False
        Me.txtPhone.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtPhone.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtPhone.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPhone.CanBeBlank = True
        Me.txtPhone.Caption = ""
        Me.txtPhone.Color = System.Drawing.Color.White
        Me.txtPhone.IsEmail = False
        Me.txtPhone.Location = New System.Drawing.Point(180, 222)
        Me.txtPhone.Multiline = False
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPhone.Ratio = 80
        Me.txtPhone.RectangleTextBox = False
        Me.txtPhone.Size = New System.Drawing.Size(112, 20)
        Me.txtPhone.TabIndex = 6
        Me.txtPhone.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPhone.useResolution = False
        Me.txtPhone.Value = ""
        '
        'lblCountry
        '
        Me.lblCountry.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblCountry.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblCountry.Location = New System.Drawing.Point(20, 206)
        Me.lblCountry.Name = "lblCountry"
        Me.lblCountry.Size = New System.Drawing.Size(80, 16)
        Me.lblCountry.TabIndex = 61
        Me.lblCountry.Text = "Krajina*:"
        Me.lblCountry.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCountry
        '
        Me.txtCountry.Active = False
        Me.txtCountry.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtCountry.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtCountry.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCountry.CanBeBlank = False
        Me.txtCountry.Caption = "Slovensko"
        Me.txtCountry.Color = System.Drawing.Color.White
        Me.txtCountry.IsEmail = False
        Me.txtCountry.Location = New System.Drawing.Point(20, 222)
        Me.txtCountry.Multiline = False
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtCountry.Ratio = 80
        Me.txtCountry.RectangleTextBox = False
        Me.txtCountry.Size = New System.Drawing.Size(142, 20)
        Me.txtCountry.TabIndex = 5
        Me.txtCountry.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountry.useResolution = False
        Me.txtCountry.Value = "Slovensko"
        '
        'lblEmail
        '
        Me.lblEmail.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblEmail.Location = New System.Drawing.Point(20, 254)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(80, 13)
        Me.lblEmail.TabIndex = 65
        Me.lblEmail.Text = "E-mail*:"
        Me.lblEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtemail
        '
        Me.txtemail.Active = False
        Me.txtemail.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtemail.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtemail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtemail.CanBeBlank = False
        Me.txtemail.Caption = ""
        Me.txtemail.Color = System.Drawing.Color.White
        Me.txtemail.IsEmail = True
        Me.txtemail.Location = New System.Drawing.Point(20, 270)
        Me.txtemail.Multiline = False
        Me.txtemail.Name = "txtemail"
        Me.txtemail.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtemail.Ratio = 80
        Me.txtemail.RectangleTextBox = False
        Me.txtemail.Size = New System.Drawing.Size(272, 20)
        Me.txtemail.TabIndex = 7
        Me.txtemail.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtemail.useResolution = False
        Me.txtemail.Value = ""
        '
        'lblPSC
        '
        Me.lblPSC.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblPSC.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblPSC.Location = New System.Drawing.Point(180, 166)
        Me.lblPSC.Name = "lblPSC"
        Me.lblPSC.Size = New System.Drawing.Size(100, 16)
        Me.lblPSC.TabIndex = 67
        Me.lblPSC.Text = "PSČ*:"
        Me.lblPSC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtZip
        '
        Me.txtZip.Active = False
        Me.txtZip.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.txtZip.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtZip.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtZip.CanBeBlank = False
        Me.txtZip.Caption = ""
        Me.txtZip.Color = System.Drawing.Color.White
        Me.txtZip.IsEmail = False
        Me.txtZip.Location = New System.Drawing.Point(180, 182)
        Me.txtZip.Multiline = False
        Me.txtZip.Name = "txtZip"
        Me.txtZip.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtZip.Ratio = 80
        Me.txtZip.RectangleTextBox = False
        Me.txtZip.Size = New System.Drawing.Size(112, 20)
        Me.txtZip.TabIndex = 4
        Me.txtZip.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZip.useResolution = False
        Me.txtZip.Value = ""
        '
        'btnSendRegistrationData
        '
        Me.btnSendRegistrationData.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSendRegistrationData.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSendRegistrationData.Caption = "Poslať registračné údaje"
        Me.btnSendRegistrationData.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.btnSendRegistrationData.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSendRegistrationData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSendRegistrationData.Image = Nothing
        Me.btnSendRegistrationData.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSendRegistrationData.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSendRegistrationData.Info = Nothing
        Me.btnSendRegistrationData.Location = New System.Drawing.Point(154, 313)
        Me.btnSendRegistrationData.Name = "btnSendRegistrationData"
        Me.btnSendRegistrationData.Ratio = 25
        Me.btnSendRegistrationData.RectangleTextBox = False
        Me.btnSendRegistrationData.Size = New System.Drawing.Size(156, 23)
        Me.btnSendRegistrationData.TabIndex = 8
        Me.btnSendRegistrationData.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSendRegistrationData.UseBackColorSame = False
        Me.btnSendRegistrationData.UseRectangle = True
        Me.btnSendRegistrationData.useResolution = False
        '
        'frmRegistration
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Caption = "Registrácia"
        Me.ClientSize = New System.Drawing.Size(322, 345)
        Me.Controls.Add(Me.btnSendRegistrationData)
        Me.Controls.Add(Me.lblPSC)
        Me.Controls.Add(Me.txtZip)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.txtemail)
        Me.Controls.Add(Me.lblCountry)
        Me.Controls.Add(Me.txtCountry)
        Me.Controls.Add(Me.lblTel)
        Me.Controls.Add(Me.txtPhone)
        Me.Controls.Add(Me.lblTown)
        Me.Controls.Add(Me.txtCity)
        Me.Controls.Add(Me.lblStreet)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblOrganization)
        Me.Controls.Add(Me.TxtOrganization)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.btnSaveAndClose)
        Me.Name = "frmRegistration"
        Me.Ratio = 5
        Me.Text = "Registrácia"
        Me.Controls.SetChildIndex(Me.btnSaveAndClose, 0)
        Me.Controls.SetChildIndex(Me.txtName, 0)
        Me.Controls.SetChildIndex(Me.lblUser, 0)
        Me.Controls.SetChildIndex(Me.TxtOrganization, 0)
        Me.Controls.SetChildIndex(Me.lblOrganization, 0)
        Me.Controls.SetChildIndex(Me.txtAddress, 0)
        Me.Controls.SetChildIndex(Me.lblStreet, 0)
        Me.Controls.SetChildIndex(Me.txtCity, 0)
        Me.Controls.SetChildIndex(Me.lblTown, 0)
        Me.Controls.SetChildIndex(Me.txtPhone, 0)
        Me.Controls.SetChildIndex(Me.lblTel, 0)
        Me.Controls.SetChildIndex(Me.txtCountry, 0)
        Me.Controls.SetChildIndex(Me.lblCountry, 0)
        Me.Controls.SetChildIndex(Me.txtemail, 0)
        Me.Controls.SetChildIndex(Me.lblEmail, 0)
        Me.Controls.SetChildIndex(Me.txtZip, 0)
        Me.Controls.SetChildIndex(Me.lblPSC, 0)
        Me.Controls.SetChildIndex(Me.btnSendRegistrationData, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
