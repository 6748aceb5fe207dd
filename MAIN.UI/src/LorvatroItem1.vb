Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing

''' <summary>
''' Owner-drawn menu item sized to its own text. When hovered it gets an orange fill, otherwise the
''' shared theme colour.
''' </summary>
Public Class lorvatroItem1
    Inherits MenuItem

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.new()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Component Designer generated code "

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
    End Sub

#End Region

    'Our MeasureItem event handler
    Private Sub mnuFileSayHi_MeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs) Handles Me.MeasureItem

        Dim myFont As New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

        Dim strSize As System.Drawing.SizeF

        strSize = e.Graphics.MeasureString("   " & Me.Text, myFont)

        ' Width is measured with Me.Text in the same 8pt font used for drawing. The three leading
        ' spaces added when drawing are measured as well.
        e.ItemWidth = strSize.Width

        e.ItemHeight = 18 ' or whatever height you want...

    End Sub

    'Our DrawItem event handler
    Private Sub mnuFileSayHi_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles Me.DrawItem
        Dim newFont As New Font("Microsoft Sans Serif", 8, FontStyle.Regular)

        If (e.State And DrawItemState.Selected) <> 0 Then

            ' The selection fill is drawn one line per pixel row, rows 0 to Height-1, so an
            ' 18-high item gets 18 lines.
            Dim selPen As New Pen(Color.FromArgb(255, 153, 0))
            For i As Long = 0 To e.Bounds.Height - 1 Step 1
                e.Graphics.DrawLine(selPen, e.Bounds.X, e.Bounds.Y + i, e.Bounds.X + e.Bounds.Width, e.Bounds.Y + i)
            Next
            selPen.Dispose()
            ' Text goes at Y+4 when selected and Y+3 otherwise, so the label moves down one pixel
            ' on hover.
            e.Graphics.DrawString("   " & Me.Text, newFont, Brushes.Black, e.Bounds.X, e.Bounds.Y + 4)

        Else

            Dim myBrush As SolidBrush = New SolidBrush(backColorControls)
            ' The fill reaches one pixel past the right and bottom edges of the bounds.
            e.Graphics.FillRectangle(myBrush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width + 1, e.Bounds.Height + 1)
            myBrush.Dispose()
            e.Graphics.DrawString("   " & Me.Text, newFont, Brushes.Black, e.Bounds.X, e.Bounds.Y + 3)

        End If

        newFont.Dispose()

    End Sub
End Class
