''' <summary>
''' Radio button whose constructor gives every instance the popup flat style.
''' </summary>
Public Class EPOradiobutton
    Inherits System.Windows.Forms.RadioButton
    Public Sub New()

        Me.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    End Sub

End Class
