' Draws a rounded, colored frame behind an inner TextBox and keeps the two in step. Painting goes
' through DrawElipse, which fills the control's window directly, so the fill color follows state:
' the shared active color while the inner box has focus, the unactive color (or the error color
' for a failed e-mail check) after it leaves, and the Color property otherwise. Text is mirrored
' both ways between this control and the inner box, and blank input can be rejected during
' validation. A shared resolution event, subscribed in the constructor and released on disposal,
' scales the width, left position and font.
Imports MAIN.VAR
Public Class EPOtextbox
    Dim pUseResolution As Boolean
    Dim pRectangle As Boolean
    Dim pActive As Boolean
    Dim pBorderStyle As BorderStyle
    ''' <summary>
    ''' Corner size as a percent of the control height; it is passed to DrawElipse's Byte parameter,
    ''' so values above 255 fail on conversion.
    ''' </summary>
    Dim pRatio As Integer = 50
    Dim pChar As Char
    Dim pColor As Drawing.Color = Color.White
    ''' <summary>
    ''' Horizontal margin, as a percent of the control width, left on each side of the inner box at
    ''' load.
    ''' </summary>
    Dim insetPercent As Integer = 7
    Dim pCanBeBlank As Boolean = True
    Dim pIsEmail As Boolean = False
    Dim pColorStart As Drawing.Color = Drawing.Color.White
    Dim pColorStop As Drawing.Color = Drawing.Color.Gray
    Dim pColorStartSelection As Drawing.Color = Drawing.Color.Yellow
    Dim pColorStopSelection As Drawing.Color = Drawing.Color.Gray
    Dim pUseRendering As Boolean
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.BackColor = EPOcolors.backColorControls
        ' The shared event outlives this control, so the handler is removed on Disposed; otherwise
        ' the event would keep the disposed control referenced and keep calling it.
        AddHandler ClassSharedVariables.onChangeResolutionCons, AddressOf Me.onChangeResolutionCons
        AddHandler Me.Disposed, AddressOf Me.releaseResolutionHandler
    End Sub

    Private Sub releaseResolutionHandler(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler ClassSharedVariables.onChangeResolutionCons, AddressOf Me.onChangeResolutionCons
    End Sub

    Public Event OnTextChangedLORVATRO(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Property Color() As Color
        Get
            Return pColor
        End Get
        Set(ByVal Value As Color)
            pColor = Value
            Me.TextBox.BackColor = pColor
            ' Passing Nothing works because DrawElipse paints through a Graphics made from the
            ' window handle, not through the event arguments.
            Me.OnPaint(Nothing)
        End Set
    End Property
    ''' <summary>
    ''' Fills a rounded rectangle: four circles of diameter kEl at the corners, one full-width band
    ''' between the circles' centers, and top and bottom strips between them; depression moves every
    ''' shape inward by that many pixels. Example with width 100, height 20, ratio 50 and depression
    ''' 0: kEl is 10, the circles sit at (0,0), (89,0), (0,9) and (89,9), the band is (0,5,100,10)
    ''' and the strips are (5,0,90,5) and (5,15,90,5). The inner box then takes the same color so it
    ''' blends in.
    ''' </summary>
    Private Sub DrawElipse(ByVal myColor As Drawing.Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim hwnd As IntPtr = Nothing
        Dim myBrush As Drawing.SolidBrush
        Dim kEl As Double
        myBrush = New Drawing.SolidBrush(myColor)
        kEl = Me.Height * ratio / 100
        Dim Width As Double, Height As Double, inc As Double
        Width = Me.Width - kEl
        Height = Me.Height - kEl
        inc = depression
        hwnd = Me.Handle
        Dim graph As Drawing.Graphics = Drawing.Graphics.FromHwnd(hwnd)
        Dim p1 As New Rectangle(0 + inc, 0 + inc, kEl, kEl)
        graph.FillPie(myBrush, p1, 0, 360)
        Dim p2 As New Rectangle(Width - inc - 1, 0 + inc, kEl, kEl)
        graph.FillPie(myBrush, p2, 0, 360)
        Dim p3 As New Rectangle(0 + inc, Height - inc - 1, kEl, kEl)
        graph.FillPie(myBrush, p3, 0, 360)
        Dim p4 As New Rectangle(Width - inc - 1, Height - inc - 1, kEl, kEl)
        graph.FillPie(myBrush, p4, 0, 360)
        Dim p5 As New Rectangle(0 + inc, kEl / 2 + inc, Width + kEl - 2 * inc, Height - 2 * inc)
        graph.FillRectangle(myBrush, p5)
        Dim p6 As New Rectangle(kEl / 2 + inc, 0 + inc, Width - 2 * inc, kEl / 2)
        graph.FillRectangle(myBrush, p6)
        Dim p7 As New Rectangle(kEl / 2 + inc, Height + kEl / 2 - inc, Width - 2 * inc, kEl / 2)
        graph.FillRectangle(myBrush, p7)
        TextBox.BackColor = myColor
        graph.Dispose()
        myBrush.Dispose()
    End Sub
    Private Sub DrawElipseBlank(ByVal myColor As Drawing.Color, Optional ByVal ratio As Byte = 90)
        Dim hwnd As IntPtr = Nothing
        Dim myPen As Drawing.Pen
        Dim kEl As Integer
        myPen = New Drawing.Pen(myColor, 1)
        kEl = Me.Height * ratio / 100
        Dim Width As Integer, Height As Integer
        Width = Me.Width - kEl
        Height = Me.Height - kEl
        hwnd = Me.Handle
        Dim graph As Drawing.Graphics = Drawing.Graphics.FromHwnd(hwnd)
        Dim p1 As New Rectangle(0, 0, kEl, kEl)
        graph.DrawPie(myPen, p1, 180, 90)
        Dim p2 As New Rectangle(Width - 1, 0, kEl, kEl)
        graph.DrawPie(myPen, p2, 0, -90)
        Dim p3 As New Rectangle(0, Height - 1, kEl, kEl)
        graph.DrawPie(myPen, p3, 180, -90)
        Dim p4 As New Rectangle(Width - 1, Height - 1, kEl, kEl)
        graph.DrawPie(myPen, p4, 0, 90)
        graph.DrawLine(myPen, CInt(kEl / 2) + 1, 0, CInt(Width + kEl / 2 - 2), 0)
        graph.DrawLine(myPen, CInt(kEl / 2) + 1, Height + kEl - 1, CInt(Width + kEl / 2 - 1), Height + kEl - 1)
        graph.DrawLine(myPen, 0, CInt(kEl / 2), 0, CInt(Height + kEl / 2))
        graph.DrawLine(myPen, Width + kEl - 1, CInt(kEl / 2), Width + kEl - 1, Height + CInt(kEl / 2))
    End Sub
    Public Property Ratio() As Integer
        Get
            Return pRatio
        End Get
        Set(ByVal value As Integer)
            pRatio = value
        End Set
    End Property
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Ignores e and repaints the whole shape; in design mode the Color property is used even
        ' when pActive is set.
        DrawElipse(If(pActive And Not Me.DesignMode, EPOcolors.background(EPOcolors.enm.active), pColor), pRatio)
    End Sub

    Private Sub TextBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TextBox.MouseMove
    End Sub

    Private Sub TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox.Enter
        Me.Active = True
    End Sub
    Public Property Active() As Boolean
        Get
            Return pActive
        End Get
        Set(ByVal Value As Boolean)
            pActive = Value
            ' Only a true value repaints; setting False just clears the flag, and the unactive
            ' repaint happens in UnActive on Leave.
            If Not Me.DesignMode And pActive Then
                Me.TextBox.BackColor = EPOcolors.background(EPOcolors.enm.active)
                DrawElipse(EPOcolors.background(EPOcolors.enm.active), pRatio)
            End If
        End Set
    End Property

    Private Sub TextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox.Leave
        Me.UnActive()
    End Sub
    ''' <summary>
    ''' Does nothing at all in design mode, not even clearing pActive. Otherwise it repaints in the
    ''' unactive color, then, for e-mail fields, overpaints in the error color when the text has no
    ''' @; an empty text has none, so an empty e-mail field is flagged too.
    ''' </summary>
    Private Sub UnActive()
        If Not Me.DesignMode Then
            pActive = False
            Me.TextBox.BackColor = EPOcolors.background(EPOcolors.enm.unactive)
            DrawElipse(EPOcolors.background(EPOcolors.enm.unactive), pRatio)
            If Me.IsEmail Then
                If Me.TextBox.Text.IndexOf("@") = -1 Then
                    If Not Me.TextBox.Text Is Nothing Then
                        Me.TextBox.BackColor = EPOcolors.colorERROR
                        Me.DrawElipse(EPOcolors.colorERROR, pRatio)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pushes this control's Text into the inner box and re-raises the change with Nothing as
    ''' sender. TextBox_TextChanged copies back the other way; the round trip ends because assigning
    ''' an unchanged Text raises no new change.
    ''' </summary>
    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        TextBox.Text = Me.Text
        RaiseEvent OnTextChangedLORVATRO(Nothing, e)
    End Sub

    Public Property RectangleTextBox() As Boolean
        Get
            Return pRectangle
        End Get
        Set(ByVal Value As Boolean)
            pRectangle = Value
            DrawRectangle(pRectangle)
        End Set
    End Property
    ''' <summary>
    ''' While inactive, paints with the Color property and matches the inner box to it; while
    ''' active, paints with the active color, whose inner back color the Active setter has already
    ''' set.
    ''' </summary>
    Public Sub DrawRectangle(ByVal draw As Boolean)
        If draw Then
            If Not pActive Then
                DrawElipse(Me.Color, pRatio)
                Me.TextBox.BackColor = Me.Color
            Else
                DrawElipse(EPOcolors.background(EPOcolors.enm.active), pRatio)
            End If
        Else
            If Not pActive Then
                DrawElipse(Me.Color, pRatio)
                Me.TextBox.BackColor = Me.Color
            Else
                DrawElipse(EPOcolors.background(EPOcolors.enm.active), pRatio)
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

    Public Property useResolution() As Boolean
        Get
            Return pUseResolution
        End Get
        Set(ByVal Value As Boolean)
            pUseResolution = Value
        End Set
    End Property
    ''' <summary>
    ''' Scales by division: with resolution 1.25, width 200 becomes 160, left 50 becomes 40 and a
    ''' 10-point font becomes 8. Height and top are kept. Math.Round uses banker's rounding here, so
    ''' 2.5 rounds to 2.
    ''' </summary>
    Private Sub onChangeResolutionCons(ByVal resolution As Double)
        If pUseResolution And Not Me.DesignMode Then
            Dim pLocation As New Point
            Me.Width = Math.Round(Me.Width / resolution, 0)
            pLocation.X = Math.Round(Me.Location.X / resolution, 0)
            pLocation.Y = Me.Location.Y
            ' The new font is always regular style, dropping any bold or italic the inner box had.
            Me.TextBox.Font = New Drawing.Font(Me.TextBox.Font.Name, Me.TextBox.Font.Size / resolution, FontStyle.Regular, GraphicsUnit.Point, 238)
            Me.Location = pLocation
        End If
    End Sub

    Public Property BorderStyle() As BorderStyle
        Get
            Return pBorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            pBorderStyle = Value
        End Set
    End Property

    Public Property Multiline() As Boolean
        Get
            Return Me.TextBox.Multiline
        End Get
        Set(ByVal Value As Boolean)
            Me.TextBox.Multiline = Value
        End Set
    End Property

    ''' <summary>
    ''' Centers the inner box vertically and insets it horizontally. Example: width 200, height 30
    ''' and inner height 20 give left 14, top 5 and width 200 - 28 = 172, so 14 pixels remain on
    ''' each side.
    ''' </summary>
    Private Sub EPOtextbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox.Text = Me.Text
        TextBox.BackColor = Me.pColor
        Dim pLocation As New Point
        pLocation.X = Math.Round((Me.Width * insetPercent / 100), 0)
        pLocation.Y = Me.Height / 2 - Me.TextBox.Height / 2
        Me.TextBox.Location = pLocation
        Me.TextBox.Width = Me.Width - 2 * insetPercent / 100 * Me.Width
    End Sub

    Private Sub TextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox.TextChanged
        Me.Text = TextBox.Text
    End Sub

    Public Property Value() As String
        Get
            Return Me.TextBox.Text
        End Get
        Set(ByVal val As String)
            Me.TextBox.Text = val
        End Set
    End Property

    Public Property PasswordChar() As Char
        Get
            Return pChar
        End Get
        Set(ByVal val As Char)
            pChar = val
            Me.TextBox.PasswordChar = pChar
        End Set
    End Property

    Public Property TextAling() As HorizontalAlignment
        Get
            Return Me.TextBox.TextAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            Me.TextBox.TextAlign = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs once: repaints, then disables the timer so later ticks do not repaint again.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.DrawRectangle(True)
        Timer1.Enabled = False
        Timer1.Stop()
    End Sub
    Public Property Caption() As String
        Get
            Return Me.TextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.TextBox.Text = Value
        End Set
    End Property
    Public Property CanBeBlank() As Boolean
        Get
            Return pCanBeBlank
        End Get
        Set(ByVal Value As Boolean)
            pCanBeBlank = Value
        End Set
    End Property

    Public Property IsEmail() As Boolean
        Get
            Return pIsEmail
        End Get
        Set(ByVal Value As Boolean)
            pIsEmail = Value
        End Set
    End Property

    ''' <summary>
    ''' A failed check cancels the focus change, keeping the user in the field, and shows the
    ''' exception text next to this control.
    ''' </summary>
    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox.Validating
        Try
            ZeroValidate()
        Catch ex As Exception
            e.Cancel = True
            Me.ErrorProvider1.SetError(Me, ex.Message)
        End Try
    End Sub
    Private Sub ZeroValidate()
        ' Both empty and Nothing count as blank; whitespace does not.
        If Not CanBeBlank And (Caption = "" Or Caption Is Nothing) Then
            Throw New Exception("This field can not be blank!")
        End If
    End Sub

    Private Sub TextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.Validated
        ' Clears any earlier blank-field message once validation succeeds.
        ErrorProvider1.SetError(Me, "")
    End Sub

    Private Sub TextBox_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.BackColorChanged
    End Sub
End Class
