' Tab page that takes the shared control background colour on construction.
Partial Public Class EPOtabPage

    Sub New()
        MyBase.New()
        InitializeComponent()
        BackColor = EPOcolors.backColorControls
    End Sub

End Class
