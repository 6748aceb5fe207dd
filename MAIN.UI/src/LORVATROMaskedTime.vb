' Draws a rounded, colored background behind an inner masked text box and keeps the box's text,
' color and position in step with the outer control. OnPaint, the Color setter and the focus
' handlers all go through DrawElipse, which paints straight onto the control's window handle in
' the current fill color. Entering the box switches to the active background, and leaving it
' switches to the inactive one. Text set on the outer control is copied into the box and reported
' through OnTextChangedLORVATRO, while Load sizes and centers the box inside the painted shape.
Imports System.Drawing.Drawing2D

Public Class LORVATROMaskedTime
    Dim pUseResolution As Boolean
    Dim pRectangle As Boolean
    Dim pActive As Boolean = False
    Dim pBorderStyle As BorderStyle
    ''' <summary>
    ''' Corner diameter as a percent of the control height; it is passed to DrawElipse as a Byte, so
    ''' values outside 0 to 255 fail that conversion.
    ''' </summary>
    Dim pRatio As Integer = 50
    Dim pChar As Char

    Dim pColor As Color = Color.White
    Private insetPercent As Integer = 7
    Dim pCanBeBlank As Boolean = True
    Dim pIsEmail As Boolean = False
    Event OnTextChangedLORVATRO(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.BackColor = EPOcolors.backColorControls
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property Color() As Color
        Get
            Return pColor
        End Get
        Set(ByVal Value As Color)
            pColor = Value
            TextBox.BackColor = pColor
            ' OnPaint ignores its argument, so passing Nothing is enough to repaint at once with
            ' the new color.
            Me.OnPaint(Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Builds the rounded shape from four corner circles of diameter Height*ratio/100 plus three
    ''' rectangles that fill the middle band and the top and bottom strips between the circles;
    ''' depression insets every piece by that many pixels. The box is then given the same color so
    ''' it blends into the shape.
    ''' </summary>
    Private Sub DrawElipse(ByVal myColor As Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim myHandle As IntPtr = IntPtr.Zero
        Dim myBrush As New SolidBrush(myColor)
        ' With Height 20, Width 100 and ratio 50, cantidad is 10, Right is 90 and Bottom is 10, so
        ' the circles sit at (0,0), (89,0), (0,9) and (89,9).
        Dim cantidad As Double = (Height * ratio) / 100
        Dim Right As Double = Me.Width - cantidad
        Dim Bottom As Double = Me.Height - cantidad
        Dim aux As Double = depression
        myHandle = Me.Handle
        ' Drawing through the window handle instead of PaintEventArgs is what lets callers pass
        ' Nothing to OnPaint.
        Dim myGraphics As Graphics = Graphics.FromHwnd(myHandle)

        Dim myRectangle1 As Rectangle = New Rectangle(0 + aux, 0 + aux, cantidad, cantidad)
        myGraphics.FillPie(myBrush, myRectangle1, 0, 360)

        ' esta es de arriba a la derecha
        Dim myRectangle2 As Rectangle = New Rectangle(Right - aux - 1, 0 + aux, cantidad, cantidad)
        myGraphics.FillPie(myBrush, myRectangle2, 0, 360)

        ' esta es de abajo a la izquierda
        Dim myRectangle3 As Rectangle = New Rectangle(0 + aux, Bottom - aux - 1, cantidad, cantidad)
        myGraphics.FillPie(myBrush, myRectangle3, 0, 360)

        ' esta es de abajo a la derecha
        Dim myRectangle4 As Rectangle = New Rectangle(Right - aux - 1, Bottom - aux - 1, cantidad, cantidad)
        myGraphics.FillPie(myBrush, myRectangle4, 0, 360)

        ' With the same numbers this is (0,5) sized 100 by 10, the full-width band between the
        ' circle centers; the next two, (5,0) and (5,15) sized 90 by 5, fill the top and bottom
        ' edges between the circles.
        Dim myRectangle5 As Rectangle = New Rectangle(0 + aux, cantidad / 2 + aux, Right + cantidad - (2 * aux), Bottom - (2 * aux))
        myGraphics.FillRectangle(myBrush, myRectangle5)

        Dim myRectangle6 As Rectangle = New Rectangle(cantidad / 2 + aux, 0 + aux, Right - (2 * aux), cantidad / 2)
        myGraphics.FillRectangle(myBrush, myRectangle6)

        Dim myRectangle7 As Rectangle = New Rectangle(cantidad / 2 + aux, Bottom + cantidad / 2 - aux, Right - (2 * aux), cantidad / 2)
        myGraphics.FillRectangle(myBrush, myRectangle7)

        myBrush.Dispose()
        myGraphics.Dispose()

        TextBox.BackColor = myColor

    End Sub

    Public Property Ratio() As Integer
        Get
            Return pRatio
        End Get
        Set(ByVal Value As Integer)
            pRatio = Value
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        DrawElipse(pColor, pRatio)
    End Sub


    'Métodos exclusivos de LORVATROControls
    'Estados

    Private Sub TextBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.Enter
        Active = True
    End Sub
    Public Property Active() As Boolean
        Get
            Return pActive
        End Get
        Set(ByVal Value As Boolean)
            pActive = Value
            ' Only a true value changes colors, and never at design time; setting False just
            ' clears the flag without repainting, unlike UnActive.
            If Not DesignMode And pActive Then
                Me.TextBox.BackColor = EPOcolors.background(EPOcolors.enm.active)
                DrawElipse(EPOcolors.background(EPOcolors.enm.active), pRatio)
                ' Going through the Color setter stores the active color in pColor, so later
                ' OnPaint calls keep using it until UnActive runs.
                Color = EPOcolors.background(EPOcolors.enm.active)
            End If
        End Set
    End Property

    Private Sub TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox.Leave
        UnActive()
    End Sub
    Private Sub UnActive()

        If Not DesignMode Then
            pActive = False
            ' Writing the field directly skips the Color setter's repaint; the DrawElipse call
            ' below does the drawing instead.
            pColor = EPOcolors.background(EPOcolors.enm.unactive)
            TextBox.BackColor = EPOcolors.background(EPOcolors.enm.unactive)

            DrawElipse(EPOcolors.background(EPOcolors.enm.unactive), pRatio)

        End If
    End Sub
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        ' Mirrors the outer Text into the box; handlers of the event receive Nothing as sender.
        Me.TextBox.Text = Me.Text
        RaiseEvent OnTextChangedLORVATRO(Nothing, e)
    End Sub

    Private Sub LORVATROMaskedTime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TextBox.Text = Me.Text
        Me.TextBox.BackColor = pColor
        Dim aux As New Point
        ' This leaves a margin of insetPercent percent on each side. Width 57 gives X = round(3.99) = 4 and
        ' a box width of 57 - 7.98, stored as 49.
        aux.X = System.Math.Round(Width * insetPercent / 100, 0)
        ' Centers the box vertically: a Height of 30 with a 20-high box gives Y = 5.
        aux.Y = (Height / 2) - (TextBox.Height / 2)
        TextBox.Location = aux
        TextBox.Width = Width - (2 * insetPercent / 100) * Width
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
    Public Property Caption() As String
        Get
            Return TextBox.Text
        End Get
        Set(ByVal Value As String)
            ' This writes the inner box directly, so OnTextChangedLORVATRO is not raised.
            TextBox.Text = Value
        End Set
    End Property




    Private Sub MaskedTextBox1_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles TextBox.MaskInputRejected

    End Sub
End Class
