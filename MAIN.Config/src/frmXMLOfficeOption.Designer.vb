<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXMLOfficeOption
    Inherits MAIN.UI.frmUI

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()

        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnSave = New MAIN.UI.EPObutton()
        Me.btnCancel = New MAIN.UI.EPObutton()
        Me.savechboxShowResponse = New MAIN.UI.EPOcheckbox()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnSave.Caption = "Save"
        Me.btnSave.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnSave.ColorBack = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = Nothing
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.Info = Nothing
        Me.btnSave.Location = New System.Drawing.Point(159, 92)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Ratio = 25
        Me.btnSave.RectangleTextBox = False
        Me.btnSave.Size = New System.Drawing.Size(65, 23)
        Me.btnSave.TabIndex = 22
        Me.btnSave.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.UseBackColorSame = False
        Me.btnSave.UseRectangle = True
        Me.btnSave.useResolution = False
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
        Me.btnCancel.Location = New System.Drawing.Point(91, 92)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Ratio = 25
        Me.btnCancel.RectangleTextBox = False
        Me.btnCancel.Size = New System.Drawing.Size(65, 23)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.UseBackColorSame = False
        Me.btnCancel.UseRectangle = True
        Me.btnCancel.useResolution = False
        '
        'savechboxShowResponse
        '
        Me.savechboxShowResponse.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.savechboxShowResponse.Caption = "Always show response"
        Me.savechboxShowResponse.Checked = False
        Me.savechboxShowResponse.Location = New System.Drawing.Point(6, 40)
        Me.savechboxShowResponse.Name = "savechboxShowResponse"
        Me.savechboxShowResponse.Size = New System.Drawing.Size(184, 22)
        Me.savechboxShowResponse.TabIndex = 25
        '
        'frmXMLOfficeOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "Options"
        Me.ClientSize = New System.Drawing.Size(230, 120)
        Me.Controls.Add(Me.savechboxShowResponse)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Name = "frmXMLOfficeOption"
        Me.Text = "Options"
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.savechboxShowResponse, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnSave As MAIN.UI.EPObutton
    Friend WithEvents btnCancel As MAIN.UI.EPObutton
    Public WithEvents savechboxShowResponse As MAIN.UI.EPOcheckbox
End Class
