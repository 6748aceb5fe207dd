Partial Public Class frmOptionsXMLTransmitterPRO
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents saveChboxUseLogin As MAIN.UI.EPOcheckbox
    Friend WithEvents btnSave As MAIN.UI.EPObutton
    Friend WithEvents btnClose As MAIN.UI.EPObutton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.saveChboxUseLogin = New MAIN.UI.EPOcheckbox
        Me.btnSave = New MAIN.UI.EPObutton
        Me.btnClose = New MAIN.UI.EPObutton
        Me.SuspendLayout()
        '
        'saveChboxUseLogin
        '
        Me.saveChboxUseLogin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.saveChboxUseLogin.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.saveChboxUseLogin.Caption = "Password protected"
        Me.saveChboxUseLogin.Checked = False
        Me.saveChboxUseLogin.Location = New System.Drawing.Point(16, 40)
        Me.saveChboxUseLogin.Name = "saveChboxUseLogin"
        Me.saveChboxUseLogin.Size = New System.Drawing.Size(240, 24)
        Me.saveChboxUseLogin.TabIndex = 14
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.btnSave.Caption = "Save"
        Me.btnSave.Color = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = Nothing
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Info = Nothing
        Me.btnSave.Location = New System.Drawing.Point(256, 240)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Ratio = 60
        Me.btnSave.RectangleTextBox = False
        Me.btnSave.Size = New System.Drawing.Size(72, 24)
        Me.btnSave.TabIndex = 15
        Me.btnSave.UseRectangle = True
        Me.btnSave.useResolution = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.btnClose.Caption = "Close"
        Me.btnClose.Color = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = Nothing
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Info = Nothing
        Me.btnClose.Location = New System.Drawing.Point(176, 240)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Ratio = 60
        Me.btnClose.RectangleTextBox = False
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 16
        Me.btnClose.UseRectangle = True
        Me.btnClose.useResolution = False
        '
        'frmOptionsXMLTransmitterPRO
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(344, 273)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.saveChboxUseLogin)
        Me.Name = "frmOptionsXMLTransmitterPRO"
        Me.Text = "Options"
        Me.Controls.SetChildIndex(Me.saveChboxUseLogin, 0)
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
