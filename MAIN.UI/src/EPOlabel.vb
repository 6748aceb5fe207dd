' A label that right-aligns its text and, when useResolution is set, rescales itself each time
' ClassSharedVariables raises onChangeResolutionCons. The handler is attached in the constructor
' and detached when the control's own Disposed event fires, so the shared event no longer
' references a disposed label.
Imports System


Public Class EPOlabel

    Private pColor As System.Drawing.Color = backColorControls


    Public Sub New()
        MyBase.new()

        InitializeComponent()
        Me.BackColor = backColorControls
        Me.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        AddHandler ClassSharedVariables.onChangeResolutionCons, AddressOf Me.onChangeResolutionCons
        AddHandler Me.Disposed, AddressOf Me.releaseResolutionHandler
    End Sub

    Private Sub releaseResolutionHandler(ByVal sender As Object, ByVal e As EventArgs)
        RemoveHandler ClassSharedVariables.onChangeResolutionCons, AddressOf Me.onChangeResolutionCons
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
        Dim doUse As Boolean
        ' Nothing is rescaled in the designer or while useResolution is False.
        If Not pUseResolution OrElse Me.DesignMode Then doUse = False Else doUse = True

        If doUse Then
            Dim newPoint As System.Drawing.Point
            newPoint = New System.Drawing.Point

            ' Only width and X are divided; height and Y stay. With resolution 2, a 120-wide label
            ' at X 40 becomes 60 wide at X 20, and a 10pt font becomes 5pt, always in Regular
            ' style.
            Me.Width = Me.Width / resolution
            newPoint.X = Me.Location.X / resolution
            newPoint.Y = Me.Location.Y
            Me.Font = New System.Drawing.Font(Me.Font.Name, Me.Font.Size / resolution, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
            Me.Location = newPoint
        End If
    End Sub

    Public Property Color() As System.Drawing.Color
        Get
            ' The designer always sees a fixed light gray, while run time returns the stored
            ' value.
            If Me.DesignMode Then
                Return System.Drawing.Color.FromArgb(215, 215, 215)
            Else
                Return pColor
            End If
        End Get
        Set(ByVal Value As System.Drawing.Color)
            pColor = Value
        End Set
    End Property

End Class
