Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ZennoZa
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub TrialRegistrationCompletedEventHandler(ByVal sender As Object, ByVal e As TrialRegistrationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ActivememoryManagerUnRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ActivememoryManagerUnRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ActivememoryManagerRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ActivememoryManagerRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub NetworkVersionRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As NetworkVersionRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CalendarViewPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As CalendarViewPlusRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub LanraTixRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTixRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub LanraTix6RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTix6RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub LanraTixGetEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTixGetEmailAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub HomePagePlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As HomePagePlusRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ACTMultiLaunchRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ACTMultiLaunchRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub TaskListPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TaskListPlusRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub TheAssociatorRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheAssociatorRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub TheLookupManagerRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheLookupManagerRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ResearchAssistantRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ResearchAssistantRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub OpportunityListPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As OpportunityListPlusRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub EmailTemplateButtonRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As EmailTemplateButtonRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GallanexToolkit10RunTimeRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10RunTimeRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GallanexToolkit10LiteRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10LiteRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GallanexToolkit10VisualRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10VisualRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub GallanexToolkit10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub TaskListPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TaskListPlus10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub CalendarViewPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As CalendarViewPlus10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub OpportunityListPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As OpportunityListPlus10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub LanraTix10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTix10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub TheAssociator10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheAssociator10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ProjectManager10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ProjectManager10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub SocialNetworking10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As SocialNetworking10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub Impact10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As Impact10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ImpactV4RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV4RegisterProductCompletedEventArgs)
    
End Namespace
