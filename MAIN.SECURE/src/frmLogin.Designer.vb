Partial Public Class frmLogin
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
    Friend WithEvents txtLogin As MAIN.UI.EPOtextbox
    Friend WithEvents lblAdmin As System.Windows.Forms.Label
    Friend WithEvents btnOK As MAIN.UI.EPObutton
    Friend WithEvents btnCancel As MAIN.UI.EPObutton
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As MAIN.UI.EPOtextbox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLogin))
        Me.txtLogin = New MAIN.UI.EPOtextbox
        Me.lblAdmin = New System.Windows.Forms.Label
        Me.btnOK = New MAIN.UI.EPObutton
        Me.btnCancel = New MAIN.UI.EPObutton
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPassword = New MAIN.UI.EPOtextbox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'txtLogin
        '
        Me.txtLogin.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.txtLogin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtLogin.CanBeBlank = False
        Me.txtLogin.Caption = ""
        Me.txtLogin.Color = System.Drawing.Color.White
        Me.txtLogin.Location = New System.Drawing.Point(112, 32)
        Me.txtLogin.Multiline = False
        Me.txtLogin.Name = "txtLogin"
        Me.txtLogin.PasswordChar = Microsoft.VisualBasic.ChrW(0)
        Me.txtLogin.Ratio = 80
        Me.txtLogin.RectangleTextBox = False
        Me.txtLogin.Size = New System.Drawing.Size(144, 20)
        Me.txtLogin.TabIndex = 3
        Me.txtLogin.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLogin.useResolution = False
        Me.txtLogin.Value = ""
        '
        'lblAdmin
        '
        Me.lblAdmin.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.lblAdmin.Location = New System.Drawing.Point(40, 32)
        Me.lblAdmin.Name = "lblAdmin"
        Me.lblAdmin.Size = New System.Drawing.Size(64, 23)
        Me.lblAdmin.TabIndex = 1
        Me.lblAdmin.Text = "Login:"
        Me.lblAdmin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.btnOK.Caption = "OK"
        Me.btnOK.Color = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Image = Nothing
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Info = Nothing
        Me.btnOK.Location = New System.Drawing.Point(184, 97)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Ratio = 60
        Me.btnOK.RectangleTextBox = False
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 1
        Me.btnOK.UseRectangle = True
        Me.btnOK.useResolution = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.btnCancel.Caption = "Cancel"
        Me.btnCancel.Color = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = Nothing
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Info = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(104, 97)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Ratio = 60
        Me.btnCancel.RectangleTextBox = False
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.UseRectangle = True
        Me.btnCancel.useResolution = False
        '
        'lblPassword
        '
        Me.lblPassword.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(40, 64)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(64, 23)
        Me.lblPassword.TabIndex = 32
        Me.lblPassword.Text = "Password:"
        Me.lblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.txtPassword.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPassword.CanBeBlank = True
        Me.txtPassword.Caption = ""
        Me.txtPassword.Color = System.Drawing.Color.White
        Me.txtPassword.Location = New System.Drawing.Point(112, 64)
        Me.txtPassword.Multiline = False
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Ratio = 80
        Me.txtPassword.RectangleTextBox = False
        Me.txtPassword.Size = New System.Drawing.Size(144, 20)
        Me.txtPassword.TabIndex = 0
        Me.txtPassword.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.useResolution = False
        Me.txtPassword.Value = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 33
        Me.PictureBox1.TabStop = False
        '
        'frmLogin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(282, 128)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtLogin)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblAdmin)
        Me.Name = "frmLogin"
        Me.Text = "Login"
        Me.Controls.SetChildIndex(Me.lblAdmin, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.txtLogin, 0)
        Me.Controls.SetChildIndex(Me.txtPassword, 0)
        Me.Controls.SetChildIndex(Me.lblPassword, 0)
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.ResumeLayout(False)

    End Sub
End Class
