' Draws a rounded filled shape straight onto the form's window and recolors its EPOtextbox and
' EPOcombobox children by focus. DrawElipse paints two circles and two rectangles through a
' Graphics taken from the form's handle. Each key press recolors the children and then invalidates
' the form.
Option Explicit On
Public Class frmUImain
    Dim myColor As Drawing.Color
    Dim pRatio As Integer = 10
    Private Sub DrawElipse(ByVal myColor As System.Drawing.Color, _
                           Optional ByVal xratio As Byte = 90, _
                           Optional ByVal depression As Byte = 0, _
                           Optional ByVal ABSdepression As Byte = 0)
        Dim hwnd As New IntPtr(),
            colorBrush As SolidBrush = New SolidBrush(myColor),
            MyBrush As SolidBrush = New SolidBrush(Color.White),
            fillBrush As SolidBrush = New SolidBrush(Color.Black)

        ' ratio is the corner circle diameter as a percent of form height; Height 200 and xratio
        ' 90 give ratio 180, ch 20 and cw Width minus 180.
        Dim ratio As Double = Me.Height * xratio / 100,
            cw As Double = Me.Width - ratio,
            ch As Double = Me.Height - ratio,
            d As Double
        ' A nonzero ABSdepression is an inset in pixels; otherwise depression is a percent of
        ' height.
        If ABSdepression = 0 Then
            d = Me.Height * depression / 100
        Else
            d = ABSdepression
        End If
        ' create a graphics object
        hwnd = Me.Handle
        Dim graph As Graphics = Graphics.FromHwnd(hwnd)
        ' A zero diameter, from xratio 0 or height 0, leaves nothing to draw.
        If ratio = 0 Then
            Exit Sub
        End If
        ' draw an ellipse
        Dim leftCornerR As New System.Drawing.Rectangle(0 + d, ch - d, ratio, ratio)
        graph.FillPie(colorBrush, leftCornerR, 0, 360)
        Dim rightCornerR As New System.Drawing.Rectangle(cw - d, ch - d, ratio, ratio)
        graph.FillPie(colorBrush, rightCornerR, 0, 360)
        ' Fills from the inset top down to the middle of the corner circles.
        Dim centerR As New System.Drawing.Rectangle(0 + d, 0 + d, Me.Width - 2 * d, ch + ratio / 2 - 2 * d)
        graph.FillRectangle(colorBrush, centerR)
        ' Half-height strip between the circle centres, closing the gap below the top rectangle.
        Dim centerD As New System.Drawing.Rectangle(ratio / 2 + d, ch + ratio / 2 - d, cw - 2 * d, ratio / 2)
        graph.FillRectangle(colorBrush, centerD)
    End Sub
    Property Color() As Drawing.Color
        Get
            Return Drawing.Color.Magenta
        End Get
        Set(ByVal colorSetted As Drawing.Color)
        End Set
    End Property

    Private Sub UnSelectNotFocused()


        For Each ctrl In Me.Controls
            If TypeOf ctrl Is EPOtextbox Or TypeOf ctrl Is EPOcombobox Then
                ' Only the focused control keeps the active background.
                If Not ctrl.Focused Then 'Turn off not active objects
                    ctrl.color = EPOcolors.background(EPOcolors.enm.unactive)
                Else
                    ctrl.color = EPOcolors.background(EPOcolors.enm.active)
                End If
            End If

        Next
        ' Repaints the form after the colors change.
        Me.Invalidate()
    End Sub

    
    Private Sub frmUImain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        UnSelectNotFocused()
    End Sub
End Class
