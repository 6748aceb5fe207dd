''' <summary>
''' Plain data record for one character entry, holding a name, the character text, Uni, Standard,
''' Description and an integer Number. Every property reads and writes its backing field directly,
''' with no validation. The fields are Protected, so a subclass can also assign them without going
''' through the properties.
''' </summary>
Public Class cCharacter
    Protected pName As String
    Protected pCharacter As String
    Protected pUni As String
    Protected pNUmber As Integer
    Protected pStandard As String
    Protected pDescription As String

    Public Property Name() As String
        Get
            Return pName
        End Get
        Set(ByVal Value As String)
            pName = Value
        End Set
    End Property

    Public Property Character() As String
        Get
            Return pCharacter
        End Get
        Set(ByVal Value As String)
            ' Only this setter trims leading and trailing spaces, so a Character set to "  x "
            ' reads back as "x".
            pCharacter = Trim(Value)
        End Set
    End Property

    Public Property Uni() As String
        Get
            Return pUni
        End Get
        Set(ByVal Value As String)
            pUni = Value
        End Set
    End Property
    Public Property Standard() As String
        Get
            Return pStandard
        End Get
        Set(ByVal Value As String)
            pStandard = Value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return pDescription
        End Get
        Set(ByVal Value As String)
            pDescription = Value
        End Set
    End Property

    Public Property Number() As Integer
        Get
            Return pNUmber
        End Get
        Set(ByVal Value As Integer)
            pNUmber = Value
        End Set
    End Property

End Class
