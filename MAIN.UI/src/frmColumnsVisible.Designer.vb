<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColumnsVisible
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
        Me.btnOK = New MAIN.UI.EPObutton
        Me.EpOcheckbox1 = New MAIN.UI.EPOcheckbox
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnOK.Caption = "OK"
        Me.btnOK.Color = System.Drawing.SystemColors.Control
        Me.btnOK.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Image = Nothing
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Info = Nothing
        Me.btnOK.Location = New System.Drawing.Point(86, 273)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Ratio = 60
        Me.btnOK.RectangleTextBox = False
        Me.btnOK.Size = New System.Drawing.Size(60, 23)
        Me.btnOK.TabIndex = 14
        Me.btnOK.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.UseBackColorSame = False
        Me.btnOK.UseRectangle = True
        Me.btnOK.useResolution = False
        '
        'EpOcheckbox1
        '
        Me.EpOcheckbox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.EpOcheckbox1.Caption = Nothing
        Me.EpOcheckbox1.Checked = False
        Me.EpOcheckbox1.Location = New System.Drawing.Point(12, 27)
        Me.EpOcheckbox1.Name = "EpOcheckbox1"
        Me.EpOcheckbox1.Size = New System.Drawing.Size(144, 22)
        Me.EpOcheckbox1.TabIndex = 15
        '
        'frmColumnsVisible
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Caption = "Columns"
        Me.ClientSize = New System.Drawing.Size(232, 299)
        Me.Controls.Add(Me.EpOcheckbox1)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmColumnsVisible"
        Me.Text = "Columns"
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.EpOcheckbox1, 0)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As EPObutton
    Friend WithEvents EpOcheckbox1 As EPOcheckbox
End Class
