Option Strict On
Option Explicit On

Imports System

Namespace Culture.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class UIStrings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Gallanex.Common.UI.UIStrings", GetType(UIStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property ABORT() As String
            Get
                Return ResourceManager.GetString("ABORT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ABOUT_ABOUT() As String
            Get
                Return ResourceManager.GetString("ABOUT_ABOUT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ABOUT_FILTERS() As String
            Get
                Return ResourceManager.GetString("ABOUT_FILTERS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ABOUT_PROJECT() As String
            Get
                Return ResourceManager.GetString("ABOUT_PROJECT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ABOUT_REGISTRATION() As String
            Get
                Return ResourceManager.GetString("ABOUT_REGISTRATION", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property ABOUT_TIMELINE() As String
            Get
                Return ResourceManager.GetString("ABOUT_TIMELINE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property AddNow() As String
            Get
                Return ResourceManager.GetString("AddNow", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property An_error_occured_adding_the_required_column_sets() As String
            Get
                Return ResourceManager.GetString("An_error_occured_adding_the_required_column_sets", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property An_error_occured_adding_the_required_fields() As String
            Get
                Return ResourceManager.GetString("An_error_occured_adding_the_required_fields", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property An_error_occured_adding_the_required_layouts() As String
            Get
                Return ResourceManager.GetString("An_error_occured_adding_the_required_layouts", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property An_error_occured_adding_the_required_reports() As String
            Get
                Return ResourceManager.GetString("An_error_occured_adding_the_required_reports", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property An_error_occured_adding_the_required_templates() As String
            Get
                Return ResourceManager.GetString("An_error_occured_adding_the_required_templates", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property APPLY() As String
            Get
                Return ResourceManager.GetString("APPLY", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Average() As String
            Get
                Return ResourceManager.GetString("Average", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property BACK() As String
            Get
                Return ResourceManager.GetString("BACK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property CANCEL() As String
            Get
                Return ResourceManager.GetString("CANCEL", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Click_here_to_change_your_icon() As String
            Get
                Return ResourceManager.GetString("Click_here_to_change_your_icon", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property CLOSE() As String
            Get
                Return ResourceManager.GetString("CLOSE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property COMPANIES() As String
            Get
                Return ResourceManager.GetString("COMPANIES", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property COMPANY() As String
            Get
                Return ResourceManager.GetString("COMPANY", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property CONTACT() As String
            Get
                Return ResourceManager.GetString("CONTACT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property CONTACTS() As String
            Get
                Return ResourceManager.GetString("CONTACTS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Customer_Support() As String
            Get
                Return ResourceManager.GetString("Customer_Support", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Database_Administration_Options() As String
            Get
                Return ResourceManager.GetString("Database_Administration_Options", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Default_to_the_original_icon() As String
            Get
                Return ResourceManager.GetString("Default_to_the_original_icon", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Do_not_ask_again() As String
            Get
                Return ResourceManager.GetString("Do_not_ask_again", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Do_you_want_to_install_project_tracking() As String
            Get
                Return ResourceManager.GetString("Do_you_want_to_install_project_tracking", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Do_you_want_to_install_the_sample_project_database() As String
            Get
                Return ResourceManager.GetString("Do_you_want_to_install_the_sample_project_database", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Enter_the_name_of_your_project_DISABLED() As String
            Get
                Return ResourceManager.GetString("Enter_the_name_of_your_project_DISABLED", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Enter_the_name_of_your_tab() As String
            Get
                Return ResourceManager.GetString("Enter_the_name_of_your_tab", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Example_database_Already_Exists() As String
            Get
                Return ResourceManager.GetString("Example_database_Already_Exists", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Example_database_Name() As String
            Get
                Return ResourceManager.GetString("Example_database_Name", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FIELD() As String
            Get
                Return ResourceManager.GetString("FIELD", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Fields_need_to_be_added_to_your_database() As String
            Get
                Return ResourceManager.GetString("Fields_need_to_be_added_to_your_database", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property FINISH() As String
            Get
                Return ResourceManager.GetString("FINISH", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property GOTOstr() As String
            Get
                Return ResourceManager.GetString("GOTOstr", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property GROUP() As String
            Get
                Return ResourceManager.GetString("GROUP", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property GROUPS() As String
            Get
                Return ResourceManager.GetString("GROUPS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property HELP() As String
            Get
                Return ResourceManager.GetString("HELP", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property IGNORE() As String
            Get
                Return ResourceManager.GetString("IGNORE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Install_Project_Tracking() As String
            Get
                Return ResourceManager.GetString("Install_Project_Tracking", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Install_Sample_Database() As String
            Get
                Return ResourceManager.GetString("Install_Sample_Database", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property It_will_add_a_project_table_to_your_current_database() As String
            Get
                Return ResourceManager.GetString("It_will_add_a_project_table_to_your_current_database", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property It_will_not_change_anything_in_your_current_database() As String
            Get
                Return ResourceManager.GetString("It_will_not_change_anything_in_your_current_database", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property LastYear() As String
            Get
                Return ResourceManager.GetString("LastYear", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property LESS() As String
            Get
                Return ResourceManager.GetString("LESS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property MORE() As String
            Get
                Return ResourceManager.GetString("MORE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property My_fiscal_year_begins() As String
            Get
                Return ResourceManager.GetString("My_fiscal_year_begins", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property NEXTstr() As String
            Get
                Return ResourceManager.GetString("NEXTstr", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property NO() As String
            Get
                Return ResourceManager.GetString("NO", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property No_companies_attached() As String
            Get
                Return ResourceManager.GetString("No_companies_attached", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property No_contacts_attached() As String
            Get
                Return ResourceManager.GetString("No_contacts_attached", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property No_groups_attached() As String
            Get
                Return ResourceManager.GetString("No_groups_attached", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property No_opportunities_attached() As String
            Get
                Return ResourceManager.GetString("No_opportunities_attached", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property No_records_were_found_that_meet_the_specified_criteria() As String
            Get
                Return ResourceManager.GetString("No_records_were_found_that_meet_the_specified_criteria", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property OK() As String
            Get
                Return ResourceManager.GetString("OK", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Open_Administrator_Panel() As String
            Get
                Return ResourceManager.GetString("Open_Administrator_Panel", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Open_Diagnostics_Settings() As String
            Get
                Return ResourceManager.GetString("Open_Diagnostics_Settings", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Open_the_example_database_now() As String
            Get
                Return ResourceManager.GetString("Open_the_example_database_now", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property OPPORTUNITIES() As String
            Get
                Return ResourceManager.GetString("OPPORTUNITIES", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property OPPORTUNITY() As String
            Get
                Return ResourceManager.GetString("OPPORTUNITY", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Please_contact_your_database_administrator() As String
            Get
                Return ResourceManager.GetString("Please_contact_your_database_administrator", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Preference_Options() As String
            Get
                Return ResourceManager.GetString("Preference_Options", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Preferences_Share_across_network() As String
            Get
                Return ResourceManager.GetString("Preferences_Share_across_network", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Preferences_Update_Synced_Files() As String
            Get
                Return ResourceManager.GetString("Preferences_Update_Synced_Files", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Project_Display_Name() As String
            Get
                Return ResourceManager.GetString("Project_Display_Name", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_ACCOUNTS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_ACCOUNTS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_ASSETS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_ASSETS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_CAMPAIGNS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_CAMPAIGNS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_CLASSES() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_CLASSES", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_DELIVERIES() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_DELIVERIES", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_EQUIPMENT() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_EQUIPMENT", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_EVENTS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_EVENTS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_EXPENSES() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_EXPENSES", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_INVENTORY() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_INVENTORY", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_INVESTMENTS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_INVESTMENTS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_INVOICE() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_INVOICE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_ORDERS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_ORDERS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_PAYMENTS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_PAYMENTS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_PHOTOGRAPHS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_PHOTOGRAPHS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_PLEDGES() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_PLEDGES", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_PRODUCTS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_PRODUCTS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_PROJECTS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_PROJECTS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_PROPOSALS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_PROPOSALS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_RECIPES() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_RECIPES", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_RESERVATIONS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_RESERVATIONS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_SERIAL_NUMBERS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_SERIAL_NUMBERS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_SERVICES() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_SERVICES", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_SUPPRTTICKETS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_SUPPRTTICKETS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_TASKS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_TASKS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_TICKETS() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_TICKETS", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_TIMEBILLABLE() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_TIMEBILLABLE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_VEHICLES() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_VEHICLES", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property PROJECT_NAME_WINELIST() As String
            Get
                Return ResourceManager.GetString("PROJECT_NAME_WINELIST", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Project_Setup_Wizard() As String
            Get
                Return ResourceManager.GetString("Project_Setup_Wizard", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Project_Suggest_Names() As String
            Get
                Return ResourceManager.GetString("Project_Suggest_Names", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Project_tracking_Database_installed() As String
            Get
                Return ResourceManager.GetString("Project_tracking_Database_installed", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Project_tracking_tables_installed() As String
            Get
                Return ResourceManager.GetString("Project_tracking_tables_installed", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Rebuild_OLEDB_Objects() As String
            Get
                Return ResourceManager.GetString("Rebuild_OLEDB_Objects", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Rebuild_OLEDB_objects_complete() As String
            Get
                Return ResourceManager.GetString("Rebuild_OLEDB_objects_complete", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Registration_Information() As String
            Get
                Return ResourceManager.GetString("Registration_Information", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property REMOVE() As String
            Get
                Return ResourceManager.GetString("REMOVE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property REMOVEALL() As String
            Get
                Return ResourceManager.GetString("REMOVEALL", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Restart_now() As String
            Get
                Return ResourceManager.GetString("Restart_now", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property RETRY() As String
            Get
                Return ResourceManager.GetString("RETRY", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Run_ACT_OLEDB_diagnostics_now() As String
            Get
                Return ResourceManager.GetString("Run_ACT_OLEDB_diagnostics_now", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Run_OLEDB_Diagnostics() As String
            Get
                Return ResourceManager.GetString("Run_OLEDB_Diagnostics", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Run_on_all_records() As String
            Get
                Return ResourceManager.GetString("Run_on_all_records", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Run_the_Rebuild_OLEDB_Reporting_Objects_script_from_ActDiag() As String
            Get
                Return ResourceManager.GetString("Run_the_Rebuild_OLEDB_Reporting_Objects_script_from_ActDiag", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SELECTstr() As String
            Get
                Return ResourceManager.GetString("SELECTstr", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Start_here() As String
            Get
                Return ResourceManager.GetString("Start_here", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property SUGGESTSION() As String
            Get
                Return ResourceManager.GetString("SUGGESTSION", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Support_Getting_Started_and_Resource_Center() As String
            Get
                Return ResourceManager.GetString("Support_Getting_Started_and_Resource_Center", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Support_Maintenance_and_Support_Plans() As String
            Get
                Return ResourceManager.GetString("Support_Maintenance_and_Support_Plans", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Support_On_Line_Documentation() As String
            Get
                Return ResourceManager.GetString("Support_On_Line_Documentation", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Support_On_line_Training_and_Videos() As String
            Get
                Return ResourceManager.GetString("Support_On_line_Training_and_Videos", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property System_Information() As String
            Get
                Return ResourceManager.GetString("System_Information", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Tab_name_invalid_Blank() As String
            Get
                Return ResourceManager.GetString("Tab_name_invalid_Blank", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Tab_name_invalid_Cannot_Use() As String
            Get
                Return ResourceManager.GetString("Tab_name_invalid_Cannot_Use", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Tab_name_invalid_Contains() As String
            Get
                Return ResourceManager.GetString("Tab_name_invalid_Contains", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Tab_name_invalid_StartWith() As String
            Get
                Return ResourceManager.GetString("Tab_name_invalid_StartWith", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Tab_name_is_too_long() As String
            Get
                Return ResourceManager.GetString("Tab_name_is_too_long", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property TABLE() As String
            Get
                Return ResourceManager.GetString("TABLE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property This_may_take_a_minute_or_two_to_run() As String
            Get
                Return ResourceManager.GetString("This_may_take_a_minute_or_two_to_run", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Total() As String
            Get
                Return ResourceManager.GetString("Total", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UNDELETE() As String
            Get
                Return ResourceManager.GetString("UNDELETE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property UPDATE() As String
            Get
                Return ResourceManager.GetString("UPDATE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Update_Completed() As String
            Get
                Return ResourceManager.GetString("Update_Completed", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Update_Records() As String
            Get
                Return ResourceManager.GetString("Update_Records", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Updated() As String
            Get
                Return ResourceManager.GetString("Updated", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property User_Interface() As String
            Get
                Return ResourceManager.GetString("User_Interface", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property VALUE() As String
            Get
                Return ResourceManager.GetString("VALUE", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property YearToDate() As String
            Get
                Return ResourceManager.GetString("YearToDate", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property YES() As String
            Get
                Return ResourceManager.GetString("YES", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property You_cannot_make_changes_to_a_remote_database() As String
            Get
                Return ResourceManager.GetString("You_cannot_make_changes_to_a_remote_database", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property You_do_not_have_privileges_to_make_changes_to_the_database() As String
            Get
                Return ResourceManager.GetString("You_do_not_have_privileges_to_make_changes_to_the_database", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
