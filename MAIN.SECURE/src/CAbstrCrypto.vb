Imports Microsoft.VisualBasic
''' <summary>
''' Base for codecs that convert between a Date held in aDecrypted and a string held in aEncrypted;
''' subclasses override Encrypt and Decrypt, which return Nothing here.
''' </summary>
Public MustInherit Class CAbstrCrypto
    'Vrednost datuma
    Protected aEncrypted As String
    Protected aDecrypted As Date
    Protected aCode As String
    ''' <summary>
    ''' Subclasses that declare no base call run this constructor implicitly, so they start from the
    ''' current time and an empty encoded string.
    ''' </summary>
    Public Sub New()
        Me.aDecrypted = Now()
        Me.aEncrypted = ""
    End Sub
    Public Sub New(ByVal paEncrypted As String)
        Me.aEncrypted = paEncrypted
    End Sub
    Public Sub New(ByVal paDecrypted As Date)
        Me.aDecrypted = paDecrypted
    End Sub
    Public Overridable Function Encrypt() As String
        Return Nothing
    End Function
    Public Overridable Function Decrypt() As String
        Return Nothing
    End Function
    Public Property Encrypted() As String
        Get
            Return Me.aEncrypted
        End Get
        Set(ByVal Value As String)
            Me.aEncrypted = Value
        End Set
    End Property
    Public Overridable Property Decrypted() As Date
        Get
            Return Me.aDecrypted
        End Get
        Set(ByVal Value As Date)
            Me.aDecrypted = Value
        End Set
    End Property
End Class
