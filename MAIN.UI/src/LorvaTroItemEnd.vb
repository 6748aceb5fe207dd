' An owner-drawn menu item that paints a fixed 25 by 18 cell in backColorControls with a rounded
' cap at its right end. MeasureItem sets the size and DrawItem fills the cell. The item draws no
' text.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing


Public Class LorvaTroItemEnd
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

    Private Const FONT_NAME As String = "ARIAL"
    Private Const FONT_SIZE As Single = 10.0
    Private Const FONT_STYLE As FontStyle = FontStyle.Regular

    'Our MeasureItem event handler
    Private Sub mnuFileSayHi_MeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs) Handles Me.MeasureItem

        Dim myFont As New Font(FONT_NAME, FONT_SIZE, FontStyle.Regular)

        Dim strSize As System.Drawing.SizeF
        strSize = e.Graphics.MeasureString(Me.Text, myFont)
        myFont.Dispose()
        ' Width and height are constants, so the length of Text does not change the item's size.
        e.ItemWidth = 25
        e.ItemHeight = 18 ' or whatever height you want...

    End Sub

    'Our DrawItem event handler
    Private Sub mnuFileSayHi_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles Me.DrawItem
        Dim myFont As New Font(FONT_NAME, FONT_SIZE, FontStyle.Regular)
        Dim myBrush As SolidBrush

        myBrush = New SolidBrush(backColorControls)
        ' The fill extends one pixel below the item bounds.
        e.Graphics.FillRectangle(myBrush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height + 1)
        ' Fills a 40-pixel circle centred on the item's right edge at Y+19. The sweep from 0 to
        ' -90 degrees keeps only its upper-right quarter, which reaches 20 pixels past the bounds.
        e.Graphics.FillPie(myBrush, e.Bounds.X + e.Bounds.Width - 20, e.Bounds.Y - 1, 40, 40, 0, -90)
        myBrush.Dispose()
        myFont.Dispose()

    End Sub

End Class
