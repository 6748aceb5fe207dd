Option Strict On
Option Explicit On

Namespace My.Resources
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MAIN.licence.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
    End Module
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class mainLicence
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MAIN.licence.mainLicence", GetType(mainLicence).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Close.
        '</summary>
        Friend Shared ReadOnly Property btnClose() As String
            Get
                Return ResourceManager.GetString("btnClose", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to OK.
        '</summary>
        Friend Shared ReadOnly Property btnOK() As String
            Get
                Return ResourceManager.GetString("btnOK", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Save and close.
        '</summary>
        Friend Shared ReadOnly Property btnSaveAndClose() As String
            Get
                Return ResourceManager.GetString("btnSaveAndClose", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Send.
        '</summary>
        Friend Shared ReadOnly Property btnSend() As String
            Get
                Return ResourceManager.GetString("btnSend", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Send data for activation.
        '</summary>
        Friend Shared ReadOnly Property btnSendRegistrationData() As String
            Get
                Return ResourceManager.GetString("btnSendRegistrationData", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Activation code.
        '</summary>
        Friend Shared ReadOnly Property frmActivateCode() As String
            Get
                Return ResourceManager.GetString("frmActivateCode", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Requests.
        '</summary>
        Friend Shared ReadOnly Property frmFeedBack() As String
            Get
                Return ResourceManager.GetString("frmFeedBack", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Licence.
        '</summary>
        Friend Shared ReadOnly Property frmLicence() As String
            Get
                Return ResourceManager.GetString("frmLicence", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Registration.
        '</summary>
        Friend Shared ReadOnly Property frmRegistration() As String
            Get
                Return ResourceManager.GetString("frmRegistration", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Licence Code.
        '</summary>
        Friend Shared ReadOnly Property frmRegistrationCode() As String
            Get
                Return ResourceManager.GetString("frmRegistrationCode", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Ask aktivation code.
        '</summary>
        Friend Shared ReadOnly Property lblAskAktivationCode() As String
            Get
                Return ResourceManager.GetString("lblAskAktivationCode", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Country.
        '</summary>
        Friend Shared ReadOnly Property lblCountry() As String
            Get
                Return ResourceManager.GetString("lblCountry", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to E-mail.
        '</summary>
        Friend Shared ReadOnly Property lblEmail() As String
            Get
                Return ResourceManager.GetString("lblEmail", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Enter activation code.
        '</summary>
        Friend Shared ReadOnly Property lblEnterActivationCode() As String
            Get
                Return ResourceManager.GetString("lblEnterActivationCode", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Enter registration code.
        '</summary>
        Friend Shared ReadOnly Property lblEnterRegistrationCode() As String
            Get
                Return ResourceManager.GetString("lblEnterRegistrationCode", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to From.
        '</summary>
        Friend Shared ReadOnly Property lblFrom() As String
            Get
                Return ResourceManager.GetString("lblFrom", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Enter licence code.
        '</summary>
        Friend Shared ReadOnly Property lblLicenceCode() As String
            Get
                Return ResourceManager.GetString("lblLicenceCode", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to License information.
        '</summary>
        Friend Shared ReadOnly Property lblLicenceInfo() As String
            Get
                Return ResourceManager.GetString("lblLicenceInfo", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Organization.
        '</summary>
        Friend Shared ReadOnly Property lblOrganization() As String
            Get
                Return ResourceManager.GetString("lblOrganization", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to PSC.
        '</summary>
        Friend Shared ReadOnly Property lblPSC() As String
            Get
                Return ResourceManager.GetString("lblPSC", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Street, number.
        '</summary>
        Friend Shared ReadOnly Property lblStreet() As String
            Get
                Return ResourceManager.GetString("lblStreet", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Subject.
        '</summary>
        Friend Shared ReadOnly Property lblSubject() As String
            Get
                Return ResourceManager.GetString("lblSubject", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Tel/Fax.
        '</summary>
        Friend Shared ReadOnly Property lblTel() As String
            Get
                Return ResourceManager.GetString("lblTel", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Town.
        '</summary>
        Friend Shared ReadOnly Property lblTown() As String
            Get
                Return ResourceManager.GetString("lblTown", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to User(s).
        '</summary>
        Friend Shared ReadOnly Property lblUser() As String
            Get
                Return ResourceManager.GetString("lblUser", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to License is not valid for this computer.
        '</summary>
        Friend Shared ReadOnly Property msgNotValid() As String
            Get
                Return ResourceManager.GetString("msgNotValid", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to License is not valid for this computer.
        '</summary>
        Friend Shared ReadOnly Property msgNotValidLicence() As String
            Get
                Return ResourceManager.GetString("msgNotValidLicence", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Valid for {0}.
        '</summary>
        Friend Shared ReadOnly Property msgValid() As String
            Get
                Return ResourceManager.GetString("msgValid", resourceCulture)
            End Get
        End Property
        
        '<summary>
        '  Looks up a localized string similar to Licence valid to.
        '</summary>
        Friend Shared ReadOnly Property msgValidLicence() As String
            Get
                Return ResourceManager.GetString("msgValidLicence", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
