Partial Class frmFeedBack
    Inherits MAIN.UI.frmUI

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnSend As MAIN.UI.EPObutton
    Friend WithEvents btnClose As MAIN.UI.EPObutton
    Friend WithEvents txtTo As MAIN.UI.EPOtextbox
    Friend WithEvents EpOlabel1 As MAIN.UI.EPOlabel
    Friend WithEvents txtFrom As MAIN.UI.EPOtextbox
    Friend WithEvents txtSubject As MAIN.UI.EPOtextbox
    Friend WithEvents lblFrom As MAIN.UI.EPOlabel
    Friend WithEvents lblSubject As MAIN.UI.EPOlabel
    Friend WithEvents rtxtBody As MAIN.UI.EPOrichtextBoxXML2

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnSend = New MAIN.UI.EPObutton
        Me.btnClose = New MAIN.UI.EPObutton
        Me.txtTo = New MAIN.UI.EPOtextbox
        Me.EpOlabel1 = New MAIN.UI.EPOlabel
        Me.txtFrom = New MAIN.UI.EPOtextbox
        Me.txtSubject = New MAIN.UI.EPOtextbox
        Me.lblFrom = New MAIN.UI.EPOlabel
        Me.lblSubject = New MAIN.UI.EPOlabel
        Me.rtxtBody = New MAIN.UI.EPOrichtextBoxXML2
        Me.SuspendLayout()
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSend.Caption = "Poslať"
        Me.btnSend.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.btnSend.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.Image = Nothing
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSend.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSend.Info = Nothing
        Me.btnSend.Location = New System.Drawing.Point(336, 368)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Ratio = 25
        Me.btnSend.RectangleTextBox = False
        Me.btnSend.Size = New System.Drawing.Size(60, 23)
        Me.btnSend.TabIndex = 4
        Me.btnSend.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSend.UseBackColorSame = False
        Me.btnSend.UseRectangle = True
        Me.btnSend.useResolution = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnClose.Caption = "Zavrieť"
        Me.btnClose.Color = System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.btnClose.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = Nothing
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.Info = Nothing
        Me.btnClose.Location = New System.Drawing.Point(273, 368)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Ratio = 25
        Me.btnClose.RectangleTextBox = False
        Me.btnClose.Size = New System.Drawing.Size(60, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnClose.UseBackColorSame = False
        Me.btnClose.UseRectangle = True
        Me.btnClose.useResolution = False
        '
        'txtTo
        '
        Me.txtTo.Active = False
        Me.txtTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTo.CanBeBlank = True
        Me.txtTo.Caption = "feedback@mail.example"
        Me.txtTo.Color = System.Drawing.Color.White
        Me.txtTo.Enabled = False
        Me.txtTo.IsEmail = False
        Me.txtTo.Location = New System.Drawing.Point(64, 24)
        Me.txtTo.Multiline = False
        Me.txtTo.Name = "txtTo"
        Me.txtTo.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtTo.Ratio = 80
        Me.txtTo.RectangleTextBox = False
        Me.txtTo.Size = New System.Drawing.Size(163, 20)
        Me.txtTo.TabIndex = 0
        Me.txtTo.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTo.useResolution = False
        Me.txtTo.Value = "feedback@mail.example"
        Me.txtTo.Visible = False
        '
        'EpOlabel1
        '
        Me.EpOlabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.EpOlabel1.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.EpOlabel1.Location = New System.Drawing.Point(8, 24)
        Me.EpOlabel1.Name = "EpOlabel1"
        Me.EpOlabel1.Size = New System.Drawing.Size(48, 23)
        Me.EpOlabel1.TabIndex = 63
        Me.EpOlabel1.Text = "To:"
        Me.EpOlabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EpOlabel1.useResolution = False
        Me.EpOlabel1.Visible = False
        '
        'txtFrom
        '
        Me.txtFrom.Active = False
        Me.txtFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFrom.CanBeBlank = False
        Me.txtFrom.Caption = ""
        Me.txtFrom.Color = System.Drawing.Color.White
        Me.txtFrom.IsEmail = False
        Me.txtFrom.Location = New System.Drawing.Point(64, 48)
        Me.txtFrom.Multiline = False
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtFrom.Ratio = 80
        Me.txtFrom.RectangleTextBox = False
        Me.txtFrom.Size = New System.Drawing.Size(315, 20)
        Me.txtFrom.TabIndex = 1
        Me.txtFrom.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFrom.useResolution = False
        Me.txtFrom.Value = ""
        '
        'txtSubject
        '
        Me.txtSubject.Active = False
        Me.txtSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.txtSubject.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSubject.CanBeBlank = False
        Me.txtSubject.Caption = ""
        Me.txtSubject.Color = System.Drawing.Color.White
        Me.txtSubject.IsEmail = False
        Me.txtSubject.Location = New System.Drawing.Point(64, 72)
        Me.txtSubject.Multiline = False
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSubject.Ratio = 80
        Me.txtSubject.RectangleTextBox = False
        Me.txtSubject.Size = New System.Drawing.Size(315, 20)
        Me.txtSubject.TabIndex = 2
        Me.txtSubject.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSubject.useResolution = False
        Me.txtSubject.Value = ""
        '
        'lblFrom
        '
        Me.lblFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblFrom.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblFrom.Location = New System.Drawing.Point(8, 48)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(48, 23)
        Me.lblFrom.TabIndex = 66
        Me.lblFrom.Text = "From:"
        Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFrom.useResolution = False
        '
        'lblSubject
        '
        Me.lblSubject.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblSubject.Color = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.lblSubject.Location = New System.Drawing.Point(8, 72)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(48, 23)
        Me.lblSubject.TabIndex = 67
        Me.lblSubject.Text = "Subject:"
        Me.lblSubject.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSubject.useResolution = False
        '
        'rtxtBody
        '
        Me.rtxtBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtxtBody.Caption = ""
        Me.rtxtBody.FileName1 = Nothing
        Me.rtxtBody.FileName2 = Nothing
        Me.rtxtBody.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.rtxtBody.Location = New System.Drawing.Point(8, 104)
        Me.rtxtBody.Name = "rtxtBody"
        Me.rtxtBody.Ratio = 3
        Me.rtxtBody.ShowEditor = True
        Me.rtxtBody.showMenu = False
        Me.rtxtBody.showUndoLeft = False
        Me.rtxtBody.showUndoRight = False
        Me.rtxtBody.Size = New System.Drawing.Size(392, 258)
        Me.rtxtBody.TabIndex = 3
        Me.rtxtBody.XSLT = False
        '
        'frmFeedBack
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.Caption = "Feedback"
        Me.ClientSize = New System.Drawing.Size(408, 400)
        Me.Controls.Add(Me.rtxtBody)
        Me.Controls.Add(Me.lblSubject)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.EpOlabel1)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "frmFeedBack"
        Me.Ratio = 5
        Me.Text = "Feedback"
        Me.Controls.SetChildIndex(Me.btnClose, 0)
        Me.Controls.SetChildIndex(Me.btnSend, 0)
        Me.Controls.SetChildIndex(Me.txtTo, 0)
        Me.Controls.SetChildIndex(Me.EpOlabel1, 0)
        Me.Controls.SetChildIndex(Me.txtFrom, 0)
        Me.Controls.SetChildIndex(Me.txtSubject, 0)
        Me.Controls.SetChildIndex(Me.lblFrom, 0)
        Me.Controls.SetChildIndex(Me.lblSubject, 0)
        Me.Controls.SetChildIndex(Me.rtxtBody, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
