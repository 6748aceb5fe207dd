' A user control that pairs the txtFind text box with the btnFind button. Clicking the button
' opens an open-file, save-file or folder dialog chosen by Type and writes the chosen path into
' txtFind. The text box holds the path, because FileName reads it back on each get, so typed edits
' count too. Setting FileName raises the shared FileNameChanged event. OnPaint and the text box
' Enter and Leave handlers draw a rounded backdrop whose colour follows whether txtFind is active.
Imports System.Windows.Forms
Imports system
Imports system.drawing

Public Class LORVATROFind

    ''' <summary>
    ''' The event is Shared, so one handler list serves every instance and the event carries no
    ''' sender; subscribers cannot tell which control changed.
    ''' </summary>
    Public Shared Event FileNameChanged()

    Private pFileNAme As String
    Private pInitDir As String = Nothing
    Private pRectangle As Boolean
    ''' <summary>
    ''' Used as both the filter pattern and the default extension, so it is expected in the "*.ext"
    ''' form.
    ''' </summary>
    Private pDefaultExt As String = "*.xml"
    Private pRatio As Integer = 60
    Private pCaption As String
    Private pType As eAction

    ''' <summary>
    ''' Values are OpenFolder = 0, OpenFile = 1 and SaveFile = 2. The aliases reuse those values, so
    ''' File and OpenFile compare equal. pType starts at 0, which is OpenFolder.
    ''' </summary>
    Public Enum eAction
        OpenFolder
        OpenFile
        SaveFile
        ' The spellings the option forms use.
        File = OpenFile
        Folder = OpenFolder
    End Enum

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        ' A Type value outside the enum matches no branch, and the click does nothing.
        If Me.Type = eAction.OpenFile Then
            Me.OpenFileDialog()
        ElseIf Me.Type = eAction.OpenFolder Then
            Me.OpenFolderDialog()
        ElseIf Me.Type = eAction.SaveFile Then
            Me.SaveFileDialog()
        End If
    End Sub

#Region "overrides"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Repaints the backdrop in white with no inset; the base OnPaint is not called.
        Me.DrawElipse(System.Drawing.Color.White, Me.pRatio, 0)
    End Sub
#End Region

#Region "properties"
    Public Property DefaultExt() As String
        Get
            Return pDefaultExt
        End Get
        Set(ByVal value As String)
            pDefaultExt = value
        End Set
    End Property

    Private Sub DrawElipse(ByVal myColor As Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim ptr As New IntPtr
        Dim myBrush As New SolidBrush(myColor)
        Dim bc As New SolidBrush(Color.White)
        Dim wc As New SolidBrush(Color.Black)
        ' Corner diameter as a percentage of the height: Height 20 with Ratio 60 gives taille =
        ' 12, hr = Width − 12 and hv = 8.
        Dim taille As Double = Me.Height * ratio / 100
        Dim hr = Me.Width - taille
        Dim hv = Me.Height - taille
        ' Here depression is a percentage of the height, not a pixel inset as in LORVATROElypse.
        Dim offset As Double = Me.Height * depression / 100
        ptr = Me.Handle
        Dim g As Graphics = System.Drawing.Graphics.FromHwnd(ptr)
        '   topleft
        Dim a As New Rectangle(0 + offset, 0 + offset, taille, taille)
        ' Only the left corners get circles. The bands stop at width hr, so the right end of the
        ' shape is square.
        g.FillPie(myBrush, a, 0.0F, 360.0F)
        '   bottom left 
        Dim d As New Rectangle(0 + offset, hv - offset - 1, taille, taille)
        g.FillPie(myBrush, d, 0, 360)

        '  Middle rectangle
        Dim b As Rectangle
        ' In the example with no inset this is (0, 6, Width − 12, 8). The top band below is (6, 0,
        ' Width − 12, 6) and the bottom one is (6, 14, Width − 12, 6).
        b = New Rectangle(0 + offset, taille / 2 + offset, hr - (2 * offset), hv - (2 * offset))
        g.FillRectangle(myBrush, b)
        '  Top Rectangle
        Dim X As Rectangle
        X = New Rectangle(taille / 2 + offset, 0 + offset, hr - (2 * offset), taille / 2)
        g.FillRectangle(myBrush, X)
        '  Bottom Rectangle
        Dim y As Rectangle
        y = New Rectangle(taille / 2 + offset, hv + taille / 2 - offset, hr - (2 * offset), taille / 2)
        g.FillRectangle(myBrush, y)
        g.Dispose()
        myBrush.Dispose()
        bc.Dispose()
        wc.Dispose()

    End Sub

    Public Property Ratio() As Integer
        Get
            Return pRatio
        End Get
        Set(ByVal value As Integer)
            pRatio = value
        End Set
    End Property
#End Region

    Private Sub SaveFileDialog()
        Dim OpenFileDialog As New SaveFileDialog
        ' CheckFileExists is off so that a new file name can be typed.
        OpenFileDialog.CheckFileExists = False
        OpenFileDialog.CheckPathExists = True
        OpenFileDialog.AddExtension = True
        ' The save dialog takes the extension without wildcard or dot, so "*.xml" becomes "xml".
        ' The filter keeps "*.xml", giving "files (*.xml)|*.xml|All files (*.*)|*.*".
        OpenFileDialog.DefaultExt = Me.pDefaultExt.TrimStart("*"c, "."c)
        OpenFileDialog.Filter = "files (" & Me.pDefaultExt & ")|" & Me.pDefaultExt & "|All files (*.*)|*.*"
        If Not Me.InitDir Is Nothing Then
            OpenFileDialog.InitialDirectory = Me.InitDir
        End If
        ' Cancel leaves FileName and the text box unchanged.
        If OpenFileDialog.ShowDialog <> DialogResult.OK Then
            Exit Sub
        End If
        ' Setting the path through FileName raises FileNameChanged.
        Me.FileName = OpenFileDialog.FileName
        Me.txtFind.Text = Me.FileName
    End Sub

    Private Sub OpenFolderDialog()
        Dim dlg As New FolderBrowserDialog()
        dlg.ShowNewFolderButton = False
        Dim result As DialogResult = dlg.ShowDialog

        If result = DialogResult.OK Then
            ' The folder path is written straight into txtFind, so FileNameChanged is not raised
            ' and InitDir is not used for folders.
            txtFind.Text = dlg.SelectedPath
        End If
    End Sub

    Private Sub OpenFileDialog()
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.CheckFileExists = True
        OpenFileDialog.CheckPathExists = True
        OpenFileDialog.AddExtension = True
        OpenFileDialog.DefaultExt = Me.pDefaultExt
        OpenFileDialog.Filter = "files (" & Me.pDefaultExt & ")|" & Me.pDefaultExt & "|All files (*.*)|*.*"
        If Not Me.InitDir Is Nothing Then
            OpenFileDialog.InitialDirectory = Me.InitDir
        End If
        If OpenFileDialog.ShowDialog <> DialogResult.OK Then
            Exit Sub
        End If

        ' A second existence check after the dialog; if the file is missing, an error box is shown
        ' and the previous FileName is kept.
        If Not System.IO.File.Exists(OpenFileDialog.FileName) Then
            Dim m As New msgboxLORVATRO(msgboxLORVATRO.dlg.err, "File doesn´t exists.", "File is missing") : m.ShowDialog()
        Else
            Me.FileName = OpenFileDialog.FileName
            Me.txtFind.Text = Me.FileName
        End If


    End Sub

    Public Property Caption() As String
        Get
            Return pCaption
        End Get
        Set(ByVal value As String)
            ' Caption and FileName both write txtFind, so the text box shows whichever was set
            ' last. Setting Caption does not raise FileNameChanged.
            pCaption = value
            txtFind.Text = pCaption
        End Set
    End Property
    Public Property FileName() As String
        Get
            ' Re-read from the text box on every get, so text the user typed is returned.
            pFileNAme = txtFind.Text
            Return pFileNAme
        End Get
        Set(ByVal value As String)
            pFileNAme = value
            txtFind.Text = pFileNAme
            RaiseEvent FileNameChanged()
        End Set
    End Property

    Public Property InitDir() As String
        Get
            Return pInitDir
        End Get
        Set(ByVal value As String)
            pInitDir = value
        End Set
    End Property

    Private Sub EPOtextbox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.Enter
        ' Entering the text box recolours it and redraws the backdrop in the same active colour;
        ' Leave returns both to the inactive colour.
        txtFind.BackColor = EPOcolors.background(EPOcolors.enm.active)
        Me.DrawElipse(EPOcolors.background(EPOcolors.enm.active), pRatio, 0)
    End Sub

    Private Sub EPOtextbox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFind.Leave
        txtFind.BackColor = EPOcolors.background(EPOcolors.enm.unactive)
        Me.DrawElipse(EPOcolors.background(EPOcolors.enm.unactive), pRatio, 0)
    End Sub

    Public Property RectangleTextBox() As Boolean
        Get
            Return pRectangle
        End Get
        Set(ByVal value As Boolean)
            pRectangle = value
        End Set
    End Property

    Private Sub EPOtxtFind_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If Me.BackColor.GetHashCode = EPOcolors.background(EPOcolors.enm.active).GetHashCode Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Chooses which dialog Button1_Click opens.
    ''' </summary>
    Public Property Type() As eAction
        Get
            Return pType
        End Get
        Set(ByVal value As eAction)
            pType = value
        End Set
    End Property
End Class
