' Declares the public completion events of a SOAP client proxy built on SoapHttpClientProtocol,
' one per web service operation. Each event has its own handler delegate type, which fixes the
' signature a handler must have. A handler only sees completions signalled after it is attached.
' Option Strict Off relaxes conversion checks in this file alone.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebRegistration
    
    Partial Public Class WebRegistration
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each event keeps its own invocation list, so a handler attached to one product's
        ''' registration event is never called for another product's completion.
        ''' </summary>
        Public Event GallanexToolkit10LiteRegisterProductCompleted As GallanexToolkit10LiteRegisterProductCompletedEventHandler
        
        Public Event GallanexToolkit10VisualRegisterProductCompleted As GallanexToolkit10VisualRegisterProductCompletedEventHandler
        
        Public Event GallanexToolkit10RegisterProductCompleted As GallanexToolkit10RegisterProductCompletedEventHandler
        
        Public Event TaskListPlus10RegisterProductCompleted As TaskListPlus10RegisterProductCompletedEventHandler
        
        Public Event CalendarViewPlus10RegisterProductCompleted As CalendarViewPlus10RegisterProductCompletedEventHandler
        
        Public Event OpportunityListPlus10RegisterProductCompleted As OpportunityListPlus10RegisterProductCompletedEventHandler
        
        Public Event LanraTix10RegisterProductCompleted As LanraTix10RegisterProductCompletedEventHandler
        
        Public Event TheAssociator10RegisterProductCompleted As TheAssociator10RegisterProductCompletedEventHandler
        
        Public Event ProjectManager10RegisterProductCompleted As ProjectManager10RegisterProductCompletedEventHandler
        
        Public Event SocialNetworking10RegisterProductCompleted As SocialNetworking10RegisterProductCompletedEventHandler
        
        Public Event Impact10RegisterProductCompleted As Impact10RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' Impact has a separate event for each version (10, V4, V5, V6, V7), so a handler must be
        ''' attached to every version it should observe.
        ''' </summary>
        Public Event ImpactV4RegisterProductCompleted As ImpactV4RegisterProductCompletedEventHandler
        
        Public Event ImpactV5RegisterProductCompleted As ImpactV5RegisterProductCompletedEventHandler
        
        Public Event ImpactV6RegisterProductCompleted As ImpactV6RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' This event and UnRegisterProductv7Completed use different delegate types, so one handler
        ''' method fits both only if its signature matches both delegates.
        ''' </summary>
        Public Event UnRegisterProductCompleted As UnRegisterProductCompletedEventHandler
        
        Public Event ImpactV7RegisterProductCompleted As ImpactV7RegisterProductCompletedEventHandler
        
        ''' <summary>
        ''' The web variant's completions reach only handlers attached to this event, not those on
        ''' ImpactV7RegisterProductCompleted.
        ''' </summary>
        Public Event ImpactV7RegisterProductWebCompleted As ImpactV7RegisterProductWebCompletedEventHandler
        
        Public Event UnRegisterProductv7Completed As UnRegisterProductv7CompletedEventHandler
        
        ''' <summary>
        ''' Fingerprint completion events are declared here only for V5 and V6.
        ''' </summary>
        Public Event ImpactV5GetFingerPrintCompleted As ImpactV5GetFingerPrintCompletedEventHandler
        
        Public Event ImpactV6GetFingerPrintCompleted As ImpactV6GetFingerPrintCompletedEventHandler
        
    End Class
    
End Namespace
