Partial Class frmGridRegistration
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
    Friend WithEvents btnClose As MAIN.UI.EPObutton
    Friend WithEvents rtxtSendHttpHeader As MAIN.UI.EPOgrid
    Friend WithEvents btnOK As MAIN.UI.EPObutton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnClose = New MAIN.UI.EPObutton
        Me.rtxtSendHttpHeader = New MAIN.UI.EPOgrid
        Me.btnOK = New MAIN.UI.EPObutton
        CType(Me.rtxtSendHttpHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnClose.Caption = "Close"
        Me.btnClose.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = Nothing
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Info = Nothing
        Me.btnClose.Location = New System.Drawing.Point(744, 304)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Ratio = 60
        Me.btnClose.RectangleTextBox = False
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 47
        Me.btnClose.UseRectangle = True
        Me.btnClose.useResolution = False
        '
        'rtxtSendHttpHeader
        '
        Me.rtxtSendHttpHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtxtSendHttpHeader.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.rtxtSendHttpHeader.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxtSendHttpHeader.CaptionVisible = False
        Me.rtxtSendHttpHeader.DataMember = ""
        Me.rtxtSendHttpHeader.FlatMode = True
        Me.rtxtSendHttpHeader.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.rtxtSendHttpHeader.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.rtxtSendHttpHeader.Location = New System.Drawing.Point(8, 32)
        Me.rtxtSendHttpHeader.Name = "rtxtSendHttpHeader"
        Me.rtxtSendHttpHeader.RowHeaderWidth = 0
        Me.rtxtSendHttpHeader.Size = New System.Drawing.Size(904, 256)
        Me.rtxtSendHttpHeader.TabIndex = 48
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
        Me.btnOK.Location = New System.Drawing.Point(824, 304)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Ratio = 60
        Me.btnOK.RectangleTextBox = False
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 49
        Me.btnOK.UseRectangle = True
        Me.btnOK.useResolution = False
        '
        'frmGridRegistration
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(920, 336)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.rtxtSendHttpHeader)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "frmGridRegistration"
        Me.ShowHelpButton = False
        Me.Text = "Registration grid"
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.rtxtSendHttpHeader, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        CType(Me.rtxtSendHttpHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
