<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBMS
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
        Me.btnClose = New MAIN.UI.EPObutton()
        Me.btnUlozit = New MAIN.UI.EPObutton()
        Me.chboxDefault = New MAIN.UI.EPOcheckbox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New MAIN.UI.EPOtextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtOption = New MAIN.UI.EPOtextbox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDatabase = New MAIN.UI.EPOtextbox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtServer = New MAIN.UI.EPOtextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDriver = New MAIN.UI.EPOtextbox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPassword = New MAIN.UI.EPOtextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUser = New MAIN.UI.EPOtextbox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtType = New MAIN.UI.EPOtextbox()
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
        Me.btnClose.Location = New System.Drawing.Point(124, 305)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Ratio = 25
        Me.btnClose.RectangleTextBox = False
        Me.btnClose.Size = New System.Drawing.Size(70, 24)
        Me.btnClose.TabIndex = 28
        Me.btnClose.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.UseBackColorSame = False
        Me.btnClose.UseRectangle = True
        Me.btnClose.useResolution = False
        '
        'btnUlozit
        '
        Me.btnUlozit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUlozit.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnUlozit.Caption = "Uložiť"
        Me.btnUlozit.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.btnUlozit.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnUlozit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUlozit.Image = Nothing
        Me.btnUlozit.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUlozit.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUlozit.Info = Nothing
        Me.btnUlozit.Location = New System.Drawing.Point(196, 305)
        Me.btnUlozit.Name = "btnUlozit"
        Me.btnUlozit.Ratio = 25
        Me.btnUlozit.RectangleTextBox = False
        Me.btnUlozit.Size = New System.Drawing.Size(70, 24)
        Me.btnUlozit.TabIndex = 29
        Me.btnUlozit.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUlozit.UseBackColorSame = False
        Me.btnUlozit.UseRectangle = True
        Me.btnUlozit.useResolution = False
        '
        'chboxDefault
        '
        Me.chboxDefault.AutoSize = True
        Me.chboxDefault.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.chboxDefault.Caption = "Default"
        Me.chboxDefault.Checked = False
        Me.chboxDefault.Location = New System.Drawing.Point(13, 183)
        Me.chboxDefault.Name = "chboxDefault"
        Me.chboxDefault.Size = New System.Drawing.Size(135, 21)
        Me.chboxDefault.TabIndex = 37
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblDescription.Location = New System.Drawing.Point(10, 216)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(60, 13)
        Me.lblDescription.TabIndex = 44
        Me.lblDescription.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.Active = False
        Me.txtDescription.CanBeBlank = True
        Me.txtDescription.Caption = ""
        Me.txtDescription.Color = System.Drawing.Color.White
        Me.txtDescription.IsEmail = False
        Me.txtDescription.Location = New System.Drawing.Point(76, 210)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDescription.Ratio = 20
        Me.txtDescription.RectangleTextBox = False
        Me.txtDescription.Size = New System.Drawing.Size(181, 57)
        Me.txtDescription.TabIndex = 39
        Me.txtDescription.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDescription.useResolution = False
        Me.txtDescription.Value = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(22, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Option"
        '
        'txtOption
        '
        Me.txtOption.Active = False
        Me.txtOption.CanBeBlank = True
        Me.txtOption.Caption = "3"
        Me.txtOption.Color = System.Drawing.Color.White
        Me.txtOption.IsEmail = False
        Me.txtOption.Location = New System.Drawing.Point(64, 157)
        Me.txtOption.Multiline = False
        Me.txtOption.Name = "txtOption"
        Me.txtOption.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtOption.Ratio = 50
        Me.txtOption.RectangleTextBox = False
        Me.txtOption.Size = New System.Drawing.Size(54, 20)
        Me.txtOption.TabIndex = 36
        Me.txtOption.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOption.useResolution = False
        Me.txtOption.Value = "3"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(7, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Database"
        '
        'txtDatabase
        '
        Me.txtDatabase.Active = False
        Me.txtDatabase.CanBeBlank = True
        Me.txtDatabase.Caption = ""
        Me.txtDatabase.Color = System.Drawing.Color.White
        Me.txtDatabase.IsEmail = False
        Me.txtDatabase.Location = New System.Drawing.Point(64, 131)
        Me.txtDatabase.Multiline = False
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDatabase.Ratio = 50
        Me.txtDatabase.RectangleTextBox = False
        Me.txtDatabase.Size = New System.Drawing.Size(194, 20)
        Me.txtDatabase.TabIndex = 34
        Me.txtDatabase.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatabase.useResolution = False
        Me.txtDatabase.Value = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(22, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 41
        Me.Label4.Text = "Server"
        '
        'txtServer
        '
        Me.txtServer.Active = False
        Me.txtServer.CanBeBlank = True
        Me.txtServer.Caption = ""
        Me.txtServer.Color = System.Drawing.Color.White
        Me.txtServer.IsEmail = False
        Me.txtServer.Location = New System.Drawing.Point(64, 105)
        Me.txtServer.Multiline = False
        Me.txtServer.Name = "txtServer"
        Me.txtServer.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtServer.Ratio = 50
        Me.txtServer.RectangleTextBox = False
        Me.txtServer.Size = New System.Drawing.Size(194, 20)
        Me.txtServer.TabIndex = 33
        Me.txtServer.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtServer.useResolution = False
        Me.txtServer.Value = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(25, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Driver"
        '
        'txtDriver
        '
        Me.txtDriver.Active = False
        Me.txtDriver.CanBeBlank = True
        Me.txtDriver.Caption = "{MySQL ODBC 3.51 Driver}"
        Me.txtDriver.Color = System.Drawing.Color.White
        Me.txtDriver.IsEmail = False
        Me.txtDriver.Location = New System.Drawing.Point(64, 79)
        Me.txtDriver.Multiline = False
        Me.txtDriver.Name = "txtDriver"
        Me.txtDriver.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDriver.Ratio = 50
        Me.txtDriver.RectangleTextBox = False
        Me.txtDriver.Size = New System.Drawing.Size(194, 20)
        Me.txtDriver.TabIndex = 32
        Me.txtDriver.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDriver.useResolution = False
        Me.txtDriver.Value = "{MySQL ODBC 3.51 Driver}"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(7, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Password"
        '
        'txtPassword
        '
        Me.txtPassword.Active = False
        Me.txtPassword.CanBeBlank = True
        Me.txtPassword.Caption = ""
        Me.txtPassword.Color = System.Drawing.Color.White
        Me.txtPassword.IsEmail = False
        Me.txtPassword.Location = New System.Drawing.Point(64, 53)
        Me.txtPassword.Multiline = False
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtPassword.Ratio = 50
        Me.txtPassword.RectangleTextBox = False
        Me.txtPassword.Size = New System.Drawing.Size(194, 20)
        Me.txtPassword.TabIndex = 31
        Me.txtPassword.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.useResolution = False
        Me.txtPassword.Value = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(31, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "User"
        '
        'txtUser
        '
        Me.txtUser.Active = False
        Me.txtUser.CanBeBlank = True
        Me.txtUser.Caption = ""
        Me.txtUser.Color = System.Drawing.Color.White
        Me.txtUser.IsEmail = False
        Me.txtUser.Location = New System.Drawing.Point(64, 27)
        Me.txtUser.Multiline = False
        Me.txtUser.Name = "txtUser"
        Me.txtUser.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtUser.Ratio = 50
        Me.txtUser.RectangleTextBox = False
        Me.txtUser.Size = New System.Drawing.Size(194, 20)
        Me.txtUser.TabIndex = 30
        Me.txtUser.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUser.useResolution = False
        Me.txtUser.Value = ""
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(32, 279)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(31, 13)
        Me.Label7.TabIndex = 46
        Me.Label7.Text = "Type"
        '
        'txtType
        '
        Me.txtType.Active = False
        Me.txtType.CanBeBlank = True
        Me.txtType.Caption = ""
        Me.txtType.Color = System.Drawing.Color.White
        Me.txtType.IsEmail = False
        Me.txtType.Location = New System.Drawing.Point(72, 273)
        Me.txtType.Multiline = False
        Me.txtType.Name = "txtType"
        Me.txtType.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtType.Ratio = 50
        Me.txtType.RectangleTextBox = False
        Me.txtType.Size = New System.Drawing.Size(194, 20)
        Me.txtType.TabIndex = 45
        Me.txtType.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtType.useResolution = False
        Me.txtType.Value = ""
        '
        'frmDBMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "Nastavenie databázy"
        Me.ClientSize = New System.Drawing.Size(273, 337)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtType)
        Me.Controls.Add(Me.chboxDefault)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtOption)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtDatabase)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtServer)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDriver)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.btnUlozit)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "frmDBMS"
        Me.Text = "Nastavenie databázy"
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.btnUlozit, 0)
        Me.Controls.SetChildIndex(Me.txtUser, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.txtPassword, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.txtDriver, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.txtServer, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.txtDatabase, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.txtOption, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.txtDescription, 0)
        Me.Controls.SetChildIndex(Me.lblDescription, 0)
        Me.Controls.SetChildIndex(Me.chboxDefault, 0)
        Me.Controls.SetChildIndex(Me.txtType, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As MAIN.UI.EPObutton
    Friend WithEvents btnUlozit As MAIN.UI.EPObutton
    Friend WithEvents chboxDefault As MAIN.UI.EPOcheckbox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As MAIN.UI.EPOtextbox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtOption As MAIN.UI.EPOtextbox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDatabase As MAIN.UI.EPOtextbox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtServer As MAIN.UI.EPOtextbox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDriver As MAIN.UI.EPOtextbox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As MAIN.UI.EPOtextbox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUser As MAIN.UI.EPOtextbox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtType As MAIN.UI.EPOtextbox
End Class
