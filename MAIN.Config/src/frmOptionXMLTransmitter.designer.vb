<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptionXMLTransmitter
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

    Friend WithEvents lblLogFIle As System.Windows.Forms.Label
    Friend WithEvents lblXML As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents saveTxtFileExt As MAIN.UI.EPOtextbox
    Friend WithEvents btnSave As MAIN.UI.EPObutton
    Friend WithEvents btnClose As MAIN.UI.EPObutton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents savetxtproxyUser As MAIN.UI.EPOtextbox
    Friend WithEvents saveChboxUseFireWall As MAIN.UI.EPOcheckbox
    Friend WithEvents savetxtproxyPass As MAIN.UI.EPOtextbox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents savetxtfireHost As MAIN.UI.EPOtextbox
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents savetxtHttp As MAIN.UI.LORVATROFind
    Friend WithEvents savetxtLog As MAIN.UI.LORVATROFind
    Friend WithEvents savetxtXML As MAIN.UI.LORVATROFind
    Friend WithEvents saveTxtXMLeditor As MAIN.UI.LORVATROFind
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents saveChboxUseRegister As MAIN.UI.EPOcheckbox
    Friend WithEvents LorvatroTabControl1 As MAIN.UI.LORVATROTabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tabConfig As System.Windows.Forms.TabPage
    Friend WithEvents tabXML As System.Windows.Forms.TabPage
    Friend WithEvents EpOlabel1 As MAIN.UI.EPOlabel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents savenumTimeOut As MAIN.UI.EPOtextbox
    Friend WithEvents savetxtPort As MAIN.UI.EPOtextbox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.saveTxtXMLeditor = New MAIN.UI.LORVATROFind
        Me.saveChboxUseRegister = New MAIN.UI.EPOcheckbox
        Me.saveTxtFileExt = New MAIN.UI.EPOtextbox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.savetxtproxyUser = New MAIN.UI.EPOtextbox
        Me.Label8 = New System.Windows.Forms.Label
        Me.savetxtfireHost = New MAIN.UI.EPOtextbox
        Me.Label7 = New System.Windows.Forms.Label
        Me.saveChboxUseFireWall = New MAIN.UI.EPOcheckbox
        Me.Label9 = New System.Windows.Forms.Label
        Me.savetxtproxyPass = New MAIN.UI.EPOtextbox
        Me.savetxtPort = New MAIN.UI.EPOtextbox
        Me.Label10 = New System.Windows.Forms.Label
        Me.savetxtLog = New MAIN.UI.LORVATROFind
        Me.savetxtHttp = New MAIN.UI.LORVATROFind
        Me.lblLogFIle = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.savetxtXML = New MAIN.UI.LORVATROFind
        Me.lblXML = New System.Windows.Forms.Label
        Me.btnSave = New MAIN.UI.EPObutton
        Me.btnClose = New MAIN.UI.EPObutton
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.LorvatroTabControl1 = New MAIN.UI.LORVATROTabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.Label11 = New System.Windows.Forms.Label
        Me.savenumTimeOut = New MAIN.UI.EPOtextbox
        Me.tabConfig = New System.Windows.Forms.TabPage
        Me.EpOlabel1 = New MAIN.UI.EPOlabel
        Me.tabXML = New System.Windows.Forms.TabPage
        Me.LorvatroTabControl1.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabConfig.SuspendLayout()
        Me.tabXML.SuspendLayout()
        Me.SuspendLayout()
        '
        'saveTxtXMLeditor
        '
        Me.saveTxtXMLeditor.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.saveTxtXMLeditor.Caption = Nothing
        Me.saveTxtXMLeditor.DefaultExt = "*.exe"
        Me.saveTxtXMLeditor.FileName = ""
        Me.saveTxtXMLeditor.InitDir = Nothing
        Me.saveTxtXMLeditor.Location = New System.Drawing.Point(110, 38)
        Me.saveTxtXMLeditor.Name = "saveTxtXMLeditor"
        Me.saveTxtXMLeditor.Ratio = 50
        Me.saveTxtXMLeditor.RectangleTextBox = False
        Me.saveTxtXMLeditor.Size = New System.Drawing.Size(545, 22)
        Me.saveTxtXMLeditor.TabIndex = 1
        Me.saveTxtXMLeditor.Type = MAIN.UI.LORVATROFind.eAction.File
        '
        'saveChboxUseRegister
        '
        Me.saveChboxUseRegister.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.saveChboxUseRegister.Caption = "Allow full qualified path for the XML editor"
        Me.saveChboxUseRegister.Checked = False
        Me.saveChboxUseRegister.Location = New System.Drawing.Point(110, 12)
        Me.saveChboxUseRegister.Name = "saveChboxUseRegister"
        Me.saveChboxUseRegister.Size = New System.Drawing.Size(256, 24)
        Me.saveChboxUseRegister.TabIndex = 2
        '
        'saveTxtFileExt
        '
        Me.saveTxtFileExt.Active = False
        Me.saveTxtFileExt.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.saveTxtFileExt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.saveTxtFileExt.CanBeBlank = True
        Me.saveTxtFileExt.Caption = ""
        Me.saveTxtFileExt.Color = System.Drawing.Color.White
        Me.saveTxtFileExt.IsEmail = False
        Me.saveTxtFileExt.Location = New System.Drawing.Point(110, 66)
        Me.saveTxtFileExt.Multiline = False
        Me.saveTxtFileExt.Name = "saveTxtFileExt"
        Me.saveTxtFileExt.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.saveTxtFileExt.Ratio = 40
        Me.saveTxtFileExt.RectangleTextBox = False
        Me.saveTxtFileExt.Size = New System.Drawing.Size(234, 20)
        Me.saveTxtFileExt.TabIndex = 3
        Me.saveTxtFileExt.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.saveTxtFileExt.useResolution = False
        Me.saveTxtFileExt.Value = ""
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 66)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Allowed File ext.:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(22, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "XML editor:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'savetxtproxyUser
        '
        Me.savetxtproxyUser.Active = False
        Me.savetxtproxyUser.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.savetxtproxyUser.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.savetxtproxyUser.CanBeBlank = True
        Me.savetxtproxyUser.Caption = ""
        Me.savetxtproxyUser.Color = System.Drawing.Color.White
        Me.savetxtproxyUser.IsEmail = False
        Me.savetxtproxyUser.Location = New System.Drawing.Point(110, 204)
        Me.savetxtproxyUser.Multiline = False
        Me.savetxtproxyUser.Name = "savetxtproxyUser"
        Me.savetxtproxyUser.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.savetxtproxyUser.Ratio = 40
        Me.savetxtproxyUser.RectangleTextBox = False
        Me.savetxtproxyUser.Size = New System.Drawing.Size(164, 20)
        Me.savetxtproxyUser.TabIndex = 7
        Me.savetxtproxyUser.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.savetxtproxyUser.useResolution = False
        Me.savetxtproxyUser.Value = ""
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label8.Location = New System.Drawing.Point(22, 204)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 20)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Username:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'savetxtfireHost
        '
        Me.savetxtfireHost.Active = True
        Me.savetxtfireHost.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.savetxtfireHost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.savetxtfireHost.CanBeBlank = True
        Me.savetxtfireHost.Caption = ""
        Me.savetxtfireHost.Color = System.Drawing.Color.White
        Me.savetxtfireHost.IsEmail = False
        Me.savetxtfireHost.Location = New System.Drawing.Point(110, 180)
        Me.savetxtfireHost.Multiline = False
        Me.savetxtfireHost.Name = "savetxtfireHost"
        Me.savetxtfireHost.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.savetxtfireHost.Ratio = 40
        Me.savetxtfireHost.RectangleTextBox = False
        Me.savetxtfireHost.Size = New System.Drawing.Size(402, 20)
        Me.savetxtfireHost.TabIndex = 6
        Me.savetxtfireHost.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.savetxtfireHost.useResolution = False
        Me.savetxtfireHost.Value = ""
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 20)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Host:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'saveChboxUseFireWall
        '
        Me.saveChboxUseFireWall.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.saveChboxUseFireWall.Caption = "Use proxy server"
        Me.saveChboxUseFireWall.Checked = False
        Me.saveChboxUseFireWall.Location = New System.Drawing.Point(110, 150)
        Me.saveChboxUseFireWall.Name = "saveChboxUseFireWall"
        Me.saveChboxUseFireWall.Size = New System.Drawing.Size(240, 24)
        Me.saveChboxUseFireWall.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.Location = New System.Drawing.Point(22, 228)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 20)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Password:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'savetxtproxyPass
        '
        Me.savetxtproxyPass.Active = False
        Me.savetxtproxyPass.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.savetxtproxyPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.savetxtproxyPass.CanBeBlank = True
        Me.savetxtproxyPass.Caption = ""
        Me.savetxtproxyPass.Color = System.Drawing.Color.White
        Me.savetxtproxyPass.IsEmail = False
        Me.savetxtproxyPass.Location = New System.Drawing.Point(110, 228)
        Me.savetxtproxyPass.Multiline = False
        Me.savetxtproxyPass.Name = "savetxtproxyPass"
        Me.savetxtproxyPass.PasswordChar = "*"c
        Me.savetxtproxyPass.Ratio = 40
        Me.savetxtproxyPass.RectangleTextBox = False
        Me.savetxtproxyPass.Size = New System.Drawing.Size(164, 20)
        Me.savetxtproxyPass.TabIndex = 8
        Me.savetxtproxyPass.Tag = "Decrypt"
        Me.savetxtproxyPass.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.savetxtproxyPass.useResolution = False
        Me.savetxtproxyPass.Value = ""
        '
        'savetxtPort
        '
        Me.savetxtPort.Active = False
        Me.savetxtPort.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.savetxtPort.CanBeBlank = True
        Me.savetxtPort.Caption = ""
        Me.savetxtPort.Color = System.Drawing.Color.White
        Me.savetxtPort.IsEmail = False
        Me.savetxtPort.Location = New System.Drawing.Point(133, 72)
        Me.savetxtPort.Multiline = False
        Me.savetxtPort.Name = "savetxtPort"
        Me.savetxtPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.savetxtPort.Ratio = 40
        Me.savetxtPort.RectangleTextBox = False
        Me.savetxtPort.Size = New System.Drawing.Size(72, 20)
        Me.savetxtPort.TabIndex = 5
        Me.savetxtPort.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.savetxtPort.useResolution = False
        Me.savetxtPort.Value = ""
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label10.Location = New System.Drawing.Point(7, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 23)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Default save directory:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'savetxtLog
        '
        Me.savetxtLog.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.savetxtLog.Caption = Nothing
        Me.savetxtLog.DefaultExt = "*.xml"
        Me.savetxtLog.FileName = ""
        Me.savetxtLog.InitDir = Nothing
        Me.savetxtLog.Location = New System.Drawing.Point(133, 44)
        Me.savetxtLog.Name = "savetxtLog"
        Me.savetxtLog.Ratio = 50
        Me.savetxtLog.RectangleTextBox = False
        Me.savetxtLog.Size = New System.Drawing.Size(512, 22)
        Me.savetxtLog.TabIndex = 1
        Me.savetxtLog.Type = MAIN.UI.LORVATROFind.eAction.Folder
        '
        'savetxtHttp
        '
        Me.savetxtHttp.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.savetxtHttp.Caption = Nothing
        Me.savetxtHttp.DefaultExt = "*.xml"
        Me.savetxtHttp.FileName = ""
        Me.savetxtHttp.InitDir = Nothing
        Me.savetxtHttp.Location = New System.Drawing.Point(133, 16)
        Me.savetxtHttp.Name = "savetxtHttp"
        Me.savetxtHttp.Ratio = 50
        Me.savetxtHttp.RectangleTextBox = False
        Me.savetxtHttp.Size = New System.Drawing.Size(512, 22)
        Me.savetxtHttp.TabIndex = 0
        Me.savetxtHttp.Type = MAIN.UI.LORVATROFind.eAction.Folder
        '
        'lblLogFIle
        '
        Me.lblLogFIle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblLogFIle.Location = New System.Drawing.Point(47, 42)
        Me.lblLogFIle.Name = "lblLogFIle"
        Me.lblLogFIle.Size = New System.Drawing.Size(80, 23)
        Me.lblLogFIle.TabIndex = 3
        Me.lblLogFIle.Text = "Log directory:"
        Me.lblLogFIle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label6.Location = New System.Drawing.Point(79, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 23)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Port:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'savetxtXML
        '
        Me.savetxtXML.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.savetxtXML.Caption = Nothing
        Me.savetxtXML.DefaultExt = "*.xml"
        Me.savetxtXML.FileName = ""
        Me.savetxtXML.InitDir = Nothing
        Me.savetxtXML.Location = New System.Drawing.Point(133, 17)
        Me.savetxtXML.Name = "savetxtXML"
        Me.savetxtXML.Ratio = 50
        Me.savetxtXML.RectangleTextBox = False
        Me.savetxtXML.Size = New System.Drawing.Size(512, 22)
        Me.savetxtXML.TabIndex = 0
        Me.savetxtXML.Type = MAIN.UI.LORVATROFind.eAction.Folder
        '
        'lblXML
        '
        Me.lblXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblXML.Location = New System.Drawing.Point(15, 16)
        Me.lblXML.Name = "lblXML"
        Me.lblXML.Size = New System.Drawing.Size(128, 23)
        Me.lblXML.TabIndex = 5
        Me.lblXML.Text = "Default XML directory:"
        Me.lblXML.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.btnSave.Caption = "Save"
        Me.btnSave.Color = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.btnSave.ColorBack = System.Drawing.SystemColors.Control
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = Nothing
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.Info = Nothing
        Me.btnSave.Location = New System.Drawing.Point(538, 339)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Ratio = 25
        Me.btnSave.RectangleTextBox = False
        Me.btnSave.Size = New System.Drawing.Size(60, 23)
        Me.btnSave.TabIndex = 0
        Me.btnSave.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSave.UseBackColorSame = True
        Me.btnSave.UseRectangle = True
        Me.btnSave.useResolution = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.btnClose.Caption = "Close"
        Me.btnClose.Color = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.btnClose.ColorBack = System.Drawing.Color.FromArgb(215, 215, 215)
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = Nothing
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.Info = Nothing
        Me.btnClose.Location = New System.Drawing.Point(602, 339)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Ratio = 25
        Me.btnClose.RectangleTextBox = False
        Me.btnClose.Size = New System.Drawing.Size(60, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.UseBackColorSame = True
        Me.btnClose.UseRectangle = True
        Me.btnClose.useResolution = False
        '
        'LorvatroTabControl1
        '
        Me.LorvatroTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LorvatroTabControl1.Controls.Add(Me.tabGeneral)
        Me.LorvatroTabControl1.Controls.Add(Me.tabConfig)
        Me.LorvatroTabControl1.Controls.Add(Me.tabXML)
        Me.LorvatroTabControl1.DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed
        Me.LorvatroTabControl1.Location = New System.Drawing.Point(6, 27)
        Me.LorvatroTabControl1.Name = "LorvatroTabControl1"
        Me.LorvatroTabControl1.Padding = New System.Drawing.Point(8, 4)
        Me.LorvatroTabControl1.SelectedIndex = 0
        Me.LorvatroTabControl1.Size = New System.Drawing.Size(672, 306)
        Me.LorvatroTabControl1.TabIndex = 14
        '
        'tabGeneral
        '
        Me.tabGeneral.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.tabGeneral.Controls.Add(Me.Label11)
        Me.tabGeneral.Controls.Add(Me.savenumTimeOut)
        Me.tabGeneral.Controls.Add(Me.savetxtPort)
        Me.tabGeneral.Controls.Add(Me.Label10)
        Me.tabGeneral.Controls.Add(Me.savetxtLog)
        Me.tabGeneral.Controls.Add(Me.savetxtHttp)
        Me.tabGeneral.Controls.Add(Me.Label6)
        Me.tabGeneral.Controls.Add(Me.lblLogFIle)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 24)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(664, 278)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label11.Location = New System.Drawing.Point(79, 98)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 23)
        Me.Label11.TabIndex = 33
        Me.Label11.Text = "Timeout:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'savenumTimeOut
        '
        Me.savenumTimeOut.Active = True
        Me.savenumTimeOut.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.savenumTimeOut.CanBeBlank = True
        Me.savenumTimeOut.Caption = "10"
        Me.savenumTimeOut.Color = System.Drawing.Color.White
        Me.savenumTimeOut.IsEmail = False
        Me.savenumTimeOut.Location = New System.Drawing.Point(133, 98)
        Me.savenumTimeOut.Multiline = False
        Me.savenumTimeOut.Name = "savenumTimeOut"
        Me.savenumTimeOut.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.savenumTimeOut.Ratio = 40
        Me.savenumTimeOut.RectangleTextBox = False
        Me.savenumTimeOut.Size = New System.Drawing.Size(72, 20)
        Me.savenumTimeOut.TabIndex = 32
        Me.savenumTimeOut.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.savenumTimeOut.useResolution = False
        Me.savenumTimeOut.Value = "10"
        '
        'tabConfig
        '
        Me.tabConfig.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.tabConfig.Controls.Add(Me.EpOlabel1)
        Me.tabConfig.Controls.Add(Me.saveTxtXMLeditor)
        Me.tabConfig.Controls.Add(Me.savetxtfireHost)
        Me.tabConfig.Controls.Add(Me.savetxtproxyPass)
        Me.tabConfig.Controls.Add(Me.saveChboxUseRegister)
        Me.tabConfig.Controls.Add(Me.Label9)
        Me.tabConfig.Controls.Add(Me.saveTxtFileExt)
        Me.tabConfig.Controls.Add(Me.saveChboxUseFireWall)
        Me.tabConfig.Controls.Add(Me.Label5)
        Me.tabConfig.Controls.Add(Me.Label7)
        Me.tabConfig.Controls.Add(Me.Label2)
        Me.tabConfig.Controls.Add(Me.Label8)
        Me.tabConfig.Controls.Add(Me.savetxtproxyUser)
        Me.tabConfig.Location = New System.Drawing.Point(4, 24)
        Me.tabConfig.Name = "tabConfig"
        Me.tabConfig.Padding = New System.Windows.Forms.Padding(3)
        Me.tabConfig.Size = New System.Drawing.Size(664, 278)
        Me.tabConfig.TabIndex = 1
        Me.tabConfig.Text = "Config"
        '
        'EpOlabel1
        '
        Me.EpOlabel1.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.EpOlabel1.Color = System.Drawing.Color.FromArgb(215, 215, 215)
        Me.EpOlabel1.Location = New System.Drawing.Point(107, 95)
        Me.EpOlabel1.Name = "EpOlabel1"
        Me.EpOlabel1.Size = New System.Drawing.Size(516, 48)
        Me.EpOlabel1.TabIndex = 4
        Me.EpOlabel1.Text = "These file types are allowed to open with XML transmitter and change colors. Samples for extentions (xml;txt;wsdl)."
        Me.EpOlabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EpOlabel1.useResolution = False
        '
        'tabXML
        '
        Me.tabXML.BackColor = System.Drawing.Color.FromArgb(203, 219, 234)
        Me.tabXML.Controls.Add(Me.savetxtXML)
        Me.tabXML.Controls.Add(Me.lblXML)
        Me.tabXML.Location = New System.Drawing.Point(4, 24)
        Me.tabXML.Name = "tabXML"
        Me.tabXML.Size = New System.Drawing.Size(664, 278)
        Me.tabXML.TabIndex = 2
        Me.tabXML.Text = "XML"
        '
        'frmOptionXMLTransmitter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(222, 222, 222)
        Me.Caption = "Option"
        Me.ClientSize = New System.Drawing.Size(684, 370)
        Me.Controls.Add(Me.LorvatroTabControl1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "frmOptionXMLTransmitter"
        Me.Ratio = 5
        Me.Text = "Option"
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.btnSave, 0)
        Me.Controls.SetChildIndex(Me.LorvatroTabControl1, 0)
        Me.LorvatroTabControl1.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabConfig.ResumeLayout(False)
        Me.tabXML.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
