''' <summary>
''' Holds the state of one tree node: its name, path and depth level, plus whether it is expanded,
''' checked and selected. Each property only reads or writes its backing field, with no checks or
''' change events.
''' </summary>
Public Class LORVATROTreeConfig
    ''' <summary>
    ''' Fields are Protected, so subclasses can set them directly without going through the
    ''' properties.
    ''' </summary>
    Protected pName As String
    Protected pPath As String
    Protected pLevel As Integer
    Protected pExpand As Boolean
    Protected pChecked As Boolean
    Protected pSelected As Boolean

    Public Property Name() As String
        Get
            Return pName
        End Get
        Set(ByVal Value As String)
            pName = Value
        End Set
    End Property
    Public Property Path() As String
        Get
            Return pPath
        End Get
        Set(ByVal Value As String)
            pPath = Value
        End Set
    End Property
    Public Property Level() As Integer
        Get
            Return pLevel
        End Get
        Set(ByVal Value As Integer)
            pLevel = Value
        End Set
    End Property
    Public Property Expand() As Boolean
        Get
            Return pExpand
        End Get
        Set(ByVal Value As Boolean)
            pExpand = Value
        End Set
    End Property
    Public Property Checked() As Boolean
        Get
            Return pChecked
        End Get
        Set(ByVal Value As Boolean)
            pChecked = Value
        End Set
    End Property
    Public Property Selected() As Boolean
        Get
            Return pSelected
        End Get
        Set(ByVal Value As Boolean)
            pSelected = Value
        End Set
    End Property

End Class
