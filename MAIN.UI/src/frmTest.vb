''' <summary>
''' A form whose constructor only calls InitializeComponent and adds no behaviour of its own.
''' </summary>
Public Class frmTest

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
