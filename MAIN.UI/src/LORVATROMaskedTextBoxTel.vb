' Embeds an inner masked text box in a user control that paints a rounded background in a colour
' that follows focus. The stored pColor and pRatio drive every OnPaint through DrawElipse, and
' Color, Active and UnActive change what later repaints show by replacing pColor. Focus entering
' the inner box turns Active on with the shared active colour, and focus leaving calls UnActive
' for the inactive colour. Text set on the control is copied to the inner box and reported through
' OnTextChangedLORVATRO, while Load sizes and centres the inner box.
Imports MAIN.VAR

Public Class LORVATROMaskedTextBoxTel

    Private pUseResolution As Boolean
    Private pRectangle As Boolean
    Private pActive As Boolean = False
    Private pBorderStyle As System.Windows.Forms.BorderStyle

    ''' <summary>
    ''' Corner diameter as a percent of the control height; DrawElipse receives it as a Byte, so it
    ''' has to lie within 0 to 255.
    ''' </summary>
    Private pRatio As Integer = 50
    Private pChar As Char
    ''' <summary>
    ''' Colour used by every OnPaint; it begins as White and is replaced by Color, by Active set to
    ''' True, or by UnActive.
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
            ' Calls OnPaint directly with Nothing, which works because OnPaint never touches its
            ' argument.
            Me.OnPaint(Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Draws a circle of diameter Height*ratio/100 in each corner and three rectangles between
    ''' them, inset by depression, to form a rounded rectangle. Height 20, Width 120 and ratio 50
    ''' give diameter 10, x 110 and y 10. The circles land at (0,0), (109,0), (0,9) and (109,9),
    ''' with a middle band (0,5,120,10) and top and bottom bands (5,0,110,5) and (5,15,110,5).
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
        ' Painting through a Graphics from the window handle lets the property setters redraw
        ' without a paint event.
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
    ''' The arguments are not read and the base OnPaint is skipped, so Paint subscribers of this
    ''' control are not raised.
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
            ' Only a True value outside the designer recolours anything; False merely records the
            ' flag. The final Color assignment keeps the active colour in pColor for later
            ' repaints and draws the shape again.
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
    ''' The base OnTextChanged is skipped, so TextChanged never fires. Listeners use
    ''' OnTextChangedLORVATRO, whose sender is always Nothing.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        TextBox.Text = Me.Text
        RaiseEvent OnTextChangedLORVATRO(Nothing, e)
    End Sub


    ''' <summary>
    ''' Example: Width 150, Height 30 and an inner box 20 high give X = Round(10.5) = 10 (halves go
    ''' to even), Y = 5 and Width = 150 - 21 = 129, leaving 10 pixels on the left and 11 on the
    ''' right.
    ''' </summary>
    Private Sub LORVATROMaskedTextBoxTel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
    ''' The getter gives back the stored character, not the inner box's, so both match only when set
    ''' through this property.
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
    ''' Works on the inner box's text directly, without touching this control's Text or its
    ''' OnTextChanged.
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
