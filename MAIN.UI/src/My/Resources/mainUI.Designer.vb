Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0")>  _
    Friend Class mainUI
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("MAIN.UI.mainUI", GetType(mainUI).Assembly)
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
        
        Friend Shared ReadOnly Property btnCancel() As String
            Get
                Return ResourceManager.GetString("btnCancel", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnNo() As String
            Get
                Return ResourceManager.GetString("btnNo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnOK() As String
            Get
                Return ResourceManager.GetString("btnOK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property btnYes() As String
            Get
                Return ResourceManager.GetString("btnYes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property msgboxLORVATROAlert() As String
            Get
                Return ResourceManager.GetString("msgboxLORVATROAlert", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property msgboxLORVATROError() As String
            Get
                Return ResourceManager.GetString("msgboxLORVATROError", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property msgboxLORVATROExclamation() As String
            Get
                Return ResourceManager.GetString("msgboxLORVATROExclamation", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property msgboxLORVATROInfo() As String
            Get
                Return ResourceManager.GetString("msgboxLORVATROInfo", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property msgboxLORVATROQuestion() As String
            Get
                Return ResourceManager.GetString("msgboxLORVATROQuestion", resourceCulture)
            End Get
        End Property
        
    End Class
    
End Namespace
