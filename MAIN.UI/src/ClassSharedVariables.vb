' Keeps process-wide state in Shared members, so every form reads and writes the same values.
' ResolutionConst stores a scale factor and raises onChangeResolutionCons each time it is
' assigned. The three Boolean properties, the ComboBox, OPEN and Location are plain storage with
' no logic.
Imports System.Windows.Forms



Public Class ClassSharedVariables

    Public Delegate Sub onChangeResolutionConsEventHandler(ByVal resolution As Double)
    Public Shared Event onChangeResolutionCons As onChangeResolutionConsEventHandler

    ''' <summary>
    ''' Starts at 1, so code that reads the factor before any assignment gets an unscaled value.
    ''' </summary>
    Private Shared pResolutionConst As Double = 1
    Public Shared Property ResolutionConst() As Double
        Get
            Return pResolutionConst
        End Get
        Set(ByVal Value As Double)
            pResolutionConst = Value
            ' Raised on every assignment, even when the value is unchanged, and handlers receive
            ' the stored value.
            RaiseEvent onChangeResolutionCons(pResolutionConst)
        End Set
    End Property


    Public Shared comFind As New ComboBox
    Public Shared OPEN As Boolean = False
    Private Shared pfindMatch As Boolean
    Public Shared Property findMatch() As Boolean
        Get
            Return pfindMatch
        End Get
        Set(ByVal Value As Boolean)
            pfindMatch = Value
        End Set
    End Property
    Private Shared pfindWhole As Boolean
    Public Shared Property findWhole() As Boolean
        Get
            Return pfindWhole
        End Get
        Set(ByVal Value As Boolean)
            pfindWhole = Value
        End Set
    End Property
    Private Shared pfindDown As Boolean
    Public Shared Property findDown() As Boolean
        Get
            Return pfindDown
        End Get
        Set(ByVal Value As Boolean)
            pfindDown = Value
        End Set
    End Property

    Public Shared Location As System.Drawing.Point

End Class
