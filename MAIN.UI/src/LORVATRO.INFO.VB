Public Class EPOinfo

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent
        Me.BackColor = EPOcolors.backColorControlsDark
        Me.TextAlign = ContentAlignment.MiddleRight
    End Sub

    Private pUseResolution As Boolean

    Public Property useResolution() As Boolean
        Get
            Return pUseResolution
        End Get
        Set(ByVal Value As Boolean)
            pUseResolution = Value
        End Set
    End Property

    Private Sub onChangeResolutionCons(ByVal resolution As Double)
        If pUseResolution = True And Not Me.DesignMode Then
            With Me
                Dim location As New Point
                .Width /= resolution
                location.X = .Location.X / resolution
                location.Y = .Location.Y
                .Font = New Font(.Font.Name, .Font.Size / resolution, FontStyle.Regular, GraphicsUnit.Point, 238)
                .Location = location
            End With
        End If
    End Sub
End Class
