' An owner-drawn menu item sized 18 by 18 that paints a rounded left-hand cap in backColorControls
' and draws no text. It is the counterpart of LorvaTroItemEnd, which rounds the right end.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing


Public Class LorvatroItemStart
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

        ' Fixed size, so the length of Text does not change the item width.
        e.ItemWidth = 18

        e.ItemHeight = 18 ' or whatever height you want...

    End Sub

    'Our DrawItem event handler
    Private Sub mnuFileSayHi_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles Me.DrawItem
        Dim myFont As New Font(FONT_NAME, FONT_SIZE, FontStyle.Regular)
        Dim myBrush As SolidBrush

        myBrush = New SolidBrush(backColorControls)
        ' A 20-pixel-high strip that starts 23 pixels right of the item's left edge. Its width is
        ' Bounds.X plus 5.
        e.Graphics.FillRectangle(myBrush, e.Bounds.X + 23, e.Bounds.Y, e.Bounds.X + 5, 20)
        ' Fills the upper half of a 40-pixel circle centred at X+20, Y+19, because a -180 degree
        ' sweep from 0 runs counterclockwise across the top. At 40 wide it extends past the
        ' 18-pixel cell.
        e.Graphics.FillPie(myBrush, e.Bounds.X, e.Bounds.Y - 1, 40, 40, 0, -180)
        myBrush.Dispose()
        myFont.Dispose()

    End Sub


End Class
