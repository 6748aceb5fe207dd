Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Public Class DataGridComboBoxColumn
    Inherits DataGridTextBoxColumn

    Private myColor As Color = Drawing.Color.Red()
    Public Sub New()
        MyBase.New()
    End Sub
    Public Shared CanEdit As Boolean = True
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)

    Protected Overloads Overrides Sub Paint(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal backBrush As Brush, ByVal foreBrush As Brush, ByVal alignToRight As Boolean)
        MyBase.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight)
        Dim attivo As Boolean = False

        If source.List.Item(rowNum).Item("RUNNING") = 1 Then attivo = True Else attivo = False
        With g
            Dim my_solidBrush As New System.Drawing.SolidBrush(EPOcolors.backColorControls)
            Dim location As Rectangle = New Rectangle(bounds.X + (bounds.Width / 2) - (bounds.Height / 2), bounds.Y, bounds.Height, bounds.Height)
            Dim myBrush As LinearGradientBrush
            If attivo Then
                myColor = Drawing.Color.Green
                myBrush = New LinearGradientBrush(location, Drawing.Color.White, myColor, LinearGradientMode.BackwardDiagonal)
            Else
                myColor = Drawing.Color.Red
                myBrush = New LinearGradientBrush(location, Drawing.Color.White, myColor, LinearGradientMode.ForwardDiagonal)
            End If
            g.FillRectangle(my_solidBrush, bounds.X, bounds.Y, bounds.X + bounds.Width, bounds.Y)
            g.FillPie(myBrush, location, 0.0F, 360.0F)
        End With
    End Sub

    Protected Overloads Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, _
     ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, _
     ByVal instantText As String, ByVal cellIsVisible As Boolean)
    End Sub

End Class
