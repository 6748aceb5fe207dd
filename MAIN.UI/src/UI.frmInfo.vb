''' <summary>
''' Shows a borderless-looking info popup whose rounded yellow background is painted by hand in
''' OnPaint. The caller sets myPosition and Info before showing it. Load applies the position and
''' starts Timer1, and its first tick closes the form. Closing, whether from the timer or from
''' btnClose2, resets the shared ClassSharedVariables.OPEN flag so other code can tell the popup is
''' gone.
''' </summary>
Public Class frmInfo
    Dim myPoint As Point
    Dim pInfo As String

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' The default position is the screen origin until a caller assigns myPosition.
        myPoint.X = 0
        myPoint.Y = 0

        'Add any constructor code after InitializeComponent call

    End Sub

    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblInfo.BackColor = Color.LightYellow

        ' The position is read only here, so myPosition must be set before the form is shown;
        ' later changes do not move it.
        Me.Location = myPoint

        Timer1.Enabled = True
        Timer1.Start()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Me.Close()
    End Sub
    Public Property myPosition() As Point
        Get
            Return myPoint
        End Get
        Set(ByVal Value As Point)
            myPoint = Value
        End Set
    End Property
    Private Sub frmInfo_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Every close path passes through here, so OPEN is cleared whether the timer, the button
        ' or the caller closed the form.
        ClassSharedVariables.OPEN = False
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' A ratio of 40 gives corners whose diameter is 40% of the form height, and a depression
        ' of 0 means no inset.
        Call DrawElipse(Color.LightYellow, 40, 0)
    End Sub
#Region "Elipic graphic"
    ''' <summary>
    ''' Builds a rounded rectangle from four corner circles and three bands, drawn straight onto the
    ''' window handle. For example, with Width 300, Height 100 and ratio 40, the diameter is 40, w
    ''' is 260 and h is 60. The circles sit at (0,0), (260,0), (0,60) and (260,60). The bands are
    ''' (0,20,300,60), (20,0,260,20) and (20,80,260,20), which together fill 300×100 with 20-pixel
    ''' corner radii. A non-zero depression moves every edge inward by d.
    ''' </summary>
    Private Sub DrawElipse(ByVal myColor As Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim w As Double
        Dim h As Double
        Dim d As Double
        Dim myHandle As New IntPtr
        Dim myBrush As New SolidBrush(myColor)

        w = Me.Width - Me.Height * ratio / 100
        h = Me.Height - Me.Height * ratio / 100
        d = Me.Height * depression / 100

        myHandle = Me.Handle
        Dim myGraphics As Graphics = Graphics.FromHwnd(myHandle)
        Dim Rectangle1 As New Rectangle(0 + d, 0 + d, Me.Height * ratio / 100, Me.Height * ratio / 100)
        myGraphics.FillPie(myBrush, Rectangle1, 0, 360)
        Dim Rectangle2 As New Rectangle(w - d, 0 + d, Me.Height * ratio / 100, Me.Height * ratio / 100)
        myGraphics.FillPie(myBrush, Rectangle2, 0, 360)
        Dim Rectangle3 As New Rectangle(0 + d, h - d, Me.Height * ratio / 100, Me.Height * ratio / 100)
        myGraphics.FillPie(myBrush, Rectangle3, 0, 360)
        Dim Rectangle4 As New Rectangle(w - d, h - d, Me.Height * ratio / 100, Me.Height * ratio / 100)
        myGraphics.FillPie(myBrush, Rectangle4, 0, 360)

        Dim Rectangle5 As New Rectangle(0 + d, (Me.Height * ratio / 100) / 2 + d, w + Me.Height * ratio / 100 - 2 * d, h - 2 * d)
        myGraphics.FillRectangle(myBrush, Rectangle5)
        Dim Rectangle6 As New Rectangle((Me.Height * ratio / 100) / 2 + d, 0 + d, w - 2 * d, (Me.Height * ratio / 100) / 2)
        myGraphics.FillRectangle(myBrush, Rectangle6)
        Dim Rectangle7 As New Rectangle((Me.Height * ratio / 100) / 2 + d, h + (Me.Height * ratio / 100) / 2 - d, w - 2 * d, (Me.Height * ratio / 100) / 2)
        myGraphics.FillRectangle(myBrush, Rectangle7)
        myGraphics.Dispose()
        myBrush.Dispose()
    End Sub

#End Region
    Public Property Info() As String
        Get
            Return pInfo
        End Get
        Set(ByVal Value As String)
            pInfo = Value
            ' Setting Info updates the label immediately, so it can be assigned before or after
            ' the form is shown.
            lblInfo.Text = pInfo
        End Set
    End Property

    Private Sub btnClose2_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose2.myClick
        Me.Close()
    End Sub
End Class
