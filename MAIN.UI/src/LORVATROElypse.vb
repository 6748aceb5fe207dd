' A user control that paints a rounded rectangle straight onto its window handle in two passes. An
' optional outline pass at depression 0 uses pColor2, and an inner pass inset one pixel uses a
' vertical gradient from ColorStart to ColorStop. OnPaint runs both passes and then sets
' BackColor, from Color when UseBackColorSame is on and from ColorBack otherwise. DrawRectangle
' repeats the same passes on demand and can swap the outline for a darker colour. Ratio sets the
' corner size as a percentage of the height.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports system.text

Public Class LORVATROElypse

    Private pCaption As String
    Private pCaptionBoolean As Boolean = True
    Private insetPercent As Integer = 10
    Private pRatio As Integer = 10
    Private pFlatStyle As FlatStyle
    Private pUseResolution As Boolean
    Private pRectangle As Boolean
    Private pInfo As String = Nothing
    Private f As frmInfo
    Private pColor As Color = Color.FromArgb(200, 200, 200)
    ''' <summary>
    ''' Outline colour for the depression-0 pass when UseRectangle is True.
    ''' </summary>
    Private pColor2 As Color = EPOcolors.backColorControlsDark
    Private pMouse As Point
    ''' <summary>
    ''' When False, OnPaint skips the outline pass and draws only the inset gradient body.
    ''' </summary>
    Private pUseRectangle As Boolean = True
    Private pUseBackColorSame As Boolean = False
    Private pColorBack As Color = Color.FromArgb(215, 215, 215)
    Private pColorStart As Color = Color.Gray
    Private pColorStop As Color = Color.White

    Public Event myClick(ByVal sender As Object, ByVal e As EventArgs)

#Region "properties"
    Public Property ColorStart() As Color
        Get
            Return pColorStart
        End Get
        Set(ByVal val As Color)
            pColorStart = val
        End Set
    End Property
    Public Property ColorStop() As Color
        Get
            Return pColorStop
        End Get
        Set(ByVal val As Color)
            pColorStop = val
        End Set
    End Property
    Public Property UseBackColorSame() As Boolean
        Get
            Return pUseBackColorSame
        End Get
        Set(ByVal val As Boolean)
            pUseBackColorSame = val
        End Set
    End Property
    Public Property Color() As Color
        Get
            Return pColor
        End Get
        Set(ByVal val As Color)
            pColor = val

            ' Color reaches BackColor here only in UseBackColorSame mode; otherwise OnPaint
            ' applies ColorBack.
            If pUseBackColorSame Then
                Me.BackColor = val
            End If
        End Set
    End Property
    Public Property UseRectangle() As Boolean
        Get
            Return pUseRectangle
        End Get
        Set(ByVal val As Boolean)
            pUseRectangle = val
        End Set
    End Property
    ''' <summary>
    ''' Top corners and the top band use ColorStart, bottom corners and the bottom band use
    ''' ColorStop, and the middle band is a vertical gradient between the two. The outline pass
    ''' (depression 0) is drawn all in myColor.
    ''' </summary>
    Private Sub DrawElipse(ByVal myColor As Color, Optional ByVal ratio As Byte = 90, Optional ByVal depression As Byte = 0)
        Dim ptr As New IntPtr
        Dim mbr As LinearGradientBrush = Nothing
        Dim myRectangle As Rectangle
        Dim wc As SolidBrush = New SolidBrush(If(depression = 0, myColor, pColorStart))
        Dim bc As SolidBrush = New SolidBrush(If(depression = 0, myColor, pColorStop))

        ' Corner circle diameter in pixels as a percentage of the height: Height 40 and Ratio 10
        ' give ratio1 = 4, hr = Width − 4 and hv = 36. A Ratio outside 0–255 fails the conversion
        ' to the Byte parameter.
        Dim ratio1 As Double = CInt(Me.Height * ratio / 100)
        Dim hr = Me.Width - ratio1
        Dim hv = Me.Height - ratio1
        Dim offset As Double
        ' depression is an inset in pixels. With 1, every shape moves one pixel in from each edge,
        ' so the outline drawn at 0 shows as a one-pixel ring.
        offset = depression
        ptr = Me.Handle
        Dim g As Graphics = System.Drawing.Graphics.FromHwnd(ptr)
        ' A zero diameter, from a small height or Ratio 0, draws nothing.
        If ratio1 = 0 Then
        Else
            '   topleft
            myRectangle = New Rectangle(offset + 0, offset + 0, ratio1, ratio1)
            g.FillPie(wc, myRectangle, 0.0F, 360.0F)
            ' Right-hand circles sit at hr − offset − 1, which is x = Width − 6 in the example
            ' with offset 1.
            myRectangle = New Rectangle(hr - offset - 1, offset + 0, ratio1, ratio1)
            g.FillPie(wc, myRectangle, 0.0F, 360.0F)

            myRectangle = New Rectangle(offset + 0, hv - offset - 1, ratio1, ratio1)
            g.FillPie(bc, myRectangle, 0.0F, 360.0F)
            myRectangle = New Rectangle(hr - offset - 1, hv - offset - 1, ratio1, ratio1)
            g.FillPie(bc, myRectangle, 0.0F, 360.0F)

            '  Right rectangle
            myRectangle = New Rectangle(offset + 0, ratio1 / 2 + offset, hr + ratio1 - (2 * offset), hv - (2 * offset))
            ' The middle band, (1, 3, Width − 2, 34) in the example, gets a gradient brush sized
            ' to the same rectangle, so the blend runs from its top edge to its bottom edge.
            mbr = New LinearGradientBrush(myRectangle, wc.Color, bc.Color, LinearGradientMode.Vertical)
            g.FillRectangle(mbr, myRectangle)
            '  Top Rectangle
            myRectangle = New Rectangle(ratio1 / 2 + offset, 0 + offset, hr - (2 * offset), (ratio1 / 2))
            g.FillRectangle(wc, myRectangle)
            '  Bottom Rectangle
            myRectangle = New Rectangle(ratio1 / 2 + offset, hv + ratio1 / 2 - offset, hr - (2 * offset), ratio1 / 2)
            ' Starts at hv + ratio1/2 − offset, y = 37 in the example, directly below the middle
            ' band.
            g.FillRectangle(bc, myRectangle)
        End If
        If mbr IsNot Nothing Then mbr.Dispose()
        wc.Dispose()
        bc.Dispose()
        g.Dispose()
    End Sub

    Public Property ColorBack() As Color
        Get
            Return pColorBack
        End Get
        Set(ByVal val As Color)
            pColorBack = val
        End Set
    End Property
    Public Property Ratio() As Integer
        Get
            Return pRatio
        End Get
        Set(ByVal val As Integer)
            pRatio = val
        End Set
    End Property

#End Region

#Region "events overrides"
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The base OnPaint is not called, so Paint handlers are not raised; drawing goes through
        ' Graphics.FromHwnd rather than e.Graphics.
        If pUseRectangle Then
            DrawElipse(pColor2, pRatio, 0)
        End If
        DrawElipse(pColor, pRatio, 1)

        If pUseBackColorSame Then
            Me.BackColor = pColor
        Else
            Me.BackColor = pColorBack
        End If
    End Sub

    ''' <summary>
    ''' These overrides do not call the base, so the MouseDown and MouseUp events are not raised.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub

    ''' <summary>
    ''' True draws the outline in backColorControlsDarkPlus whatever UseRectangle is; False repeats
    ''' OnPaint's normal outline. Unlike OnPaint, this does not reapply ColorBack.
    ''' </summary>
    Public Sub DrawRectangle(ByVal draw As Boolean)
        If draw Then
            DrawElipse(EPOcolors.backColorControlsDarkPlus, pRatio, 0)
            DrawElipse(pColor, pRatio, 1)
        Else
            If pUseRectangle Then
                DrawElipse(pColor2, pRatio, 0)
            End If
            DrawElipse(pColor, pRatio, 1)
        End If
        If pUseBackColorSame Then
            Me.BackColor = pColor
        End If
    End Sub
#End Region

    Private Sub LORVATROElypse_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub
End Class
