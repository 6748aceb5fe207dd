' Wraps an inner masked text box in a user control that paints its own rounded background and
' changes colour with focus. OnPaint always redraws through DrawElipse with the stored pColor and
' pRatio, so the colour stored last is the one each repaint shows. Entering the inner box sets
' Active, which stores the shared active colour, and leaving it calls UnActive, which stores the
' inactive one. Text set on the control is copied into the inner box and announced through
' OnTextChangedLORVATRO. Load places the inner box inside the shape.
Imports MAIN.VAR

Public Class LORVATROMaskedTextBoxRC

    Private pUseResolution As Boolean
    Private pRectangle As Boolean
    Private pActive As Boolean = False
    Private pBorderStyle As System.Windows.Forms.BorderStyle

    ''' <summary>
    ''' Corner size as a percent of the control height; DrawElipse takes it as a Byte, so the value
    ''' must stay within 0 to 255.
    ''' </summary>
    Private pRatio As Integer = 50
    Private pChar As Char
    ''' <summary>
    ''' The colour OnPaint redraws with; it stays White until the Color setter, Active set to True,
    ''' or UnActive replaces it.
    ''' </summary>
    Private pColor As System.Drawing.Color = System.Drawing.Color.White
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
            ' OnPaint can take Nothing because it never reads its argument, so this repaints at
            ' once.
            Me.OnPaint(Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Fills a rounded rectangle from a circle of diameter Height*ratio/100 in each corner plus
    ''' three rectangles joining them, all pulled inward by depression. With Height 40, Width 200
    ''' and ratio 50, the diameter is 20, x is 180 and y is 20. That gives circles at (0,0),
    ''' (179,0), (0,19) and (179,19), a middle band (0,10,200,20), and top and bottom bands
    ''' (10,0,180,10) and (10,30,180,10).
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
        ' Drawing on a Graphics made from the window handle, not from paint arguments, lets the
        ' setters call this outside a paint cycle.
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
        Me.TextBox.BackColor = myColor
        brush.Dispose()
        graph.Dispose()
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
    ''' Ignores e and skips the base OnPaint, so Paint handlers on this control are not raised.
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
            ' Only True, outside the designer, changes anything visible; False just stores the
            ' flag, and UnActive is what restores the inactive colour. The closing Color
            ' assignment stores the active colour in pColor so later repaints keep it, and it
            ' draws the shape a second time.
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
    ''' The base OnTextChanged is not called, so the control's TextChanged event is not raised.
    ''' Listeners get OnTextChangedLORVATRO, whose sender is always Nothing.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        TextBox.Text = Me.Text
        RaiseEvent OnTextChangedLORVATRO(Nothing, e)
    End Sub


    ''' <summary>
    ''' Example: Width 200, Height 40 and an inner box 20 high give X = 14, Y = 10 and Width = 200 -
    ''' 0.14*200 = 172, which leaves 14 pixels on each side. Math.Round sends halves to the even
    ''' number.
    ''' </summary>
    Private Sub LORVATROMaskedTextBoxRC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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


    ''' <summary>
    ''' Returns the stored value rather than reading the inner box, so the two agree only when the
    ''' character is set through this property.
    ''' </summary>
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
    ''' Reads and writes the inner box directly, so it neither updates this control's Text nor
    ''' passes through its OnTextChanged.
    ''' </summary>
    Public Property Caption() As String
        Get
            Return TextBox.Text
        End Get
        Set(ByVal Value As String)
            TextBox.Text = Value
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
