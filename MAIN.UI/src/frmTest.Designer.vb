Partial Class frmTest
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents EpOcombobox1 As MAIN.UI.EPOcombobox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.EpOcombobox1 = New MAIN.UI.EPOcombobox
        Me.SuspendLayout()
        '
        'EpOcombobox1
        '
        Me.EpOcombobox1.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.EpOcombobox1.Location = New System.Drawing.Point(48, 40)
        Me.EpOcombobox1.Name = "EpOcombobox1"
        Me.EpOcombobox1.SelectedIndex = -1
        Me.EpOcombobox1.SelectedItem = ""
        Me.EpOcombobox1.Size = New System.Drawing.Size(208, 20)
        Me.EpOcombobox1.TabIndex = 0
        '
        'frmTest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.EpOcombobox1)
        Me.Name = "frmTest"
        Me.Text = "frmTest"
        Me.ResumeLayout(False)

    End Sub

End Class
