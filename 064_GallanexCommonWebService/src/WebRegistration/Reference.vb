' Declares delegate types that act as handler signatures for completion events. Each one takes the
' raising object as Object plus an args type specific to one call. Three namespaces hold them.
' WebRegistration sits inside an #If False block, so the compiler skips it, and only _selvaza and
' localhost yield compiled types. An args type named in a delegate resolves within that delegate's
' own namespace, so equal short names in different namespaces are different delegates. Nothing
' here holds state or needs calls in a set order; handler methods are written against the args
' type of whichever namespace they import.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

#If False Then ' The registration service's delegates are built once, from 026's WebRegistration\Reference.2.vb (the same delegates).
Namespace WebRegistration

    ''' <summary>
    ''' The surrounding #If False condition is never true, so no signature in this block reaches the
    ''' build. Editing, adding or deleting a delegate here changes nothing that compiles, and any
    ''' type the program uses under the WebRegistration name does not come from these lines.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub CalendarViewPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As CalendarViewPlusRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' The 10 and 6 editions of LanraTix each pair with their own args type. A handler typed
    ''' against one edition's args therefore does not match the other edition's delegate, even
    ''' though the parameter lists read alike.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub LanraTix10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTix10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub LanraTix6RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTix6RegisterProductCompletedEventArgs)

    ''' <summary>
    ''' As in localhost, the e-mail lookup has an args type separate from the LanraTix registration
    ''' args. Registration handlers and lookup handlers are therefore declared as different methods.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub LanraTixGetEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTixGetEmailAddressCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub LanraTixRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTixRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' The Lite, plain, RunTime and Visual variants of GallanexToolkit10 each get a distinct
    ''' delegate and args type. Of these four names, only the plain variant is also declared in
    ''' localhost.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub GallanexToolkit10LiteRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10LiteRegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub GallanexToolkit10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub GallanexToolkit10RunTimeRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10RunTimeRegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub GallanexToolkit10VisualRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10VisualRegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub EmailTemplateButtonRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As EmailTemplateButtonRegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub HomePagePlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As HomePagePlusRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' Impact10 and ImpactV4 appear only inside this excluded block, so this file contributes no
    ''' compiled type by either name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub Impact10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As Impact10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub ImpactV4RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV4RegisterProductCompletedEventArgs)

    ''' <summary>
    ''' NetworkVersion is declared again in localhost. That copy is the one this file actually
    ''' compiles, bound to localhost's own NetworkVersion args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub NetworkVersionRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As NetworkVersionRegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub OpportunityListPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As OpportunityListPlus10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub OpportunityListPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As OpportunityListPlusRegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub ProjectManager10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ProjectManager10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub ResearchAssistantRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ResearchAssistantRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' SocialNetworking10 is declared nowhere else in this file, so with the block excluded no
    ''' SocialNetworking10 handler type is produced here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub SocialNetworking10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As SocialNetworking10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub TaskListPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TaskListPlus10RegisterProductCompletedEventArgs)

    ''' <summary>
    ''' TaskListPlus and TaskListPlus10 keep separate args types, so an unversioned handler and a
    ''' 10-edition handler are not interchangeable.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub TaskListPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TaskListPlusRegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub TheAssociator10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheAssociator10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub TheAssociatorRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheAssociatorRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' TheLookupManager, like SocialNetworking10 and the Impact names, exists only in this excluded
    ''' block.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub TheLookupManagerRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheLookupManagerRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' This name is declared again in the _selvaza and localhost namespaces. Each copy takes the
    ''' TrialRegistrationCompletedEventArgs of its own namespace, so a handler written for one copy
    ''' cannot be attached to another copy's event even though the signatures read alike. If a file
    ''' imports two of these namespaces, the unqualified name becomes ambiguous, so qualify it with
    ''' its namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")> _
    Public Delegate Sub TrialRegistrationCompletedEventHandler(ByVal sender As Object, ByVal e As TrialRegistrationCompletedEventArgs)

End Namespace
#End If

Namespace _selvaza

    ''' <summary>
    ''' SmartNotesPro and SmartNotes each take their own args type from _selvaza. A handler written
    ''' for the Pro registration therefore has a different parameter type from one written for the
    ''' plain registration.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4918")> _
    Public Delegate Sub SmartNotesProRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As SmartNotesProRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' No other namespace in this file declares a SmartNotes handler, so an unqualified SmartNotes
    ''' handler name can only mean the _selvaza type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4918")> _
    Public Delegate Sub SmartNotesRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As SmartNotesRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' Here the e parameter resolves to _selvaza.TrialRegistrationCompletedEventArgs, not to the
    ''' localhost type of the same short name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4918")> _
    Public Delegate Sub TrialRegistrationCompletedEventHandler(ByVal sender As Object, ByVal e As TrialRegistrationCompletedEventArgs)

End Namespace

Namespace localhost

    ''' <summary>
    ''' The version strings in GeneratedCodeAttribute differ between _selvaza and localhost. The
    ''' attribute is descriptive metadata and plays no part in how these delegates are invoked or
    ''' matched to handler methods.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub ACTMultiLaunchRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ACTMultiLaunchRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' The Register and UnRegister delegates for ActivememoryManager take separate args types. One
    ''' handler method typed to the registration args cannot also be attached to the unregistration
    ''' event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub ActivememoryManagerRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ActivememoryManagerRegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub ActivememoryManagerUnRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ActivememoryManagerUnRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' Unlike the excluded block, localhost declares both the 10 edition and the unversioned
    ''' CalendarViewPlus handler, each with its own args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub CalendarViewPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As CalendarViewPlus10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub CalendarViewPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As CalendarViewPlusRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' The LanraTix10 and LanraTix6 handlers mirror the excluded block's names. These localhost
    ''' copies are the compiled ones, and their args types come from localhost.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub LanraTix10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTix10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub LanraTix6RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTix6RegisterProductCompletedEventArgs)

    ''' <summary>
    ''' The e-mail lookup is the one call in this namespace that is not a registration. Its args
    ''' type is separate from LanraTixRegisterProductCompletedEventArgs, so the two events
    ''' need separate handler methods.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub LanraTixGetEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTixGetEmailAddressCompletedEventArgs)

    ''' <summary>
    ''' The unversioned LanraTix registration has its own args type, distinct from the 10 and 6
    ''' editions and from the e-mail lookup above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub LanraTixRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTixRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' GallanexToolkit10 is the only Toolkit variant compiled from this file. Its Lite, RunTime and
    ''' Visual names exist only in the excluded block.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub GallanexToolkit10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10RegisterProductCompletedEventArgs)

    ''' <summary>
    ''' The EmailTemplateButton and HomePagePlus handlers each take an args type of the same prefix
    ''' from localhost.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub EmailTemplateButtonRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As EmailTemplateButtonRegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub HomePagePlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As HomePagePlusRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' This NetworkVersion delegate is the compiled counterpart of the excluded one. Code importing
    ''' both WebRegistration and localhost would still see only this one, because the other never
    ''' compiles.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub NetworkVersionRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As NetworkVersionRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' The 10 and unversioned OpportunityListPlus handlers stay separate types because their args
    ''' types differ.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub OpportunityListPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As OpportunityListPlus10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub OpportunityListPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As OpportunityListPlusRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' ProjectManager10 and ResearchAssistant follow the same pattern: one delegate per call, keyed
    ''' to that call's args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub ProjectManager10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ProjectManager10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub ResearchAssistantRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ResearchAssistantRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' TaskListPlus10 and TaskListPlus in localhost match the excluded block's pair by name but
    ''' bind to localhost args types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub TaskListPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TaskListPlus10RegisterProductCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub TaskListPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TaskListPlusRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' TheAssociator10 and TheAssociator are distinct delegates. A handler for the versioned call
    ''' needs the TheAssociator10 args type in its second parameter.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub TheAssociator10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheAssociator10RegisterProductCompletedEventArgs)

    ''' <summary>
    ''' The unversioned TheAssociator handler is declared in both the excluded block and localhost,
    ''' and only this localhost copy yields a type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub TheAssociatorRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheAssociatorRegisterProductCompletedEventArgs)

    ''' <summary>
    ''' This trial handler matches the name in WebRegistration and _selvaza but is a distinct type.
    ''' Code that refers to it must use this namespace explicitly.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1434")> _
    Public Delegate Sub TrialRegistrationCompletedEventHandler(ByVal sender As Object, ByVal e As TrialRegistrationCompletedEventArgs)

End Namespace
