Partial Class frmStatus
    Inherits frmStart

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
    Friend WithEvents EpOlabel1 As MAIN.UI.EPOlabel
    Friend WithEvents EpOlabel2 As MAIN.UI.EPOlabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmStatus))
        Me.EpOlabel1 = New MAIN.UI.EPOlabel
        Me.EpOlabel2 = New MAIN.UI.EPOlabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'EpOlabel1
        '
        Me.EpOlabel1.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.EpOlabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.EpOlabel1.Location = New System.Drawing.Point(8, 16)
        Me.EpOlabel1.Name = "EpOlabel1"
        Me.EpOlabel1.Size = New System.Drawing.Size(208, 23)
        Me.EpOlabel1.TabIndex = 0
        Me.EpOlabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.EpOlabel1.useResolution = False
        '
        'EpOlabel2
        '
        Me.EpOlabel2.BackColor = System.Drawing.Color.FromArgb(CType(203, Byte), CType(219, Byte), CType(234, Byte))
        Me.EpOlabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.EpOlabel2.Location = New System.Drawing.Point(16, 48)
        Me.EpOlabel2.Name = "EpOlabel2"
        Me.EpOlabel2.Size = New System.Drawing.Size(192, 23)
        Me.EpOlabel2.TabIndex = 1
        Me.EpOlabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.EpOlabel2.useResolution = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(72, 88)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 24)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'Timer1
        '
        '
        'frmStatus
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(232, 112)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.EpOlabel2)
        Me.Controls.Add(Me.EpOlabel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmStatus"
        Me.Opacity = 0.8
        Me.Text = "Status"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(242, Byte), CType(242, Byte), CType(242, Byte))
        Me.ResumeLayout(False)

    End Sub

End Class
