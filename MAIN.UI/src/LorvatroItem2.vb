' An owner-drawn menu item, 150 by 18 pixels, that draws its Text in 8pt Microsoft Sans Serif, or
' a gray separator line when Text is "-". Selected items get an orange band, and other items are
' filled with backColorControls. Both branches cover the same rows, starting two pixels above the
' item's top, so a change in selection repaints the whole previous look.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing


Public Class LorvatroItem2
    Inherits System.Windows.Forms.MenuItem

    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.new()

        ' this call is required by the Windows Form Designer.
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

        strSize = e.Graphics.MeasureString(Me.Text, myFont)

        ' Width is fixed at 150 whatever the length of Text.
        e.ItemWidth = 150

        e.ItemHeight = 18 ' or whatever height you want...

    End Sub

    'Our DrawItem event handler
    Private Sub mnuFileSayHi_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles Me.DrawItem
        Dim newFont As New Font("Microsoft Sans Serif", 8, FontStyle.Regular)
        ' Any nonzero result of the And converts to True, so this is True only when the Selected
        ' flag is set.
        Dim select_ As Boolean = (e.State And DrawItemState.Selected)
        If select_ Then

            Using orangePen As New Pen(Color.FromArgb(255, 153, 0))
                ' The lines run from Y-2 to Y+Height-1. At height 18 that is 20 one-pixel lines.
                For i As Long = 0 To e.Bounds.Height + 1 Step 1
                    e.Graphics.DrawLine(orangePen, e.Bounds.X, e.Bounds.Y + i - 2, e.Bounds.X + e.Bounds.Width, e.Bounds.Y + i - 2)
                Next
            End Using

            ' select_ is reused here to mean that the item is a separator.
            select_ = (Me.Text = "-")
            ' Y+9 is the vertical middle of the 18-pixel item.
            If select_ Then
                ' Draw a separator.
                e.Graphics.DrawLine(Pens.Gray, e.Bounds.X, e.Bounds.Y + 9, e.Bounds.X + e.Bounds.Width, e.Bounds.Y + 9)
            Else
                ' Draw the item text
                e.Graphics.DrawString("   " & Me.Text, newFont, Brushes.Black, e.Bounds.X, e.Bounds.Y + 2)
            End If


        Else

            Dim myBrush As SolidBrush = New SolidBrush(backColorControls)
            ' Starts two pixels above the bounds, like the selected band, so any orange line drawn
            ' there earlier is covered.
            e.Graphics.FillRectangle(myBrush, e.Bounds.X, e.Bounds.Y - 2, e.Bounds.Width, e.Bounds.Height + 2)
            myBrush.Dispose()

            select_ = (Me.Text = "-")
            If select_ Then
                ' Draw a separator.
                e.Graphics.DrawLine(Pens.Gray, e.Bounds.X, e.Bounds.Y + 9, e.Bounds.X + e.Bounds.Width, e.Bounds.Y + 9)
            Else
                ' Draw the item text
                e.Graphics.DrawString("   " & Me.Text, newFont, Brushes.Black, e.Bounds.X, e.Bounds.Y + 3)
            End If

        End If
        newFont.Dispose()


    End Sub
End Class
