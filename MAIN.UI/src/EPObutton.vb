''' <summary>
''' Draws a rounded, filled button surface on the control's window and shows the caption in Label1,
''' which sits on top of it. Each surface draw is two DrawElipse passes: an outline colour at
''' depression 0, then the fill colour inset by one pixel, leaving a one-pixel border. OnPaint,
''' OnMouseUp and DrawRectangle all repeat this pair and then reset BackColor from UseBackColorSame
''' and ColorBack. Mouse events on Label1 are forwarded to the control's own handlers, so pressing
''' shifts the label one pixel and a click on either raises myClick. The control also subscribes to
''' the shared resolution event so useResolution can rescale it.
''' </summary>
Public Class EPObutton

    Private pCaption As String
   
    Private pCaptionBoolean As Boolean = True

    ''' <summary>
    ''' Horizontal margin of Label1, as a percentage of the control's width on each side, applied in
    ''' EPObutton_Load.
    ''' </summary>
    Private insetPercent As Integer = 10

    ''' <summary>
    ''' Corner diameter as a percentage of Height, passed to DrawElipse; it must stay within 0–255
    ''' to fit the Byte parameter.
    ''' </summary>
    Private pRatio As Integer = 25
    Private pFlatStyle As FlatStyle
    Private pUseResolution As Boolean
    Private pRectangle As Boolean
    Private pInfo As String = Nothing
    Dim f As frmInfo
    Private pColor As Color = EPOcolors.backColorControls
    ''' <summary>
    ''' Outline colour drawn beneath the fill when UseRectangle is on.
    ''' </summary>
    Private pColor2 As Color = EPOcolors.backColorControlsDark
    ''' <summary>
    ''' Last mouse position within the control, recorded only while UseRectangle is on.
    ''' </summary>
    Private pMouse As Point
    Private pUseRectangle As Boolean = True
    '''EVENT
    Event myClick(sender As Object, e As EventArgs)
    Private pUseBackColorSame As Boolean = False
    ''' <summary>
    ''' Control background used by OnPaint whenever UseBackColorSame is off.
    ''' </summary>
    Private pColorBack As Color = Color.FromArgb(215, 215, 215)
    Private pTextAling As System.Drawing.ContentAlignment = ContentAlignment.MiddleCenter
    Private pImageAling As System.Drawing.ContentAlignment = ContentAlignment.MiddleCenter

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Label1.ForeColor = EPOcolors.ForeColor
        Me.Label1.BackColor = pColor
        ' The label starts out showing the control's Name until Caption is set.
        Caption = Me.Name
        AddHandler ClassSharedVariables.onChangeResolutionCons, AddressOf Me.onChangeResolutionCons
        ' The shared event keeps a reference to this instance, so the handler is removed when the
        ' control is disposed.
        AddHandler Me.Disposed, AddressOf Me.releaseResolutionHandler
    End Sub

    Private Sub releaseResolutionHandler(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler ClassSharedVariables.onChangeResolutionCons, AddressOf Me.onChangeResolutionCons
    End Sub

    Public Property TextAling() As System.Drawing.ContentAlignment
        Get
            TextAling = pTextAling
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            pTextAling = Value
            Me.Label1.TextAlign = Value
        End Set
    End Property

    Public Property ImageAlingMy() As System.Drawing.ContentAlignment
        Get
            ImageAlingMy = pImageAling
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            pImageAling = Value
            Me.Label1.ImageAlign = Value
        End Set
    End Property


    Public Property UseBackColorSame() As Boolean
        Get
            UseBackColorSame = pUseBackColorSame
        End Get
        Set(ByVal Value As Boolean)
            pUseBackColorSame = Value
        End Set
    End Property

    Public Property Color() As System.Drawing.Color
        Get
            Color = pColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            pColor = Value

            ' With UseBackColorSame off, the new colour shows only at the next OnPaint or
            ' DrawRectangle.
            If pUseBackColorSame Then
                Me.BackColor = Value
            End If


        End Set
    End Property

    Public Property UseRectangle() As Boolean
        Get
            UseRectangle = pUseRectangle
        End Get
        Set(ByVal Value As Boolean)
            pUseRectangle = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills a rounded rectangle from four corner circles and three rectangles, using a Graphics
    ''' made from the window handle, so it can draw outside OnPaint. depression insets every shape
    ''' by that many pixels. Example: Width 100, Height 40, ratio 25 gives coord1 10, newstart1 90,
    ''' newstart2 30, circles at (0,0), (89,0), (0,29) and (89,29), a 100×30 body from y 5, and 90×5
    ''' strips at the top and bottom.
    ''' </summary>
    Private Sub DrawElipse(ByVal myColor As Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim g As IntPtr = New IntPtr
        Dim coord1 As Double
        Dim pb As New SolidBrush(myColor)

        ' CInt rounds half to even, so 2.5 becomes 2.
        coord1 = CInt(Me.Height * ratio / 100)

        Dim newstart1 As Double = Me.Width - coord1
        Dim newstart2 As Double = Me.Height - coord1
        Dim shadoweffect As Double = depression

        Dim g2 As Graphics
        g = Me.Handle
        g2 = Drawing.Graphics.FromHwnd(g)

        ' A zero diameter, from ratio 0 or a zero Height, draws nothing.
        If coord1 = 0 Then
        Else
            Dim r1 As Rectangle = New Rectangle(0 + shadoweffect, 0 + shadoweffect, coord1, coord1)
            g2.FillPie(pb, r1, 0, 360)
            Dim r2 As Rectangle = New Rectangle(newstart1 - shadoweffect - 1, 0 + shadoweffect, coord1, coord1)
            g2.FillPie(pb, r2, 0, 360)
            Dim r3 As Rectangle = New Rectangle(0 + shadoweffect, newstart2 - shadoweffect - 1, coord1, coord1)
            g2.FillPie(pb, r3, 0, 360)
            Dim r4 As Rectangle = New Rectangle(newstart1 - shadoweffect - 1, newstart2 - shadoweffect - 1, coord1, coord1)
            g2.FillPie(pb, r4, 0, 360)

            Dim rectangulo As Rectangle = New Rectangle(0 + shadoweffect, coord1 / 2 + shadoweffect, newstart1 + coord1 - 2 * shadoweffect, newstart2 - 2 * shadoweffect)
            g2.FillRectangle(pb, rectangulo)

            Dim rectangulo2 As Rectangle = New Rectangle(coord1 / 2 + shadoweffect, 0 + shadoweffect, newstart1 - 2 * shadoweffect, coord1 / 2)
            g2.FillRectangle(pb, rectangulo2)

            Dim rectangulo3 As Rectangle = New Rectangle(coord1 / 2 + shadoweffect, newstart2 + coord1 / 2 - shadoweffect, newstart1 - 2 * shadoweffect, coord1 / 2)
            g2.FillRectangle(pb, rectangulo3)
        End If
        pb.Dispose()
        g2.Dispose()

    End Sub

    Property ColorBack() As Color
        Get
            ColorBack = pColorBack
        End Get
        Set(ByVal Value As Color)
            pColorBack = Value
        End Set
    End Property

    Property Ratio() As Integer
        Get
            Ratio = pRatio
        End Get
        Set(ByVal Value As Integer)
            pRatio = Value
        End Set
    End Property

    Public Property useResolution() As Boolean
        Get
            useResolution = pUseResolution
        End Get
        Set(ByVal Value As Boolean)
            pUseResolution = Value
        End Set
    End Property
    ''' <summary>
    ''' Scales width, X position and font size down by the factor and leaves Y and Height alone.
    ''' Example: resolution 1.25 turns Width 100 into 80, X 50 into 40 and a 10-point font into 8
    ''' points.
    ''' </summary>
    Private Sub onChangeResolutionCons(ByVal resolution As Double)
        If pUseResolution AndAlso Not Me.DesignMode Then
            Dim newPosition As New Point
            Me.Width = Me.Width / resolution
            newPosition.X = (Me.Location.X / resolution)
            newPosition.Y = Me.Location.Y
            ' The font is rebuilt with the same name and a regular style at the divided size.
            Dim f As New Font(Me.Font.Name, Me.Font.Size / resolution, FontStyle.Regular, GraphicsUnit.Point, Byte.MinValue + 238)
            Me.Font = f
            Me.Location = newPosition
        End If

    End Sub

    ''' <summary>
    ''' MyBase.OnPaint is not called, so the Paint event is not raised for this control.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If pUseRectangle Then
            ' Draws the outline pass, which the inset fill pass below leaves as a one-pixel
            ' border.
            DrawElipse(pColor2, pRatio, 0)

        End If
        DrawElipse(pColor, pRatio, 1)
        Me.Label1.BackColor = pColor
        If pUseBackColorSame Then
            Me.BackColor = pColor
        Else
            Me.BackColor = pColorBack
        End If
    End Sub

    Public Property Caption() As String
        Get
            Caption = pCaption
        End Get
        Set(ByVal Value As String)
            pCaption = Value
            Label1.Text = pCaption
        End Set
    End Property


    ''' <summary>
    ''' Pressing shifts the label one pixel right and down for a pressed look. MyBase is not called,
    ''' so the control's own MouseDown event is not raised.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim newlocation As Point = Label1.Location
        newlocation.X += 1
        newlocation.Y += 1
        Me.Label1.Location = newlocation
    End Sub
    ''' <summary>
    ''' Moves the label back by the same pixel and redraws the outline in the darker colour. Any
    ''' drawing error is written to the debug output and not rethrown.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim newlocation As Point = Label1.Location
        newlocation.X -= 1
        newlocation.Y -= 1
        Me.Label1.Location = newlocation
        Try
            If pUseRectangle Then
                DrawElipse(EPOcolors.backColorControlsDarkPlus, pRatio, 0)
            End If
            DrawElipse(pColor, pRatio, 1)
            Label1.BackColor = pColor
            If pUseBackColorSame Then
                Me.BackColor = pColor

            End If
        Catch
            System.Diagnostics.Debug.WriteLine(Err.Description)

        End Try
    End Sub
    ''' <summary>
    ''' The label covers most of the control, so its mouse-down and mouse-up are routed through the
    ''' control's overrides.
    ''' </summary>
    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown
        OnMouseDown(e)
    End Sub
    Private Sub Label1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp
        OnMouseUp(e)
    End Sub
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        ' sender is Label1 here and the control itself in UserControl3_Click, so handlers can't
        ' assume either one.
        RaiseEvent myClick(sender, e)
    End Sub

    Private Sub UserControl3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        RaiseEvent myClick(sender, e)
    End Sub

    Private Sub Label1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        Me.ForeColor = Color.Blue
        ' While ClassSharedVariables.OPEN is set, f follows the pointer at an offset of 10 pixels
        ' right and 30 pixels down. The position adds the shared Location, this control's Location
        ' and the pointer position inside the label.
        If ClassSharedVariables.OPEN Then
            Try


                Dim newlocation As Point = Me.Location
                newlocation.X = ClassSharedVariables.Location.X + Me.Location.X + e.X + 10
                newlocation.Y = ClassSharedVariables.Location.Y + Me.Location.Y + e.Y + 30
                f.Location = newlocation
            Catch
                System.Diagnostics.Debug.WriteLine(Err.Description)

            End Try
        End If
        ' Raises the control's MouseMove, which also runs EPObutton_MouseMove. ForeColor is
        ' already blue by then, so the saved colour is not overwritten.
        OnMouseMove(e)
    End Sub

    Property RectangleTextBox() As Boolean
        Get
            RectangleTextBox = pRectangle
        End Get
        Set(ByVal Value As Boolean)
            pRectangle = Value
            ' Redraws immediately instead of waiting for the next paint.
            DrawRectangle(pRectangle)
        End Set
    End Property

    ''' <summary>
    ''' When draw is True, the outline uses the darker colour from OnMouseUp. Otherwise pColor2 is
    ''' drawn only when pRectangle is set, which is never the case when this is called from the
    ''' RectangleTextBox setter with False.
    ''' </summary>
    Sub DrawRectangle(ByVal draw As Boolean)
        If draw Then
            DrawElipse(EPOcolors.backColorControlsDarkPlus, pRatio, 0)
            DrawElipse(pColor, pRatio, 1)

        Else
            If pRectangle Then
                DrawElipse(pColor2, pRatio, 0)
            End If
            DrawElipse(pColor, pRatio, 1)

        End If
        Me.Label1.BackColor = pColor

        If pUseBackColorSame Then
            Me.BackColor = pColor
        End If
    End Sub


 
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        If pUseRectangle Then
            pMouse.X = e.X
            pMouse.Y = e.Y
        End If
        ' Calling the base raises MouseMove, which triggers EPObutton_MouseMove.
        MyBase.OnMouseMove(e)

    End Sub

    Public Property FlatStyle() As FlatStyle
        Get
        End Get
        Set(ByVal Value As FlatStyle)
        End Set
    End Property

    Public Property Image() As Image
        Get
            Image = Label1.Image
        End Get
        Set(ByVal Value As Image)
            Label1.Image = Value
        End Set
    End Property

    Public Property ImageAlign() As System.Drawing.ContentAlignment
        Get
            ImageAlign = Label1.ImageAlign
        End Get
        Set(ByVal Value As System.Drawing.ContentAlignment)
            Label1.ImageAlign = Value
        End Set
    End Property

    Public Property Info() As String
        Get
            Info = pInfo
        End Get
        Set(ByVal Value As String)
            pInfo = Value
        End Set
    End Property

    Private Sub EPObutton_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim newPoint As Point 'centra el label
        newPoint = New Point
        ' Example: a 100×40 control with a 20-pixel-high label puts the label at (10, 10) with a
        ' width of 80.
        newPoint.X = Math.Round(Me.Width * insetPercent / 100, 0)
        newPoint.Y = Math.Round((Me.Height / 2) - (Label1.Height / 2), 0)
        Label1.Location = newPoint
        Label1.Width = Me.Width - ((2 * insetPercent / 100) * Me.Width)
    End Sub
    ''' <summary>
    ''' Colour that ForeColor returns to when the mouse leaves.
    ''' </summary>
    Dim pForeColor As Color
    Private Sub EPObutton_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Saves the colour only when it isn't already blue, so repeated moves don't store blue as
        ' the colour to restore.
        If Me.ForeColor <> Color.Blue Then
            pForeColor = Me.ForeColor
            Me.ForeColor = Color.Blue

        End If
    End Sub

    Private Sub EPObutton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        Me.ForeColor = pForeColor
    End Sub
End Class
