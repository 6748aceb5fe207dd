' A list box hosted in a control whose background is painted as a filled rounded rectangle in the
' chosen Color. On each Paint the control draws a full circle at every corner and three rectangles
' that fill the space between them. Ratio sets the corner size as a percent of the height. Setting
' Color also recolors the inner ListBox1 so it matches the painted shape, and ItemHeight passes
' straight through to ListBox1.
Imports System


Public Class EPOlistbox

#Region "Overrides"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Properties"

    Private pColor As System.Drawing.Color = backColorControls
    ''' <summary>
    ''' Percent of the control height used as the corner circle diameter. It is passed to
    ''' DrawElipse's Byte parameter, so values above 255 fail that conversion.
    ''' </summary>
    Private pRatio As Integer = 40


    Public Property ItemHeight() As Integer
        Get
            Return Me.ListBox1.ItemHeight
        End Get
        Set(ByVal Value As Integer)
            Me.ListBox1.ItemHeight = Value
        End Set
    End Property

    Public Property Ratio() As Integer
        Get
            Return pRatio
        End Get
        Set(ByVal Value As Integer)
            pRatio = Value
        End Set
    End Property

    Public Property Color() As System.Drawing.Color
        Get
            Return pColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            pColor = Value
            Me.ListBox1.BackColor = pColor
        End Set
    End Property
#End Region

#Region "Methods"
    Private Sub group_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        DrawElipse(pColor, pRatio)
    End Sub

    Private Sub DrawElipse(ByVal myColor As Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim hwnd As IntPtr = 0
        Dim myBrush As SolidBrush = New SolidBrush(myColor)
        Dim myBrushB As SolidBrush = New SolidBrush(Color.White)
        Dim myBrushN As SolidBrush = New SolidBrush(Color.Black)
        ' Corner circle diameter. At height 224 and ratio 40 it is 89.6.
        Dim squareSize As Double = Me.Height * ratio / 100
        ' rightCornerX is the horizontal offset of the right corners and bottomCornerY the vertical
        ' offset of the bottom corners. At 664x224 these are 574.4 and 134.4.
        Dim rightCornerX As Double = Me.Width - squareSize
        Dim bottomCornerY As Double = Me.Height - squareSize
        ' Insets the whole shape from every edge by this percent of the height. The Paint handler
        ' leaves it at 0, so the shape touches the control edges.
        Dim depressionFactor As Double = Me.Height * depression / 100

        hwnd = Me.Handle

        ' Drawing goes to a Graphics created from the window handle rather than the Paint event's
        ' Graphics, so it is disposed at the end of this method.
        Dim g As Graphics = Graphics.FromHwnd(hwnd)

        'up left
        Dim f0 As New System.Drawing.Rectangle(0 + depressionFactor, 0 + depressionFactor, squareSize, squareSize)
        g.FillPie(myBrush, f0, 0, 360)
        'up right
        Dim f1 As New System.Drawing.Rectangle(rightCornerX - depressionFactor, 0 + depressionFactor, squareSize, squareSize)
        g.FillPie(myBrush, f1, 0, 360)
        'down left
        Dim f2 As New System.Drawing.Rectangle(0 + depressionFactor, bottomCornerY - depressionFactor, squareSize, squareSize)
        g.FillPie(myBrush, f2, 0, 360)
        'down right
        Dim f3 As New System.Drawing.Rectangle(rightCornerX - depressionFactor, bottomCornerY - depressionFactor, squareSize, squareSize)
        g.FillPie(myBrush, f3, 0, 360)

        'center vert
        Dim f4 As New System.Drawing.Rectangle(0 + depressionFactor, squareSize / 2 + depressionFactor, rightCornerX + squareSize - (2 * depressionFactor), bottomCornerY - (2 * depressionFactor))
        g.FillRectangle(myBrush, f4)

        'center horiz up
        Dim f5 As New System.Drawing.Rectangle(squareSize / 2 + depressionFactor, 0 + depressionFactor, rightCornerX - (2 * depressionFactor), squareSize / 2)
        g.FillRectangle(myBrush, f5)

        'center horiz down
        Dim f6 As New System.Drawing.Rectangle(squareSize / 2 + depressionFactor, bottomCornerY + (squareSize / 2) - depressionFactor, rightCornerX - (2 * depressionFactor), squareSize / 2)
        g.FillRectangle(myBrush, f6)

        g.Dispose()
        myBrush.Dispose()
        myBrushB.Dispose()
        myBrushN.Dispose()


    End Sub

#End Region

End Class
