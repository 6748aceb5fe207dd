' A ComboBox that paints its own rounded look over the native control by catching WM_PAINT after
' the base window procedure has drawn. The body colour is held in _color, which focus and enabled
' changes switch. WndProc reads _color on every message to keep BackColor in step, fills the body
' with it and fills the uncovered corners with ColorBB. ComboVisible chooses between a shape with
' a drop-down button and arrow on the right and one rounded on all four corners. Setters and focus
' handlers call Invalidate so the next WM_PAINT redraws with the new state.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging


Public Class EPOcombobox
    Inherits ComboBox

    Dim _colorBB As Color = color.FromArgb(203, 219, 234)
    Public BorderBrush As Brush = New SolidBrush(_colorBB)
    Dim ArrowBrush As Brush = New SolidBrush(color.Blue)
    ''' <summary>
    ''' Drop-button fill used by WndProc; it is replaced whenever ButtonColor is set.
    ''' </summary>
    Dim DropButtonBrush As Brush = New SolidBrush(color.FromArgb(165, 195, 231))
    Private _ButtonColor As Color = color.FromArgb(163, 193, 228)
    ''' <summary>
    ''' Current body fill. The focus and EnabledChanged handlers overwrite it, so a value set
    ''' through Color lasts only until the next focus or enabled change.
    ''' </summary>
    Dim _color As Color = color.White
    ''' <summary>
    ''' True draws the drop-button layout; False draws a plain box with all four corners rounded and
    ''' no button.
    ''' </summary>
    Private pComboVisible As Boolean = True
    Private pmyName As String = "TEST"
    Public Property myName() As String
        Get
            Return pmyName
        End Get
        Set(ByVal value As String)
            pmyName = value
        End Set
    End Property

#Region "properties"
    Public Property ButtonColor() As Color
        Get
            Return _ButtonColor
        End Get
        Set(ByVal Value As Color)
            _ButtonColor = Value
            ' The brush is rebuilt here because WndProc paints with DropButtonBrush, not with
            ' _ButtonColor.
            DropButtonBrush = New SolidBrush(ButtonColor)
            Me.Invalidate()
        End Set
    End Property
    Public Property ColorBB() As Color
        Get
            Return _colorBB
        End Get
        Set(ByVal Value As Color)
            ' WndProc builds its border brush from _colorBB on every paint, so the new value shows
            ' on the next repaint.
            _colorBB = Value
        End Set
    End Property
    Public Property ComboVisible() As Boolean
        Get
            Return pComboVisible
        End Get
        Set(ByVal value As Boolean)
            pComboVisible = value
        End Set
    End Property
    Public Property Caption() As String
        Get
            Return Text
        End Get
        Set(ByVal value As String)
            Text = value
        End Set
    End Property

    Public Property Color() As Color
        Get
            Return _color
        End Get
        Set(ByVal Value As Color)
            _color = Value
        End Set
    End Property
#End Region

#Region "overrride"
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The base procedure runs first so the native combo has drawn before the custom shape is
        ' painted over it; BackColor is reapplied on every message, not only on paints.
        MyBase.WndProc(m)
        Me.BackColor = _color
        Const WM_PAINT As Integer = 15
        Select Case m.Msg
            Case WM_PAINT
                ' Create a Graphics object.
                Dim g As Graphics = Me.CreateGraphics()

                Dim Depression As Integer = 0

                'Create a new path
                Dim gp As GraphicsPath

                Dim myBrush = New SolidBrush(_color)
                ' Half the control height, used as the corner circle diameter: Height 20 gives
                ' ratio 10, hr = Width − 10 and hv = 10. Fractional values are rounded when passed
                ' to Rectangle.
                Dim ratio As Double = Me.Height * 50 / 100
                Using bbBrush As New SolidBrush(_colorBB)
                    ' The whole client area is filled in the border colour first, so it stays
                    ' visible only where the body shapes do not cover it, outside the corner
                    ' circles.
                    g.FillRectangle(bbBrush, Me.ClientRectangle)
                End Using
                Dim hr = Me.Width - ratio
                Dim hv = Me.Height - ratio
                If pComboVisible = True Then
                    '   topleft
                    Dim a As New Rectangle(0, 0, ratio, ratio)
                    g.FillPie(myBrush, a, 0.0F, 360.0F)
                    '   bottom left 
                    Dim d As New Rectangle(0 + Depression, hv - Depression - 1, ratio, ratio)
                    g.FillPie(myBrush, d, 0, 360)


                    '  Middle rectangle
                    Dim b As Rectangle
                    ' With Height 20 this is (0, 5, Width, 10), the full-width band between the
                    ' circle centres. The top and bottom bands start at x = 5, so only the left
                    ' corners come out rounded.
                    b = New Rectangle(0 + Depression, ratio / 2 + Depression, hr + ratio - (2 * Depression), hv - (2 * Depression))
                    g.FillRectangle(myBrush, b)
                    '  Top Rectangle
                    Dim X As Rectangle
                    X = New Rectangle(ratio / 2 + Depression, 0 + Depression, hr + (ratio / 2), ratio / 2)
                    g.FillRectangle(myBrush, X)
                    '  Bottom Rectangle
                    Dim y As Rectangle
                    y = New Rectangle(ratio / 2 + Depression, hv + ratio / 2 - 1, hr + ratio / 2, ratio / 2 + 1)
                    g.FillRectangle(myBrush, y)

                    'ComboDropButton
                    Dim c As New Rectangle(Me.Width - 15, 1, 14, Me.Height - 2)
                    ' A 14-pixel strip at the right edge, inset one pixel top and bottom, covers
                    ' the right end of the body, so this layout needs no right-hand corners.
                    g.FillRectangle(DropButtonBrush, c)

                    gp = New Drawing2D.GraphicsPath
                    ' With Height 20 the points are (W−12, 7.5), (W−4, 7.5) and (W−9, 11.5), a
                    ' downward arrow 8 pixels wide and 4 tall inside the button strip.
                    Dim myPoint As New PointF(Me.Width - 12, (Me.Height - 5) / 2)
                    Dim myPoint2 As New PointF(Me.Width - 4, (Me.Height - 5) / 2)
                    Dim myPoint3 As New PointF(Me.Width - 9, (Me.Height + 3) / 2)
                    gp.AddLine(myPoint, myPoint2)
                    gp.AddLine(myPoint2, myPoint3)
                    g.SmoothingMode = SmoothingMode.HighQuality
                    ' The arrow brush is replaced on each paint so its colour follows DroppedDown:
                    ' highlight text while the list is open, control text otherwise.
                    ArrowBrush.Dispose()
                    If Me.DroppedDown = True Then
                        ArrowBrush = New SolidBrush(System.Drawing.SystemColors.HighlightText)
                    Else
                        ArrowBrush = New SolidBrush(System.Drawing.SystemColors.ControlText)
                    End If
                    g.FillPath(ArrowBrush, gp)
                Else
                    '   topleft
                    Dim a As New Rectangle(0 + Depression, 0 + Depression, ratio, ratio)
                    ' Without a button the body is mirrored: there are circles at the left and
                    ' right corners, and the top and bottom bands are shortened to width hr.
                    g.FillPie(myBrush, a, 0.0F, 360.0F)
                    '   topright
                    Dim b As New Rectangle(hr - Depression - 1, 0 + Depression, ratio, ratio)
                    g.FillPie(myBrush, b, 0, 360)
                    '   bottom left 
                    Dim c As New Rectangle(0 + Depression, hv - Depression - 1, ratio, ratio)
                    g.FillPie(myBrush, c, 0, 360)
                    '   bottom right 
                    Dim de As New Rectangle(hr - Depression - 1, hv - Depression - 1, ratio, ratio)
                    g.FillPie(myBrush, de, 0, 360)
                    '  Middle rectangle
                    Dim q As Rectangle
                    q = New Rectangle(0 + Depression, ratio / 2 + Depression, hr + ratio - (2 * Depression) - 1, hv - (2 * Depression))
                    g.FillRectangle(myBrush, q)

                    Dim r As Rectangle
                    r = New Rectangle(ratio / 2 + Depression, 0 + Depression, hr - (2 * Depression), ratio / 2)
                    g.FillRectangle(myBrush, r)

                    Dim s As Rectangle
                    s = New Rectangle(ratio / 2 + Depression, hv + ratio / 2 - Depression - 1, hr - (2 * Depression), ratio / 2 + 1)
                    g.FillRectangle(myBrush, s)
                End If
                myBrush.Dispose()
                ' gp is created only in the button branch, hence the null check.
                If gp IsNot Nothing Then gp.Dispose()
                g.Dispose()
        End Select
    End Sub
#End Region

#Region "events overrides"
    ''' <summary>
    ''' These overrides do not call the base, so the MouseEnter, MouseLeave and MouseHover events
    ''' are not raised for this control.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
    End Sub


    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        ' Losing focus returns the body to white; Invalidate forces the WM_PAINT that draws it.
        _color = color.White
        Me.Invalidate()
    End Sub
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        ' The focused control is drawn in pale yellow.
        _color = color.FromArgb(255, 240, 148)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseHover(ByVal e As System.EventArgs)
    End Sub
#End Region

#Region "events custom"
    ''' <summary>
    ''' A disabled control gets a grey body. No Invalidate is called here; WndProc applies the new
    ''' value on the next message it handles.
    ''' </summary>
    Private Sub EPOcombobox_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled = True Then
            _color = color.White
        Else
            _color = Color.FromArgb(212, 208, 200)
        End If
    End Sub
#End Region
End Class
