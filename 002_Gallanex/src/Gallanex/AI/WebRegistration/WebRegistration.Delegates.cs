using System.Net.Mail;
using System.Xml.Serialization;
using System.Data.SqlClient;
using System.Runtime.CompilerServices;
using System.CodeDom.Compiler;
using System.Security.Cryptography.X509Certificates;
using System.Web.Services.Protocols;
using System.Windows.Forms;
using System.Web.Services;
using System.Web;
using Gallanex.UI.Common;

namespace Gallanex.AI.WebRegistration
{
    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void UnRegisterProductv8CompletedEventHandler(object sender, UnRegisterProductv8CompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void UnRegisterProductv7CompletedEventHandler(object sender, UnRegisterProductv7CompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void TrialRegistrationCompletedEventHandler(object sender, TrialRegistrationCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV8GetWebPrintCompletedEventHandler(object sender, ImpactV8GetWebPrintCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV8GetSubscriptionStatus_TablesCompletedEventHandler(object sender, ImpactV8GetSubscriptionStatus_TablesCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV8GetSubscriptionStatus_ModulesCompletedEventHandler(object sender, ImpactV8GetSubscriptionStatus_ModulesCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV8GetSubscriptionStatusCompletedEventHandler(object sender, ImpactV8GetSubscriptionStatusCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV8GetFingerPrintCompletedEventHandler(object sender, ImpactV8GetFingerPrintCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV8RegisterProductCompletedEventHandler(object sender, ImpactV8RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV7GetWebPrintCompletedEventHandler(object sender, ImpactV7GetWebPrintCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV7GetSubscriptionStatusCompletedEventHandler(object sender, ImpactV7GetSubscriptionStatusCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV7GetFingerPrintCompletedEventHandler(object sender, ImpactV7GetFingerPrintCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV7RegisterProductWebCompletedEventHandler(object sender, ImpactV7RegisterProductWebCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV7RegisterProductCompletedEventHandler(object sender, ImpactV7RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV8RegisterProductWebCompletedEventHandler(object sender, ImpactV8RegisterProductWebCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV6GetFingerPrintCompletedEventHandler(object sender, ImpactV6GetFingerPrintCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV6RegisterProductCompletedEventHandler(object sender, ImpactV6RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV5GetFingerPrintCompletedEventHandler(object sender, ImpactV5GetFingerPrintCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV5RegisterProductCompletedEventHandler(object sender, ImpactV5RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void Impact10RegisterProductCompletedEventHandler(object sender, Impact10RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void TaskListPlus10RegisterProductCompletedEventHandler(object sender, TaskListPlus10RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void TaskListPlusRegisterProductCompletedEventHandler(object sender, TaskListPlusRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ProjectManager10RegisterProductCompletedEventHandler(object sender, ProjectManager10RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void OpportunityListPlus10RegisterProductCompletedEventHandler(object sender, OpportunityListPlus10RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void OpportunityListPlusRegisterProductCompletedEventHandler(object sender, OpportunityListPlusRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void HomePagePlusRegisterProductCompletedEventHandler(object sender, HomePagePlusRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void EmailTemplateButtonRegisterProductCompletedEventHandler(object sender, EmailTemplateButtonRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void TheLookupManagerRegisterProductCompletedEventHandler(object sender, TheLookupManagerRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void GallanexToolkit10LiteRegisterProductCompletedEventHandler(object sender, GallanexToolkit10LiteRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void GallanexToolkit10VisualRegisterProductCompletedEventHandler(object sender, GallanexToolkit10VisualRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void GallanexToolkit10RunTimeRegisterProductCompletedEventHandler(object sender, GallanexToolkit10RunTimeRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void GallanexToolkit10RegisterProductCompletedEventHandler(object sender, GallanexToolkit10RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void AccountNotForResellsV8CompletedEventHandler(object sender, AccountNotForResellsV8CompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void AccountSubscriptionsV8CompletedEventHandler(object sender, AccountSubscriptionsV8CompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void AccountSendForgottonPasswordCompletedEventHandler(object sender, AccountSendForgottonPasswordCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void TheAssociatorRegisterProductCompletedEventHandler(object sender, TheAssociatorRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void getlastUsedCompletedEventHandler(object sender, getlastUsedCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void CalendarViewPlus10RegisterProductCompletedEventHandler(object sender, CalendarViewPlus10RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void TheAssociator10RegisterProductCompletedEventHandler(object sender, TheAssociator10RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void AccountCreateCompletedEventHandler(object sender, AccountCreateCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void AccountExistsCompletedEventHandler(object sender, AccountExistsCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void AccountNotForResellsCompletedEventHandler(object sender, AccountNotForResellsCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void AccountSubscriptionsCompletedEventHandler(object sender, AccountSubscriptionsCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void AccountTypeCompletedEventHandler(object sender, AccountTypeCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void CalendarViewPlusRegisterProductCompletedEventHandler(object sender, CalendarViewPlusRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void LanraTix10RegisterProductCompletedEventHandler(object sender, LanraTix10RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void LanraTixGetEmailAddressCompletedEventHandler(object sender, LanraTixGetEmailAddressCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void LanraTixRegisterProductCompletedEventHandler(object sender, LanraTixRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ActivememoryManagerRegisterProductCompletedEventHandler(object sender, ActivememoryManagerRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ResearchAssistantRegisterProductCompletedEventHandler(object sender, ResearchAssistantRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void LanraTix6RegisterProductCompletedEventHandler(object sender, LanraTix6RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void NetworkVersionRegisterProductCompletedEventHandler(object sender, NetworkVersionRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ACTMultiLaunchRegisterProductCompletedEventHandler(object sender, ACTMultiLaunchRegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void SocialNetworking10RegisterProductCompletedEventHandler(object sender, SocialNetworking10RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactGetSubscriptionStatusCompletedEventHandler(object sender, ImpactGetSubscriptionStatusCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactGetSubscriptionStatus_ModulesCompletedEventHandler(object sender, ImpactGetSubscriptionStatus_ModulesCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactGetSubscriptionStatus_TablesCompletedEventHandler(object sender, ImpactGetSubscriptionStatus_TablesCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void ImpactV4RegisterProductCompletedEventHandler(object sender, ImpactV4RegisterProductCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void getResellersTotalCompletedEventHandler(object sender, getResellersTotalCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void getResellersTopCompletedEventHandler(object sender, getResellersTopCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void getCustomerTotalCompletedEventHandler(object sender, getCustomerTotalCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void getResellerInvoicesCompletedEventHandler(object sender, getResellerInvoicesCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void getInvoiceByInvnoCompletedEventHandler(object sender, getInvoiceByInvnoCompletedEventArgs e);

    [GeneratedCode("System.Web.Services", "4.8.9221.0")]
    public delegate void UnRegisterProductCompletedEventHandler(object sender, UnRegisterProductCompletedEventArgs e);

}
