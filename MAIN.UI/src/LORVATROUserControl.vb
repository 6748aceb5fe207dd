' Gives a user control a Color property that sets its background, and on each background change
' pushes that color to child controls other than EPOtextbox, LORVATROFind, EPOcombobox and the two
' masked text box types.
Imports MAIN.VAR
Public Class LORVATROUserControl
    Dim pColor As Color = EPOcolors.backColorControls

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Color() As Color
        Get
            Return pColor
        End Get
        Set(ByVal Value As Color)
            pColor = Value
            Me.BackColor = pColor
        End Set
    End Property

    Private Sub ChangeWindowBackGround()
        For Each c As Object In Me.Controls
            If TypeOf c IsNot EPOtextbox And TypeOf c IsNot LORVATROFind And TypeOf c IsNot EPOcombobox And TypeOf c IsNot LORVATROMaskedTextBoxSuma And TypeOf c IsNot LORVATROMaskedTextBoxTel Then
                ' Late-bound call: every other child must expose a settable color member, or this
                ' throws at run time.
                c.color = pColor
            End If
        Next
    End Sub

    Private Sub LORVATROUserControl_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        ChangeWindowBackGround()
    End Sub
End Class
