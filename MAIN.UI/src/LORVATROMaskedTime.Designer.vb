Partial Class LORVATROMaskedTime
    Inherits UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents TextBox As System.Windows.Forms.MaskedTextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TextBox = New System.Windows.Forms.MaskedTextBox()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'TextBox
        '
        Me.TextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox.BackColor = System.Drawing.Color.White
        Me.TextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox.Location = New System.Drawing.Point(7, 4)
        Me.TextBox.Mask = "00:00"
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(45, 13)
        Me.TextBox.TabIndex = 0
        Me.TextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TextBox.ValidatingType = GetType(Date)
        '
        'LORVATROMaskedTime
        '
        Me.BackColor = System.Drawing.Color.Gray
        Me.Controls.Add(Me.TextBox)
        Me.Name = "LORVATROMaskedTime"
        Me.Size = New System.Drawing.Size(57, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
