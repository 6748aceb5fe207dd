''' <summary>
''' A user control that draws up to three gray lines on itself: a vertical line near the left edge
''' and horizontal lines near the bottom and top. Each line is switched on or off by its Draw
''' property. Setting a property does not trigger a repaint, so a new value shows only at the next
''' Paint.
''' </summary>
Public Class controlRelation
    Inherits System.Windows.Forms.UserControl

    Private pPenSize As Integer = 2
    Private pPenColor As Color = Color.FromArgb(180, 180, 180)
    Private pDrawVertical As Boolean = True
    Private pDrawHorizontal1 As Boolean = True
    Private pDrawHorizontal2 As Boolean = True

    Public Property DrawVertical() As Boolean
        Get
            Return pDrawVertical
        End Get
        Set(ByVal Value As Boolean)
            pDrawVertical = Value
        End Set
    End Property
    Public Property DrawHorizontal1() As Boolean
        Get
            Return pDrawHorizontal1
        End Get
        Set(ByVal Value As Boolean)
            pDrawHorizontal1 = Value
        End Set
    End Property
    Public Property DrawHorizontal2() As Boolean
        Get
            Return pDrawHorizontal2
        End Get
        Set(ByVal Value As Boolean)
            pDrawHorizontal2 = Value
        End Set
    End Property

    Private Sub controlRelation_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim pv, ph As Integer
        Dim gf As System.Drawing.Graphics
        Dim p As Pen
        Dim g As IntPtr
        g = Nothing
        pv = Me.Width
        ph = Me.Height
        ' Each coordinate is offset by the pen size so the lines stay inside the edges. With width
        ' 100, height 50 and pen 2, the vertical line runs from (2,0) to (2,48), the bottom line
        ' from (1,48) to (100,48) and the top line from (1,1) to (100,1).
        p = New Pen(pPenColor, pPenSize)
        g = Me.Handle
        ' Draws through a Graphics made from the window handle rather than e.Graphics.
        gf = System.Drawing.Graphics.FromHwnd(g)
        If pDrawVertical Then gf.DrawLine(p, 0 + pPenSize, 0, 0 + pPenSize, ph - pPenSize)
        If pDrawHorizontal1 Then gf.DrawLine(p, 0 + pPenSize - 1, ph - pPenSize, pv, ph - pPenSize)
        If pDrawHorizontal2 Then gf.DrawLine(p, 0 + pPenSize - 1, 0 + pPenSize - 1, pv, 0 + pPenSize - 1)
        ' The pen and the Graphics are created on every paint, so both are disposed here.
        p.Dispose()
        gf.Dispose()

    End Sub
End Class
