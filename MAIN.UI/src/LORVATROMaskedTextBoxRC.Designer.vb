Partial Class LORVATROMaskedTextBoxRC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents TextBox As System.Windows.Forms.MaskedTextBox
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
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
        Me.TextBox.BackColor = System.Drawing.Color.White
        Me.TextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox.Location = New System.Drawing.Point(7, 4)
        Me.TextBox.Mask = "000000¤0000"
        Me.TextBox.Name = "TextBox"
        Me.TextBox.Size = New System.Drawing.Size(100, 13)
        Me.TextBox.TabIndex = 0
        '
        'LORVATROMaskedTextBoxRC
        '
        Me.BackColor = System.Drawing.Color.Gray
        Me.Controls.Add(Me.TextBox)
        Me.Name = "LORVATROMaskedTextBoxRC"
        Me.Size = New System.Drawing.Size(112, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
