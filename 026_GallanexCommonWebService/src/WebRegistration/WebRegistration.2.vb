Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebRegistration
    
    Partial Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event AccountSubscriptionsCompleted As AccountSubscriptionsCompletedEventHandler
        
        '''<remarks/>
        Public Event AccountSubscriptionsV8Completed As AccountSubscriptionsV8CompletedEventHandler
        
        '''<remarks/>
        Public Event AccountNotForResellsCompleted As AccountNotForResellsCompletedEventHandler
        
        '''<remarks/>
        Public Event AccountNotForResellsV8Completed As AccountNotForResellsV8CompletedEventHandler
        
        '''<remarks/>
        Public Event AccountExistsCompleted As AccountExistsCompletedEventHandler
        
        '''<remarks/>
        Public Event AccountTypeCompleted As AccountTypeCompletedEventHandler
        
        '''<remarks/>
        Public Event AccountCreateCompleted As AccountCreateCompletedEventHandler
        
        '''<remarks/>
        Public Event ActivememoryManagerRegisterProductCompleted As ActivememoryManagerRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event NetworkVersionRegisterProductCompleted As NetworkVersionRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event CalendarViewPlusRegisterProductCompleted As CalendarViewPlusRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event LanraTixRegisterProductCompleted As LanraTixRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event LanraTix6RegisterProductCompleted As LanraTix6RegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event HomePagePlusRegisterProductCompleted As HomePagePlusRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event ACTMultiLaunchRegisterProductCompleted As ACTMultiLaunchRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event TaskListPlusRegisterProductCompleted As TaskListPlusRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event TheAssociatorRegisterProductCompleted As TheAssociatorRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event TheLookupManagerRegisterProductCompleted As TheLookupManagerRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event ResearchAssistantRegisterProductCompleted As ResearchAssistantRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event OpportunityListPlusRegisterProductCompleted As OpportunityListPlusRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event EmailTemplateButtonRegisterProductCompleted As EmailTemplateButtonRegisterProductCompletedEventHandler
        
        '''<remarks/>
        Public Event GallanexToolkit10RunTimeRegisterProductCompleted As GallanexToolkit10RunTimeRegisterProductCompletedEventHandler
        
    End Class
    
End Namespace
