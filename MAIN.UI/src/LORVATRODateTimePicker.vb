' A date picker whose Color property stores a colour and applies it as BackColor, starting from
' EPOcolors.backColorControls.
Imports system
Imports system.drawing
Imports System.Windows.Forms

Public Class LORVATRODateTimePicker

    Private pColor As Color = EPOcolors.backColorControls

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property Color() As Color
        Get
            Color = pColor
        End Get
        Set(ByVal Value As Color)
            pColor = Value
            Me.BackColor = pColor
        End Set
    End Property

End Class
