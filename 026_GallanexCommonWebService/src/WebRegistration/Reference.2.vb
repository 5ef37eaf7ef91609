' Defines three result classes that carry the outcome of asynchronous service calls which return a
' DataTable, followed by delegate types for completion events. Each delegate takes a sender and an
' event-args object whose type is named for the same operation, so the handler receives the
' operation's result in a typed form. A caller in the same assembly builds an args object from a
' results array, any exception, a cancellation flag and the caller's user state, then passes it to
' a handler of the matching delegate type. The handler reads Result, which first checks for an
' error or a cancellation and only then casts the first array element to a DataTable. With Option
' Strict Off, late binding and implicit narrowing conversions compile, but every cast shown here
' is written out with CType.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebRegistration
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members instead of into them, and
    ''' DesignerCategory("code") makes Visual Studio open the file in code view rather than on a
    ''' component designer surface. The base class AsyncCompletedEventArgs supplies the Error,
    ''' Cancelled and UserState properties and the RaiseExceptionIfNecessary guard used by Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ImpactV8GetSubscriptionStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the array reference exactly as the constructor received it. Result reads only
        ''' index 0, so any later elements are ignored, and the array must be non-Nothing with at
        ''' least one element by the time Result is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend limits construction to code in the same assembly, so outside callers can only
        ''' receive these objects through a handler. The constructor does no checking: a Nothing or
        ''' empty results array is accepted here and only fails later, when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Visual Basic requires MyBase.New to be the first statement of a constructor. It
            ' stores exception as Error, cancelled as Cancelled, and userState as UserState, which
            ' is the token a handler uses to match this completion to the request that started it.
            MyBase.New(exception, cancelled, userState)
            ' Arrays are reference types, so this stores a shared reference rather than a copy. If
            ' the creator writes a different object into element 0 after construction, Result
            ' returns that new object.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' The guard checks Error first and then Cancelled. A non-Nothing Error is rethrown
                ' wrapped in a TargetInvocationException whose InnerException is the original
                ' exception. Otherwise, Cancelled = True raises InvalidOperationException. When
                ' both are set, the wrapped error wins, so the cast below runs only for a
                ' completed, error-free call.
                Me.RaiseExceptionIfNecessary
                ' CType from Object succeeds when element 0 is a DataTable or Nothing, and Nothing
                ' comes back as Nothing. Examples: results = {table} returns table; results =
                ' {Nothing} returns Nothing; results = {"x"} throws InvalidCastException; an empty
                ' array throws IndexOutOfRangeException; a Nothing array throws
                ' NullReferenceException.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ImpactV8GetSubscriptionStatus_TablesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same storage contract as the first class's field: a shared reference, where only element
        ''' 0 matters and must be present when Result is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Built only from within the assembly, with the same argument order as the other two
        ''' classes: results, exception, cancelled, userState. Swapping cancelled and userState
        ''' would not compile, because Boolean and Object are not interchangeable here beyond an
        ''' implicit widening of the flag, so argument order should be kept when adding calls.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Base construction comes first, so Error, Cancelled and UserState are fixed before
            ' the results reference is stored, and they cannot change afterwards because the base
            ' class exposes them read-only.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the caller's array itself; nothing here validates its length or element type,
            ' so those checks happen only at the cast inside Result.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' A handler that reads Result without first testing e.Error or e.Cancelled must be
                ' ready for the guard to throw. For example, a call that failed with a timeout
                ' surfaces here as a TargetInvocationException, and the timeout exception is found
                ' in its InnerException.
                Me.RaiseExceptionIfNecessary
                ' Trace: for results = {dt, extra}, where dt is a DataTable, Error is Nothing and
                ' Cancelled is False, the guard passes, CType returns dt, and extra is never
                ' looked at. Each read repeats the guard and the cast, so reading Result twice
                ' returns the same object unless element 0 was replaced in between.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ImpactV8GetSubscriptionStatus_ModulesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Identical in layout to the other two fields; only element 0 is consumed, as a DataTable.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Same four-argument contract as the sibling constructors. Passing a non-Nothing exception
        ''' together with cancelled = False still makes Result throw, because the guard tests Error
        ''' on its own.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes the completion state to the base class before anything else runs, so Error,
            ' Cancelled and UserState are available even if the results array turns out to be
            ' unusable.
            MyBase.New(exception, cancelled, userState)
            ' Stores the shared array reference; an empty array is accepted here and fails only
            ' when Result indexes element 0.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Same guard as in the other two classes: an error is rethrown wrapped in a
                ' TargetInvocationException, otherwise a cancellation raises
                ' InvalidOperationException, and reaching the next line means the call completed
                ' without either.
                Me.RaiseExceptionIfNecessary
                ' Example: if element 0 holds a DataSet instead of a DataTable, CType throws
                ' InvalidCastException because there is no conversion between the two types. A
                ' DataTable subclass is returned unchanged, typed as its DataTable base.
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ACTMultiLaunchRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ACTMultiLaunchRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AccountCreateCompletedEventHandler(ByVal sender As Object, ByVal e As AccountCreateCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AccountExistsCompletedEventHandler(ByVal sender As Object, ByVal e As AccountExistsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AccountNotForResellsCompletedEventHandler(ByVal sender As Object, ByVal e As AccountNotForResellsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AccountNotForResellsV8CompletedEventHandler(ByVal sender As Object, ByVal e As AccountNotForResellsV8CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AccountSendForgottonPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As AccountSendForgottonPasswordCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AccountSubscriptionsCompletedEventHandler(ByVal sender As Object, ByVal e As AccountSubscriptionsCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AccountSubscriptionsV8CompletedEventHandler(ByVal sender As Object, ByVal e As AccountSubscriptionsV8CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub AccountTypeCompletedEventHandler(ByVal sender As Object, ByVal e As AccountTypeCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ActivememoryManagerRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ActivememoryManagerRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub CalendarViewPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As CalendarViewPlus10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub CalendarViewPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As CalendarViewPlusRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LanraTix10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTix10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LanraTix6RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTix6RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LanraTixGetEmailAddressCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTixGetEmailAddressCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub LanraTixRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As LanraTixRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GallanexToolkit10LiteRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10LiteRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GallanexToolkit10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GallanexToolkit10RunTimeRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10RunTimeRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub GallanexToolkit10VisualRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As GallanexToolkit10VisualRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub EmailTemplateButtonRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As EmailTemplateButtonRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub HomePagePlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As HomePagePlusRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub Impact10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As Impact10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV4RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV4RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV5GetFingerPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV5GetFingerPrintCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV5RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV5RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV6GetFingerPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV6GetFingerPrintCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV6RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV6RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV7GetFingerPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV7GetFingerPrintCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV7GetSubscriptionStatusCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV7GetSubscriptionStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV7GetWebPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV7GetWebPrintCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV7RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV7RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV7RegisterProductWebCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV7RegisterProductWebCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV8GetFingerPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8GetFingerPrintCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV8GetSubscriptionStatusCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8GetSubscriptionStatusCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV8GetSubscriptionStatus_ModulesCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8GetSubscriptionStatus_ModulesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV8GetSubscriptionStatus_TablesCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8GetSubscriptionStatus_TablesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV8GetWebPrintCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8GetWebPrintCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV8RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ImpactV8RegisterProductWebCompletedEventHandler(ByVal sender As Object, ByVal e As ImpactV8RegisterProductWebCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub NetworkVersionRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As NetworkVersionRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OpportunityListPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As OpportunityListPlus10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub OpportunityListPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As OpportunityListPlusRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ProjectManager10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ProjectManager10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub ResearchAssistantRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As ResearchAssistantRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub SocialNetworking10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As SocialNetworking10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TaskListPlus10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TaskListPlus10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TaskListPlusRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TaskListPlusRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TheAssociator10RegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheAssociator10RegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TheAssociatorRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheAssociatorRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TheLookupManagerRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As TheLookupManagerRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub TrialRegistrationCompletedEventHandler(ByVal sender As Object, ByVal e As TrialRegistrationCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub UnRegisterProductCompletedEventHandler(ByVal sender As Object, ByVal e As UnRegisterProductCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub UnRegisterProductv7CompletedEventHandler(ByVal sender As Object, ByVal e As UnRegisterProductv7CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub UnRegisterProductv8CompletedEventHandler(ByVal sender As Object, ByVal e As UnRegisterProductv8CompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub getResellerInvoicesCompletedEventHandler(ByVal sender As Object, ByVal e As getResellerInvoicesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub getResellersTopCompletedEventHandler(ByVal sender As Object, ByVal e As getResellersTopCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3056.0")>  _
    Public Delegate Sub getResellersTotalCompletedEventHandler(ByVal sender As Object, ByVal e As getResellersTotalCompletedEventArgs)
    
End Namespace
