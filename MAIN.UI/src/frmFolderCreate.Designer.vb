<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolderCreate
    Inherits MAIN.UI.frmUI

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnLORVATROEnd As MAIN.UI.EPObutton
    Friend WithEvents EpOlabel1 As MAIN.UI.EPOlabel
    Friend WithEvents btnCreate As MAIN.UI.EPObutton
    Friend WithEvents txtLorvatroFolder As MAIN.UI.EPOtextbox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnLORVATROEnd = New MAIN.UI.EPObutton
        Me.btnCreate = New MAIN.UI.EPObutton
        Me.EpOlabel1 = New MAIN.UI.EPOlabel
        Me.txtLorvatroFolder = New MAIN.UI.EPOtextbox
        Me.SuspendLayout()
        '
        'btnLORVATROEnd
        '
        Me.btnLORVATROEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLORVATROEnd.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLORVATROEnd.Caption = "Close"
        Me.btnLORVATROEnd.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnLORVATROEnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLORVATROEnd.Image = Nothing
        Me.btnLORVATROEnd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLORVATROEnd.Info = Nothing
        Me.btnLORVATROEnd.Location = New System.Drawing.Point(120, 57)
        Me.btnLORVATROEnd.Name = "btnLORVATROEnd"
        Me.btnLORVATROEnd.Ratio = 60
        Me.btnLORVATROEnd.RectangleTextBox = False
        Me.btnLORVATROEnd.Size = New System.Drawing.Size(65, 23)
        Me.btnLORVATROEnd.TabIndex = 2
        Me.btnLORVATROEnd.UseRectangle = True
        Me.btnLORVATROEnd.useResolution = False
        '
        'btnCreate
        '
        Me.btnCreate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreate.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCreate.Caption = "Create"
        Me.btnCreate.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.btnCreate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCreate.Image = Nothing
        Me.btnCreate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCreate.Info = Nothing
        Me.btnCreate.Location = New System.Drawing.Point(192, 57)
        Me.btnCreate.Name = "btnCreate"
        Me.btnCreate.Ratio = 60
        Me.btnCreate.RectangleTextBox = False
        Me.btnCreate.Size = New System.Drawing.Size(65, 23)
        Me.btnCreate.TabIndex = 1
        Me.btnCreate.UseRectangle = True
        Me.btnCreate.useResolution = False
        '
        'EpOlabel1
        '
        Me.EpOlabel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.EpOlabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EpOlabel1.ForeColor = System.Drawing.Color.Navy
        Me.EpOlabel1.Location = New System.Drawing.Point(8, 24)
        Me.EpOlabel1.Name = "EpOlabel1"
        Me.EpOlabel1.Size = New System.Drawing.Size(64, 23)
        Me.EpOlabel1.TabIndex = 4
        Me.EpOlabel1.Text = "Name"
        Me.EpOlabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.EpOlabel1.useResolution = False
        '
        'txtLorvatroFolder
        '
        Me.txtLorvatroFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.txtLorvatroFolder.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtLorvatroFolder.Color = System.Drawing.Color.White
        Me.txtLorvatroFolder.Location = New System.Drawing.Point(80, 24)
        Me.txtLorvatroFolder.Multiline = False
        Me.txtLorvatroFolder.Name = "txtLorvatroFolder"
        Me.txtLorvatroFolder.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtLorvatroFolder.Ratio = 80
        Me.txtLorvatroFolder.RectangleTextBox = False
        Me.txtLorvatroFolder.Size = New System.Drawing.Size(176, 20)
        Me.txtLorvatroFolder.TabIndex = 0
        Me.txtLorvatroFolder.TextAling = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLorvatroFolder.useResolution = False
        Me.txtLorvatroFolder.Value = ""
        '
        'frmFolderCreate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(274, 88)
        Me.Controls.Add(Me.txtLorvatroFolder)
        Me.Controls.Add(Me.EpOlabel1)
        Me.Controls.Add(Me.btnCreate)
        Me.Controls.Add(Me.btnLORVATROEnd)
        Me.Name = "frmFolderCreate"
        Me.Text = "Create new folder"
        Me.TopMost = True
        Me.Controls.SetChildIndex(Me.btnLORVATROEnd, 0)
        Me.Controls.SetChildIndex(Me.btnCreate, 0)
        Me.Controls.SetChildIndex(Me.EpOlabel1, 0)
        Me.Controls.SetChildIndex(Me.txtLorvatroFolder, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
