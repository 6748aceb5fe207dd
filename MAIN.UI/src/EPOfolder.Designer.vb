Partial Class EPOfolder
    Inherits System.Windows.Forms.UserControl

    'EPOfolder overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents DriveList1 As System.Windows.Forms.ComboBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmnuBrowser As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents lblDirPath As System.Windows.Forms.Label
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents EpObutton1 As MAIN.UI.EPObutton
    Friend WithEvents EpObutton2 As MAIN.UI.EPObutton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EPOfolder))
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.EpObutton1 = New MAIN.UI.EPObutton
        Me.EpObutton2 = New MAIN.UI.EPObutton
        Me.cmnuBrowser = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.lblDirPath = New System.Windows.Forms.Label
        Me.DriveList1 = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'TreeView1
        '
        Me.TreeView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(232, Byte), Integer))
        Me.TreeView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TreeView1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.Location = New System.Drawing.Point(8, 32)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(304, 264)
        Me.TreeView1.Sorted = True
        Me.TreeView1.TabIndex = 1
        '
        'EpObutton1
        '
        Me.EpObutton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EpObutton1.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.EpObutton1.Caption = Nothing
        Me.EpObutton1.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.EpObutton1.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.EpObutton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EpObutton1.Image = CType(resources.GetObject("EpObutton1.Image"), System.Drawing.Image)
        Me.EpObutton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EpObutton1.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.EpObutton1.Info = "Delete selected folders/files"
        Me.EpObutton1.Location = New System.Drawing.Point(264, 312)
        Me.EpObutton1.Name = "EpObutton1"
        Me.EpObutton1.Ratio = 60
        Me.EpObutton1.RectangleTextBox = False
        Me.EpObutton1.Size = New System.Drawing.Size(35, 23)
        Me.EpObutton1.TabIndex = 15
        Me.EpObutton1.TabStop = False
        Me.EpObutton1.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.EpObutton1, "Delete folder/file")
        Me.EpObutton1.UseBackColorSame = False
        Me.EpObutton1.UseRectangle = True
        Me.EpObutton1.useResolution = False
        '
        'EpObutton2
        '
        Me.EpObutton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EpObutton2.BackColor = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.EpObutton2.Caption = Nothing
        Me.EpObutton2.Color = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.EpObutton2.ColorBack = System.Drawing.Color.FromArgb(CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(215, Byte), Integer))
        Me.EpObutton2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EpObutton2.Image = CType(resources.GetObject("EpObutton2.Image"), System.Drawing.Image)
        Me.EpObutton2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EpObutton2.ImageAlingMy = System.Drawing.ContentAlignment.MiddleCenter
        Me.EpObutton2.Info = "Create new folder"
        Me.EpObutton2.Location = New System.Drawing.Point(224, 312)
        Me.EpObutton2.Name = "EpObutton2"
        Me.EpObutton2.Ratio = 60
        Me.EpObutton2.RectangleTextBox = False
        Me.EpObutton2.Size = New System.Drawing.Size(35, 23)
        Me.EpObutton2.TabIndex = 14
        Me.EpObutton2.TabStop = False
        Me.EpObutton2.TextAling = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.EpObutton2, "Create new folder")
        Me.EpObutton2.UseBackColorSame = False
        Me.EpObutton2.UseRectangle = True
        Me.EpObutton2.useResolution = False
        '
        'cmnuBrowser
        '
        Me.cmnuBrowser.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Create directory"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "Delete"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "Refresh"
        '
        'lblDirPath
        '
        Me.lblDirPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblDirPath.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.lblDirPath.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lblDirPath.Location = New System.Drawing.Point(0, 304)
        Me.lblDirPath.Name = "lblDirPath"
        Me.lblDirPath.Size = New System.Drawing.Size(224, 32)
        Me.lblDirPath.TabIndex = 11
        Me.lblDirPath.Text = "C:\"
        Me.lblDirPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DriveList1
        '
        Me.DriveList1.BackColor = System.Drawing.Color.White
        Me.DriveList1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DriveList1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DriveList1.FormattingEnabled = True
        Me.DriveList1.Location = New System.Drawing.Point(8, 5)
        Me.DriveList1.Name = "DriveList1"
        Me.DriveList1.Size = New System.Drawing.Size(115, 21)
        Me.DriveList1.TabIndex = 16
        '
        'EPOfolder
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.ContextMenu = Me.cmnuBrowser
        Me.Controls.Add(Me.DriveList1)
        Me.Controls.Add(Me.EpObutton1)
        Me.Controls.Add(Me.EpObutton2)
        Me.Controls.Add(Me.lblDirPath)
        Me.Controls.Add(Me.TreeView1)
        Me.Name = "EPOfolder"
        Me.Size = New System.Drawing.Size(320, 336)
        Me.ResumeLayout(False)

    End Sub

End Class
