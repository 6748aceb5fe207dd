' Hosts an inner masked text box inside a user control that draws a rounded background and
' recolours itself with focus. Its Caption treats blank input as zero. OnPaint redraws through
' DrawElipse using the stored pColor and pRatio, so the colour last stored by Color, Active or
' UnActive is what every repaint shows. When focus enters the inner box, Active switches to the
' shared active colour, and leaving calls UnActive for the inactive one. Text assigned to the
' control is mirrored into the inner box and reported by OnTextChangedLORVATRO, and Load positions
' the inner box within the shape.
Imports MAIN.VAR

Public Class LORVATROMaskedTextBoxSuma

    Private pUseResolution As Boolean
    Private pRectangle As Boolean
    Private pActive As Boolean = False
    Private pBorderStyle As System.Windows.Forms.BorderStyle

    ''' <summary>
    ''' Percent of the control height used as the corner diameter; it reaches DrawElipse as a Byte,
    ''' so it must fit within 0 to 255.
    ''' </summary>
    Private pRatio As Integer = 50
    Private pChar As Char
    Private pColor As System.Drawing.Color = System.Drawing.Color.White
    ''' <summary>
    ''' Side margin for the inner box as a percent of the control width, applied in Load.
    ''' </summary>
    Private insetPercent As Integer = 7
    Private pCanBeBlank As Boolean = True
    Private pIsEmail As Boolean = False

    Public Event OnTextChangedLORVATRO(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.BackColor = EPOcolors.backColorControls
    End Sub

    Public Property Color() As System.Drawing.Color
        Get
            Return pColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            pColor = Value
            TextBox.BackColor = pColor
            ' Nothing is passed because OnPaint does not use its argument; the shape is redrawn
            ' immediately.
            Me.OnPaint(Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Builds the rounded shape from four corner circles of diameter Height*ratio/100 and three
    ''' filling rectangles, each moved inward by depression. Example with Height 30, Width 100 and
    ''' ratio 60: the diameter is 18, x is 82 and y is 12. Circles sit at (0,0), (81,0), (0,11) and
    ''' (81,11), the middle band is (0,9,100,12), and the top and bottom bands are (9,0,82,9) and
    ''' (9,21,82,9).
    ''' </summary>
    Private Sub DrawElipse(ByVal myColor As System.Drawing.Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim ratio2 As Double
        Dim brush As New System.Drawing.SolidBrush(myColor)
        Dim x As Double
        Dim y As Double
        Dim graph As System.Drawing.Graphics
        Dim bounds As System.Drawing.Rectangle
        Dim damount As Double
        ratio2 = (Me.Height * ratio) / 100

        x = Me.Width - ratio2
        y = Me.Height - ratio2

        damount = depression
        Dim h As System.IntPtr
        h = Me.Handle
        ' The window-handle Graphics lets Color and Active repaint outside a paint cycle; it is
        ' disposed, along with the brush, before the inner box is recoloured.
        graph = System.Drawing.Graphics.FromHwnd(h)


        bounds = New System.Drawing.Rectangle(0 + damount, 0 + damount, ratio2, ratio2)
        graph.FillPie(brush, bounds, 0, 360)
        bounds = New System.Drawing.Rectangle(x - damount - 1, 0 + damount, ratio2, ratio2)
        graph.FillPie(brush, bounds, 0, 360)
        bounds = New System.Drawing.Rectangle(0 + damount, y - damount - 1, ratio2, ratio2)
        graph.FillPie(brush, bounds, 0, 360)
        bounds = New System.Drawing.Rectangle(x - damount - 1, y - damount - 1, ratio2, ratio2)
        graph.FillPie(brush, bounds, 0, 360)
        bounds = New System.Drawing.Rectangle(0 + damount, ratio2 / 2 + damount, x + ratio2 - (2 * damount), y - (2 * damount))
        graph.FillRectangle(brush, bounds)
        bounds = New System.Drawing.Rectangle(ratio2 / 2 + damount, 0 + damount, x - (2 * damount), ratio2 / 2)
        graph.FillRectangle(brush, bounds)
        bounds = New System.Drawing.Rectangle(ratio2 / 2 + damount, y + ratio2 / 2 - damount, x - (2 * damount), ratio2 / 2)
        graph.FillRectangle(brush, bounds)
        graph.Dispose()
        brush.Dispose()
        Me.TextBox.BackColor = myColor
    End Sub

    ''' <summary>
    ''' Changes the Ratio of the Elipse
    ''' </summary>
    Public Property Ratio() As Integer
        Get
            Return pRatio
        End Get
        Set(ByVal Value As Integer)
            pRatio = Value
        End Set
    End Property

    ''' <summary>
    ''' The PaintEventArgs are unused and the base OnPaint is not called, so Paint handlers never
    ''' run for this control.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Me.DrawElipse(pColor, pRatio, 0)
    End Sub

    Private Sub TextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.Enter
        Me.Active = True
    End Sub

    Public Property Active() As Boolean
        Get
            Return pActive
        End Get
        Set(ByVal Value As Boolean)
            ' Setting False only stores the flag; the inactive look comes from UnActive on leave.
            ' Assigning Color last puts the active colour into pColor so repaints keep it, which
            ' redraws the shape once more.
            pActive = Value
            If Not Me.DesignMode And pActive Then
                Me.TextBox.BackColor = EPOcolors.background(EPOcolors.enm.active)
                Me.DrawElipse(EPOcolors.background(EPOcolors.enm.active), Me.pRatio, 0)
                Me.Color = EPOcolors.background(EPOcolors.enm.active)
            End If
        End Set
    End Property

    Private Sub TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.Leave
        Me.UnActive()
    End Sub
    ''' <summary>
    ''' pColor is set to the inactive colour here, so a later OnPaint keeps drawing it.
    ''' </summary>
    Private Sub UnActive()
        If Not Me.DesignMode Then
            Me.pActive = False
            Me.pColor = EPOcolors.background(EPOcolors.enm.unactive)
            Me.TextBox.BackColor = EPOcolors.background(EPOcolors.enm.unactive)
            Me.DrawElipse(EPOcolors.background(EPOcolors.enm.unactive), Me.pRatio, 0)
        End If
    End Sub

    ''' <summary>
    ''' The base OnTextChanged is not called, so TextChanged is not raised. Listeners use
    ''' OnTextChangedLORVATRO, whose sender is always Nothing.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        TextBox.Text = Me.Text
        RaiseEvent OnTextChangedLORVATRO(Nothing, e)
    End Sub


    ''' <summary>
    ''' Example: Width 300, Height 50 and an inner box 20 high give X = 21, Y = 15 and Width = 300 -
    ''' 0.14*300 = 258.
    ''' </summary>
    Private Sub LORVATROMaskedTextBoxSuma_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox.Text = Me.Text
        TextBox.BackColor = Me.pColor
        Dim locationPoint As New Point
        With TextBox
            ' Ubica el textbox en la parte izquierda y el alto centrado usando un 7% de la parte izquierda
            locationPoint.X = Math.Round((Me.Width * Me.insetPercent / 100), 0)
            locationPoint.Y = Math.Round((Me.Height / 2) - (TextBox.Height / 2), 0)
            .Location = locationPoint
            .Width = Me.Width - (2 * Me.insetPercent / 100) * Me.Width
        End With

    End Sub


    Public Property PasswordChar() As Char
        Get
            Return pChar
        End Get
        Set(ByVal Value As Char)
            pChar = Value
            TextBox.PasswordChar = pChar
        End Set
    End Property

    Public Property TextAling() As System.Windows.Forms.HorizontalAlignment
        Get
            Return TextBox.TextAlign
        End Get
        Set(ByVal Value As System.Windows.Forms.HorizontalAlignment)
            TextBox.TextAlign = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading can change the box: blank or all-space text is replaced by "0" (the Integer 0
    ''' converted to text) and stays there. Otherwise surrounding spaces are removed only from the
    ''' returned value. Example: "  12 " returns "12", while "   " becomes and returns "0".
    ''' </summary>
    Public Property Caption() As String
        Get
            ' Si no se ingresa valor se asigna cero.
            If TextBox.Text.Trim = "" Or TextBox.Text Is Nothing Then TextBox.Text = 0
            Return TextBox.Text.Trim
        End Get
        Set(ByVal Value As String)
            ' Stores the value already trimmed, matching the trimmed text the getter returns.
            TextBox.Text = Value.Trim
        End Set
    End Property

    '****************************** START \ HANDLE EVENTS OF OBJECT

    Private Sub MaskedTextBox1_MaskInputRejected( _
        ByVal sender As Object, _
        ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs _
    ) Handles TextBox.MaskInputRejected
    End Sub

    '******************************* END \ TO HANDLE EVENTS OF OBJECT

End Class
