''' <summary>
''' The button under its other name; forms created with it keep it in fields typed EPObutton.
''' </summary>
Public Class LORVATROButton
    Inherits EPObutton
End Class
