''' <summary>
''' Holds process-wide settings in Shared fields behind Shared properties: database connection
''' parts, the signed-in user's name and id, the last sync time, an HTML-encoding switch and the
''' working mode. Nothing is instantiated, so a value any code sets is the value every other caller
''' in the same application domain then reads. The setters store values with no locking and no
''' checks. User and UserName read and write one field, so either name sees the other's change.
''' </summary>
Public Class SharedVariables
    'Premenne pouzivane vo viacerych projektoch:

    'DBMS
    Private Shared pDBMSUser As String = ""
    ''' <summary>
    ''' Every connection field, this one included, starts as an empty string rather than Nothing, so
    ''' readers can concatenate them before anything is assigned.
    ''' </summary>
    Private Shared pDBMSPasswd As String = ""
    Private Shared pDBMSDriver As String = ""
    Private Shared pDBMSServer As String = ""
    Private Shared pDBMSDatabase As String = ""
    Private Shared pDBMSOptions As String = ""
    Private Shared pDBMSDescription As String = ""

    ''' <summary>
    ''' DesignMode starts True and keeps reporting design mode until a caller sets it False.
    ''' </summary>
    Private Shared pDesignMode As Boolean = True
    Public Shared Property DesignMode() As Boolean
        Get
            ' Assigning to the property name returns the value the same way Return does in the
            ' other getters.
            DesignMode = pDesignMode
        End Get
        Set(ByVal Value As Boolean)
            pDesignMode = Value
        End Set
    End Property
    Public Shared Property DBMSUser() As String
        Get
            Return (pDBMSUser)
        End Get
        Set(ByVal Value As String)
            pDBMSUser = Value
        End Set
    End Property
    Public Shared Property DBMSPasswd() As String
        Get
            Return (pDBMSPasswd)
        End Get
        Set(ByVal Value As String)
            pDBMSPasswd = Value
        End Set
    End Property
    Public Shared Property DBMSDriver() As String
        Get
            Return (pDBMSDriver)
        End Get
        Set(ByVal Value As String)
            pDBMSDriver = Value
        End Set
    End Property
    Public Shared Property DBMSServer() As String
        Get
            Return (pDBMSServer)
        End Get
        Set(ByVal Value As String)
            pDBMSServer = Value
        End Set
    End Property
    Public Shared Property DBMSDatabase() As String
        Get
            Return (pDBMSDatabase)
        End Get
        Set(ByVal Value As String)
            pDBMSDatabase = Value
        End Set
    End Property
    Public Shared Property DBMSOptions() As String
        Get
            Return (pDBMSOptions)
        End Get
        Set(ByVal Value As String)
            pDBMSOptions = Value
        End Set
    End Property
    Public Shared Property DBMSDescription() As String
        Get
            Return (pDBMSDescription)
        End Get
        Set(ByVal Value As String)
            pDBMSDescription = Value
        End Set
    End Property
    '-----------------------------------------------------------------
    Private Shared pUser As String
    ''' <summary>
    ''' pUser has no initializer, so User and UserName both return Nothing until one of them is set.
    ''' </summary>
    Public Shared Property User() As String
        Get
            Return (pUser)
        End Get
        Set(ByVal Value As String)
            pUser = Value
        End Set
    End Property
    ''' <summary>The same store as User, under the name 013 reads.</summary>
    Public Shared Property UserName() As String
        Get
            Return (pUser)
        End Get
        Set(ByVal Value As String)
            pUser = Value
        End Set
    End Property
    '-----------------------------------------------------------------
    Private Shared pUserID As Int32
    ''' <summary>
    ''' UserID reads 0 until assigned.
    ''' </summary>
    Public Shared Property UserID() As Int32
        Get
            Return (pUserID)
        End Get
        Set(ByVal Value As Int32)
            pUserID = Value
        End Set
    End Property
    '-----------------------------------------------------------------
    Private Shared pLastSynchron As Date
    ''' <summary>
    ''' When unset, this returns the default Date value, which is the only sign that no sync time
    ''' has been stored.
    ''' </summary>
    Public Shared Property LastSynchron() As Date
        Get
            Return (pLastSynchron)
        End Get
        Set(ByVal Value As Date)
            pLastSynchron = Value
        End Set
    End Property
    '-----------------------------------------------------------------
    Private Shared pUseHtmlEncoding As Boolean = True
    Public Shared Property UseHtmlEncoding() As Boolean
        Get
            Return (pUseHtmlEncoding)
        End Get
        Set(ByVal Value As Boolean)
            pUseHtmlEncoding = Value
        End Set
    End Property
    Private Shared pMode As eMode = eMode.Mixed
    ''' <summary>
    ''' Mode starts as Mixed (0). Many eMode names share value 3, so after setting eMode.LOCAL the
    ''' value read back equals OfflinePernament and every other alias. Likewise, DB_ENCRYPTED and
    ''' Online_MUT_Sync_Encrypted are both 5 and cannot be told apart.
    ''' </summary>
    Public Shared Property Mode() As eMode
        Get
            Return (pMode)
        End Get
        Set(ByVal Value As eMode)
            pMode = Value
        End Set
    End Property
End Class
