#pragma warning disable 1591

namespace Gallanex.AI.WebRegistration {
    using System;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    using System.Data;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9221.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="WebRegistrationSoap", Namespace="http://registration.example/webservices/")]
    public class WebRegistration : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private System.Threading.SendOrPostCallback LanraTixGetEmailAddressOperationCompleted;
        
        private System.Threading.SendOrPostCallback getResellersTopOperationCompleted;
        
        private System.Threading.SendOrPostCallback getResellersTotalOperationCompleted;
        
        private System.Threading.SendOrPostCallback getCustomerTotalOperationCompleted;
        
        private System.Threading.SendOrPostCallback getResellerInvoicesOperationCompleted;
        
        private System.Threading.SendOrPostCallback getInvoiceByInvnoOperationCompleted;
        
        private System.Threading.SendOrPostCallback TrialRegistrationOperationCompleted;
        
        private System.Threading.SendOrPostCallback AccountSendForgottonPasswordOperationCompleted;
        
        private System.Threading.SendOrPostCallback AccountSubscriptionsOperationCompleted;
        
        private System.Threading.SendOrPostCallback AccountSubscriptionsV8OperationCompleted;
        
        private System.Threading.SendOrPostCallback AccountNotForResellsOperationCompleted;
        
        private System.Threading.SendOrPostCallback AccountNotForResellsV8OperationCompleted;
        
        private System.Threading.SendOrPostCallback AccountExistsOperationCompleted;
        
        private System.Threading.SendOrPostCallback AccountTypeOperationCompleted;
        
        private System.Threading.SendOrPostCallback AccountCreateOperationCompleted;
        
        private System.Threading.SendOrPostCallback ActivememoryManagerRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback NetworkVersionRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback CalendarViewPlusRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback LanraTixRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback LanraTix6RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback HomePagePlusRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback ACTMultiLaunchRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback TaskListPlusRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback TheAssociatorRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback TheLookupManagerRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback ResearchAssistantRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback OpportunityListPlusRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback EmailTemplateButtonRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback GallanexToolkit10RunTimeRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback GallanexToolkit10LiteRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback GallanexToolkit10VisualRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback GallanexToolkit10RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback TaskListPlus10RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback CalendarViewPlus10RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback OpportunityListPlus10RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback LanraTix10RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback TheAssociator10RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback ProjectManager10RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback SocialNetworking10RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback Impact10RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV4RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV5RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV6RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback UnRegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV7RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV7RegisterProductWebOperationCompleted;
        
        private System.Threading.SendOrPostCallback UnRegisterProductv7OperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV5GetFingerPrintOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV6GetFingerPrintOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV7GetFingerPrintOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV7GetWebPrintOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV7GetSubscriptionStatusOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV8RegisterProductOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV8RegisterProductWebOperationCompleted;
        
        private System.Threading.SendOrPostCallback UnRegisterProductv8OperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV8GetFingerPrintOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV8GetWebPrintOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV8GetSubscriptionStatusOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV8GetSubscriptionStatus_TablesOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactV8GetSubscriptionStatus_ModulesOperationCompleted;
        
        private System.Threading.SendOrPostCallback getlastUsedOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactGetSubscriptionStatusOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactGetSubscriptionStatus_TablesOperationCompleted;
        
        private System.Threading.SendOrPostCallback ImpactGetSubscriptionStatus_ModulesOperationCompleted;
        
        private bool useDefaultCredentialsSetExplicitly;
        
        public WebRegistration() {
            this.Url = global::Gallanex.AI.Properties.Settings.Default.Gallanex_AI_WebRegistration_WebRegistration;
            if ((this.IsLocalFileSystemWebService(this.Url) == true)) {
                this.UseDefaultCredentials = true;
                this.useDefaultCredentialsSetExplicitly = false;
            }
            else {
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public new string Url {
            get {
                return base.Url;
            }
            set {
                if ((((this.IsLocalFileSystemWebService(base.Url) == true) 
                            && (this.useDefaultCredentialsSetExplicitly == false)) 
                            && (this.IsLocalFileSystemWebService(value) == false))) {
                    base.UseDefaultCredentials = false;
                }
                base.Url = value;
            }
        }
        
        public new bool UseDefaultCredentials {
            get {
                return base.UseDefaultCredentials;
            }
            set {
                base.UseDefaultCredentials = value;
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public event LanraTixGetEmailAddressCompletedEventHandler LanraTixGetEmailAddressCompleted;
        
        public event getResellersTopCompletedEventHandler getResellersTopCompleted;
        
        public event getResellersTotalCompletedEventHandler getResellersTotalCompleted;
        
        public event getCustomerTotalCompletedEventHandler getCustomerTotalCompleted;
        
        public event getResellerInvoicesCompletedEventHandler getResellerInvoicesCompleted;
        
        public event getInvoiceByInvnoCompletedEventHandler getInvoiceByInvnoCompleted;
        
        public event TrialRegistrationCompletedEventHandler TrialRegistrationCompleted;
        
        public event AccountSendForgottonPasswordCompletedEventHandler AccountSendForgottonPasswordCompleted;
        
        public event AccountSubscriptionsCompletedEventHandler AccountSubscriptionsCompleted;
        
        public event AccountSubscriptionsV8CompletedEventHandler AccountSubscriptionsV8Completed;
        
        public event AccountNotForResellsCompletedEventHandler AccountNotForResellsCompleted;
        
        public event AccountNotForResellsV8CompletedEventHandler AccountNotForResellsV8Completed;
        
        public event AccountExistsCompletedEventHandler AccountExistsCompleted;
        
        public event AccountTypeCompletedEventHandler AccountTypeCompleted;
        
        public event AccountCreateCompletedEventHandler AccountCreateCompleted;
        
        public event ActivememoryManagerRegisterProductCompletedEventHandler ActivememoryManagerRegisterProductCompleted;
        
        public event NetworkVersionRegisterProductCompletedEventHandler NetworkVersionRegisterProductCompleted;
        
        public event CalendarViewPlusRegisterProductCompletedEventHandler CalendarViewPlusRegisterProductCompleted;
        
        public event LanraTixRegisterProductCompletedEventHandler LanraTixRegisterProductCompleted;
        
        public event LanraTix6RegisterProductCompletedEventHandler LanraTix6RegisterProductCompleted;
        
        public event HomePagePlusRegisterProductCompletedEventHandler HomePagePlusRegisterProductCompleted;
        
        public event ACTMultiLaunchRegisterProductCompletedEventHandler ACTMultiLaunchRegisterProductCompleted;
        
        public event TaskListPlusRegisterProductCompletedEventHandler TaskListPlusRegisterProductCompleted;
        
        public event TheAssociatorRegisterProductCompletedEventHandler TheAssociatorRegisterProductCompleted;
        
        public event TheLookupManagerRegisterProductCompletedEventHandler TheLookupManagerRegisterProductCompleted;
        
        public event ResearchAssistantRegisterProductCompletedEventHandler ResearchAssistantRegisterProductCompleted;
        
        public event OpportunityListPlusRegisterProductCompletedEventHandler OpportunityListPlusRegisterProductCompleted;
        
        public event EmailTemplateButtonRegisterProductCompletedEventHandler EmailTemplateButtonRegisterProductCompleted;
        
        public event GallanexToolkit10RunTimeRegisterProductCompletedEventHandler GallanexToolkit10RunTimeRegisterProductCompleted;
        
        public event GallanexToolkit10LiteRegisterProductCompletedEventHandler GallanexToolkit10LiteRegisterProductCompleted;
        
        public event GallanexToolkit10VisualRegisterProductCompletedEventHandler GallanexToolkit10VisualRegisterProductCompleted;
        
        public event GallanexToolkit10RegisterProductCompletedEventHandler GallanexToolkit10RegisterProductCompleted;
        
        public event TaskListPlus10RegisterProductCompletedEventHandler TaskListPlus10RegisterProductCompleted;
        
        public event CalendarViewPlus10RegisterProductCompletedEventHandler CalendarViewPlus10RegisterProductCompleted;
        
        public event OpportunityListPlus10RegisterProductCompletedEventHandler OpportunityListPlus10RegisterProductCompleted;
        
        public event LanraTix10RegisterProductCompletedEventHandler LanraTix10RegisterProductCompleted;
        
        public event TheAssociator10RegisterProductCompletedEventHandler TheAssociator10RegisterProductCompleted;
        
        public event ProjectManager10RegisterProductCompletedEventHandler ProjectManager10RegisterProductCompleted;
        
        public event SocialNetworking10RegisterProductCompletedEventHandler SocialNetworking10RegisterProductCompleted;
        
        public event Impact10RegisterProductCompletedEventHandler Impact10RegisterProductCompleted;
        
        public event ImpactV4RegisterProductCompletedEventHandler ImpactV4RegisterProductCompleted;
        
        public event ImpactV5RegisterProductCompletedEventHandler ImpactV5RegisterProductCompleted;
        
        public event ImpactV6RegisterProductCompletedEventHandler ImpactV6RegisterProductCompleted;
        
        public event UnRegisterProductCompletedEventHandler UnRegisterProductCompleted;
        
        public event ImpactV7RegisterProductCompletedEventHandler ImpactV7RegisterProductCompleted;
        
        public event ImpactV7RegisterProductWebCompletedEventHandler ImpactV7RegisterProductWebCompleted;
        
        public event UnRegisterProductv7CompletedEventHandler UnRegisterProductv7Completed;
        
        public event ImpactV5GetFingerPrintCompletedEventHandler ImpactV5GetFingerPrintCompleted;
        
        public event ImpactV6GetFingerPrintCompletedEventHandler ImpactV6GetFingerPrintCompleted;
        
        public event ImpactV7GetFingerPrintCompletedEventHandler ImpactV7GetFingerPrintCompleted;
        
        public event ImpactV7GetWebPrintCompletedEventHandler ImpactV7GetWebPrintCompleted;
        
        public event ImpactV7GetSubscriptionStatusCompletedEventHandler ImpactV7GetSubscriptionStatusCompleted;
        
        public event ImpactV8RegisterProductCompletedEventHandler ImpactV8RegisterProductCompleted;
        
        public event ImpactV8RegisterProductWebCompletedEventHandler ImpactV8RegisterProductWebCompleted;
        
        public event UnRegisterProductv8CompletedEventHandler UnRegisterProductv8Completed;
        
        public event ImpactV8GetFingerPrintCompletedEventHandler ImpactV8GetFingerPrintCompleted;
        
        public event ImpactV8GetWebPrintCompletedEventHandler ImpactV8GetWebPrintCompleted;
        
        public event ImpactV8GetSubscriptionStatusCompletedEventHandler ImpactV8GetSubscriptionStatusCompleted;
        
        public event ImpactV8GetSubscriptionStatus_TablesCompletedEventHandler ImpactV8GetSubscriptionStatus_TablesCompleted;
        
        public event ImpactV8GetSubscriptionStatus_ModulesCompletedEventHandler ImpactV8GetSubscriptionStatus_ModulesCompleted;
        
        public event getlastUsedCompletedEventHandler getlastUsedCompleted;
        
        public event ImpactGetSubscriptionStatusCompletedEventHandler ImpactGetSubscriptionStatusCompleted;
        
        public event ImpactGetSubscriptionStatus_TablesCompletedEventHandler ImpactGetSubscriptionStatus_TablesCompleted;
        
        public event ImpactGetSubscriptionStatus_ModulesCompletedEventHandler ImpactGetSubscriptionStatus_ModulesCompleted;
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixGetEmailAddress", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string LanraTixGetEmailAddress(string SerialNumber) {
            object[] results = this.Invoke("LanraTixGetEmailAddress", new object[] {
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void LanraTixGetEmailAddressAsync(string SerialNumber) {
            this.LanraTixGetEmailAddressAsync(SerialNumber, null);
        }
        
        public void LanraTixGetEmailAddressAsync(string SerialNumber, object userState) {
            if ((this.LanraTixGetEmailAddressOperationCompleted == null)) {
                this.LanraTixGetEmailAddressOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLanraTixGetEmailAddressOperationCompleted);
            }
            this.InvokeAsync("LanraTixGetEmailAddress", new object[] {
                        SerialNumber}, this.LanraTixGetEmailAddressOperationCompleted, userState);
        }
        
        private void OnLanraTixGetEmailAddressOperationCompleted(object arg) {
            if ((this.LanraTixGetEmailAddressCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.LanraTixGetEmailAddressCompleted(this, new LanraTixGetEmailAddressCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/getResellersTop", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet getResellersTop(string password) {
            object[] results = this.Invoke("getResellersTop", new object[] {
                        password});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void getResellersTopAsync(string password) {
            this.getResellersTopAsync(password, null);
        }
        
        public void getResellersTopAsync(string password, object userState) {
            if ((this.getResellersTopOperationCompleted == null)) {
                this.getResellersTopOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetResellersTopOperationCompleted);
            }
            this.InvokeAsync("getResellersTop", new object[] {
                        password}, this.getResellersTopOperationCompleted, userState);
        }
        
        private void OngetResellersTopOperationCompleted(object arg) {
            if ((this.getResellersTopCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getResellersTopCompleted(this, new getResellersTopCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/getResellersTotal", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet getResellersTotal(string password) {
            object[] results = this.Invoke("getResellersTotal", new object[] {
                        password});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void getResellersTotalAsync(string password) {
            this.getResellersTotalAsync(password, null);
        }
        
        public void getResellersTotalAsync(string password, object userState) {
            if ((this.getResellersTotalOperationCompleted == null)) {
                this.getResellersTotalOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetResellersTotalOperationCompleted);
            }
            this.InvokeAsync("getResellersTotal", new object[] {
                        password}, this.getResellersTotalOperationCompleted, userState);
        }
        
        private void OngetResellersTotalOperationCompleted(object arg) {
            if ((this.getResellersTotalCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getResellersTotalCompleted(this, new getResellersTotalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/getCustomerTotal", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet getCustomerTotal(string password) {
            object[] results = this.Invoke("getCustomerTotal", new object[] {
                        password});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void getCustomerTotalAsync(string password) {
            this.getCustomerTotalAsync(password, null);
        }
        
        public void getCustomerTotalAsync(string password, object userState) {
            if ((this.getCustomerTotalOperationCompleted == null)) {
                this.getCustomerTotalOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetCustomerTotalOperationCompleted);
            }
            this.InvokeAsync("getCustomerTotal", new object[] {
                        password}, this.getCustomerTotalOperationCompleted, userState);
        }
        
        private void OngetCustomerTotalOperationCompleted(object arg) {
            if ((this.getCustomerTotalCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getCustomerTotalCompleted(this, new getCustomerTotalCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/getResellerInvoices", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet getResellerInvoices(string password, string ComResellerID) {
            object[] results = this.Invoke("getResellerInvoices", new object[] {
                        password,
                        ComResellerID});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void getResellerInvoicesAsync(string password, string ComResellerID) {
            this.getResellerInvoicesAsync(password, ComResellerID, null);
        }
        
        public void getResellerInvoicesAsync(string password, string ComResellerID, object userState) {
            if ((this.getResellerInvoicesOperationCompleted == null)) {
                this.getResellerInvoicesOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetResellerInvoicesOperationCompleted);
            }
            this.InvokeAsync("getResellerInvoices", new object[] {
                        password,
                        ComResellerID}, this.getResellerInvoicesOperationCompleted, userState);
        }
        
        private void OngetResellerInvoicesOperationCompleted(object arg) {
            if ((this.getResellerInvoicesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getResellerInvoicesCompleted(this, new getResellerInvoicesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/getInvoiceByInvno", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet getInvoiceByInvno(string password, string invpk) {
            object[] results = this.Invoke("getInvoiceByInvno", new object[] {
                        password,
                        invpk});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void getInvoiceByInvnoAsync(string password, string invpk) {
            this.getInvoiceByInvnoAsync(password, invpk, null);
        }
        
        public void getInvoiceByInvnoAsync(string password, string invpk, object userState) {
            if ((this.getInvoiceByInvnoOperationCompleted == null)) {
                this.getInvoiceByInvnoOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetInvoiceByInvnoOperationCompleted);
            }
            this.InvokeAsync("getInvoiceByInvno", new object[] {
                        password,
                        invpk}, this.getInvoiceByInvnoOperationCompleted, userState);
        }
        
        private void OngetInvoiceByInvnoOperationCompleted(object arg) {
            if ((this.getInvoiceByInvnoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getInvoiceByInvnoCompleted(this, new getInvoiceByInvnoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TrialRegistration", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string TrialRegistration(string SKU, string Version, string Contact, string Email, string Company, string Phone, string Address, string City, string State, string PostalCode, string Country, string ProductVersion, string ProductName, string ProductText, string PADFileToOpen, string UserCountAvailable, string UserCountDatabase, string PluginDLLFiles, string TrackCode, string ResellerID) {
            object[] results = this.Invoke("TrialRegistration", new object[] {
                        SKU,
                        Version,
                        Contact,
                        Email,
                        Company,
                        Phone,
                        Address,
                        City,
                        State,
                        PostalCode,
                        Country,
                        ProductVersion,
                        ProductName,
                        ProductText,
                        PADFileToOpen,
                        UserCountAvailable,
                        UserCountDatabase,
                        PluginDLLFiles,
                        TrackCode,
                        ResellerID});
            return ((string)(results[0]));
        }
        
        public void TrialRegistrationAsync(string SKU, string Version, string Contact, string Email, string Company, string Phone, string Address, string City, string State, string PostalCode, string Country, string ProductVersion, string ProductName, string ProductText, string PADFileToOpen, string UserCountAvailable, string UserCountDatabase, string PluginDLLFiles, string TrackCode, string ResellerID) {
            this.TrialRegistrationAsync(SKU, Version, Contact, Email, Company, Phone, Address, City, State, PostalCode, Country, ProductVersion, ProductName, ProductText, PADFileToOpen, UserCountAvailable, UserCountDatabase, PluginDLLFiles, TrackCode, ResellerID, null);
        }
        
        public void TrialRegistrationAsync(string SKU, string Version, string Contact, string Email, string Company, string Phone, string Address, string City, string State, string PostalCode, string Country, string ProductVersion, string ProductName, string ProductText, string PADFileToOpen, string UserCountAvailable, string UserCountDatabase, string PluginDLLFiles, string TrackCode, string ResellerID, object userState) {
            if ((this.TrialRegistrationOperationCompleted == null)) {
                this.TrialRegistrationOperationCompleted = new System.Threading.SendOrPostCallback(this.OnTrialRegistrationOperationCompleted);
            }
            this.InvokeAsync("TrialRegistration", new object[] {
                        SKU,
                        Version,
                        Contact,
                        Email,
                        Company,
                        Phone,
                        Address,
                        City,
                        State,
                        PostalCode,
                        Country,
                        ProductVersion,
                        ProductName,
                        ProductText,
                        PADFileToOpen,
                        UserCountAvailable,
                        UserCountDatabase,
                        PluginDLLFiles,
                        TrackCode,
                        ResellerID}, this.TrialRegistrationOperationCompleted, userState);
        }
        
        private void OnTrialRegistrationOperationCompleted(object arg) {
            if ((this.TrialRegistrationCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.TrialRegistrationCompleted(this, new TrialRegistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountSendForgottonPassword", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public bool AccountSendForgottonPassword(string email) {
            object[] results = this.Invoke("AccountSendForgottonPassword", new object[] {
                        email});
            return ((bool)(results[0]));
        }
        
        public void AccountSendForgottonPasswordAsync(string email) {
            this.AccountSendForgottonPasswordAsync(email, null);
        }
        
        public void AccountSendForgottonPasswordAsync(string email, object userState) {
            if ((this.AccountSendForgottonPasswordOperationCompleted == null)) {
                this.AccountSendForgottonPasswordOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAccountSendForgottonPasswordOperationCompleted);
            }
            this.InvokeAsync("AccountSendForgottonPassword", new object[] {
                        email}, this.AccountSendForgottonPasswordOperationCompleted, userState);
        }
        
        private void OnAccountSendForgottonPasswordOperationCompleted(object arg) {
            if ((this.AccountSendForgottonPasswordCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AccountSendForgottonPasswordCompleted(this, new AccountSendForgottonPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountSubscriptions", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet AccountSubscriptions(string email, string password) {
            object[] results = this.Invoke("AccountSubscriptions", new object[] {
                        email,
                        password});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void AccountSubscriptionsAsync(string email, string password) {
            this.AccountSubscriptionsAsync(email, password, null);
        }
        
        public void AccountSubscriptionsAsync(string email, string password, object userState) {
            if ((this.AccountSubscriptionsOperationCompleted == null)) {
                this.AccountSubscriptionsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAccountSubscriptionsOperationCompleted);
            }
            this.InvokeAsync("AccountSubscriptions", new object[] {
                        email,
                        password}, this.AccountSubscriptionsOperationCompleted, userState);
        }
        
        private void OnAccountSubscriptionsOperationCompleted(object arg) {
            if ((this.AccountSubscriptionsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AccountSubscriptionsCompleted(this, new AccountSubscriptionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountSubscriptionsV8", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet AccountSubscriptionsV8(string email, string password) {
            object[] results = this.Invoke("AccountSubscriptionsV8", new object[] {
                        email,
                        password});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void AccountSubscriptionsV8Async(string email, string password) {
            this.AccountSubscriptionsV8Async(email, password, null);
        }
        
        public void AccountSubscriptionsV8Async(string email, string password, object userState) {
            if ((this.AccountSubscriptionsV8OperationCompleted == null)) {
                this.AccountSubscriptionsV8OperationCompleted = new System.Threading.SendOrPostCallback(this.OnAccountSubscriptionsV8OperationCompleted);
            }
            this.InvokeAsync("AccountSubscriptionsV8", new object[] {
                        email,
                        password}, this.AccountSubscriptionsV8OperationCompleted, userState);
        }
        
        private void OnAccountSubscriptionsV8OperationCompleted(object arg) {
            if ((this.AccountSubscriptionsV8Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AccountSubscriptionsV8Completed(this, new AccountSubscriptionsV8CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountNotForResells", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet AccountNotForResells(string email, string password) {
            object[] results = this.Invoke("AccountNotForResells", new object[] {
                        email,
                        password});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void AccountNotForResellsAsync(string email, string password) {
            this.AccountNotForResellsAsync(email, password, null);
        }
        
        public void AccountNotForResellsAsync(string email, string password, object userState) {
            if ((this.AccountNotForResellsOperationCompleted == null)) {
                this.AccountNotForResellsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAccountNotForResellsOperationCompleted);
            }
            this.InvokeAsync("AccountNotForResells", new object[] {
                        email,
                        password}, this.AccountNotForResellsOperationCompleted, userState);
        }
        
        private void OnAccountNotForResellsOperationCompleted(object arg) {
            if ((this.AccountNotForResellsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AccountNotForResellsCompleted(this, new AccountNotForResellsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountNotForResellsV8", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet AccountNotForResellsV8(string email, string password) {
            object[] results = this.Invoke("AccountNotForResellsV8", new object[] {
                        email,
                        password});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void AccountNotForResellsV8Async(string email, string password) {
            this.AccountNotForResellsV8Async(email, password, null);
        }
        
        public void AccountNotForResellsV8Async(string email, string password, object userState) {
            if ((this.AccountNotForResellsV8OperationCompleted == null)) {
                this.AccountNotForResellsV8OperationCompleted = new System.Threading.SendOrPostCallback(this.OnAccountNotForResellsV8OperationCompleted);
            }
            this.InvokeAsync("AccountNotForResellsV8", new object[] {
                        email,
                        password}, this.AccountNotForResellsV8OperationCompleted, userState);
        }
        
        private void OnAccountNotForResellsV8OperationCompleted(object arg) {
            if ((this.AccountNotForResellsV8Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AccountNotForResellsV8Completed(this, new AccountNotForResellsV8CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountExists", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public bool AccountExists(string email) {
            object[] results = this.Invoke("AccountExists", new object[] {
                        email});
            return ((bool)(results[0]));
        }
        
        public void AccountExistsAsync(string email) {
            this.AccountExistsAsync(email, null);
        }
        
        public void AccountExistsAsync(string email, object userState) {
            if ((this.AccountExistsOperationCompleted == null)) {
                this.AccountExistsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAccountExistsOperationCompleted);
            }
            this.InvokeAsync("AccountExists", new object[] {
                        email}, this.AccountExistsOperationCompleted, userState);
        }
        
        private void OnAccountExistsOperationCompleted(object arg) {
            if ((this.AccountExistsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AccountExistsCompleted(this, new AccountExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountType", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public int AccountType(string email, string password) {
            object[] results = this.Invoke("AccountType", new object[] {
                        email,
                        password});
            return ((int)(results[0]));
        }
        
        public void AccountTypeAsync(string email, string password) {
            this.AccountTypeAsync(email, password, null);
        }
        
        public void AccountTypeAsync(string email, string password, object userState) {
            if ((this.AccountTypeOperationCompleted == null)) {
                this.AccountTypeOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAccountTypeOperationCompleted);
            }
            this.InvokeAsync("AccountType", new object[] {
                        email,
                        password}, this.AccountTypeOperationCompleted, userState);
        }
        
        private void OnAccountTypeOperationCompleted(object arg) {
            if ((this.AccountTypeCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AccountTypeCompleted(this, new AccountTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/AccountCreate", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public int AccountCreate(string email, string firstname, string lastname, string company, string address, string city, string state, string postcode, string country, string phone, string password) {
            object[] results = this.Invoke("AccountCreate", new object[] {
                        email,
                        firstname,
                        lastname,
                        company,
                        address,
                        city,
                        state,
                        postcode,
                        country,
                        phone,
                        password});
            return ((int)(results[0]));
        }
        
        public void AccountCreateAsync(string email, string firstname, string lastname, string company, string address, string city, string state, string postcode, string country, string phone, string password) {
            this.AccountCreateAsync(email, firstname, lastname, company, address, city, state, postcode, country, phone, password, null);
        }
        
        public void AccountCreateAsync(string email, string firstname, string lastname, string company, string address, string city, string state, string postcode, string country, string phone, string password, object userState) {
            if ((this.AccountCreateOperationCompleted == null)) {
                this.AccountCreateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAccountCreateOperationCompleted);
            }
            this.InvokeAsync("AccountCreate", new object[] {
                        email,
                        firstname,
                        lastname,
                        company,
                        address,
                        city,
                        state,
                        postcode,
                        country,
                        phone,
                        password}, this.AccountCreateOperationCompleted, userState);
        }
        
        private void OnAccountCreateOperationCompleted(object arg) {
            if ((this.AccountCreateCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AccountCreateCompleted(this, new AccountCreateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ActivememoryManagerRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ActivememoryManagerRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("ActivememoryManagerRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void ActivememoryManagerRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.ActivememoryManagerRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void ActivememoryManagerRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.ActivememoryManagerRegisterProductOperationCompleted == null)) {
                this.ActivememoryManagerRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnActivememoryManagerRegisterProductOperationCompleted);
            }
            this.InvokeAsync("ActivememoryManagerRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.ActivememoryManagerRegisterProductOperationCompleted, userState);
        }
        
        private void OnActivememoryManagerRegisterProductOperationCompleted(object arg) {
            if ((this.ActivememoryManagerRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ActivememoryManagerRegisterProductCompleted(this, new ActivememoryManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/NetworkVersionRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string NetworkVersionRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("NetworkVersionRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void NetworkVersionRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.NetworkVersionRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void NetworkVersionRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.NetworkVersionRegisterProductOperationCompleted == null)) {
                this.NetworkVersionRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnNetworkVersionRegisterProductOperationCompleted);
            }
            this.InvokeAsync("NetworkVersionRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.NetworkVersionRegisterProductOperationCompleted, userState);
        }
        
        private void OnNetworkVersionRegisterProductOperationCompleted(object arg) {
            if ((this.NetworkVersionRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.NetworkVersionRegisterProductCompleted(this, new NetworkVersionRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlusRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string CalendarViewPlusRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("CalendarViewPlusRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void CalendarViewPlusRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.CalendarViewPlusRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void CalendarViewPlusRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.CalendarViewPlusRegisterProductOperationCompleted == null)) {
                this.CalendarViewPlusRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCalendarViewPlusRegisterProductOperationCompleted);
            }
            this.InvokeAsync("CalendarViewPlusRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.CalendarViewPlusRegisterProductOperationCompleted, userState);
        }
        
        private void OnCalendarViewPlusRegisterProductOperationCompleted(object arg) {
            if ((this.CalendarViewPlusRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CalendarViewPlusRegisterProductCompleted(this, new CalendarViewPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTixRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string LanraTixRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("LanraTixRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void LanraTixRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.LanraTixRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void LanraTixRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.LanraTixRegisterProductOperationCompleted == null)) {
                this.LanraTixRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLanraTixRegisterProductOperationCompleted);
            }
            this.InvokeAsync("LanraTixRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.LanraTixRegisterProductOperationCompleted, userState);
        }
        
        private void OnLanraTixRegisterProductOperationCompleted(object arg) {
            if ((this.LanraTixRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.LanraTixRegisterProductCompleted(this, new LanraTixRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix6RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string LanraTix6RegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("LanraTix6RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void LanraTix6RegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.LanraTix6RegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void LanraTix6RegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.LanraTix6RegisterProductOperationCompleted == null)) {
                this.LanraTix6RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLanraTix6RegisterProductOperationCompleted);
            }
            this.InvokeAsync("LanraTix6RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.LanraTix6RegisterProductOperationCompleted, userState);
        }
        
        private void OnLanraTix6RegisterProductOperationCompleted(object arg) {
            if ((this.LanraTix6RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.LanraTix6RegisterProductCompleted(this, new LanraTix6RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/HomePagePlusRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string HomePagePlusRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("HomePagePlusRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void HomePagePlusRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.HomePagePlusRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void HomePagePlusRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.HomePagePlusRegisterProductOperationCompleted == null)) {
                this.HomePagePlusRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnHomePagePlusRegisterProductOperationCompleted);
            }
            this.InvokeAsync("HomePagePlusRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.HomePagePlusRegisterProductOperationCompleted, userState);
        }
        
        private void OnHomePagePlusRegisterProductOperationCompleted(object arg) {
            if ((this.HomePagePlusRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.HomePagePlusRegisterProductCompleted(this, new HomePagePlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ACTMultiLaunchRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ACTMultiLaunchRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("ACTMultiLaunchRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void ACTMultiLaunchRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.ACTMultiLaunchRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void ACTMultiLaunchRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.ACTMultiLaunchRegisterProductOperationCompleted == null)) {
                this.ACTMultiLaunchRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnACTMultiLaunchRegisterProductOperationCompleted);
            }
            this.InvokeAsync("ACTMultiLaunchRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.ACTMultiLaunchRegisterProductOperationCompleted, userState);
        }
        
        private void OnACTMultiLaunchRegisterProductOperationCompleted(object arg) {
            if ((this.ACTMultiLaunchRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ACTMultiLaunchRegisterProductCompleted(this, new ACTMultiLaunchRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlusRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string TaskListPlusRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("TaskListPlusRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void TaskListPlusRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.TaskListPlusRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void TaskListPlusRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.TaskListPlusRegisterProductOperationCompleted == null)) {
                this.TaskListPlusRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnTaskListPlusRegisterProductOperationCompleted);
            }
            this.InvokeAsync("TaskListPlusRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.TaskListPlusRegisterProductOperationCompleted, userState);
        }
        
        private void OnTaskListPlusRegisterProductOperationCompleted(object arg) {
            if ((this.TaskListPlusRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.TaskListPlusRegisterProductCompleted(this, new TaskListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociatorRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string TheAssociatorRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("TheAssociatorRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void TheAssociatorRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.TheAssociatorRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void TheAssociatorRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.TheAssociatorRegisterProductOperationCompleted == null)) {
                this.TheAssociatorRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnTheAssociatorRegisterProductOperationCompleted);
            }
            this.InvokeAsync("TheAssociatorRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.TheAssociatorRegisterProductOperationCompleted, userState);
        }
        
        private void OnTheAssociatorRegisterProductOperationCompleted(object arg) {
            if ((this.TheAssociatorRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.TheAssociatorRegisterProductCompleted(this, new TheAssociatorRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheLookupManagerRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string TheLookupManagerRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("TheLookupManagerRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void TheLookupManagerRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.TheLookupManagerRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void TheLookupManagerRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.TheLookupManagerRegisterProductOperationCompleted == null)) {
                this.TheLookupManagerRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnTheLookupManagerRegisterProductOperationCompleted);
            }
            this.InvokeAsync("TheLookupManagerRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.TheLookupManagerRegisterProductOperationCompleted, userState);
        }
        
        private void OnTheLookupManagerRegisterProductOperationCompleted(object arg) {
            if ((this.TheLookupManagerRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.TheLookupManagerRegisterProductCompleted(this, new TheLookupManagerRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ResearchAssistantRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ResearchAssistantRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("ResearchAssistantRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void ResearchAssistantRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.ResearchAssistantRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void ResearchAssistantRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.ResearchAssistantRegisterProductOperationCompleted == null)) {
                this.ResearchAssistantRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnResearchAssistantRegisterProductOperationCompleted);
            }
            this.InvokeAsync("ResearchAssistantRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.ResearchAssistantRegisterProductOperationCompleted, userState);
        }
        
        private void OnResearchAssistantRegisterProductOperationCompleted(object arg) {
            if ((this.ResearchAssistantRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ResearchAssistantRegisterProductCompleted(this, new ResearchAssistantRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlusRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string OpportunityListPlusRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("OpportunityListPlusRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void OpportunityListPlusRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.OpportunityListPlusRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void OpportunityListPlusRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.OpportunityListPlusRegisterProductOperationCompleted == null)) {
                this.OpportunityListPlusRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnOpportunityListPlusRegisterProductOperationCompleted);
            }
            this.InvokeAsync("OpportunityListPlusRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.OpportunityListPlusRegisterProductOperationCompleted, userState);
        }
        
        private void OnOpportunityListPlusRegisterProductOperationCompleted(object arg) {
            if ((this.OpportunityListPlusRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.OpportunityListPlusRegisterProductCompleted(this, new OpportunityListPlusRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/EmailTemplateButtonRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string EmailTemplateButtonRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("EmailTemplateButtonRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void EmailTemplateButtonRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.EmailTemplateButtonRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void EmailTemplateButtonRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.EmailTemplateButtonRegisterProductOperationCompleted == null)) {
                this.EmailTemplateButtonRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnEmailTemplateButtonRegisterProductOperationCompleted);
            }
            this.InvokeAsync("EmailTemplateButtonRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.EmailTemplateButtonRegisterProductOperationCompleted, userState);
        }
        
        private void OnEmailTemplateButtonRegisterProductOperationCompleted(object arg) {
            if ((this.EmailTemplateButtonRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.EmailTemplateButtonRegisterProductCompleted(this, new EmailTemplateButtonRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RunTimeRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string GallanexToolkit10RunTimeRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("GallanexToolkit10RunTimeRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void GallanexToolkit10RunTimeRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.GallanexToolkit10RunTimeRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void GallanexToolkit10RunTimeRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.GallanexToolkit10RunTimeRegisterProductOperationCompleted == null)) {
                this.GallanexToolkit10RunTimeRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGallanexToolkit10RunTimeRegisterProductOperationCompleted);
            }
            this.InvokeAsync("GallanexToolkit10RunTimeRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.GallanexToolkit10RunTimeRegisterProductOperationCompleted, userState);
        }
        
        private void OnGallanexToolkit10RunTimeRegisterProductOperationCompleted(object arg) {
            if ((this.GallanexToolkit10RunTimeRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GallanexToolkit10RunTimeRegisterProductCompleted(this, new GallanexToolkit10RunTimeRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10LiteRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string GallanexToolkit10LiteRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("GallanexToolkit10LiteRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void GallanexToolkit10LiteRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.GallanexToolkit10LiteRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void GallanexToolkit10LiteRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.GallanexToolkit10LiteRegisterProductOperationCompleted == null)) {
                this.GallanexToolkit10LiteRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGallanexToolkit10LiteRegisterProductOperationCompleted);
            }
            this.InvokeAsync("GallanexToolkit10LiteRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.GallanexToolkit10LiteRegisterProductOperationCompleted, userState);
        }
        
        private void OnGallanexToolkit10LiteRegisterProductOperationCompleted(object arg) {
            if ((this.GallanexToolkit10LiteRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GallanexToolkit10LiteRegisterProductCompleted(this, new GallanexToolkit10LiteRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10VisualRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string GallanexToolkit10VisualRegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("GallanexToolkit10VisualRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void GallanexToolkit10VisualRegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.GallanexToolkit10VisualRegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void GallanexToolkit10VisualRegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.GallanexToolkit10VisualRegisterProductOperationCompleted == null)) {
                this.GallanexToolkit10VisualRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGallanexToolkit10VisualRegisterProductOperationCompleted);
            }
            this.InvokeAsync("GallanexToolkit10VisualRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.GallanexToolkit10VisualRegisterProductOperationCompleted, userState);
        }
        
        private void OnGallanexToolkit10VisualRegisterProductOperationCompleted(object arg) {
            if ((this.GallanexToolkit10VisualRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GallanexToolkit10VisualRegisterProductCompleted(this, new GallanexToolkit10VisualRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/GallanexToolkit10RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string GallanexToolkit10RegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("GallanexToolkit10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void GallanexToolkit10RegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.GallanexToolkit10RegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void GallanexToolkit10RegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.GallanexToolkit10RegisterProductOperationCompleted == null)) {
                this.GallanexToolkit10RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGallanexToolkit10RegisterProductOperationCompleted);
            }
            this.InvokeAsync("GallanexToolkit10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.GallanexToolkit10RegisterProductOperationCompleted, userState);
        }
        
        private void OnGallanexToolkit10RegisterProductOperationCompleted(object arg) {
            if ((this.GallanexToolkit10RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GallanexToolkit10RegisterProductCompleted(this, new GallanexToolkit10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TaskListPlus10RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string TaskListPlus10RegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("TaskListPlus10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void TaskListPlus10RegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.TaskListPlus10RegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void TaskListPlus10RegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.TaskListPlus10RegisterProductOperationCompleted == null)) {
                this.TaskListPlus10RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnTaskListPlus10RegisterProductOperationCompleted);
            }
            this.InvokeAsync("TaskListPlus10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.TaskListPlus10RegisterProductOperationCompleted, userState);
        }
        
        private void OnTaskListPlus10RegisterProductOperationCompleted(object arg) {
            if ((this.TaskListPlus10RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.TaskListPlus10RegisterProductCompleted(this, new TaskListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/CalendarViewPlus10RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string CalendarViewPlus10RegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("CalendarViewPlus10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void CalendarViewPlus10RegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.CalendarViewPlus10RegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void CalendarViewPlus10RegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.CalendarViewPlus10RegisterProductOperationCompleted == null)) {
                this.CalendarViewPlus10RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCalendarViewPlus10RegisterProductOperationCompleted);
            }
            this.InvokeAsync("CalendarViewPlus10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.CalendarViewPlus10RegisterProductOperationCompleted, userState);
        }
        
        private void OnCalendarViewPlus10RegisterProductOperationCompleted(object arg) {
            if ((this.CalendarViewPlus10RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CalendarViewPlus10RegisterProductCompleted(this, new CalendarViewPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/OpportunityListPlus10RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string OpportunityListPlus10RegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("OpportunityListPlus10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void OpportunityListPlus10RegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.OpportunityListPlus10RegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void OpportunityListPlus10RegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.OpportunityListPlus10RegisterProductOperationCompleted == null)) {
                this.OpportunityListPlus10RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnOpportunityListPlus10RegisterProductOperationCompleted);
            }
            this.InvokeAsync("OpportunityListPlus10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.OpportunityListPlus10RegisterProductOperationCompleted, userState);
        }
        
        private void OnOpportunityListPlus10RegisterProductOperationCompleted(object arg) {
            if ((this.OpportunityListPlus10RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.OpportunityListPlus10RegisterProductCompleted(this, new OpportunityListPlus10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/LanraTix10RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string LanraTix10RegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("LanraTix10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void LanraTix10RegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.LanraTix10RegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void LanraTix10RegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.LanraTix10RegisterProductOperationCompleted == null)) {
                this.LanraTix10RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLanraTix10RegisterProductOperationCompleted);
            }
            this.InvokeAsync("LanraTix10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.LanraTix10RegisterProductOperationCompleted, userState);
        }
        
        private void OnLanraTix10RegisterProductOperationCompleted(object arg) {
            if ((this.LanraTix10RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.LanraTix10RegisterProductCompleted(this, new LanraTix10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/TheAssociator10RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string TheAssociator10RegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("TheAssociator10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void TheAssociator10RegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.TheAssociator10RegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void TheAssociator10RegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.TheAssociator10RegisterProductOperationCompleted == null)) {
                this.TheAssociator10RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnTheAssociator10RegisterProductOperationCompleted);
            }
            this.InvokeAsync("TheAssociator10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.TheAssociator10RegisterProductOperationCompleted, userState);
        }
        
        private void OnTheAssociator10RegisterProductOperationCompleted(object arg) {
            if ((this.TheAssociator10RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.TheAssociator10RegisterProductCompleted(this, new TheAssociator10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ProjectManager10RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ProjectManager10RegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("ProjectManager10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void ProjectManager10RegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.ProjectManager10RegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void ProjectManager10RegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.ProjectManager10RegisterProductOperationCompleted == null)) {
                this.ProjectManager10RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnProjectManager10RegisterProductOperationCompleted);
            }
            this.InvokeAsync("ProjectManager10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.ProjectManager10RegisterProductOperationCompleted, userState);
        }
        
        private void OnProjectManager10RegisterProductOperationCompleted(object arg) {
            if ((this.ProjectManager10RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ProjectManager10RegisterProductCompleted(this, new ProjectManager10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/SocialNetworking10RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string SocialNetworking10RegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("SocialNetworking10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void SocialNetworking10RegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.SocialNetworking10RegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void SocialNetworking10RegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.SocialNetworking10RegisterProductOperationCompleted == null)) {
                this.SocialNetworking10RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSocialNetworking10RegisterProductOperationCompleted);
            }
            this.InvokeAsync("SocialNetworking10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.SocialNetworking10RegisterProductOperationCompleted, userState);
        }
        
        private void OnSocialNetworking10RegisterProductOperationCompleted(object arg) {
            if ((this.SocialNetworking10RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SocialNetworking10RegisterProductCompleted(this, new SocialNetworking10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/Impact10RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string Impact10RegisterProduct(string sContact, string semail, string SerialNumber) {
            object[] results = this.Invoke("Impact10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void Impact10RegisterProductAsync(string sContact, string semail, string SerialNumber) {
            this.Impact10RegisterProductAsync(sContact, semail, SerialNumber, null);
        }
        
        public void Impact10RegisterProductAsync(string sContact, string semail, string SerialNumber, object userState) {
            if ((this.Impact10RegisterProductOperationCompleted == null)) {
                this.Impact10RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpact10RegisterProductOperationCompleted);
            }
            this.InvokeAsync("Impact10RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber}, this.Impact10RegisterProductOperationCompleted, userState);
        }
        
        private void OnImpact10RegisterProductOperationCompleted(object arg) {
            if ((this.Impact10RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.Impact10RegisterProductCompleted(this, new Impact10RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV4RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV4RegisterProduct(string sContact, string semail, string SerialNumber, string PluginMode) {
            object[] results = this.Invoke("ImpactV4RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        PluginMode});
            return ((string)(results[0]));
        }
        
        public void ImpactV4RegisterProductAsync(string sContact, string semail, string SerialNumber, string PluginMode) {
            this.ImpactV4RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, null);
        }
        
        public void ImpactV4RegisterProductAsync(string sContact, string semail, string SerialNumber, string PluginMode, object userState) {
            if ((this.ImpactV4RegisterProductOperationCompleted == null)) {
                this.ImpactV4RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV4RegisterProductOperationCompleted);
            }
            this.InvokeAsync("ImpactV4RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        PluginMode}, this.ImpactV4RegisterProductOperationCompleted, userState);
        }
        
        private void OnImpactV4RegisterProductOperationCompleted(object arg) {
            if ((this.ImpactV4RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV4RegisterProductCompleted(this, new ImpactV4RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV5RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV5RegisterProduct(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid) {
            object[] results = this.Invoke("ImpactV5RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        PluginMode,
                        fingerprint,
                        hostName,
                        hostEntry,
                        hostGuid});
            return ((string)(results[0]));
        }
        
        public void ImpactV5RegisterProductAsync(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid) {
            this.ImpactV5RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, null);
        }
        
        public void ImpactV5RegisterProductAsync(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid, object userState) {
            if ((this.ImpactV5RegisterProductOperationCompleted == null)) {
                this.ImpactV5RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV5RegisterProductOperationCompleted);
            }
            this.InvokeAsync("ImpactV5RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        PluginMode,
                        fingerprint,
                        hostName,
                        hostEntry,
                        hostGuid}, this.ImpactV5RegisterProductOperationCompleted, userState);
        }
        
        private void OnImpactV5RegisterProductOperationCompleted(object arg) {
            if ((this.ImpactV5RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV5RegisterProductCompleted(this, new ImpactV5RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV6RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV6RegisterProduct(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid, string MoveLicense) {
            object[] results = this.Invoke("ImpactV6RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        PluginMode,
                        fingerprint,
                        hostName,
                        hostEntry,
                        hostGuid,
                        MoveLicense});
            return ((string)(results[0]));
        }
        
        public void ImpactV6RegisterProductAsync(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid, string MoveLicense) {
            this.ImpactV6RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense, null);
        }
        
        public void ImpactV6RegisterProductAsync(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid, string MoveLicense, object userState) {
            if ((this.ImpactV6RegisterProductOperationCompleted == null)) {
                this.ImpactV6RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV6RegisterProductOperationCompleted);
            }
            this.InvokeAsync("ImpactV6RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        PluginMode,
                        fingerprint,
                        hostName,
                        hostEntry,
                        hostGuid,
                        MoveLicense}, this.ImpactV6RegisterProductOperationCompleted, userState);
        }
        
        private void OnImpactV6RegisterProductOperationCompleted(object arg) {
            if ((this.ImpactV6RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV6RegisterProductCompleted(this, new ImpactV6RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/UnRegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string UnRegisterProduct(string sContact, string semail, string SerialNumber, string ProductSKU) {
            object[] results = this.Invoke("UnRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        ProductSKU});
            return ((string)(results[0]));
        }
        
        public void UnRegisterProductAsync(string sContact, string semail, string SerialNumber, string ProductSKU) {
            this.UnRegisterProductAsync(sContact, semail, SerialNumber, ProductSKU, null);
        }
        
        public void UnRegisterProductAsync(string sContact, string semail, string SerialNumber, string ProductSKU, object userState) {
            if ((this.UnRegisterProductOperationCompleted == null)) {
                this.UnRegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUnRegisterProductOperationCompleted);
            }
            this.InvokeAsync("UnRegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        ProductSKU}, this.UnRegisterProductOperationCompleted, userState);
        }
        
        private void OnUnRegisterProductOperationCompleted(object arg) {
            if ((this.UnRegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.UnRegisterProductCompleted(this, new UnRegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV7RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV7RegisterProduct(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid, string MoveLicense) {
            object[] results = this.Invoke("ImpactV7RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        PluginMode,
                        fingerprint,
                        hostName,
                        hostEntry,
                        hostGuid,
                        MoveLicense});
            return ((string)(results[0]));
        }
        
        public void ImpactV7RegisterProductAsync(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid, string MoveLicense) {
            this.ImpactV7RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense, null);
        }
        
        public void ImpactV7RegisterProductAsync(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid, string MoveLicense, object userState) {
            if ((this.ImpactV7RegisterProductOperationCompleted == null)) {
                this.ImpactV7RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV7RegisterProductOperationCompleted);
            }
            this.InvokeAsync("ImpactV7RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        PluginMode,
                        fingerprint,
                        hostName,
                        hostEntry,
                        hostGuid,
                        MoveLicense}, this.ImpactV7RegisterProductOperationCompleted, userState);
        }
        
        private void OnImpactV7RegisterProductOperationCompleted(object arg) {
            if ((this.ImpactV7RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV7RegisterProductCompleted(this, new ImpactV7RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV7RegisterProductWeb", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV7RegisterProductWeb(string SerialNumber, string webprint, string webname, string ProductSKU) {
            object[] results = this.Invoke("ImpactV7RegisterProductWeb", new object[] {
                        SerialNumber,
                        webprint,
                        webname,
                        ProductSKU});
            return ((string)(results[0]));
        }
        
        public void ImpactV7RegisterProductWebAsync(string SerialNumber, string webprint, string webname, string ProductSKU) {
            this.ImpactV7RegisterProductWebAsync(SerialNumber, webprint, webname, ProductSKU, null);
        }
        
        public void ImpactV7RegisterProductWebAsync(string SerialNumber, string webprint, string webname, string ProductSKU, object userState) {
            if ((this.ImpactV7RegisterProductWebOperationCompleted == null)) {
                this.ImpactV7RegisterProductWebOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV7RegisterProductWebOperationCompleted);
            }
            this.InvokeAsync("ImpactV7RegisterProductWeb", new object[] {
                        SerialNumber,
                        webprint,
                        webname,
                        ProductSKU}, this.ImpactV7RegisterProductWebOperationCompleted, userState);
        }
        
        private void OnImpactV7RegisterProductWebOperationCompleted(object arg) {
            if ((this.ImpactV7RegisterProductWebCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV7RegisterProductWebCompleted(this, new ImpactV7RegisterProductWebCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/UnRegisterProductv7", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string UnRegisterProductv7(string sContact, string semail, string SerialNumber, string ProductSKU) {
            object[] results = this.Invoke("UnRegisterProductv7", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        ProductSKU});
            return ((string)(results[0]));
        }
        
        public void UnRegisterProductv7Async(string sContact, string semail, string SerialNumber, string ProductSKU) {
            this.UnRegisterProductv7Async(sContact, semail, SerialNumber, ProductSKU, null);
        }
        
        public void UnRegisterProductv7Async(string sContact, string semail, string SerialNumber, string ProductSKU, object userState) {
            if ((this.UnRegisterProductv7OperationCompleted == null)) {
                this.UnRegisterProductv7OperationCompleted = new System.Threading.SendOrPostCallback(this.OnUnRegisterProductv7OperationCompleted);
            }
            this.InvokeAsync("UnRegisterProductv7", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        ProductSKU}, this.UnRegisterProductv7OperationCompleted, userState);
        }
        
        private void OnUnRegisterProductv7OperationCompleted(object arg) {
            if ((this.UnRegisterProductv7Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.UnRegisterProductv7Completed(this, new UnRegisterProductv7CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV5GetFingerPrint", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV5GetFingerPrint(string SerialNumber) {
            object[] results = this.Invoke("ImpactV5GetFingerPrint", new object[] {
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void ImpactV5GetFingerPrintAsync(string SerialNumber) {
            this.ImpactV5GetFingerPrintAsync(SerialNumber, null);
        }
        
        public void ImpactV5GetFingerPrintAsync(string SerialNumber, object userState) {
            if ((this.ImpactV5GetFingerPrintOperationCompleted == null)) {
                this.ImpactV5GetFingerPrintOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV5GetFingerPrintOperationCompleted);
            }
            this.InvokeAsync("ImpactV5GetFingerPrint", new object[] {
                        SerialNumber}, this.ImpactV5GetFingerPrintOperationCompleted, userState);
        }
        
        private void OnImpactV5GetFingerPrintOperationCompleted(object arg) {
            if ((this.ImpactV5GetFingerPrintCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV5GetFingerPrintCompleted(this, new ImpactV5GetFingerPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV6GetFingerPrint", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV6GetFingerPrint(string SerialNumber) {
            object[] results = this.Invoke("ImpactV6GetFingerPrint", new object[] {
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void ImpactV6GetFingerPrintAsync(string SerialNumber) {
            this.ImpactV6GetFingerPrintAsync(SerialNumber, null);
        }
        
        public void ImpactV6GetFingerPrintAsync(string SerialNumber, object userState) {
            if ((this.ImpactV6GetFingerPrintOperationCompleted == null)) {
                this.ImpactV6GetFingerPrintOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV6GetFingerPrintOperationCompleted);
            }
            this.InvokeAsync("ImpactV6GetFingerPrint", new object[] {
                        SerialNumber}, this.ImpactV6GetFingerPrintOperationCompleted, userState);
        }
        
        private void OnImpactV6GetFingerPrintOperationCompleted(object arg) {
            if ((this.ImpactV6GetFingerPrintCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV6GetFingerPrintCompleted(this, new ImpactV6GetFingerPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV7GetFingerPrint", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV7GetFingerPrint(string SerialNumber) {
            object[] results = this.Invoke("ImpactV7GetFingerPrint", new object[] {
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void ImpactV7GetFingerPrintAsync(string SerialNumber) {
            this.ImpactV7GetFingerPrintAsync(SerialNumber, null);
        }
        
        public void ImpactV7GetFingerPrintAsync(string SerialNumber, object userState) {
            if ((this.ImpactV7GetFingerPrintOperationCompleted == null)) {
                this.ImpactV7GetFingerPrintOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV7GetFingerPrintOperationCompleted);
            }
            this.InvokeAsync("ImpactV7GetFingerPrint", new object[] {
                        SerialNumber}, this.ImpactV7GetFingerPrintOperationCompleted, userState);
        }
        
        private void OnImpactV7GetFingerPrintOperationCompleted(object arg) {
            if ((this.ImpactV7GetFingerPrintCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV7GetFingerPrintCompleted(this, new ImpactV7GetFingerPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV7GetWebPrint", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV7GetWebPrint(string SerialNumber) {
            object[] results = this.Invoke("ImpactV7GetWebPrint", new object[] {
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void ImpactV7GetWebPrintAsync(string SerialNumber) {
            this.ImpactV7GetWebPrintAsync(SerialNumber, null);
        }
        
        public void ImpactV7GetWebPrintAsync(string SerialNumber, object userState) {
            if ((this.ImpactV7GetWebPrintOperationCompleted == null)) {
                this.ImpactV7GetWebPrintOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV7GetWebPrintOperationCompleted);
            }
            this.InvokeAsync("ImpactV7GetWebPrint", new object[] {
                        SerialNumber}, this.ImpactV7GetWebPrintOperationCompleted, userState);
        }
        
        private void OnImpactV7GetWebPrintOperationCompleted(object arg) {
            if ((this.ImpactV7GetWebPrintCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV7GetWebPrintCompleted(this, new ImpactV7GetWebPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV7GetSubscriptionStatus", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataTable ImpactV7GetSubscriptionStatus(string SerialNumber) {
            object[] results = this.Invoke("ImpactV7GetSubscriptionStatus", new object[] {
                        SerialNumber});
            return ((System.Data.DataTable)(results[0]));
        }
        
        public void ImpactV7GetSubscriptionStatusAsync(string SerialNumber) {
            this.ImpactV7GetSubscriptionStatusAsync(SerialNumber, null);
        }
        
        public void ImpactV7GetSubscriptionStatusAsync(string SerialNumber, object userState) {
            if ((this.ImpactV7GetSubscriptionStatusOperationCompleted == null)) {
                this.ImpactV7GetSubscriptionStatusOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV7GetSubscriptionStatusOperationCompleted);
            }
            this.InvokeAsync("ImpactV7GetSubscriptionStatus", new object[] {
                        SerialNumber}, this.ImpactV7GetSubscriptionStatusOperationCompleted, userState);
        }
        
        private void OnImpactV7GetSubscriptionStatusOperationCompleted(object arg) {
            if ((this.ImpactV7GetSubscriptionStatusCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV7GetSubscriptionStatusCompleted(this, new ImpactV7GetSubscriptionStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8RegisterProduct", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV8RegisterProduct(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid, string MoveLicense) {
            object[] results = this.Invoke("ImpactV8RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        PluginMode,
                        fingerprint,
                        hostName,
                        hostEntry,
                        hostGuid,
                        MoveLicense});
            return ((string)(results[0]));
        }
        
        public void ImpactV8RegisterProductAsync(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid, string MoveLicense) {
            this.ImpactV8RegisterProductAsync(sContact, semail, SerialNumber, PluginMode, fingerprint, hostName, hostEntry, hostGuid, MoveLicense, null);
        }
        
        public void ImpactV8RegisterProductAsync(string sContact, string semail, string SerialNumber, string PluginMode, string fingerprint, string hostName, string hostEntry, string hostGuid, string MoveLicense, object userState) {
            if ((this.ImpactV8RegisterProductOperationCompleted == null)) {
                this.ImpactV8RegisterProductOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV8RegisterProductOperationCompleted);
            }
            this.InvokeAsync("ImpactV8RegisterProduct", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        PluginMode,
                        fingerprint,
                        hostName,
                        hostEntry,
                        hostGuid,
                        MoveLicense}, this.ImpactV8RegisterProductOperationCompleted, userState);
        }
        
        private void OnImpactV8RegisterProductOperationCompleted(object arg) {
            if ((this.ImpactV8RegisterProductCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV8RegisterProductCompleted(this, new ImpactV8RegisterProductCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8RegisterProductWeb", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV8RegisterProductWeb(string SerialNumber, string webprint, string webname, string ProductSKU) {
            object[] results = this.Invoke("ImpactV8RegisterProductWeb", new object[] {
                        SerialNumber,
                        webprint,
                        webname,
                        ProductSKU});
            return ((string)(results[0]));
        }
        
        public void ImpactV8RegisterProductWebAsync(string SerialNumber, string webprint, string webname, string ProductSKU) {
            this.ImpactV8RegisterProductWebAsync(SerialNumber, webprint, webname, ProductSKU, null);
        }
        
        public void ImpactV8RegisterProductWebAsync(string SerialNumber, string webprint, string webname, string ProductSKU, object userState) {
            if ((this.ImpactV8RegisterProductWebOperationCompleted == null)) {
                this.ImpactV8RegisterProductWebOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV8RegisterProductWebOperationCompleted);
            }
            this.InvokeAsync("ImpactV8RegisterProductWeb", new object[] {
                        SerialNumber,
                        webprint,
                        webname,
                        ProductSKU}, this.ImpactV8RegisterProductWebOperationCompleted, userState);
        }
        
        private void OnImpactV8RegisterProductWebOperationCompleted(object arg) {
            if ((this.ImpactV8RegisterProductWebCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV8RegisterProductWebCompleted(this, new ImpactV8RegisterProductWebCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/UnRegisterProductv8", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string UnRegisterProductv8(string sContact, string semail, string SerialNumber, string ProductSKU) {
            object[] results = this.Invoke("UnRegisterProductv8", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        ProductSKU});
            return ((string)(results[0]));
        }
        
        public void UnRegisterProductv8Async(string sContact, string semail, string SerialNumber, string ProductSKU) {
            this.UnRegisterProductv8Async(sContact, semail, SerialNumber, ProductSKU, null);
        }
        
        public void UnRegisterProductv8Async(string sContact, string semail, string SerialNumber, string ProductSKU, object userState) {
            if ((this.UnRegisterProductv8OperationCompleted == null)) {
                this.UnRegisterProductv8OperationCompleted = new System.Threading.SendOrPostCallback(this.OnUnRegisterProductv8OperationCompleted);
            }
            this.InvokeAsync("UnRegisterProductv8", new object[] {
                        sContact,
                        semail,
                        SerialNumber,
                        ProductSKU}, this.UnRegisterProductv8OperationCompleted, userState);
        }
        
        private void OnUnRegisterProductv8OperationCompleted(object arg) {
            if ((this.UnRegisterProductv8Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.UnRegisterProductv8Completed(this, new UnRegisterProductv8CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8GetFingerPrint", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV8GetFingerPrint(string SerialNumber) {
            object[] results = this.Invoke("ImpactV8GetFingerPrint", new object[] {
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void ImpactV8GetFingerPrintAsync(string SerialNumber) {
            this.ImpactV8GetFingerPrintAsync(SerialNumber, null);
        }
        
        public void ImpactV8GetFingerPrintAsync(string SerialNumber, object userState) {
            if ((this.ImpactV8GetFingerPrintOperationCompleted == null)) {
                this.ImpactV8GetFingerPrintOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV8GetFingerPrintOperationCompleted);
            }
            this.InvokeAsync("ImpactV8GetFingerPrint", new object[] {
                        SerialNumber}, this.ImpactV8GetFingerPrintOperationCompleted, userState);
        }
        
        private void OnImpactV8GetFingerPrintOperationCompleted(object arg) {
            if ((this.ImpactV8GetFingerPrintCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV8GetFingerPrintCompleted(this, new ImpactV8GetFingerPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8GetWebPrint", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public string ImpactV8GetWebPrint(string SerialNumber) {
            object[] results = this.Invoke("ImpactV8GetWebPrint", new object[] {
                        SerialNumber});
            return ((string)(results[0]));
        }
        
        public void ImpactV8GetWebPrintAsync(string SerialNumber) {
            this.ImpactV8GetWebPrintAsync(SerialNumber, null);
        }
        
        public void ImpactV8GetWebPrintAsync(string SerialNumber, object userState) {
            if ((this.ImpactV8GetWebPrintOperationCompleted == null)) {
                this.ImpactV8GetWebPrintOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV8GetWebPrintOperationCompleted);
            }
            this.InvokeAsync("ImpactV8GetWebPrint", new object[] {
                        SerialNumber}, this.ImpactV8GetWebPrintOperationCompleted, userState);
        }
        
        private void OnImpactV8GetWebPrintOperationCompleted(object arg) {
            if ((this.ImpactV8GetWebPrintCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV8GetWebPrintCompleted(this, new ImpactV8GetWebPrintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8GetSubscriptionStatus", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataTable ImpactV8GetSubscriptionStatus(string SerialNumber) {
            object[] results = this.Invoke("ImpactV8GetSubscriptionStatus", new object[] {
                        SerialNumber});
            return ((System.Data.DataTable)(results[0]));
        }
        
        public void ImpactV8GetSubscriptionStatusAsync(string SerialNumber) {
            this.ImpactV8GetSubscriptionStatusAsync(SerialNumber, null);
        }
        
        public void ImpactV8GetSubscriptionStatusAsync(string SerialNumber, object userState) {
            if ((this.ImpactV8GetSubscriptionStatusOperationCompleted == null)) {
                this.ImpactV8GetSubscriptionStatusOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV8GetSubscriptionStatusOperationCompleted);
            }
            this.InvokeAsync("ImpactV8GetSubscriptionStatus", new object[] {
                        SerialNumber}, this.ImpactV8GetSubscriptionStatusOperationCompleted, userState);
        }
        
        private void OnImpactV8GetSubscriptionStatusOperationCompleted(object arg) {
            if ((this.ImpactV8GetSubscriptionStatusCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV8GetSubscriptionStatusCompleted(this, new ImpactV8GetSubscriptionStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8GetSubscriptionStatus_Tables", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataTable ImpactV8GetSubscriptionStatus_Tables(string SerialNumber) {
            object[] results = this.Invoke("ImpactV8GetSubscriptionStatus_Tables", new object[] {
                        SerialNumber});
            return ((System.Data.DataTable)(results[0]));
        }
        
        public void ImpactV8GetSubscriptionStatus_TablesAsync(string SerialNumber) {
            this.ImpactV8GetSubscriptionStatus_TablesAsync(SerialNumber, null);
        }
        
        public void ImpactV8GetSubscriptionStatus_TablesAsync(string SerialNumber, object userState) {
            if ((this.ImpactV8GetSubscriptionStatus_TablesOperationCompleted == null)) {
                this.ImpactV8GetSubscriptionStatus_TablesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV8GetSubscriptionStatus_TablesOperationCompleted);
            }
            this.InvokeAsync("ImpactV8GetSubscriptionStatus_Tables", new object[] {
                        SerialNumber}, this.ImpactV8GetSubscriptionStatus_TablesOperationCompleted, userState);
        }
        
        private void OnImpactV8GetSubscriptionStatus_TablesOperationCompleted(object arg) {
            if ((this.ImpactV8GetSubscriptionStatus_TablesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV8GetSubscriptionStatus_TablesCompleted(this, new ImpactV8GetSubscriptionStatus_TablesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactV8GetSubscriptionStatus_Modules", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataTable ImpactV8GetSubscriptionStatus_Modules(string SerialNumber, string PluginMode) {
            object[] results = this.Invoke("ImpactV8GetSubscriptionStatus_Modules", new object[] {
                        SerialNumber,
                        PluginMode});
            return ((System.Data.DataTable)(results[0]));
        }
        
        public void ImpactV8GetSubscriptionStatus_ModulesAsync(string SerialNumber, string PluginMode) {
            this.ImpactV8GetSubscriptionStatus_ModulesAsync(SerialNumber, PluginMode, null);
        }
        
        public void ImpactV8GetSubscriptionStatus_ModulesAsync(string SerialNumber, string PluginMode, object userState) {
            if ((this.ImpactV8GetSubscriptionStatus_ModulesOperationCompleted == null)) {
                this.ImpactV8GetSubscriptionStatus_ModulesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactV8GetSubscriptionStatus_ModulesOperationCompleted);
            }
            this.InvokeAsync("ImpactV8GetSubscriptionStatus_Modules", new object[] {
                        SerialNumber,
                        PluginMode}, this.ImpactV8GetSubscriptionStatus_ModulesOperationCompleted, userState);
        }
        
        private void OnImpactV8GetSubscriptionStatus_ModulesOperationCompleted(object arg) {
            if ((this.ImpactV8GetSubscriptionStatus_ModulesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactV8GetSubscriptionStatus_ModulesCompleted(this, new ImpactV8GetSubscriptionStatus_ModulesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/getlastUsed", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataSet getlastUsed(string password) {
            object[] results = this.Invoke("getlastUsed", new object[] {
                        password});
            return ((System.Data.DataSet)(results[0]));
        }
        
        public void getlastUsedAsync(string password) {
            this.getlastUsedAsync(password, null);
        }
        
        public void getlastUsedAsync(string password, object userState) {
            if ((this.getlastUsedOperationCompleted == null)) {
                this.getlastUsedOperationCompleted = new System.Threading.SendOrPostCallback(this.OngetlastUsedOperationCompleted);
            }
            this.InvokeAsync("getlastUsed", new object[] {
                        password}, this.getlastUsedOperationCompleted, userState);
        }
        
        private void OngetlastUsedOperationCompleted(object arg) {
            if ((this.getlastUsedCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getlastUsedCompleted(this, new getlastUsedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactGetSubscriptionStatus", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataTable ImpactGetSubscriptionStatus(string SerialNumber, string BuildNumber, string ActVersion, string Contact, string Company, string Email, string Phone, string ProductSKU, string PluginMode, string ProductVersion, string ProductName, string ProductDLL, string Fingerprint) {
            object[] results = this.Invoke("ImpactGetSubscriptionStatus", new object[] {
                        SerialNumber,
                        BuildNumber,
                        ActVersion,
                        Contact,
                        Company,
                        Email,
                        Phone,
                        ProductSKU,
                        PluginMode,
                        ProductVersion,
                        ProductName,
                        ProductDLL,
                        Fingerprint});
            return ((System.Data.DataTable)(results[0]));
        }
        
        public void ImpactGetSubscriptionStatusAsync(string SerialNumber, string BuildNumber, string ActVersion, string Contact, string Company, string Email, string Phone, string ProductSKU, string PluginMode, string ProductVersion, string ProductName, string ProductDLL, string Fingerprint) {
            this.ImpactGetSubscriptionStatusAsync(SerialNumber, BuildNumber, ActVersion, Contact, Company, Email, Phone, ProductSKU, PluginMode, ProductVersion, ProductName, ProductDLL, Fingerprint, null);
        }
        
        public void ImpactGetSubscriptionStatusAsync(string SerialNumber, string BuildNumber, string ActVersion, string Contact, string Company, string Email, string Phone, string ProductSKU, string PluginMode, string ProductVersion, string ProductName, string ProductDLL, string Fingerprint, object userState) {
            if ((this.ImpactGetSubscriptionStatusOperationCompleted == null)) {
                this.ImpactGetSubscriptionStatusOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactGetSubscriptionStatusOperationCompleted);
            }
            this.InvokeAsync("ImpactGetSubscriptionStatus", new object[] {
                        SerialNumber,
                        BuildNumber,
                        ActVersion,
                        Contact,
                        Company,
                        Email,
                        Phone,
                        ProductSKU,
                        PluginMode,
                        ProductVersion,
                        ProductName,
                        ProductDLL,
                        Fingerprint}, this.ImpactGetSubscriptionStatusOperationCompleted, userState);
        }
        
        private void OnImpactGetSubscriptionStatusOperationCompleted(object arg) {
            if ((this.ImpactGetSubscriptionStatusCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactGetSubscriptionStatusCompleted(this, new ImpactGetSubscriptionStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactGetSubscriptionStatus_Tables", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataTable ImpactGetSubscriptionStatus_Tables(string SerialNumber, string BuildNumber) {
            object[] results = this.Invoke("ImpactGetSubscriptionStatus_Tables", new object[] {
                        SerialNumber,
                        BuildNumber});
            return ((System.Data.DataTable)(results[0]));
        }
        
        public void ImpactGetSubscriptionStatus_TablesAsync(string SerialNumber, string BuildNumber) {
            this.ImpactGetSubscriptionStatus_TablesAsync(SerialNumber, BuildNumber, null);
        }
        
        public void ImpactGetSubscriptionStatus_TablesAsync(string SerialNumber, string BuildNumber, object userState) {
            if ((this.ImpactGetSubscriptionStatus_TablesOperationCompleted == null)) {
                this.ImpactGetSubscriptionStatus_TablesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactGetSubscriptionStatus_TablesOperationCompleted);
            }
            this.InvokeAsync("ImpactGetSubscriptionStatus_Tables", new object[] {
                        SerialNumber,
                        BuildNumber}, this.ImpactGetSubscriptionStatus_TablesOperationCompleted, userState);
        }
        
        private void OnImpactGetSubscriptionStatus_TablesOperationCompleted(object arg) {
            if ((this.ImpactGetSubscriptionStatus_TablesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactGetSubscriptionStatus_TablesCompleted(this, new ImpactGetSubscriptionStatus_TablesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://registration.example/webservices/ImpactGetSubscriptionStatus_Modules", RequestNamespace="http://registration.example/webservices/", ResponseNamespace="http://registration.example/webservices/", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public System.Data.DataTable ImpactGetSubscriptionStatus_Modules(string SerialNumber, string PluginMode, string BuildNumber) {
            object[] results = this.Invoke("ImpactGetSubscriptionStatus_Modules", new object[] {
                        SerialNumber,
                        PluginMode,
                        BuildNumber});
            return ((System.Data.DataTable)(results[0]));
        }
        
        public void ImpactGetSubscriptionStatus_ModulesAsync(string SerialNumber, string PluginMode, string BuildNumber) {
            this.ImpactGetSubscriptionStatus_ModulesAsync(SerialNumber, PluginMode, BuildNumber, null);
        }
        
        public void ImpactGetSubscriptionStatus_ModulesAsync(string SerialNumber, string PluginMode, string BuildNumber, object userState) {
            if ((this.ImpactGetSubscriptionStatus_ModulesOperationCompleted == null)) {
                this.ImpactGetSubscriptionStatus_ModulesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnImpactGetSubscriptionStatus_ModulesOperationCompleted);
            }
            this.InvokeAsync("ImpactGetSubscriptionStatus_Modules", new object[] {
                        SerialNumber,
                        PluginMode,
                        BuildNumber}, this.ImpactGetSubscriptionStatus_ModulesOperationCompleted, userState);
        }
        
        private void OnImpactGetSubscriptionStatus_ModulesOperationCompleted(object arg) {
            if ((this.ImpactGetSubscriptionStatus_ModulesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ImpactGetSubscriptionStatus_ModulesCompleted(this, new ImpactGetSubscriptionStatus_ModulesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        public new void CancelAsync(object userState) {
            base.CancelAsync(userState);
        }
        
        private bool IsLocalFileSystemWebService(string url) {
            if (((url == null) 
                        || (url == string.Empty))) {
                return false;
            }
            System.Uri wsUri = new System.Uri(url);
            if (((wsUri.Port >= 1024) 
                        && (string.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) == 0))) {
                return true;
            }
            return false;
        }
    }
}

#pragma warning restore 1591
