Option Explicit On

Imports Act.Shared
Imports Act.Shared.DataBase
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI

Partial Public Class frmCampaignEditor
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Finds the settings row for actionID in the DataSet that matches AutomationType, or creates
    ''' one with defaults. The result is cached in _DataRow, so later reads skip the search even if
    ''' actionID or AutomationType change; clear _DataRow before switching items.
    ''' </summary>
    Private ReadOnly Property datarow As DataRow
        Get
            Select Case AutomationType
                Case Utilities.GallanexEnumorators.AutomationType.Campaign
                    If _DataRow Is Nothing Then
                        ' Matching is by the ID column only, in the first table of the DataSet;
                        ' the first row found wins if IDs repeat.
                        For Each existingDataRow As DataRow In dsCampaignTable.Tables(0).Rows
                            If existingDataRow.Item("ID") = actionID Then
                                _DataRow = existingDataRow
                                Return _DataRow
                            End If
                        Next
                    End If
                    ' This is reached both when nothing matched and when no search was needed. If
                    ' the create call fails it returns Nothing, _DataRow stays Nothing, and the
                    ' next read searches and tries to create again.
                    If _DataRow Is Nothing Then
                        ' NewRow gives a detached row, so it is not in Rows and the search above
                        ' will not find it on a later read. Only the cached reference in _DataRow
                        ' keeps it.
                        _DataRow = CreaterDataRowCampaign()
                    End If
                    Return _DataRow
                Case Utilities.GallanexEnumorators.AutomationType.Notification
                    If _DataRow Is Nothing Then
                        For Each existingDataRow As DataRow In dsNotificationTable.Tables(0).Rows
                            If existingDataRow.Item("ID") = actionID Then
                                _DataRow = existingDataRow
                                Return _DataRow
                            End If
                        Next
                    End If
                    If _DataRow Is Nothing Then
                        _DataRow = CreaterDataRowNotification()
                    End If
                    Return _DataRow
                Case Utilities.GallanexEnumorators.AutomationType.Automation
                    If _DataRow Is Nothing Then
                        For Each existingDataRow As DataRow In dsAutomationTable.Tables(0).Rows
                            If existingDataRow.Item("ID") = actionID Then
                                _DataRow = existingDataRow
                                Return _DataRow
                            End If
                        Next
                    End If
                    If _DataRow Is Nothing Then
                        _DataRow = CreaterDataRowAuto()
                    End If
                    Return _DataRow
                ' For any other AutomationType no row is searched for or created; this returns the
                ' cached row, which is Nothing if none was set.
                Case Else
                    Return _DataRow
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Builds a detached automation row from the first table of dsAutomationTable, with Action_Type
    ''' "ACTIVITY". The caller must add it to the table to store it. On any error it logs and
    ''' returns Nothing.
    ''' </summary>
    Private Function CreaterDataRowAuto() As DataRow
        Try

            Dim thisDataRow As DataRow = dsAutomationTable.Tables(0).NewRow
            Dim defaultID As Guid
            ' defaultID is never assigned, so every new row gets the same default Guid value. The
            ' lookup uses ID, not this column.
            thisDataRow("Guid") = defaultID  'this may not be needed
            ' ID must hold actionID, because that is the value the datarow property searches for.
            thisDataRow("ID") = actionID
            thisDataRow("Action_Name") = actionName
            thisDataRow("IncomingEmail_Action") = ""
            thisDataRow("Active") = False
            thisDataRow("Active_Schedule") = ""
            thisDataRow("RunonStartup") = False
            thisDataRow("RunonShutdown") = False
            thisDataRow("Action_Query") = "" 'Make up select query from where clause and HasID field

            thisDataRow("Options_UpdateAfter") = False
            thisDataRow("Options_UpdateField") = "" 'cboUpdateRecord field
            thisDataRow("Options_UpdateValue") = "" '"TODAY" or "USER" or ""
            thisDataRow("Options_UpdatewithToday") = False
            thisDataRow("Options_CreateHistory") = False
            thisDataRow("Activity_Priority") = "Medium" ' priority of task
            ' Action_Type is the only default that differs between the three create functions,
            ' apart from the notification-only fields.
            thisDataRow("Action_Type") = "ACTIVITY" 'type of automation task cboActionTypes
            thisDataRow("Activity_Type") = "Call" 'activity type from cbo
            thisDataRow("Activity_Extended") = False
            thisDataRow("Activity_Regarding") = ""
            thisDataRow("Activity_AnchorField") = "Today" 'main date field used by activity
            thisDataRow("Activity_AnchorTime") = "9:00am"
            thisDataRow("Activity_AnchorOffset") = 0
            thisDataRow("Activity_AnchorMinutes") = 15
            thisDataRow("Activity_AnchorOffsetType") = "Calendar Days"
            thisDataRow("Activity_Notes") = ""

            thisDataRow("Activity_ScheduledFor") = "" 'the calculated date for the activity

            thisDataRow("Note_Details") = ""
            thisDataRow("History_ActivityName") = "Call" 'this is history activity and result each followed update
            thisDataRow("History_Results") = "Call Completed"
            thisDataRow("History_Reguaring") = ""
            thisDataRow("History_Details") = ""

            thisDataRow("Opportunity_Name") = "New Opportunity"
            thisDataRow("Opportunity_Stage") = ""
            thisDataRow("Opportunity_Process") = "" 'disabled -use the quote template... or structure of 25% = details for each lead in campaign -install period of personal attention or meeting the client = 25%
            thisDataRow("Opportunity_AddProducts") = False
            thisDataRow("Opportunity_Product") = ""
            thisDataRow("Opportunity_Quantity") = 1
            thisDataRow("Opportunity_Cost") = 0
            thisDataRow("Opportunity_Price") = 0
            thisDataRow("Opportunity_Discount") = 0


            thisDataRow("Document_Template") = ""
            thisDataRow("Document_Action") = ""
            thisDataRow("Document_Format") = "Convert to Word.PDF"
            thisDataRow("Document_EmailTemplate") = "" 'email template to send auto
            thisDataRow("Document_EmailWho") = "" 'send to RM means that is will need to create a task for RM
            thisDataRow("Email_Subject") = "" 'subject of the email to send. 
            thisDataRow("Email_Template") = "" 'template that will be used for the subject of my email
            thisDataRow("Email_Action") = "Convert to Word.PDF"
            thisDataRow("Email_Format") = "AS BODY"
            thisDataRow("Email_AttachmentTemplate") = ""
            thisDataRow("Email_AttachmentName") = ""
            thisDataRow("Email_EmailWho") = ""

            thisDataRow("Email_AutoSendEmailFlds") = ""
            thisDataRow("Email_AutoSendToRecordManager") = "" 'send to RM means that is will need to create a task for RM
            thisDataRow("Email_AutoSendToManual") = "" 'manual = use scipt task
            thisDataRow("Email_AutoEmailTo") = "" 'this email address where to send the email to
            thisDataRow("Email_AutoEmailcc") = "" 'this email address cc where to send the email to
            thisDataRow("Email_AutoEmailbcc") = "" 'this email address cc where to send the email to
            thisDataRow("Email_AutoSMTPEmailClient") = "" 'smtp client to send from
            ' Stored as the text "20", like the other e-mail delivery settings, which are all
            ' strings here.
            thisDataRow("Email_AutoSendCount") = "20" 'how many emails to send for this automation
            thisDataRow("Email_AutoSMTPEmailAddress") = ""
            thisDataRow("Email_AutoSMTPFromAddress") = ""

            thisDataRow("Email_AutoSMTPClient") = ""
            thisDataRow("Email_AutoSMTPPort") = "" '587
            thisDataRow("Email_AutoSMTPUserName") = ""
            thisDataRow("Email_AutoSMTPPassword") = ""
            ' The SSL flag and port start empty rather than as a Boolean or number; code reading
            ' them must handle "".
            thisDataRow("Email_AutoEnableSsl") = "" 'True
            thisDataRow("Script_Name") = "" 'no session lookup.
            thisDataRow("Script_Code") = "" 'also or instead of a doc template 
            ' TotalCount, SentCount and GroupName are the only optional columns. All other names
            ' here must exist in the table schema.
            If thisDataRow.Table.Columns("TotalCount") IsNot Nothing Then
                thisDataRow("TotalCount") = 0
                thisDataRow("SentCount") = 0
                thisDataRow("GroupName") = ""
            End If
            thisDataRow("Options_PageColor") = ""
            thisDataRow("Options_CSS") = ""

            Return thisDataRow

        Catch ex As Exception
            LogError.Write(ex, "CreaterDataRowNotification")
        End Try

    End Function
    ''' <summary>
    ''' Builds a detached campaign row from the first table of dsCampaignTable, with Action_Type
    ''' "CAMPAIGN". Its defaults match the automation row, except that Action_Group and
    ''' Action_Select are also set to "". On any error it logs and returns Nothing.
    ''' </summary>
    Private Function CreaterDataRowCampaign() As DataRow
        Try

            Dim thisDataRow As DataRow = dsCampaignTable.Tables(0).NewRow
            Dim defaultID As Guid
            thisDataRow("Guid") = defaultID  'this may not be needed
            thisDataRow("ID") = actionID
            thisDataRow("Action_Name") = actionName
            thisDataRow("IncomingEmail_Action") = ""
            thisDataRow("Active") = False
            thisDataRow("Active_Schedule") = ""
            thisDataRow("RunonStartup") = False
            thisDataRow("RunonShutdown") = False
            thisDataRow("Action_Query") = "" 'Make up select query from where clause and HasID field
            thisDataRow("Action_Group") = "" 'may not be needed
            thisDataRow("Action_Select") = "" 'may not be needed
            thisDataRow("Options_UpdateAfter") = False
            thisDataRow("Options_UpdateField") = "" 'cboUpdateRecord field
            thisDataRow("Options_UpdateValue") = "" '"TODAY" or "USER" or ""
            thisDataRow("Options_UpdatewithToday") = False
            thisDataRow("Options_CreateHistory") = False
            thisDataRow("Activity_Priority") = "Medium" ' priority of task
            thisDataRow("Action_Type") = "CAMPAIGN" 'type of automation task cboActionTypes
            thisDataRow("Activity_Type") = "Call" 'activity type from cbo
            thisDataRow("Activity_Extended") = False
            thisDataRow("Activity_Regarding") = ""
            thisDataRow("Activity_AnchorField") = "Today" 'main date field used by activity
            thisDataRow("Activity_AnchorTime") = "9:00am"
            thisDataRow("Activity_AnchorOffset") = 0
            thisDataRow("Activity_AnchorMinutes") = 15
            thisDataRow("Activity_AnchorOffsetType") = "Calendar Days"
            thisDataRow("Activity_Notes") = ""

            thisDataRow("Activity_ScheduledFor") = "" 'the calculated date for the activity

            thisDataRow("Note_Details") = ""
            thisDataRow("History_ActivityName") = "Call" 'this is history activity and result each followed update
            thisDataRow("History_Results") = "Call Completed"
            thisDataRow("History_Reguaring") = ""
            thisDataRow("History_Details") = ""

            thisDataRow("Opportunity_Name") = "New Opportunity"
            thisDataRow("Opportunity_Stage") = ""
            thisDataRow("Opportunity_Process") = "" 'disabled -use the quote template... or structure of 25% = details for each lead in campaign -install period of personal attention or meeting the client = 25%
            thisDataRow("Opportunity_AddProducts") = False
            thisDataRow("Opportunity_Product") = ""
            thisDataRow("Opportunity_Quantity") = 1
            thisDataRow("Opportunity_Cost") = 0
            thisDataRow("Opportunity_Price") = 0
            thisDataRow("Opportunity_Discount") = 0


            thisDataRow("Document_Template") = ""
            thisDataRow("Document_Action") = ""
            thisDataRow("Document_Format") = "Convert to Word.PDF"
            thisDataRow("Document_EmailTemplate") = "" 'email template to send auto
            thisDataRow("Document_EmailWho") = "" 'send to RM means that is will need to create a task for RM
            thisDataRow("Email_Subject") = "" 'subject of the email to send. 
            thisDataRow("Email_Template") = "" 'template that will be used for the subject of my email
            thisDataRow("Email_Action") = "Convert to Word.PDF"
            thisDataRow("Email_Format") = "AS BODY"
            thisDataRow("Email_AttachmentTemplate") = ""
            thisDataRow("Email_AttachmentName") = ""
            thisDataRow("Email_EmailWho") = ""

            thisDataRow("Email_AutoSendEmailFlds") = ""
            thisDataRow("Email_AutoSendToRecordManager") = "" 'send to RM means that is will need to create a task for RM
            thisDataRow("Email_AutoSendToManual") = "" 'manual = use scipt task
            thisDataRow("Email_AutoEmailTo") = "" 'this email address where to send the email to
            thisDataRow("Email_AutoEmailcc") = "" 'this email address cc where to send the email to
            thisDataRow("Email_AutoEmailbcc") = "" 'this email address cc where to send the email to
            thisDataRow("Email_AutoSMTPEmailClient") = "" 'smtp client to send from
            thisDataRow("Email_AutoSendCount") = "20" 'how many emails to send for this automation
            thisDataRow("Email_AutoSMTPEmailAddress") = ""
            thisDataRow("Email_AutoSMTPFromAddress") = ""
            thisDataRow("Email_AutoSMTPClient") = ""
            thisDataRow("Email_AutoSMTPPort") = "" '587
            thisDataRow("Email_AutoSMTPUserName") = ""
            thisDataRow("Email_AutoSMTPPassword") = ""
            thisDataRow("Email_AutoEnableSsl") = "" 'True
            thisDataRow("Script_Name") = "" 'no session lookup.
            thisDataRow("Script_Code") = "" 'also or instead of a doc template 
            If thisDataRow.Table.Columns("TotalCount") IsNot Nothing Then
                thisDataRow("TotalCount") = 0
                thisDataRow("SentCount") = 0
                thisDataRow("GroupName") = ""
            End If
            thisDataRow("Options_PageColor") = ""
            thisDataRow("Options_CSS") = ""

            Return thisDataRow

        Catch ex As Exception
            LogError.Write(ex, "CreaterDataRowNotification")
        End Try

    End Function
    ''' <summary>
    ''' Builds a detached notification row from the first table of dsNotificationTable, with
    ''' Action_Type "NOTIFICATION". It also fills Description, Table and the select settings from
    ''' form state. Note_Details is not set here, so it keeps the column default. On any error it
    ''' logs and returns Nothing.
    ''' </summary>
    Private Function CreaterDataRowNotification() As DataRow
        Try

            Dim thisDataRow As DataRow = dsNotificationTable.Tables(0).NewRow
            Dim defaultID As Guid
            thisDataRow("Guid") = defaultID  'this may not be needed
            thisDataRow("ID") = actionID
            thisDataRow("Action_Name") = actionName
            thisDataRow("IncomingEmail_Action") = ""
            thisDataRow("Active") = False
            thisDataRow("Active_Schedule") = ""
            thisDataRow("RunonStartup") = False
            thisDataRow("RunonShutdown") = False
            thisDataRow("Action_Query") = "" 'Make up select query from where clause and HasID field
            ' Only notification rows default Action_Group to "SELECT" and copy selectString.
            ' Campaign rows use "" and automation rows leave both at the column default.
            thisDataRow("Action_Group") = "SELECT" 'may not be needed
            thisDataRow("Action_Select") = selectString 'may not be needed
            ' Only notifications fill Description and Table. For example, Entityname "Contact" and
            ' SQLCurrentWhere "WHERE City = 'Paris' " give "Contact Notification City = 'Paris'".
            ' Replace is case-sensitive, so a lowercase "where " stays in the text. If
            ' SQLCurrentWhere is Nothing this throws and the method returns Nothing.
            thisDataRow("Description") = Entityname + " Notification " + Me.SQLCurrentWhere.Replace("WHERE ", "").Trim
            thisDataRow("Table") = Entityname
            thisDataRow("Options_UpdateAfter") = False
            thisDataRow("Options_UpdateField") = "" 'cboUpdateRecord field
            thisDataRow("Options_UpdateValue") = "" '"TODAY" or "USER" or ""
            thisDataRow("Options_UpdatewithToday") = False
            thisDataRow("Options_CreateHistory") = False
            thisDataRow("Activity_Priority") = "Medium" ' priority of task
            thisDataRow("Action_Type") = "NOTIFICATION" 'type of automation task cboActionTypes
            thisDataRow("Activity_Type") = "Call" 'activity type from cbo
            thisDataRow("Activity_Extended") = False
            thisDataRow("Activity_Regarding") = ""
            thisDataRow("Activity_AnchorField") = "Today" 'main date field used by activity
            thisDataRow("Activity_AnchorTime") = "9:00am"
            thisDataRow("Activity_AnchorOffset") = 0
            thisDataRow("Activity_AnchorMinutes") = 15
            thisDataRow("Activity_AnchorOffsetType") = "Calendar Days"
            thisDataRow("Activity_Notes") = ""

            thisDataRow("Activity_ScheduledFor") = "" 'the calculated date for the activity

            thisDataRow("History_ActivityName") = "Call" 'this is history activity and result each followed update
            thisDataRow("History_Results") = "Call Completed"
            thisDataRow("History_Reguaring") = ""
            thisDataRow("History_Details") = ""

            thisDataRow("Opportunity_Name") = "New Opportunity"
            thisDataRow("Opportunity_Stage") = ""
            thisDataRow("Opportunity_Process") = "" 'disabled -use the quote template... or structure of 25% = details for each lead in campaign -install period of personal attention or meeting the client = 25%
            thisDataRow("Opportunity_AddProducts") = False
            thisDataRow("Opportunity_Product") = ""
            thisDataRow("Opportunity_Quantity") = 1
            thisDataRow("Opportunity_Cost") = 0
            thisDataRow("Opportunity_Price") = 0
            thisDataRow("Opportunity_Discount") = 0


            thisDataRow("Document_Template") = ""
            thisDataRow("Document_Action") = ""
            thisDataRow("Document_Format") = "Convert to Word.PDF"
            thisDataRow("Document_EmailTemplate") = "" 'email template to send auto
            thisDataRow("Document_EmailWho") = "" 'send to RM means that is will need to create a task for RM
            thisDataRow("Email_Subject") = "" 'subject of the email to send. 
            thisDataRow("Email_Template") = "" 'template that will be used for the subject of my email
            thisDataRow("Email_Action") = "Convert to Word.PDF"
            thisDataRow("Email_Format") = "AS BODY"
            thisDataRow("Email_AttachmentTemplate") = ""
            thisDataRow("Email_AttachmentName") = ""
            thisDataRow("Email_EmailWho") = ""

            thisDataRow("Email_AutoSendEmailFlds") = ""
            thisDataRow("Email_AutoSendToRecordManager") = "" 'send to RM means that is will need to create a task for RM
            thisDataRow("Email_AutoSendToManual") = "" 'manual = use scipt task
            thisDataRow("Email_AutoEmailTo") = "" 'this email address where to send the email to
            thisDataRow("Email_AutoEmailcc") = "" 'this email address cc where to send the email to
            thisDataRow("Email_AutoEmailbcc") = "" 'this email address cc where to send the email to
            thisDataRow("Email_AutoSMTPEmailClient") = "" 'smtp client to send from
            thisDataRow("Email_AutoSendCount") = "20" 'how many emails to send for this automation
            thisDataRow("Email_AutoSMTPEmailAddress") = ""
            thisDataRow("Email_AutoSMTPFromAddress") = ""
            thisDataRow("Email_AutoSMTPClient") = ""
            thisDataRow("Email_AutoSMTPPort") = "" '587
            thisDataRow("Email_AutoSMTPUserName") = ""
            thisDataRow("Email_AutoSMTPPassword") = ""
            thisDataRow("Email_AutoEnableSsl") = "" 'True
            thisDataRow("Script_Name") = "" 'no session lookup.
            thisDataRow("Script_Code") = "" 'also or instead of a doc template 
            ' Columns(name) returns Nothing for a missing column, so tables without TotalCount
            ' still work. SentCount and GroupName are assumed to exist whenever TotalCount does.
            ' Any other missing column throws, and the Catch then returns Nothing.
            If thisDataRow.Table.Columns("TotalCount") IsNot Nothing Then
                thisDataRow("TotalCount") = 0
                thisDataRow("SentCount") = 0
                thisDataRow("GroupName") = ""
            End If
            thisDataRow("Options_PageColor") = ""
            thisDataRow("Options_CSS") = ""

            Return thisDataRow

        Catch ex As Exception
            LogError.Write(ex, "CreaterDataRowNotification")
        End Try

    End Function

End Class
