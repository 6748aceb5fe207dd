<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGenerateCode
    Inherits MAIN.UI.frmUI

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents comMajor As System.Windows.Forms.ComboBox
    Friend WithEvents comMinor As System.Windows.Forms.ComboBox
    Friend WithEvents comModule As System.Windows.Forms.ComboBox
    Friend WithEvents comType As System.Windows.Forms.ComboBox
    Friend WithEvents btnUseClipBoard As MAIN.UI.EPObutton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGenerateCode))
        Me.dtpDate = New System.Windows.Forms.DateTimePicker
        Me.Button1 = New MAIN.UI.EPObutton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.LaOutput = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbUser = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtProductName = New System.Windows.Forms.TextBox
        Me.buGenHDD = New MAIN.UI.EPObutton
        Me.Label7 = New System.Windows.Forms.Label
        Me.tbHDDCode = New System.Windows.Forms.TextBox
        Me.btnCancel = New MAIN.UI.EPObutton
        Me.btnOK = New MAIN.UI.EPObutton
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.chBoxUnlimeted = New System.Windows.Forms.CheckBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.tbHDDSerial = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button3 = New MAIN.UI.EPObutton
        Me.Button2 = New MAIN.UI.EPObutton
        Me.btnLoadXML = New MAIN.UI.EPObutton
        Me.txtResult = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblProductName = New MAIN.UI.EPOlabel
        Me.comMajor = New System.Windows.Forms.ComboBox
        Me.comMinor = New System.Windows.Forms.ComboBox
        Me.comModule = New System.Windows.Forms.ComboBox
        Me.comType = New System.Windows.Forms.ComboBox
        Me.btnUseClipBoard = New MAIN.UI.EPObutton
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtpDate
        '
        Me.dtpDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dtpDate.CustomFormat = "dT"
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate.Location = New System.Drawing.Point(161, 60)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(128, 20)
        Me.dtpDate.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Button1.Caption = "        Generate product code"
        Me.Button1.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Button1.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageAlingMy = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Info = Nothing
        Me.Button1.Location = New System.Drawing.Point(345, 116)
        Me.Button1.Name = "Button1"
        Me.Button1.Ratio = 25
        Me.Button1.RectangleTextBox = False
        Me.Button1.Size = New System.Drawing.Size(160, 24)
        Me.Button1.TabIndex = 1
        Me.Button1.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button1.UseBackColorSame = False
        Me.Button1.UseRectangle = True
        Me.Button1.useResolution = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(57, 60)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Date valid code: "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(41, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Licence code:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LaOutput
        '
        Me.LaOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LaOutput.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LaOutput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LaOutput.Location = New System.Drawing.Point(161, 140)
        Me.LaOutput.Name = "LaOutput"
        Me.LaOutput.Size = New System.Drawing.Size(176, 20)
        Me.LaOutput.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(33, 84)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 21)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Module:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(49, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 16)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Code Text:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbUser
        '
        Me.tbUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbUser.Location = New System.Drawing.Point(161, 116)
        Me.tbUser.Name = "tbUser"
        Me.tbUser.Size = New System.Drawing.Size(176, 20)
        Me.tbUser.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(25, 172)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 24)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Product name (exe):"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtProductName
        '
        Me.txtProductName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtProductName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtProductName.Location = New System.Drawing.Point(161, 172)
        Me.txtProductName.Name = "txtProductName"
        Me.txtProductName.Size = New System.Drawing.Size(176, 20)
        Me.txtProductName.TabIndex = 20
        '
        'buGenHDD
        '
        Me.buGenHDD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.buGenHDD.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.buGenHDD.Caption = "generate HDD"
        Me.buGenHDD.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.buGenHDD.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.buGenHDD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.buGenHDD.Image = CType(resources.GetObject("buGenHDD.Image"), System.Drawing.Image)
        Me.buGenHDD.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buGenHDD.ImageAlingMy = System.Drawing.ContentAlignment.MiddleLeft
        Me.buGenHDD.Info = Nothing
        Me.buGenHDD.Location = New System.Drawing.Point(345, 172)
        Me.buGenHDD.Name = "buGenHDD"
        Me.buGenHDD.Ratio = 25
        Me.buGenHDD.RectangleTextBox = False
        Me.buGenHDD.Size = New System.Drawing.Size(160, 24)
        Me.buGenHDD.TabIndex = 21
        Me.buGenHDD.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.buGenHDD.UseBackColorSame = False
        Me.buGenHDD.UseRectangle = True
        Me.buGenHDD.useResolution = False
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(57, 276)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 16)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Product code:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbHDDCode
        '
        Me.tbHDDCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbHDDCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tbHDDCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbHDDCode.Location = New System.Drawing.Point(161, 276)
        Me.tbHDDCode.Name = "tbHDDCode"
        Me.tbHDDCode.Size = New System.Drawing.Size(200, 20)
        Me.tbHDDCode.TabIndex = 23
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnCancel.Caption = "Cancel"
        Me.btnCancel.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCancel.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = Nothing
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.Info = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(422, 296)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Ratio = 25
        Me.btnCancel.RectangleTextBox = False
        Me.btnCancel.Size = New System.Drawing.Size(60, 23)
        Me.btnCancel.TabIndex = 32
        Me.btnCancel.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.UseBackColorSame = False
        Me.btnCancel.UseRectangle = True
        Me.btnCancel.useResolution = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnOK.Caption = "OK"
        Me.btnOK.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnOK.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Image = Nothing
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.Info = Nothing
        Me.btnOK.Location = New System.Drawing.Point(486, 296)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Ratio = 25
        Me.btnOK.RectangleTextBox = False
        Me.btnOK.Size = New System.Drawing.Size(60, 23)
        Me.btnOK.TabIndex = 31
        Me.btnOK.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.UseBackColorSame = False
        Me.btnOK.UseRectangle = True
        Me.btnOK.useResolution = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(497, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 34
        Me.PictureBox1.TabStop = False
        '
        'chBoxUnlimeted
        '
        Me.chBoxUnlimeted.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chBoxUnlimeted.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.chBoxUnlimeted.Checked = True
        Me.chBoxUnlimeted.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chBoxUnlimeted.Location = New System.Drawing.Point(297, 60)
        Me.chBoxUnlimeted.Name = "chBoxUnlimeted"
        Me.chBoxUnlimeted.Size = New System.Drawing.Size(120, 24)
        Me.chBoxUnlimeted.TabIndex = 35
        Me.chBoxUnlimeted.Text = "Unlimited date"
        Me.chBoxUnlimeted.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(25, 228)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 24)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Major / Minor version:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tbHDDSerial
        '
        Me.tbHDDSerial.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbHDDSerial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbHDDSerial.Location = New System.Drawing.Point(161, 252)
        Me.tbHDDSerial.Name = "tbHDDSerial"
        Me.tbHDDSerial.Size = New System.Drawing.Size(200, 20)
        Me.tbHDDSerial.TabIndex = 42
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(57, 252)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "Code Text:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Button3.Caption = Nothing
        Me.Button3.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Button3.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Image = CType(resources.GetObject("Button3.Image"), System.Drawing.Image)
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button3.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button3.Info = Nothing
        Me.Button3.Location = New System.Drawing.Point(513, 116)
        Me.Button3.Name = "Button3"
        Me.Button3.Ratio = 25
        Me.Button3.RectangleTextBox = False
        Me.Button3.Size = New System.Drawing.Size(32, 24)
        Me.Button3.TabIndex = 43
        Me.Button3.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button3.UseBackColorSame = False
        Me.Button3.UseRectangle = True
        Me.Button3.useResolution = False
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Button2.Caption = Nothing
        Me.Button2.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Button2.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Image = CType(resources.GetObject("Button2.Image"), System.Drawing.Image)
        Me.Button2.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button2.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button2.Info = Nothing
        Me.Button2.Location = New System.Drawing.Point(513, 172)
        Me.Button2.Name = "Button2"
        Me.Button2.Ratio = 25
        Me.Button2.RectangleTextBox = False
        Me.Button2.Size = New System.Drawing.Size(32, 24)
        Me.Button2.TabIndex = 44
        Me.Button2.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.Button2.UseBackColorSame = False
        Me.Button2.UseRectangle = True
        Me.Button2.useResolution = False
        '
        'btnLoadXML
        '
        Me.btnLoadXML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnLoadXML.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnLoadXML.Caption = "Load from XML file"
        Me.btnLoadXML.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLoadXML.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnLoadXML.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadXML.Image = CType(resources.GetObject("btnLoadXML.Image"), System.Drawing.Image)
        Me.btnLoadXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadXML.ImageAlingMy = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadXML.Info = Nothing
        Me.btnLoadXML.Location = New System.Drawing.Point(41, 27)
        Me.btnLoadXML.Name = "btnLoadXML"
        Me.btnLoadXML.Ratio = 25
        Me.btnLoadXML.RectangleTextBox = False
        Me.btnLoadXML.Size = New System.Drawing.Size(160, 23)
        Me.btnLoadXML.TabIndex = 45
        Me.btnLoadXML.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnLoadXML.UseBackColorSame = False
        Me.btnLoadXML.UseRectangle = True
        Me.btnLoadXML.useResolution = False
        '
        'txtResult
        '
        Me.txtResult.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtResult.BackColor = System.Drawing.Color.Silver
        Me.txtResult.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtResult.Location = New System.Drawing.Point(161, 300)
        Me.txtResult.Name = "txtResult"
        Me.txtResult.Size = New System.Drawing.Size(200, 20)
        Me.txtResult.TabIndex = 48
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(57, 300)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 16)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Result code:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblProductName
        '
        Me.lblProductName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblProductName.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.lblProductName.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblProductName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblProductName.Location = New System.Drawing.Point(161, 196)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(176, 23)
        Me.lblProductName.TabIndex = 49
        Me.lblProductName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblProductName.useResolution = False
        '
        'comMajor
        '
        Me.comMajor.BackColor = System.Drawing.Color.White
        Me.comMajor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comMajor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comMajor.FormattingEnabled = True
        Me.comMajor.Items.AddRange(New Object() {"X", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.comMajor.Location = New System.Drawing.Point(161, 227)
        Me.comMajor.Name = "comMajor"
        Me.comMajor.Size = New System.Drawing.Size(81, 21)
        Me.comMajor.TabIndex = 50
        '
        'comMinor
        '
        Me.comMinor.BackColor = System.Drawing.Color.White
        Me.comMinor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comMinor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comMinor.FormattingEnabled = True
        Me.comMinor.Items.AddRange(New Object() {"X", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.comMinor.Location = New System.Drawing.Point(248, 227)
        Me.comMinor.Name = "comMinor"
        Me.comMinor.Size = New System.Drawing.Size(77, 21)
        Me.comMinor.TabIndex = 51
        '
        'comModule
        '
        Me.comModule.BackColor = System.Drawing.Color.White
        Me.comModule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comModule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comModule.FormattingEnabled = True
        Me.comModule.Items.AddRange(New Object() {"Light licence", "Server licence"})
        Me.comModule.Location = New System.Drawing.Point(161, 88)
        Me.comModule.Name = "comModule"
        Me.comModule.Size = New System.Drawing.Size(176, 21)
        Me.comModule.TabIndex = 52
        '
        'comType
        '
        Me.comType.BackColor = System.Drawing.Color.White
        Me.comType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comType.FormattingEnabled = True
        Me.comType.Items.AddRange(New Object() {"Disk Number", "MAC Address", "Domain"})
        Me.comType.Location = New System.Drawing.Point(345, 88)
        Me.comType.Name = "comType"
        Me.comType.Size = New System.Drawing.Size(160, 21)
        Me.comType.TabIndex = 53
        '
        'btnUseClipBoard
        '
        Me.btnUseClipBoard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUseClipBoard.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnUseClipBoard.Caption = "Use Clipboard"
        Me.btnUseClipBoard.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnUseClipBoard.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnUseClipBoard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUseClipBoard.Image = CType(resources.GetObject("btnUseClipBoard.Image"), System.Drawing.Image)
        Me.btnUseClipBoard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseClipBoard.ImageAlingMy = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseClipBoard.Info = Nothing
        Me.btnUseClipBoard.Location = New System.Drawing.Point(207, 27)
        Me.btnUseClipBoard.Name = "btnUseClipBoard"
        Me.btnUseClipBoard.Ratio = 25
        Me.btnUseClipBoard.RectangleTextBox = False
        Me.btnUseClipBoard.Size = New System.Drawing.Size(160, 23)
        Me.btnUseClipBoard.TabIndex = 54
        Me.btnUseClipBoard.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUseClipBoard.UseBackColorSame = False
        Me.btnUseClipBoard.UseRectangle = True
        Me.btnUseClipBoard.useResolution = False
        '
        'frmGenerateCode
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Caption = "Code generator"
        Me.ClientSize = New System.Drawing.Size(559, 329)
        Me.Controls.Add(Me.btnUseClipBoard)
        Me.Controls.Add(Me.comType)
        Me.Controls.Add(Me.comModule)
        Me.Controls.Add(Me.comMinor)
        Me.Controls.Add(Me.comMajor)
        Me.Controls.Add(Me.lblProductName)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnLoadXML)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.tbHDDSerial)
        Me.Controls.Add(Me.chBoxUnlimeted)
        Me.Controls.Add(Me.tbHDDCode)
        Me.Controls.Add(Me.txtProductName)
        Me.Controls.Add(Me.tbUser)
        Me.Controls.Add(Me.LaOutput)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.buGenHDD)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "frmGenerateCode"
        Me.Ratio = 5
        Me.Text = "Code generator"
        Me.Controls.SetChildIndex(Me.PictureBox1, 0)
        Me.Controls.SetChildIndex(Me.dtpDate, 0)
        Me.Controls.SetChildIndex(Me.Button1, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.Label5, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.buGenHDD, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.btnCancel, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.LaOutput, 0)
        Me.Controls.SetChildIndex(Me.tbUser, 0)
        Me.Controls.SetChildIndex(Me.txtProductName, 0)
        Me.Controls.SetChildIndex(Me.tbHDDCode, 0)
        Me.Controls.SetChildIndex(Me.chBoxUnlimeted, 0)
        Me.Controls.SetChildIndex(Me.tbHDDSerial, 0)
        Me.Controls.SetChildIndex(Me.Button3, 0)
        Me.Controls.SetChildIndex(Me.Button2, 0)
        Me.Controls.SetChildIndex(Me.btnLoadXML, 0)
        Me.Controls.SetChildIndex(Me.Label4, 0)
        Me.Controls.SetChildIndex(Me.txtResult, 0)
        Me.Controls.SetChildIndex(Me.lblProductName, 0)
        Me.Controls.SetChildIndex(Me.comMajor, 0)
        Me.Controls.SetChildIndex(Me.comMinor, 0)
        Me.Controls.SetChildIndex(Me.comModule, 0)
        Me.Controls.SetChildIndex(Me.comType, 0)
        Me.Controls.SetChildIndex(Me.btnUseClipBoard, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As MAIN.UI.EPObutton
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LaOutput As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbUser As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents buGenHDD As MAIN.UI.EPObutton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbHDDCode As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As MAIN.UI.EPObutton
    Friend WithEvents btnOK As MAIN.UI.EPObutton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chBoxUnlimeted As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtProductName As System.Windows.Forms.TextBox
    Friend WithEvents tbHDDSerial As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As MAIN.UI.EPObutton
    Friend WithEvents Button2 As MAIN.UI.EPObutton
    Friend WithEvents btnLoadXML As MAIN.UI.EPObutton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtResult As System.Windows.Forms.TextBox
    Friend WithEvents lblProductName As MAIN.UI.EPOlabel

End Class
