''' <summary>
''' Sets up a trackbar ranging from 30 to 100 that starts at 100, moves one step per large change,
''' shows no tick marks and uses a light gray background, before designer initialization runs.
''' </summary>
Public Class LORVATROTrackbar

    Public Sub New()

        Me.AutoSize = False
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(242, Byte), Integer))
        Me.LargeChange = 1
        Me.Location = New System.Drawing.Point(48, 120)
        Me.Maximum = 100
        Me.Minimum = 30
        Me.Size = New System.Drawing.Size(152, 24)
        Me.TabIndex = 1
        Me.TickFrequency = 10
        Me.TickStyle = System.Windows.Forms.TickStyle.None
        Me.Value = 100

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

End Class
