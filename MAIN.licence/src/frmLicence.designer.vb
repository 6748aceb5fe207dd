<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicence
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
    Friend WithEvents btnClose As MAIN.UI.EPObutton

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnClose = New MAIN.UI.EPObutton()
        Me.lblDateChange = New MAIN.UI.EPOlabel()
        Me.lblAskAktivationCode = New System.Windows.Forms.LinkLabel()
        Me.lblEnterRegistrationCode = New System.Windows.Forms.LinkLabel()
        Me.lblLicenceInfo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnClose.Caption = "Zavrieť"
        Me.btnClose.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.btnClose.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = Nothing
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.Info = Nothing
        Me.btnClose.Location = New System.Drawing.Point(106, 186)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Ratio = 25
        Me.btnClose.RectangleTextBox = False
        Me.btnClose.Size = New System.Drawing.Size(63, 23)
        Me.btnClose.TabIndex = 43
        Me.btnClose.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.UseBackColorSame = False
        Me.btnClose.UseRectangle = True
        Me.btnClose.useResolution = False
        '
        'lblDateChange
        '
        Me.lblDateChange.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblDateChange.AutoSize = True
        Me.lblDateChange.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblDateChange.Location = New System.Drawing.Point(12, 194)
        Me.lblDateChange.Name = "lblDateChange"
        Me.lblDateChange.Size = New System.Drawing.Size(78, 13)
        Me.lblDateChange.TabIndex = 71
        Me.lblDateChange.Text = "Date changed!"
        Me.lblDateChange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDateChange.useResolution = False
        Me.lblDateChange.Visible = False
        '
        'lblAskAktivationCode
        '
        Me.lblAskAktivationCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAskAktivationCode.AutoSize = True
        Me.lblAskAktivationCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblAskAktivationCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblAskAktivationCode.Location = New System.Drawing.Point(67, 115)
        Me.lblAskAktivationCode.Name = "lblAskAktivationCode"
        Me.lblAskAktivationCode.Size = New System.Drawing.Size(141, 15)
        Me.lblAskAktivationCode.TabIndex = 73
        Me.lblAskAktivationCode.TabStop = True
        Me.lblAskAktivationCode.Text = "Požiadať o aktivačný kód"
        '
        'lblEnterRegistrationCode
        '
        Me.lblEnterRegistrationCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblEnterRegistrationCode.AutoSize = True
        Me.lblEnterRegistrationCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblEnterRegistrationCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblEnterRegistrationCode.Location = New System.Drawing.Point(67, 146)
        Me.lblEnterRegistrationCode.Name = "lblEnterRegistrationCode"
        Me.lblEnterRegistrationCode.Size = New System.Drawing.Size(152, 15)
        Me.lblEnterRegistrationCode.TabIndex = 74
        Me.lblEnterRegistrationCode.TabStop = True
        Me.lblEnterRegistrationCode.Text = "Vloženie aktivačného kódu"
        '
        'lblLicenceInfo
        '
        Me.lblLicenceInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblLicenceInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblLicenceInfo.Location = New System.Drawing.Point(14, 26)
        Me.lblLicenceInfo.Name = "lblLicenceInfo"
        Me.lblLicenceInfo.Size = New System.Drawing.Size(258, 77)
        Me.lblLicenceInfo.TabIndex = 75
        Me.lblLicenceInfo.Text = "Vaša licencia vypršala. Prosím požiadajte o aktivačný kód."
        Me.lblLicenceInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmLicence
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Caption = "Licencia"
        Me.ClientSize = New System.Drawing.Size(291, 216)
        Me.Controls.Add(Me.lblLicenceInfo)
        Me.Controls.Add(Me.lblEnterRegistrationCode)
        Me.Controls.Add(Me.lblAskAktivationCode)
        Me.Controls.Add(Me.lblDateChange)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "frmLicence"
        Me.Text = "Licencia"
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.lblDateChange, 0)
        Me.Controls.SetChildIndex(Me.lblAskAktivationCode, 0)
        Me.Controls.SetChildIndex(Me.lblEnterRegistrationCode, 0)
        Me.Controls.SetChildIndex(Me.lblLicenceInfo, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
   
    Friend WithEvents lblDateChange As MAIN.UI.EPOlabel
    Friend WithEvents lblAskAktivationCode As System.Windows.Forms.LinkLabel
    Friend WithEvents lblEnterRegistrationCode As System.Windows.Forms.LinkLabel
    Friend WithEvents lblLicenceInfo As System.Windows.Forms.Label


End Class
