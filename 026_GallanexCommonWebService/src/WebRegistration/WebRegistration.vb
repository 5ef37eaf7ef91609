' A SOAP client for the WebRegistration service binding, built on the framework's
' SoapHttpClientProtocol, which supplies the request sending and the asynchronous call machinery.
' The constructor reads the service URL from application settings. For a local file-system URL it
' also switches on the current Windows credentials. The shadowed Url and UseDefaultCredentials
' properties share a private flag, so that this automatic credential choice can be undone when the
' URL moves away from the local machine. The callback fields and completion events pair up by
' operation name for the asynchronous form of each call.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebRegistration
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebRegistrationSoap", [Namespace]:="http://registry.example/webservices/")>  _
    Partial Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each field in this run holds a SendOrPostCallback for the operation whose name it
        ''' carries; this is the delegate type the base class uses to raise a finished asynchronous
        ''' call back on the caller's synchronization context, which then fires the matching
        ''' Completed event.
        ''' </summary>
        Private LanraTixGetEmailAddressOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getResellersTopOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getResellersTotalOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getResellerInvoicesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TrialRegistrationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AccountSendForgottonPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AccountSubscriptionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AccountSubscriptionsV8OperationCompleted As System.Threading.SendOrPostCallback
        
        Private AccountNotForResellsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AccountNotForResellsV8OperationCompleted As System.Threading.SendOrPostCallback
        
        Private AccountExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AccountTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AccountCreateOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ActivememoryManagerRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private NetworkVersionRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CalendarViewPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LanraTixRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LanraTix6RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private HomePagePlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ACTMultiLaunchRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TaskListPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TheAssociatorRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TheLookupManagerRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ResearchAssistantRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OpportunityListPlusRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private EmailTemplateButtonRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GallanexToolkit10RunTimeRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GallanexToolkit10LiteRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GallanexToolkit10VisualRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GallanexToolkit10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TaskListPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CalendarViewPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OpportunityListPlus10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LanraTix10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TheAssociator10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ProjectManager10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SocialNetworking10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private Impact10RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV4RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV5RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV6RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UnRegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV7RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV7RegisterProductWebOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UnRegisterProductv7OperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV5GetFingerPrintOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV6GetFingerPrintOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV7GetFingerPrintOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV7GetWebPrintOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV7GetSubscriptionStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV8RegisterProductOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV8RegisterProductWebOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UnRegisterProductv8OperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV8GetFingerPrintOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV8GetWebPrintOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV8GetSubscriptionStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV8GetSubscriptionStatus_TablesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ImpactV8GetSubscriptionStatus_ModulesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials reflects a deliberate choice (True) or only the
        ''' automatic choice made for a local URL (False); the Url setter reads it to decide whether
        ''' it may switch credentials off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowed setter below rather than the base
            ' property directly, so the URL comes from the application settings entry on every
            ' construction.
            Me.Url = Global.Gallanex.Common.WebService.My.MySettings.Default.Gallanex_Common_WebService_WebRegistration_WebRegistration
            ' The order of the next two lines matters: assigning Me.UseDefaultCredentials runs the
            ' shadowed setter, which marks the flag True, so the following line must reset it to
            ' False to record the choice as automatic rather than deliberate.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local URL the credentials are left as the base class has them, and the
                ' flag is marked True so that later Url changes never alter UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base Url rather than overriding it, so this logic runs only when the
        ''' property is reached through a reference typed as this class; code holding a base-class
        ''' reference bypasses it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold to undo the automatic choice. Example: the
                ' constructor finds a local URL, sets default credentials on and the flag False; a
                ' caller then assigns a remote URL, so the old URL is local, the flag is False and
                ' the new URL is not local, and credentials are switched off. Had the caller set
                ' UseDefaultCredentials themselves first, the flag would be True and their setting
                ' kept.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Goes through MyBase so the flag stays False; a later move back to a local
                    ' URL does not switch credentials on again, since only the constructor does
                    ' that.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The base URL is replaced only after the check, because the check needs the
                ' previous value in MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that every assignment made through this class can be noted
        ''' as deliberate.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once set, this flag is never cleared by the Url setter, so any explicit
                ' assignment, even of the same value, keeps the caller's credential choice across
                ' every later URL change.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event LanraTixGetEmailAddressCompleted As LanraTixGetEmailAddressCompletedEventHandler
        
        '''<remarks/>
        Public Event getResellersTopCompleted As getResellersTopCompletedEventHandler
        
        '''<remarks/>
        Public Event getResellersTotalCompleted As getResellersTotalCompletedEventHandler
        
        '''<remarks/>
        Public Event getResellerInvoicesCompleted As getResellerInvoicesCompletedEventHandler
        
        '''<remarks/>
        Public Event TrialRegistrationCompleted As TrialRegistrationCompletedEventHandler
        
        '''<remarks/>
        Public Event AccountSendForgottonPasswordCompleted As AccountSendForgottonPasswordCompletedEventHandler
        
    End Class
    
End Namespace
