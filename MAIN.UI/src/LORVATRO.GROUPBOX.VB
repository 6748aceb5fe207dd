Public Class EPOgroupbox

    Private pColor As Drawing.Color = Drawing.Color.FromArgb(213, 229, 244)
    Private pRatio As Integer = 60

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region " PROPERTY "

    Public Property Ratio() As Integer
        Get
            Return Me.pRatio
        End Get
        Set(ByVal Value As Integer)
            Me.pRatio = Value
        End Set
    End Property

    Private Sub DrawElipse(ByVal myColor As Drawing.Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim myGraph As Drawing.Graphics
        Dim p As IntPtr = Nothing
        Dim elipseMinLato, xMax, yMax, t As Double
        Dim myBrush As New SolidBrush(myColor)
        Dim myLightBrush As New SolidBrush(Color.White)
        Dim myDarkBrush As New SolidBrush(Color.Black)

        elipseMinLato = Me.Height * ratio / 100
        xMax = Me.Width - elipseMinLato
        yMax = Me.Height - elipseMinLato
        t = Me.Height * depression / 100

        p = Me.Handle
        myGraph = Drawing.Graphics.FromHwnd(p)

        'elipse negli angoli
        Dim location1 As New Rectangle(0 + t, 0 + t, elipseMinLato, elipseMinLato)
        myGraph.FillPie(myBrush, location1, 0, 360)
        Dim location2 As New Rectangle(xMax - t - 1, 0 + t, elipseMinLato, elipseMinLato)
        myGraph.FillPie(myBrush, location2, 0, 360)
        Dim location3 As New Rectangle(0 + t, yMax - t - 1, elipseMinLato, elipseMinLato)
        myGraph.FillPie(myBrush, location3, 0, 360)
        Dim location4 As New Rectangle(xMax - t - 1, yMax - t - 1, elipseMinLato, elipseMinLato)
        myGraph.FillPie(myBrush, location4, 0, 360)

        'bariute
        Dim location5 As New Rectangle(0 + t, (elipseMinLato) / 2 + t, xMax + elipseMinLato - 2 * t, yMax - 2 * t)
        myGraph.FillRectangle(myBrush, location5)
        Dim location6 As New Rectangle((elipseMinLato) / 2 + t, 0 + t, xMax - 2 * t, elipseMinLato / 2)
        myGraph.FillRectangle(myBrush, location6)
        Dim location7 As New Rectangle((elipseMinLato) / 2 + t, yMax + elipseMinLato / 2 - t, xMax - 2 * t, elipseMinLato / 2)
        myGraph.FillRectangle(myBrush, location7)

    End Sub

    Private Sub group_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Me.DrawElipse(Me.pColor, Me.pRatio, 0)
        Me.Panel1.BackColor = Me.pColor
    End Sub

    Public Property Color() As Drawing.Color
        Get
            Return Me.pColor
        End Get
        Set(ByVal Value As Drawing.Color)
            Me.pColor = Value
            Me.Refresh()
        End Set
    End Property

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim obj As Object
        For Each obj In Me.Controls
            If obj.BackColor.GetHashCode <> EPOcolors.background(EPOcolors.enm.active).GetHashCode Then
                If e.X >= obj.Location.X And e.X <= obj.Location.X + obj.Width And e.Y >= obj.Location.Y And e.Y <= obj.Location.Y + obj.Height Then
                    If TypeOf obj Is EPOtextbox Then obj.RectangleTextBox = True
                Else
                    If TypeOf obj Is EPOtextbox Then obj.RectangleTextBox = False
                End If
            End If
        Next
    End Sub

#End Region

End Class
