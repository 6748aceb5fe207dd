Partial Class frmLoginAdd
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
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As MAIN.UI.EPOtextbox
    Friend WithEvents txtLogin As MAIN.UI.EPOtextbox
    Friend WithEvents btnCancel As MAIN.UI.EPObutton
    Friend WithEvents btnOK As MAIN.UI.EPObutton
    Friend WithEvents lblAdmin As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPasswordConfirm As MAIN.UI.EPOtextbox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLoginAdd))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPassword = New MAIN.UI.EPOtextbox
        Me.txtLogin = New MAIN.UI.EPOtextbox
        Me.btnCancel = New MAIN.UI.EPObutton
        Me.btnOK = New MAIN.UI.EPObutton
        Me.lblAdmin = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPasswordConfirm = New MAIN.UI.EPOtextbox
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 32)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 40
        Me.PictureBox1.TabStop = False
        '
        'lblPassword
        '
        Me.lblPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.lblPassword.Location = New System.Drawing.Point(40, 64)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(80, 23)
        Me.lblPassword.TabIndex = 39
        Me.lblPassword.Text = "Password:"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.CanBeBlank = True
        Me.txtPassword.Caption = ""
        Me.txtPassword.Color = System.Drawing.Color.White
        Me.txtPassword.Location = New System.Drawing.Point(128, 64)
        Me.txtPassword.Multiline = False
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Ratio = 80
        Me.txtPassword.RectangleTextBox = False
        Me.txtPassword.Size = New System.Drawing.Size(144, 20)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.useResolution = False
        Me.txtPassword.Value = ""
        '
        'txtLogin
        '
        Me.txtLogin.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.txtLogin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLogin.CanBeBlank = False
        Me.txtLogin.Caption = ""
        Me.txtLogin.Color = System.Drawing.Color.White
        Me.txtLogin.Location = New System.Drawing.Point(128, 32)
        Me.txtLogin.Multiline = False
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtLogin.Ratio = 80
        Me.txtLogin.RectangleTextBox = False
        Me.txtLogin.Size = New System.Drawing.Size(144, 20)
        Me.txtLogin.TabIndex = 0
        Me.txtLogin.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLogin.useResolution = False
        Me.txtLogin.Value = ""
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCancel.Caption = "Cancel"
        Me.btnCancel.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = Nothing
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Info = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(72, 131)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Ratio = 60
        Me.btnCancel.RectangleTextBox = False
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.UseRectangle = True
        Me.btnCancel.useResolution = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnOK.Caption = "OK"
        Me.btnOK.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Image = Nothing
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Info = Nothing
        Me.btnOK.Location = New System.Drawing.Point(152, 131)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Ratio = 60
        Me.btnOK.RectangleTextBox = False
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.UseRectangle = True
        Me.btnOK.useResolution = False
        '
        'lblAdmin
        '
        Me.lblAdmin.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.lblAdmin.Location = New System.Drawing.Point(40, 32)
        Me.lblAdmin.Name = "lblAdmin"
        Me.lblAdmin.Size = New System.Drawing.Size(80, 23)
        Me.lblAdmin.TabIndex = 36
        Me.lblAdmin.Text = "Login:"
        Me.lblAdmin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(8, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 23)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Confirm password:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPasswordConfirm
        '
        Me.txtPasswordConfirm.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.txtPasswordConfirm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPasswordConfirm.CanBeBlank = True
        Me.txtPasswordConfirm.Caption = ""
        Me.txtPasswordConfirm.Color = System.Drawing.Color.White
        Me.txtPasswordConfirm.Location = New System.Drawing.Point(128, 96)
        Me.txtPasswordConfirm.Multiline = False
        Me.txtPasswordConfirm.Name = "txtPasswordConfirm"
        Me.txtPasswordConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordConfirm.Ratio = 80
        Me.txtPasswordConfirm.RectangleTextBox = False
        Me.txtPasswordConfirm.Size = New System.Drawing.Size(144, 20)
        Me.txtPasswordConfirm.TabIndex = 2
        Me.txtPasswordConfirm.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPasswordConfirm.useResolution = False
        Me.txtPasswordConfirm.Value = ""
        '
        'frmLoginAdd
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 160)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPasswordConfirm)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtLogin)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblAdmin)
        Me.Name = "frmLoginAdd"
        Me.Text = "Login Add"
        Me.Controls.SetChildIndex(Me.lblAdmin, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.txtLogin, 0)
        Me.Controls.SetChildIndex(Me.txtPassword, 0)
        Me.Controls.SetChildIndex(Me.lblPassword, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.txtPasswordConfirm, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
