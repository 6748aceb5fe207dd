Partial Class msgboxLORVATRO

    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents picExclamationC As System.Windows.Forms.PictureBox
    Friend WithEvents picQuestionC As System.Windows.Forms.PictureBox
    Friend WithEvents picErrorC As System.Windows.Forms.PictureBox
    Friend WithEvents picInformationC As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As MAIN.UI.EPObutton
    Friend WithEvents btnCancel As MAIN.UI.EPObutton
    Friend WithEvents picQuestion As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picExclamation As System.Windows.Forms.PictureBox
    Friend WithEvents picError As System.Windows.Forms.PictureBox
    Friend WithEvents picInformation As System.Windows.Forms.PictureBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(msgboxLORVATRO))
        Me.btnOK = New MAIN.UI.EPObutton
        Me.btnCancel = New MAIN.UI.EPObutton
        Me.picQuestion = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.picExclamation = New System.Windows.Forms.PictureBox
        Me.picError = New System.Windows.Forms.PictureBox
        Me.picInformation = New System.Windows.Forms.PictureBox
        Me.picExclamationC = New System.Windows.Forms.PictureBox
        Me.picQuestionC = New System.Windows.Forms.PictureBox
        Me.picErrorC = New System.Windows.Forms.PictureBox
        Me.picInformationC = New System.Windows.Forms.PictureBox
        CType(Me.picQuestion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picExclamation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picError, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picExclamationC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picQuestionC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picErrorC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picInformationC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnOK.Caption = "OK"
        Me.btnOK.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.btnOK.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Image = Nothing
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.Info = Nothing
        Me.btnOK.Location = New System.Drawing.Point(126, 83)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Ratio = 25
        Me.btnOK.RectangleTextBox = False
        Me.btnOK.Size = New System.Drawing.Size(60, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.UseBackColorSame = False
        Me.btnOK.UseRectangle = True
        Me.btnOK.useResolution = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnCancel.Caption = "Cancel"
        Me.btnCancel.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.btnCancel.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = Nothing
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.Info = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(189, 83)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Ratio = 25
        Me.btnCancel.RectangleTextBox = False
        Me.btnCancel.Size = New System.Drawing.Size(60, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.UseBackColorSame = False
        Me.btnCancel.UseRectangle = True
        Me.btnCancel.useResolution = False
        '
        'picQuestion
        '
        Me.picQuestion.Image = CType(resources.GetObject("picQuestion.Image"), System.Drawing.Image)
        Me.picQuestion.Location = New System.Drawing.Point(12, 22)
        Me.picQuestion.Name = "picQuestion"
        Me.picQuestion.Size = New System.Drawing.Size(40, 40)
        Me.picQuestion.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picQuestion.TabIndex = 3
        Me.picQuestion.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(58, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(295, 51)
        Me.Label1.TabIndex = 4
        '
        'picExclamation
        '
        Me.picExclamation.Image = CType(resources.GetObject("picExclamation.Image"), System.Drawing.Image)
        Me.picExclamation.Location = New System.Drawing.Point(12, 22)
        Me.picExclamation.Name = "picExclamation"
        Me.picExclamation.Size = New System.Drawing.Size(40, 40)
        Me.picExclamation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picExclamation.TabIndex = 5
        Me.picExclamation.TabStop = False
        '
        'picError
        '
        Me.picError.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.picError.Image = CType(resources.GetObject("picError.Image"), System.Drawing.Image)
        Me.picError.Location = New System.Drawing.Point(12, 22)
        Me.picError.Name = "picError"
        Me.picError.Size = New System.Drawing.Size(40, 40)
        Me.picError.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picError.TabIndex = 7
        Me.picError.TabStop = False
        '
        'picInformation
        '
        Me.picInformation.Image = CType(resources.GetObject("picInformation.Image"), System.Drawing.Image)
        Me.picInformation.Location = New System.Drawing.Point(12, 22)
        Me.picInformation.Name = "picInformation"
        Me.picInformation.Size = New System.Drawing.Size(40, 40)
        Me.picInformation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picInformation.TabIndex = 6
        Me.picInformation.TabStop = False
        '
        'picExclamationC
        '
        Me.picExclamationC.Image = CType(resources.GetObject("picExclamationC.Image"), System.Drawing.Image)
        Me.picExclamationC.Location = New System.Drawing.Point(12, 22)
        Me.picExclamationC.Name = "picExclamationC"
        Me.picExclamationC.Size = New System.Drawing.Size(40, 40)
        Me.picExclamationC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picExclamationC.TabIndex = 14
        Me.picExclamationC.TabStop = False
        '
        'picQuestionC
        '
        Me.picQuestionC.Image = CType(resources.GetObject("picQuestionC.Image"), System.Drawing.Image)
        Me.picQuestionC.Location = New System.Drawing.Point(12, 22)
        Me.picQuestionC.Name = "picQuestionC"
        Me.picQuestionC.Size = New System.Drawing.Size(40, 40)
        Me.picQuestionC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picQuestionC.TabIndex = 15
        Me.picQuestionC.TabStop = False
        '
        'picErrorC
        '
        Me.picErrorC.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.picErrorC.Image = CType(resources.GetObject("picErrorC.Image"), System.Drawing.Image)
        Me.picErrorC.Location = New System.Drawing.Point(12, 22)
        Me.picErrorC.Name = "picErrorC"
        Me.picErrorC.Size = New System.Drawing.Size(40, 40)
        Me.picErrorC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picErrorC.TabIndex = 16
        Me.picErrorC.TabStop = False
        '
        'picInformationC
        '
        Me.picInformationC.Image = CType(resources.GetObject("picInformationC.Image"), System.Drawing.Image)
        Me.picInformationC.Location = New System.Drawing.Point(12, 22)
        Me.picInformationC.Name = "picInformationC"
        Me.picInformationC.Size = New System.Drawing.Size(40, 40)
        Me.picInformationC.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picInformationC.TabIndex = 17
        Me.picInformationC.TabStop = False
        '
        'msgboxLORVATRO
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(360, 112)
        Me.Controls.Add(Me.picInformationC)
        Me.Controls.Add(Me.picErrorC)
        Me.Controls.Add(Me.picQuestionC)
        Me.Controls.Add(Me.picExclamationC)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.picInformation)
        Me.Controls.Add(Me.picExclamation)
        Me.Controls.Add(Me.picQuestion)
        Me.Controls.Add(Me.picError)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(270, 112)
        Me.Name = "msgboxLORVATRO"
        Me.Ratio = 20
        Me.Text = "Info"
        Me.TopMost = True
        Me.Controls.SetChildIndex(Me.picError, 0)
        Me.Controls.SetChildIndex(Me.picQuestion, 0)
        Me.Controls.SetChildIndex(Me.picExclamation, 0)
        Me.Controls.SetChildIndex(Me.picInformation, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.picExclamationC, 0)
        Me.Controls.SetChildIndex(Me.picQuestionC, 0)
        Me.Controls.SetChildIndex(Me.picErrorC, 0)
        Me.Controls.SetChildIndex(Me.picInformationC, 0)
        CType(Me.picQuestion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picExclamation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picError, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picExclamationC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picQuestionC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picErrorC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picInformationC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
