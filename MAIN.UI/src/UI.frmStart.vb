''' <summary>
''' Paints a custom panel shape in the control background colour over the form on every paint. The
''' shape has rounded top and bottom bands joined by a full-width middle block. The background
''' colour is set both in the constructor and on Load.
''' </summary>
Public Class frmStart

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.BackColor = EPOcolors.backColorControls
    End Sub

#Region "Custom graphic"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The shape's top band starts 30 pixels in from each side and is 30 pixels tall.
        Call DrawCustomShape(30, 0, Me.Width - 31, 30, EPOcolors.backColorControls)
    End Sub
    ''' <summary>
    ''' Draws directly on the window handle. For example, with Width 300 and Height 200, x2 is 269
    ''' and the band is 30 pixels tall. The top band fills x 30–269 and y 0–30, and quarter circles
    ''' of radius 30 round its left and right ends. The middle block fills y 30–145.
    ''' </summary>
    Private Sub DrawCustomShape(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal mycolor As Color)
        Dim myHandle As IntPtr = Me.Handle
        Dim myGraphics As Graphics = Graphics.FromHwnd(myHandle)

        Dim myBrush As New SolidBrush(mycolor)

        'top
        myGraphics.FillPie(myBrush, x2 - (y2 - y1), y1 - 1, (y2 - y1) * 2, (y2 - y1) * 2 + 1, 0, -90)
        myGraphics.FillRectangle(myBrush, x1, y1, x2 - x1, y2 - y1)
        myGraphics.FillPie(myBrush, x1 - (y2 - y1), y1 - 1, (y2 - y1) * 2, (y2 - y1) * 2 + 1, -90, -90)

        myGraphics.FillRectangle(myBrush, x1 - 30, y1 + 30, Me.Width, Me.Height - 85)

        'bottom 
        y2 = y2 + Me.Height - 55
        ' Both y values shift down by Height−55, giving 145–175 in the example, so the bottom band
        ' repeats the top one.
        y1 = y1 + Me.Height - 55

        ' The quarter circles sit 30 pixels above the band and sweep through the lower quadrants,
        ' so they round its bottom corners.
        myGraphics.FillPie(myBrush, x2 - (y2 - y1), y1 - 1 - (y2 - y1), (y2 - y1) * 2, (y2 - y1) * 2 + 1, 0, 90)
        myGraphics.FillRectangle(myBrush, x1, y1, x2 - x1, y2 - y1)
        myGraphics.FillPie(myBrush, x1 - (y2 - y1), y1 - 1 - (y2 - y1), (y2 - y1) * 2, (y2 - y1) * 2 + 1, 90, 90)
        myBrush.Dispose()
        myGraphics.Dispose()

    End Sub
#End Region

    Private Sub frmStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = EPOcolors.backColorControls
    End Sub
End Class
