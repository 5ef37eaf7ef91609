' Runs stored automations against contacts in an Act framework database and supplies the merge and
' send helpers they use. OnSchedule finds one automation row by ID and builds its contact list
' from a group GUID or a saved lookup file. For each contact, up to a per-run cap, it calls the
' action named by Action_Type, may write a history record and may set a contact field. The
' row-based action methods read their settings by column name from that same DataRow, and several
' pass <<Field Name>> text through MergeStringUsingBrackets, which resolves each name with
' getFieldValue. The email actions collect recipients and hand the message to SendEmailviaOutLook,
' and ActionEmail reuses the Outlook and Word objects that OnSchedule creates once per run.
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities
Imports System.IO
Imports Microsoft.Office.Interop
Imports Gallanex.Common.Classes
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Lookups
Imports Act.Shared.Collections
Imports Act.Framework.Activities
Imports System.Drawing
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Histories
Imports System.Net.Mail
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Data
Imports System.Windows.Forms
''' <summary>
''' Holds only Shared members and no fields, so nothing carries over between calls except what the
''' caller passes in, such as the framework, the automation row and the log file.
''' </summary>
Public Class Automation
    ''' <summary>
    ''' Runs the automation whose ID column equals AutoID for the current database; lPreview is
    ''' handed to ActionEmail so Outlook messages are displayed instead of sent. Every path that
    ''' returns gives False, early exits and completed runs alike, so the outcome of a run is read
    ''' from the per-automation log file. Errors inside one contact's action are caught for that
    ''' contact, while errors outside those blocks are rethrown to the caller.
    ''' </summary>
    Public Shared Function OnSchedule(ByVal HostFramework As Act.Framework.ActFramework, ByVal AutoID As String, ByVal lPreview As Boolean) As Boolean
        ' The log name joins "Automation." and AutoID, so each automation writes its own log; an
        ' AutoID of 42 gives "Automation.42".
        Dim LogActionFile As New LogFile(True, "Automation." & AutoID)
        LogActionFile.Record("START OnSchedule " & AutoID)
        Try

            ' With no logged-on user the preference store is opened for the "_Startup" database
            ' with an empty workgroup path; once logged on, the workgroup path and the current
            ' database name are used instead. CreateActivity chooses its values the same way.
            Dim QueryPath, Database As String
            QueryPath = String.Empty
            Database = "_Startup"
            If HostFramework.IsLoggedOn Then
                QueryPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                Database = HostFramework.CurrentDatabase
            End If
            Dim C As Preferences_Impact
            ' Preferences_Impact is built from the preference root, the support folder and a
            ' toolkit subfolder, plus the workgroup path and database chosen above;
            ' CurrentDatabaseName is then set to that same database name.
            C = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", QueryPath, Database)

            C.CurrentDatabaseName = Database
            Dim dtsAutomations As System.Data.DataSet
            dtsAutomations = C.GetAutomationDataSet("")
            dtsAutomations = C.GetCampaignDataSet("")
            dtsAutomations = C.GetNotificationDataSet("")

            Dim lstContacts As ContactList
            Dim ltrow As DataRow
            lstContacts = Nothing
            ltrow = Nothing
            Dim r As DataRow
            ' Scans the first table of the automation dataset for the row whose ID equals AutoID.
            ' The first match wins, so if two rows share an ID only the earlier one ever runs. The
            ' comparison is late-bound between the column value and the string.
            For Each r In C.GetAutomationDataSet("").Tables(0).Rows
                If r.Item("ID") = AutoID Then

                    ltrow = r
                    Exit For
                End If
            Next

            ' Without a matching row the run stops here, before the progress form, Outlook or Word
            ' are created.
            If ltrow Is Nothing Then

                LogActionFile.Record("ERROR: ROW NOT FOUND!")
                Return False
            End If

            Dim sQueryFile As String
            ' Only the name that JustFileName returns for Action_Query is kept, and it is looked
            ' up in the workgroup's "queries" folder, so a query saved elsewhere must be copied
            ' there. This path is built before the branch below but is used only by the
            ' lookup-file branch.
            sQueryFile = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\queries\" & Utilities.Computer.JustFileName(ltrow("Action_Query"))

            ' Action_Group picks the contact source. Text starting with "SELECT" is logged only
            ' and loads no contacts, so the Nothing check below ends the run. A GUID loads that
            ' group's contacts, and any other value reads the saved lookup file. StartsWith is
            ' case-sensitive, so lower-case "select" falls through to the GUID test and then to
            ' the file branch.
            If ltrow("Action_Group").ToString.StartsWith("SELECT") Then

                LogActionFile.Record("SELECT: " & Utilities.Computer.JustFileName(ltrow("Action_Query")))
            ElseIf SQL.IsGUID(ltrow("Action_Group")) Then

                LogActionFile.Record("GROUP: " & Utilities.Computer.JustFileName(ltrow("Action_Query")))
                Try
                    Dim grp As Group
                    ' A group GUID that matches no group leaves lstContacts as Nothing. Errors
                    ' from the lookup or from GetContacts are only logged. Both cases end the run
                    ' at the Nothing check.
                    grp = Classes.Groups.GetGroupByGuid(HostFramework, New Guid(ltrow("Action_Group").ToString))
                    If grp IsNot Nothing Then
                        lstContacts = grp.GetContacts(Nothing)
                    End If
                Catch ex As Exception
                    LogActionFile.Record("ERROR grp.GetContacts:" & ex.Message)
                End Try
            Else

                LogActionFile.Record("QUERY: " & Utilities.Computer.JustFileName(ltrow("Action_Query")))
                Dim oFilestream As FileStream
                ' A missing query file ends the run and returns False, again before any UI or
                ' Office object exists.
                If Not File.Exists(sQueryFile) Then
                    LogActionFile.Record("ERROR: COULD NOT FIND THE QUERY FILE:" & sQueryFile)
                    Return False
                End If

                Try
                    oFilestream = New FileStream(sQueryFile, FileMode.Open)

                    Dim aryCriteria() As Act.Framework.Lookups.Criteria = Nothing
                    'Load it  
                    Try
                        ' The Finally closes the stream whether or not LoadLookupCriteria throws,
                        ' so the query file is not left open by a failed run.
                        aryCriteria = HostFramework.Lookups.LoadLookupCriteria(oFilestream)
                    Finally
                        oFilestream.Close()
                    End Try

                    ' The loaded criteria are run as a replace-style lookup and the matched
                    ' contacts are fetched. A CriteriaValidationException is logged under its own
                    ' heading and any other failure under another, and both leave lstContacts as
                    ' Nothing.
                    Dim ContactLookup = HostFramework.Lookups.LookupContactsReplace(aryCriteria, True, True)

                    lstContacts = ContactLookup.GetContacts(Nothing)
                    LogActionFile.Record("FOUND " & lstContacts.Count.ToString & " contacts")
                Catch ex As CriteriaValidationException
                    LogActionFile.Record("ERROR CriteriaValidationException :" & ex.Message)
                Catch ex As Exception
                    LogActionFile.Record("ERROR GetContacts:" & ex.Message)

                End Try
            End If

            ' Every contact-source failure above converges here. An empty but non-Nothing list
            ' passes, and the loop below then does nothing.
            If lstContacts Is Nothing Then
                LogActionFile.Record("ERROR: NO CONTACTS LOADED")
                Return False
            End If

            Dim AutoSendUpdate As Boolean = True
            ' AutoSendCount limits how many contacts this run processes. It starts as the full
            ' list size and is replaced by Email_AutoSendCount after StripNonNumeric. If the
            ' conversion throws, for example on an empty result, or the number does not fit a
            ' Short, the empty Catch keeps the full list size. Example: "25" with 40 contacts
            ' processes 25.
            Dim AutoSendCount As Short = lstContacts.Count
            Try
                AutoSendCount = Convert.ToInt32(Utilities.Strings.StripNonNumeric(ltrow("Email_AutoSendCount")))
            Catch ex As Exception
            End Try

            ' Caps the limit at the list size, so 25 with only 10 contacts becomes 10. A limit of
            ' 0 still processes the first contact, because the stop test runs after each contact's
            ' work.
            If AutoSendCount > lstContacts.Count Then AutoSendCount = lstContacts.Count

            ' The progress form is a modeless window. Its bar runs from 0 to AutoSendCount and is
            ' advanced with PerformStep once per contact, and its label shows the current
            ' contact's name.
            Dim dp As New Gallanex.Common.Utilities.frmProgressBarwithTitle
            dp.TopMost = False
            dp.Text = Utilities.Strings.ProperCase(ltrow("Action_Type").ToString) & " Automation"
            dp.lblTitle.Text = "..."
            dp.ProgressBar1.Maximum = AutoSendCount
            dp.ProgressBar1.Value = 0
            ' The loop below pumps no window messages until Application.DoEvents after it, so this
            ' explicit Show, Refresh and Invalidate is what paints the form before the work
            ' starts.
            dp.Visible = True
            dp.Show()
            dp.Refresh()
            dp.Opacity = 1
            dp.Focus()
            dp.Enabled = True
            dp.Invalidate()

            Dim oOutLook As Outlook.Application = Nothing
            Dim oWord As Word.Application = Nothing

            '========================================================================
            'Try to open Outlook
            If ltrow("Action_Type") = "EMAIL" Then
                ' The test above compares Action_Type exactly as stored, while the dispatch below
                ' upper-cases it. Outlook and Word are therefore started only when the stored
                ' value is already "EMAIL"; a mixed-case value reaches the EMAIL action with both
                ' objects still Nothing. Both objects are created once here and reused for every
                ' contact.
                oOutLook = New Outlook.Application
                '========================================================================

                If oOutLook Is Nothing Then
                    Try
                        'Create an Outlook Application object
                        oOutLook = CreateObject("Outlook.Application")
                    Catch ex As Exception
                        LogError.Write(ex, "CreateObject:Outlook.Application")
                    End Try
                End If
                '======================================================================
                'Try to open Word
                oWord = New Word.Application
                If oWord Is Nothing Then
                    Try
                        'Create an Word Application object
                        oWord = CreateObject("Word.Application")
                    Catch ex As Exception
                        LogError.Write(ex, "CreateObject:Word.Application.Exception")
                    End Try
                End If
                ' Word is made visible only when the file named by LogError.DisplayErrorsFileName
                ' exists; otherwise it keeps running hidden.
                If File.Exists(LogError.DisplayErrorsFileName) Then oWord.Visible = True

            End If

            '==========================================================

            Dim idx As Integer = 0
            ' Each contact goes through the action for Action_Type, then the optional field
            ' update, then the cap test. idx counts contacts handled, not contacts whose action
            ' succeeded.
            For Each cContact As Contact In lstContacts
                Try
                    ' If reading FullName throws, the empty Catch leaves the previous contact's
                    ' name on the label instead of stopping the run.
                    dp.lblTitle.Text = cContact.FullName.ToString
                Catch ex As Exception
                    Dim strName As String = ""
                End Try
                dp.ProgressBar1.PerformStep()
                '=========================================DOCUMENT===============================================
                Select Case ltrow("Action_Type").ToString.ToUpper
                    Case "DOCUMENT"
                        Try
                            ' ActionDocument catches and logs its own errors, so the history entry
                            ' below is created whenever Options_CreateHistory is True, whether or
                            ' not the print worked. The same holds for the opportunity and email
                            ' cases.
                            ActionDocument(HostFramework, ltrow, cContact, LogActionFile)
                            Try
                                ' Options_CreateHistory is compared late-bound with True. If that
                                ' comparison throws, the empty Catch skips the history without
                                ' writing to the log.
                                If ltrow("Options_CreateHistory") = True Then


                                    Dim mySubject = "Auto Letter Print – " & Utilities.Computer.JustFileNameNoExt(ltrow("Document_Template").ToString)
                                    Dim HistoryTypeLetterPrint As HistoryType
                                    HistoryTypeLetterPrint = New HistoryType(13)

                                    ' The history is created for the contact with Guid.Empty as
                                    ' the second argument. It starts and ends at the current time
                                    ' and is saved by the Update call that follows.
                                    Dim nwHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(cContact, Guid.Empty, HistoryTypeLetterPrint, False, Now, Now, mySubject, String.Empty)

                                    nwHistory.Update()
                                End If
                            Catch ex As Exception
                            End Try

                        Catch ex As Exception
                            Dim strName As String = ""
                        End Try
                        '=========================================ACTIVITY===============================================
                    Case "ACTIVITY"
                        Try
                            ActionActivity(HostFramework, ltrow, cContact, LogActionFile)
                            Try
                                If ltrow("Options_CreateHistory") = True Then


                                    ' The subject names the Activity_Type setting rather than
                                    ' anything read back from the created activity. The history
                                    ' type is fixed for each action case.
                                    Dim sSubject As String = "Auto Activity Created – " & ltrow("Activity_Type").ToString
                                    Dim HistoryTypeActivity As HistoryType
                                    HistoryTypeActivity = New HistoryType(14)
                                    Dim nwHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(cContact, Guid.Empty, HistoryTypeActivity, False, Now, Now, sSubject, String.Empty)
                                    nwHistory.Update()
                                End If
                            Catch ex As Exception
                            End Try

                        Catch ex As Exception
                            Dim strName As String = ""

                        End Try
                        '=========================================OPPORTUNITY===============================================
                    Case "OPPORTUNITY"
                        Try
                            ActionOpportunity(HostFramework, ltrow, cContact, LogActionFile)
                            Try
                                If ltrow("Options_CreateHistory") = True Then


                                    ' The subject uses the raw Opportunity_Name setting, so
                                    ' "Renewal <<Company>>" appears here unmerged, even though
                                    ' ActionOpportunity merges the same text into the
                                    ' opportunity's own name.
                                    Dim sSubject As String = "Auto Opportunity Created – " & ltrow("Opportunity_Name").ToString
                                    Dim HistoryTypeOpportunity As HistoryType
                                    HistoryTypeOpportunity = New HistoryType(59)
                                    Dim nwHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(cContact, Guid.Empty, HistoryTypeOpportunity, False, Now, Now, sSubject, String.Empty)
                                    nwHistory.Update()
                                End If
                            Catch ex As Exception
                            End Try

                        Catch ex As Exception
                            Dim strName As String = ""
                        End Try
                        '=========================================CUSTOM===============================================
                    Case "CUSTOM"
                        Try
                            ' The CUSTOM case writes no history and does not read
                            ' Options_CreateHistory.
                            ActionCustom(HostFramework, ltrow, cContact, LogActionFile)


                        Catch ex As Exception
                            Dim strName As String = ""
                        End Try
                        '=========================================EMAIL===============================================
                    Case "EMAIL"
                        Try
                            ' oOutLook and oWord are passed ByRef. The same instances serve every
                            ' contact, and Word is quit after the loop.
                            ActionEmail(HostFramework, oOutLook, oWord, ltrow, cContact, LogActionFile, lPreview)

                            Try
                                If ltrow("Options_CreateHistory") = True Then


                                    ' The subject joins Email_Subject, " : " and the template name
                                    ' that JustFileNameNoExt returns. It is not merged, so tokens
                                    ' stay as typed.
                                    Dim sSubject As String = "Auto Email Sent – " & ltrow("Email_Subject").ToString & " : " & Utilities.Computer.JustFileNameNoExt(ltrow("Email_Template").ToString)
                                    Dim HistoryTypeEmail As HistoryType
                                    HistoryTypeEmail = New HistoryType(16)
                                    Dim nwHistory As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(cContact, Guid.Empty, HistoryTypeEmail, False, Now, Now, sSubject, String.Empty)
                                    nwHistory.Update()
                                End If
                            Catch ex As Exception
                            End Try
                        Catch ex As Exception

                            Dim strName As String = ""
                        End Try

                End Select

                ' The field update runs after any action type, including CUSTOM and unrecognised
                ' types, and whether or not the action succeeded. Options_UpdateField is resolved
                ' by GetContactFieldDescriptorByANY, and a name that resolves to nothing skips the
                ' update without logging.
                If ltrow("Options_UpdateAfter") = True Then
                    Dim cField As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(ltrow("Options_UpdateField").ToString, HostFramework)
                    If cField Is Nothing Then
                    Else
                        ' Options_UpdateValue is converted to suit the field's data type. These
                        ' conversions sit outside any per-contact Try, so a value Convert cannot
                        ' parse, such as "abc" for a Number field, propagates out of OnSchedule
                        ' and stops the run at that contact. Types not listed, such as Picture,
                        ' set nothing, though the contact is still saved below.
                        Select Case cField.ACTFieldType

                            Case Act.Framework.Database.FieldDataType.Character, Act.Framework.Database.FieldDataType.InitialCaps, Act.Framework.Database.FieldDataType.Lowercase, Act.Framework.Database.FieldDataType.Uppercase, Act.Framework.Database.FieldDataType.URL, Act.Framework.Database.FieldDataType.EMail, Act.Framework.Database.FieldDataType.Phone
                                cField.SetValue(cContact, ltrow("Options_UpdateValue"))

                            Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.DateTime, Act.Framework.Database.FieldDataType.AnnualEvent
                                ' When Options_UpdatewithToday is set, the field gets today's date
                                ' at midnight and Options_UpdateValue is ignored. This applies to
                                ' Date, Time, DateTime and AnnualEvent fields alike.
                                If ltrow("Options_UpdatewithToday") Then
                                    cField.SetValue(cContact, Now.Date)
                                Else
                                    cField.SetValue(cContact, Convert.ToDateTime(ltrow("Options_UpdateValue")))
                                End If

                            Case Act.Framework.Database.FieldDataType.Currency
                                cField.SetValue(cContact, Convert.ToDecimal(ltrow("Options_UpdateValue")))

                            Case Act.Framework.Database.FieldDataType.Decimal
                                cField.SetValue(cContact, Convert.ToDecimal(ltrow("Options_UpdateValue")))

                            Case Act.Framework.Database.FieldDataType.Memo
                                cField.SetValue(cContact, ltrow("Options_UpdateValue"))

                            Case Act.Framework.Database.FieldDataType.Number
                                cField.SetValue(cContact, Convert.ToInt32(ltrow("Options_UpdateValue")))

                            Case Act.Framework.Database.FieldDataType.YesNo
                                ' Only the exact text "TRUE" stores Yes; "True", "yes" or "1" all
                                ' store No.
                                If ltrow("Options_UpdateValue").ToString = "TRUE" Then
                                    cField.SetValue(cContact, True)
                                Else
                                    cField.SetValue(cContact, False)

                                End If
                        End Select
                        Try
                            ' Update saves the converted value. A failure here is logged and the
                            ' loop moves on to the next contact.
                            cContact.Update()
                        Catch ex As Exception
                            LogActionFile.Record("ERROR UPDATE: " & ex.Message)
                        End Try

                    End If
                End If

                ' The cap is tested after the work. With AutoSendCount 2 and three contacts, the
                ' loop handles contacts one and two, idx reaches 2, and the third is skipped.
                idx = idx + 1
                If idx >= AutoSendCount Then Exit For


            Next

            If Not oWord Is Nothing Then
                ' Word is quit with Missing for each option, so its own defaults apply. The
                ' Outlook object is not closed here and is left as it is after the run.
                oWord.Quit(SaveChanges:=Reflection.Missing.Value, OriginalFormat:=Reflection.Missing.Value, RouteDocument:=Reflection.Missing.Value)
                oWord = Nothing
            End If


            ' The count logged is the cap computed before the loop, not a tally of contacts whose
            ' action succeeded. It is written only when the loop finishes without an exception
            ' escaping.
            LogActionFile.Record("UPDATED " & AutoSendCount.ToString & " contacts")

            dp.Hide()
            dp = Nothing
            ' Hiding the form and then calling DoEvents lets window messages queued during the
            ' loop be processed before control returns.
            Application.DoEvents()

        Catch ex As Exception
            Throw ex
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Shows a fixed message box and returns Nothing; the Try around it only rethrows.
    ''' </summary>
    Public Shared Function OnActShutdown(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Preferences_Impact) As Object
        Try
            MessageBox.Show("OnActShutdown")
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Shows a fixed message box before its empty Try and returns Nothing.
    ''' </summary>
    Public Shared Function OnActStartup(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Preferences_Impact) As Object
        Dim strResult As String = String.Empty
        MessageBox.Show("OnActStartup")
        Try
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Compiles and runs Script_Code through CompilerAutomation with the contact as the only entity
    ''' set; the company, group and opportunity slots are passed as Nothing. An empty Script_Code
    ''' returns False without logging. Every path returns False and OnSchedule ignores the result,
    ''' so only the log line shows that the script ran.
    ''' </summary>
    Public Shared Function ActionCustom(ByVal HostFramework As Act.Framework.ActFramework, ByVal nRow As System.Data.DataRow, ByVal cContact As Contact, ByVal logfile As LogFile) As Boolean
        Try
            If nRow("Script_Code") = "" Then Return False ''exit

            Dim co1 As Act.Framework.Contacts.Contact = cContact
            Dim co2 As Act.Framework.Companies.Company = Nothing
            Dim g1 As Act.Framework.Groups.Group = Nothing
            Dim op1 As Act.Framework.Opportunities.Opportunity = Nothing
            Dim r As Object = Nothing
            Dim compilerCustom As Gallanex.Common.Utilities.CompilerAutomation
            compilerCustom = New Gallanex.Common.Utilities.CompilerAutomation(HostFramework, co1, co2, g1, op1)
            r = compilerCustom.CompileAndRunAuto(nRow("Script_Code"))


            Dim CustomContact As String = cContact.ID.ToString
            ' The log falls back to the contact's ID when FullName is Nothing, so the line still
            ' identifies the record. Both email actions use the same fallback.
            If cContact.FullName IsNot Nothing Then CustomContact = cContact.FullName
            logfile.Record("Custom : " + nRow("Script_Name") + " for " + CustomContact)

        Catch ex As Exception
            logfile.Record("ERROR: " & ex.Message)
            LogError.Write(ex, "ActionOpportunity")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Creates an open opportunity for the contact. Its name comes from Opportunity_Name with
    ''' &lt;&lt;Field&gt;&gt; tokens merged, and it goes in the stage named by Opportunity_Process
    ''' and Opportunity_Stage. It is linked to the contact and its company. When
    ''' Opportunity_AddProducts is True, one product line is added from the quantity, cost, price
    ''' and discount columns. Any exception, including a settings column that cannot be converted,
    ''' is logged and ends the call.
    ''' </summary>
    Public Shared Function ActionOpportunity(ByVal HostFramework As Act.Framework.ActFramework, ByVal nRow As System.Data.DataRow, ByVal cContact As Contact, ByVal logfile As LogFile) As Boolean
        Try
            ' Each setting is converted from its column on assignment. A DBNull or unconvertible
            ' value throws here, before anything is created, and lands in the Catch at the end.
            Dim OpportunityName As String = nRow("Opportunity_Name")
            Dim OppStageName As String = nRow("Opportunity_Stage")
            Dim OppProcessName As String = nRow("Opportunity_Process")

            Dim Product As Boolean = nRow("Opportunity_AddProducts")
            Dim ProductName As String = nRow("Opportunity_Product")
            ' Quantity is held as Int32, so a fractional quantity is rounded by VB conversion,
            ' which rounds halves to even. Example: 2.5 becomes 2. Cost, price and discount keep
            ' their decimal places.
            Dim Quantity As Int32 = nRow("Opportunity_Quantity")
            Dim Cost As Decimal = nRow("Opportunity_Cost")
            Dim Price As Decimal = nRow("Opportunity_Price")
            Dim Discount As Decimal = nRow("Opportunity_Discount")
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim Opportunity As Opportunity = Nothing
            ' The first stage of the first process is the fallback used when the names below match
            ' nothing. A database with no processes throws here.
            Dim OppStage As Act.Framework.Opportunities.Stage = HostFramework.StageManager.Processes(0).Stages(0)
            Dim findproc As String = OppProcessName.ToUpper
            Dim findstage As String = OppStageName.ToUpper
            ' Names are compared upper-cased, so "sales" matches "Sales". Exit For leaves only the
            ' stage loop, so the process scan continues, and if two processes share the name a
            ' match in the later one wins. A stage name found under no matching process leaves the
            ' fallback in place.
            For Each Item As Act.Framework.Opportunities.Process In HostFramework.StageManager.Processes
                If Item.Name.ToUpper = findproc Then
                    For Each st As Act.Framework.Opportunities.Stage In Item.Stages
                        If st.Name.ToUpper = findstage Then
                            OppStage = st
                            Exit For
                        End If
                    Next
                End If
            Next


            Opportunity = HostFramework.Opportunities.CreateOpportunity()
            ' Tokens are merged with an empty default, so "Renewal <<Company>>" becomes "Renewal "
            ' plus the contact's Company value, and a name that is not a field becomes empty text.
            Opportunity.Name = MergeStringUsingBrackets(HostFramework, OpportunityName, "<<", ">>", cContact, "")

            Opportunity.Status = OpportunityStatus.Open
            Opportunity.Stage = OppStage

            ' The contact is linked by ID. The company link is attempted only when CompanyID is
            ' not Guid.Empty, and any error there is swallowed so the opportunity is still saved.
            Opportunity.UpdateContacts(New Guid() {cContact.ID}, Nothing)
            Try
                If Not cContact.CompanyID = Guid.Empty Then
                    Opportunity.UpdateCompanies(New Guid() {cContact.CompanyID}, Nothing)
                End If
            Catch ex As Exception
            End Try

            ' The opportunity is saved before the product is created and linked to it, and it is
            ' saved again afterwards.
            Opportunity.Update()

            If Product = True Then

                ' The product is a custom entity from OpportunityProductManager. Quantity has
                ' already been made a whole number, as noted above, and ProductName is used as
                ' typed, without merging.
                Dim opprod As OpportunityProduct = HostFramework.Products.OpportunityProductManager.CreateCustomEntity
                opprod.Name = ProductName
                opprod.Quantity = Quantity
                opprod.Cost = Cost
                opprod.Price = Price
                opprod.Discount = Discount

                opprod.SetOpportunities(HostFramework.Opportunities.GetOpportunityAsOpportunityList(Opportunity))
                opprod.Update()

            End If
            Opportunity.Update()
            ' Logs the merged opportunity name and the contact's FullName.
            logfile.Record("Created: " + Opportunity.Name + " for " + cContact.FullName)
        Catch ex As Exception
            logfile.Record("ERROR: " & ex.Message)
            LogError.Write(ex, "ActionOpportunity")
        End Try
    End Function
    ''' <summary>
    ''' Creates a new activity. It defaults to 9:00am. If scheduled for is not provided then then record manager is assumed
    ''' </summary>
    Public Shared Function CreateActivity(ByVal hostFramework As Act.Framework.ActFramework, ByVal contact As Act.Framework.Contacts.Contact, ByVal type As String, ByVal priority As String, ByVal regarding As String, ByVal notes As String, ByVal scheduledFor As String) As Boolean
        ' Delegates with Activity_Extended False, so the anchor field and offsets are ignored and
        ' the activity lands today. AnchorMinutes 0 makes the end equal the 9:00am start. Passing
        ' Nothing as the log file makes ActionActivity skip its log lines and write errors only to
        ' LogError.
        ActionActivity(hostFramework, type, False, regarding, "", "", 0, 0, "", priority, notes, scheduledFor, contact, Nothing)
    End Function
    ''' <summary>
    ''' Same as the first overload with empty regarding, notes and scheduled-for text, so the
    ''' organizer is the contact's record manager.
    ''' </summary>
    Public Shared Function CreateActivity(ByVal hostFramework As Act.Framework.ActFramework, ByVal contact As Act.Framework.Contacts.Contact, ByVal type As String, ByVal priority As String) As Boolean
        ActionActivity(hostFramework, type, False, "", "", "", 0, 0, "", priority, "", "", contact, Nothing)
    End Function
    ''' <summary>
    ''' Type-only form with an empty priority name, which matches no priority, so Priority stays as
    ''' the new activity had it. Regarding is empty, the record manager is the organizer, and the
    ''' activity is today at 9:00am with zero length.
    ''' </summary>
    Public Shared Function CreateActivity(ByVal hostFramework As Act.Framework.ActFramework, ByVal contact As Act.Framework.Contacts.Contact, ByVal type As String) As Boolean
        ActionActivity(hostFramework, type, False, "", "", "", 0, 0, "", "", "", "", contact, Nothing)
    End Function
    ''' <summary>
    ''' Row-based form that forwards to ActionActivity with the automation row, so it reads the same
    ''' Activity_* columns as OnSchedule.
    ''' </summary>
    Public Shared Function CreateActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal nRow As System.Data.DataRow, ByVal cContact As Contact, ByVal logfile As LogFile) As Boolean
        ActionActivity(HostFramework, nRow, cContact, logfile)
    End Function
    ''' <summary>
    ''' Creates an activity through Classes.Activities.NewActivity, using the edit style configured
    ''' for the type, rather than through ActionActivity. The end time is startDate plus length
    ''' minutes, so a 10:00 start with length 45 ends at 10:45, and a negative length ends before
    ''' the start.
    ''' </summary>
    Public Shared Function CreateActivity(ByVal HostFramework As Act.Framework.ActFramework, _
                                       ByVal contact As Act.Framework.Contacts.Contact, _
                                       ByVal type As String, _
                                       ByVal regarding As String, _
                                       ByVal startDate As Date, ByVal length As Integer) As Integer
        Try
            If regarding = Nothing Then
                regarding = ""
            End If

            ' An unset Date compares equal to Nothing, so the default date value becomes today at
            ' midnight. Any other value is used as given.
            If startDate = Nothing Then
                startDate = Now.Date
            Else
                If IsDate(startDate) = True Then
                    startDate = startDate
                End If
            End If
            Dim endDate As Date
            endDate = startDate.AddMinutes(length)

            Dim ot As Act.Framework.Activities.ActivityType

            ot = HostFramework.Activities.GetActivityType(type)

            Dim cList As ContactList
            cList = HostFramework.Contacts.GetContactAsContactList(contact)

            Dim cLine1 As String = String.Empty, cLine2 As String = String.Empty
            Dim cForeColor As Color = Color.White
            Dim cBold As Boolean = False
            Dim cPoint As Integer = 0

            ' strUserName holds the workgroup path, not a user name. With no one logged on it
            ' stays empty and the "_Startup" database is used, as in OnSchedule.
            Dim strUserName As String = String.Empty
            Dim Database As String = "_Startup"
            If HostFramework.IsLoggedOn Then
                strUserName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                Database = HostFramework.CurrentDatabase
            End If
            Dim C As Preferences_Impact
            C = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", strUserName, Database)
            C.CurrentDatabaseName = Database
            ' Activity type rules are loaded from the XML file that the preferences name, and the
            ' edit style for this type's name is picked from them.
            Dim dtsCalendars As GridEx.Rules = Classes.Activities.LoadActivityTypesFromXML(HostFramework, C.xmlFileNameCalendarTypesEditForm, False)

            Dim currentstyle As Classes.Activities.EditStyle = Classes.Activities.GetEditStyle(dtsCalendars, ot.Name)

            ' NewActivity gets no parent form and the new-entity mode. It also gets the type,
            ' start and end, contact list and regarding text, plus the blank lines, white colour,
            ' non-bold flag and zero point value set above. Exceptions are rethrown, and no log
            ' file is used here.
            Classes.Activities.NewActivity(Nothing, HostFramework, GallanexEnumorators.EntityDataMode.NewEntity, ot, startDate, endDate, Nothing, cList, regarding, cLine1, cLine2, cForeColor, cBold, cPoint, currentstyle, Nothing, Nothing, False)

        Catch ex As Exception

            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Maps the Activity_* columns onto the parameter list. The conversions happen in this call,
    ''' before the Try of the called overload, so a column value that cannot be converted, such as
    ''' DBNull, throws straight back to the caller. In OnSchedule that lands in the per-contact
    ''' Catch and skips the history.
    ''' </summary>
    Public Shared Function ActionActivity(ByVal HostFramework As Act.Framework.ActFramework, ByVal nRow As System.Data.DataRow, ByVal cContact As Contact, ByVal logfile As LogFile) As Boolean

        ActionActivity(HostFramework, nRow("Activity_Type"), nRow("Activity_Extended"), nRow("Activity_Regarding"), nRow("Activity_AnchorField"), nRow("Activity_AnchorTime"), nRow("Activity_AnchorOffset"), nRow("Activity_AnchorMinutes"), nRow("Activity_AnchorOffsetType"), nRow("Activity_Priority"), nRow("Activity_Notes"), nRow("Activity_ScheduledFor"), cContact, logfile)
    End Function
    ''' <summary>
    ''' Creates and saves one activity for the contact. Without Activity_Extended it is set today at
    ''' 9:00am and ends AnchorMinutes later, or it is timeless today. With it, the date comes from
    ''' Activity_AnchorField plus Activity_AnchorOffset and the time from Activity_AnchorTime.
    ''' Example: extended, "Tomorrow", "Calendar Days", offset 2, time "2:30pm" and 30 minutes give
    ''' a date three days from today, from 2:30pm to 3:00pm. The organizer is Activity_ScheduledFor
    ''' when that is a GUID, otherwise the contact's record manager.
    ''' </summary>
    Public Shared Function ActionActivity(ByVal HostFramework As Act.Framework.ActFramework,
                                            ByVal Activity_Type As String,
                                            ByVal Activity_Extended As Boolean,
                                            ByVal Activity_Regarding As String,
                                            ByVal Activity_AnchorField As String,
                                            ByVal Activity_AnchorTime As String,
                                            ByVal Activity_AnchorOffset As Integer,
                                            ByVal Activity_AnchorMinutes As Integer,
                                            ByVal Activity_AnchorOffsetType As String,
                                            ByVal Activity_Priority As String,
                                            ByVal Activity_Notes As String,
                                            ByVal Activity_ScheduledFor As String,
                                            ByVal contact As Act.Framework.Contacts.Contact, ByVal logactionfile As LogFile) As Boolean
        Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim at As ActivityType = HostFramework.Activities.GetActivityType(0)
            at = HostFramework.Activities.GetActivityType(Activity_Type)

            Dim cList As ContactList
            cList = HostFramework.Contacts.GetContactAsContactList(contact)

            ' The anchor starts as today at midnight; only the extended branch moves it.
            Dim anchorDate As Date = Now.Date
            Dim anchorTimeless As Boolean = False


            Dim startDateandTime As DateTime = Date.Now()
            Dim endDateandTime As DateTime = Date.Now()

            '=========================================================================================================
            '==AnchorTime
            '=========================================================================================================
            If Activity_AnchorTime.ToUpper = "TIMELESS" Then
                ' "TIMELESS" is matched case-insensitively. A timeless activity starts and ends at
                ' today's midnight here.
                anchorTimeless = True
                startDateandTime = anchorDate
            Else
                ' The date is turned into short-date text and parsed back with " 9:00am" appended.
                ' Both steps use the current culture, so the round trip gives today at 9:00.
                startDateandTime = Convert.ToDateTime(anchorDate.ToShortDateString & " 9:00am")
            End If

            '=========================================================================================================
            '==AnchorMinutes
            '=========================================================================================================
            If Activity_AnchorTime.ToUpper = "TIMELESS" Then
                anchorTimeless = True
                endDateandTime = anchorDate
            Else
                endDateandTime = Convert.ToDateTime(anchorDate.ToShortDateString & " 9:00am")
                ' The end is 9:00 plus AnchorMinutes, so 90 gives 10:30 and 0 gives an activity
                ' with no length.
                endDateandTime = endDateandTime.AddMinutes(Activity_AnchorMinutes)
            End If


            '=========================================================================================================
            '=========================================================================================================
            If Activity_Extended = False Then
            Else

                ' AnchorField names are matched exactly and case-sensitively. "Today" ignores the
                ' offset, while "Tomorrow", "Next Week", "Next Month", "Next Quarter" and "Next
                ' Year" add 1, 7, 30, 90 and 364 to it. Any other text is read as a contact field
                ' name. Example: "Next Week" with offset -1 in calendar days gives six days from
                ' today.
                Select Case Activity_AnchorField
                    Case "Today"
                        anchorDate = Now.Date


                    Case "Tomorrow"
                        ' Any offset type other than the exact text "Calendar Days" is counted by
                        ' Classes.DateString.GetBusinessDays. The same rule holds in every case
                        ' below.
                        If Activity_AnchorOffsetType = "Calendar Days" Then
                            anchorDate = Now.Date.AddDays(1 + Activity_AnchorOffset)
                        Else
                            anchorDate = Classes.DateString.GetBusinessDays(Now.Date, 1 + Activity_AnchorOffset)
                        End If

                    Case "Next Week"
                        If Activity_AnchorOffsetType = "Calendar Days" Then
                            anchorDate = Now.Date.AddDays(7 + Activity_AnchorOffset)
                        Else
                            anchorDate = Classes.DateString.GetBusinessDays(Now.Date, 7 + Activity_AnchorOffset)
                        End If
                    Case "Next Month"
                        If Activity_AnchorOffsetType = "Calendar Days" Then
                            anchorDate = Now.Date.AddDays(30 + Activity_AnchorOffset)
                        Else
                            anchorDate = Classes.DateString.GetBusinessDays(Now.Date, 30 + Activity_AnchorOffset)
                        End If
                    Case "Next Quarter"
                        If Activity_AnchorOffsetType = "Calendar Days" Then
                            anchorDate = Now.Date.AddDays(90 + Activity_AnchorOffset)
                        Else
                            anchorDate = Classes.DateString.GetBusinessDays(Now.Date, 90 + Activity_AnchorOffset)
                        End If
                    Case "Next Year"
                        If Activity_AnchorOffsetType = "Calendar Days" Then
                            anchorDate = Now.Date.AddDays(364 + Activity_AnchorOffset)
                        Else
                            anchorDate = Classes.DateString.GetBusinessDays(Now.Date, 364 + Activity_AnchorOffset)
                        End If
                    Case Else
                        Dim tempDate As Date
                        ' An empty field value, or one equal to Date's default, falls back to
                        ' today before the offset is added.
                        Dim anchorValue As Object = getFieldValue(HostFramework, contact, Activity_AnchorField, "")
                        ' The field value is assigned to a Date by late-bound conversion. Text
                        ' that is not a date throws, the outer Catch logs it, and no activity is
                        ' created. Example: a field date with offset 5 in calendar days anchors
                        ' five days after that date.
                        If anchorValue IsNot Nothing AndAlso anchorValue.ToString <> String.Empty Then tempDate = anchorValue
                        If tempDate = Nothing Then
                            tempDate = Now.Date
                        End If
                        If Activity_AnchorOffsetType = "Calendar Days" Then
                            anchorDate = tempDate.AddDays(Activity_AnchorOffset)
                        Else
                            anchorDate = Classes.DateString.GetBusinessDays(tempDate, Activity_AnchorOffset)
                        End If

                End Select

                '=========================================================================================================
                '==AnchorTime
                '=========================================================================================================
                If Activity_AnchorTime.ToUpper = "TIMELESS" Then
                    ' For a timeless extended activity, start and end keep the values set in the
                    ' non-extended block above. That block used today's date, before the anchor
                    ' was moved.
                    anchorTimeless = True
                Else
                    ' Activity_AnchorTime is appended to the anchor date and parsed, so "2:30pm"
                    ' gives 2:30 PM on that date. Text the parser rejects throws and is logged,
                    ' and no activity is created.
                    startDateandTime = Convert.ToDateTime(anchorDate.ToShortDateString & " " & Activity_AnchorTime)
                    endDateandTime = Convert.ToDateTime(anchorDate.ToShortDateString & " " & Activity_AnchorTime)
                    endDateandTime = endDateandTime.AddMinutes(Activity_AnchorMinutes)

                End If
            End If

            Dim theColor As Color = Color.White
            Dim oResults As Boolean = False
            Dim nWaitTherePath As Integer = 0

            Dim oActivity As ActivityTemplate = Nothing
            ' The activity is created from the type found above and filled in before the single
            ' Update at the end, which saves it.
            oActivity = HostFramework.Activities.CreateActivity(at)
            oActivity.ActivityContacts = New Act.Framework.Activities.ActivityContactCollection(cList)
            ' When the contact has a company, that company is looked up by GUID and attached.
            If Not contact.CompanyID = Guid.Empty Then
                Dim cpy As Company = Classes.Companies.GetCompanyByGuid(HostFramework, contact.CompanyID)
                oActivity.SetCompanies(HostFramework.Companies.GetCompanyAsCompanyList(cpy))
            End If
            oActivity.StartTime = startDateandTime
            oActivity.EndTime = endDateandTime

            ' Activity_ScheduledFor replaces the organizer only when SQL.IsGUID accepts it; a name
            ' or empty text keeps the contact's record manager. The organizer is the calendar
            ' delegate grantor found for that ID.
            Dim recordManagerId As Guid = contact.RecordManagerID
            If SQL.IsGUID(Activity_ScheduledFor) Then recordManagerId = New Guid(Activity_ScheduledFor.ToString)
            Dim cdg As Act.Framework.CalendarDelegates.CalendarDelegateGrantor = HostFramework.CalendarDelegates.GetCalendarDelegateGrantorByAccessorId(recordManagerId)
            oActivity.Organizer = cdg


            ' Priorities are compared by name, upper-cased on both sides and late-bound through
            ' Object. With no match, the priority is left as the new activity had it.
            For Each prio As Object In HostFramework.Activities.GetActivityPriorities(True)
                If prio.name.ToString.ToUpper = Activity_Priority.ToUpper Then

                    oActivity.Priority = prio
                    Exit For
                End If

            Next
            ' Only the regarding text is merged for <<Field>> tokens; Activity_Notes goes into
            ' Details as typed.
            oActivity.Regarding = MergeStringUsingBrackets(HostFramework, Activity_Regarding, "<<", ">>", contact, "")
            oActivity.Details = Activity_Notes

            oActivity.IsTimeless = anchorTimeless
            oActivity.Update()
            ' The log file is optional here because the CreateActivity overloads pass Nothing.
            If logactionfile IsNot Nothing Then
                logactionfile.Record("Created: " + oActivity.TypeName + " for " + contact.FullName)
            End If

        Catch ex As Exception
            If logactionfile IsNot Nothing Then
                logactionfile.Record("ERROR: " & ex.Message)
            End If
            LogError.Write(ex, "ActionActivity")

        End Try
    End Function

    ''' <summary>
    ''' Merges the Document_Template file for one contact through MergeDocuments into the temp
    ''' folder and hands the result to the shell "Print" verb, with Document_Action in the
    ''' arguments. A missing template is logged and nothing is printed.
    ''' </summary>
    Public Shared Function ActionDocument(ByVal HostFramework As Act.Framework.ActFramework, ByVal nRow As System.Data.DataRow, ByVal cContact As Act.Framework.Contacts.Contact, ByVal logfile As LogFile) As Boolean
        Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim sPrefix As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\"

            sPrefix += "Contact\"

            ' Document_Template is relative to the workgroup's Gallanex\Toolkit\Contact folder.
            Dim sFileName As String = sPrefix + nRow("Document_Template")
            Dim sAction As String = nRow("Document_Action")

            If File.Exists(sFileName) Then
                ' The file name is the text after the last backslash. The extension runs from the
                ' last dot anywhere in the path and is upper-cased, so "Welcome.docx" gives
                ' ".DOCX". If only a folder name holds a dot, the extension takes in the rest of
                ' the path. With no dot at all, Substring throws and the error is logged.
                Dim UserSelectedFileName As String = sFileName.Substring(sFileName.LastIndexOf("\") + 1)
                Dim UserSelectedFileExtension As String = sFileName.Substring(sFileName.ToString.LastIndexOf(".")).ToUpper

                Dim oParentForm As Object = Nothing
                Dim oDbTable As ACTData.ACTTableName = 0
                Dim oSourceAsDataRow As DataRow = Nothing
                Dim cMyHeadLetterType As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim progressCustomSubAttachment As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim cCustomEntity As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing

                Dim cMyHeadLetter As CustomSubEntityGallanex = Nothing
                Dim cCustomAttachment As CustomSubEntityGallanex = Nothing
                Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim Activity As Act.Framework.Activities.Activity = Nothing
                Dim oOpportunity As Opportunity = Nothing
                Dim cCompany As Company = Nothing
                Dim cGroup As Group = Nothing

                Dim blnSilent As Boolean = True

                Dim PRINT_PRE As New Gallanex.Common.DocEngine.PreferencesDataSet(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\")

                ' Only the framework, contact, preferences and silent flag carry real values;
                ' every other entity slot is passed as Nothing.
                Dim Letters As New Gallanex.Common.DocEngine.MergeDocuments(oParentForm, HostFramework, oDbTable, oSourceAsDataRow, cCustomAttachment, cMyHeadLetterType, cMyHeadLetter, progressCustomSubAttachment, cEntityList, cCustomEntity, Activity, oOpportunity, cContact, cCompany, cGroup, PRINT_PRE, blnSilent)
                Dim resultLetter As String = ""

                ' Output goes to the system temp folder under the template's own file name and
                ' extension. MergeTemplate returns the path that is then printed.
                resultLetter = Letters.MergeTemplate(Nothing, sFileName, System.IO.Path.GetTempPath, UserSelectedFileName, UserSelectedFileExtension, True, PRINT_PRE, blnSilent)


                Dim info = New System.Diagnostics.ProcessStartInfo(resultLetter)
                info.Verb = "Print"
                ' Document_Action is wrapped as "\" + value + " \ ", so "Draft" becomes "\Draft \
                ' " in the arguments passed with the Print verb.
                info.Arguments = "\" & sAction & " \ "

                info.CreateNoWindow = True
                info.WindowStyle = ProcessWindowStyle.Hidden
                info.UseShellExecute = True


                ' UseShellExecute lets the file's associated program handle the Print verb in a
                ' hidden window. Process.Start does not wait, so printing may still be running
                ' when the next contact is merged, and the merged file stays in the temp folder.
                System.Diagnostics.Process.Start(info)


                Letters.ProgressBarClose()

                If logfile IsNot Nothing Then
                    logfile.Record("Printed: " + sFileName + " for " + cContact.FullName)
                End If
            Else
                logfile.Record("Error: " & sFileName & " does not exiist " + cContact.FullName)
            End If
        Catch ex As Exception
            If logfile IsNot Nothing Then
                logfile.Record("ERROR: " & ex.Message)
            End If
            LogError.Write(ex, "ActionDocument")
        End Try
    End Function

    ''' <summary>
    ''' Sends an HTML email built from the EmailHTMLBody column rather than a Word template. The
    ''' body is parsed, its data-merge links are filled from the contact and contactRow, and it is
    ''' wrapped in the page colour. It is then sent through SendEmailviaOutLook with an optional
    ''' merged PDF attachment. Recipients come from the contact's chosen email fields, the record
    ''' manager and the fixed To, Cc and Bcc columns.
    ''' </summary>
    Public Shared Function ActionEmailHTML(HostFramework As ActFramework, ByRef oOutLook As Microsoft.Office.Interop.Outlook.Application, ByRef oWord As Microsoft.Office.Interop.Word.Application, ByVal nRow As DataRow, ByVal contactRow As DataRow, cContact As Contact, ByVal logfile As LogFile, printPreferences As PreferencesDataSet, ByVal lPreview As Boolean) As Boolean
        Try

            Dim oParentForm As Object = Nothing
            Dim oDbTable As ACTData.ACTTableName = Nothing
            Dim oSourceAsDataRow As DataRow = Nothing
            Dim cMyHeadLetterType As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim progressCustomSubAttachment As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim cCustomEntity As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim cMyHeadLetter As CustomSubEntityGallanex = Nothing
            Dim cCustomAttachment As CustomSubEntityGallanex = Nothing
            Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            Dim Activity As Act.Framework.Activities.Activity = Nothing
            Dim oOpportunity As Opportunity = Nothing
            Dim cCompany As Company = Nothing
            Dim cGroup As Group = Nothing
            Dim blnSilent As Boolean = True
            Dim isProgressUsed As Boolean = True
            Dim isPdfMerge As Boolean = False
            Dim includeTasks As Boolean = False

            ' All the settings to send the Email
            Dim sEmailSubject As String = nRow("Email_Subject")
            Dim sEmailTemplate As String = nRow("Email_Template")
            Dim sEmailFormat As String = nRow("Email_Format")

            Dim sEmailHTMLBody As String = nRow("EmailHTMLBody")
            Dim sEmailAttachmentName As String = nRow("Email_AttachmentName")
            Dim sEmailAttachmentTemplate As String = nRow("Email_AttachmentTemplate")
            Dim sEmailAutoSMTPEmailClient As String = nRow("Email_AutoSMTPEmailClient")
            Dim sEmailAutoSMTPFromAddress As String = nRow("Email_AutoSMTPFromAddress")
            Dim sEmailAutoSMTPClient As String = nRow("Email_AutoSMTPClient")
            Dim sEmailAutoSMTPPort As String = nRow("Email_AutoSMTPPort")
            Dim sEmailAutoSMTPUserName As String = nRow("Email_AutoSMTPUserName")
            Dim sEmailAutoSMTPPassword As String = nRow("Email_AutoSMTPPassword")
            Dim sEmailAutoEnableSsl As String = nRow("Email_AutoEnableSsl")
            Dim sEmailAutoSendEmailFlds As String = nRow("Email_AutoSendEmailFlds")
            Dim sEmailAutoSendToRecordManager As String = nRow("Email_AutoSendToRecordManager")
            Dim sEmailAutoSendToManual As String = nRow("Email_AutoSendToManual")
            Dim sEmailAutoEmailTo As String = nRow("Email_AutoEmailTo")
            Dim sEmailAutoEmailcc As String = nRow("Email_AutoEmailcc")
            Dim sEmailAutoEmailbcc As String = nRow("Email_AutoEmailbcc")
            Dim sSharedLetterFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\"

            sSharedLetterFolder += "Contact\"
            Dim IncludeAllAddresses As Boolean = True

            Dim bodyHTMLDoc As HtmlDocument
            ' The HTML is loaded into a browser document so that its links can be edited as
            ' elements.
            bodyHTMLDoc = Automation.GetHtmlDocument(sEmailHTMLBody)
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' contactRow is passed on as the extra data source, so data-merge names that are not
            ' contact fields can be filled from its columns. nRow("ID") serves as the default for
            ' unresolved bracket tokens only when contactRow is Nothing.
            bodyHTMLDoc = Automation.MergeHtmlDocument(HostFramework, cContact, printPreferences, bodyHTMLDoc, nRow("ID"), contactRow)
            ' Only the body's inner HTML is kept, so anything in the head, such as style blocks,
            ' is dropped before sending.
            Dim bodyHTML As String = bodyHTMLDoc.Body.InnerHtml

            Try
                Dim sUseTemplateBackgroundColor As Boolean = True
                ' The page colour becomes a six-digit hex code; for example R 255, G 128, B 0
                ' gives "#FF8000". The body is then wrapped in a body tag with that background. If
                ' reading or parsing the colour throws, the body is sent unwrapped.
                Dim backColor As Color = Colors.ColorFromString(nRow("Options_PageColor").ToString)
                Dim backColorHTML As String = String.Format("#{0:X2}{1:X2}{2:X2}", backColor.R, backColor.G, backColor.B)
                bodyHTML = "<body style='background-color:" + backColorHTML + ";'>" + bodyHTML + "</body>"


            Catch ex As Exception

            End Try

            ' Subject tokens are merged with an empty default, so "Hello <<Nickname>>" with no
            ' such field becomes "Hello ".
            Dim mySubject As String = Automation.MergeStringUsingBrackets(HostFramework, sEmailSubject, "<<", ">>", cContact, String.Empty)
            Dim senderAttachment As String = String.Empty

            If File.Exists(sSharedLetterFolder & sEmailAttachmentTemplate) Then
                Dim Letters As New MergeDocuments(oParentForm, HostFramework, oDbTable, oSourceAsDataRow, cCustomAttachment, cMyHeadLetterType, cMyHeadLetter, progressCustomSubAttachment, cEntityList, cCustomEntity, Activity, oOpportunity, cContact, cCompany, cGroup, printPreferences, isProgressUsed)
                Letters.EmptyReturnString = String.Empty

                ' The attachment is merged to PDF in the temp folder only when its template exists
                ' in the shared Contact folder. A blank Email_AttachmentName is passed as an empty
                ' name.
                senderAttachment = Letters.MergeTemplate(Nothing, sSharedLetterFolder & sEmailAttachmentTemplate, System.IO.Path.GetTempPath, IIf(sEmailAttachmentName = String.Empty, "", sEmailAttachmentName), ".PDF", blnSilent, printPreferences, isProgressUsed, isPdfMerge, includeTasks)

            End If
            Dim sTolist As New System.Collections.ArrayList
            Dim sCClist As New System.Collections.ArrayList
            Dim sBcclist As New System.Collections.ArrayList
            Dim newProperties As Act.Framework.ComponentModel.DBFieldDescriptor() = HostFramework.Contacts.GetFieldDescriptors()
            ' A contact field is used as a recipient when it is an email-type field, its display
            ' name occurs as text inside Email_AutoSendEmailFlds, and ValidEmail accepts its
            ' value. The test is a substring search, so a setting of "Personal E-mail" also
            ' selects a field displayed as "E-mail".
            For Each ContactField As ContactFieldDescriptor In newProperties
                If ContactField.ACTFieldType = Act.Framework.Database.FieldDataType.EMail Then
                    If sEmailAutoSendEmailFlds.Contains(ContactField.DisplayName) Then
                        If ContactField.GetValue(cContact) IsNot Nothing Then
                            Dim sEmail As String = ContactField.GetValue(cContact)
                            If Utilities.Computer.ValidEmail(sEmail, 255, True) Then
                                sTolist.Add(sEmail)

                            End If
                        End If
                    End If
                End If
            Next

            Dim RMIDS(0) As Guid
            RMIDS(0) = cContact.RecordManagerID
            ' The record manager is looked up as a contact. Its business email becomes the To
            ' address only when no contact address was found. It is also copied when
            ' Email_AutoSendToRecordManager is exactly "TRUE". With no contact address and that
            ' flag set, the record manager appears in both To and Cc.
            Dim recordManagerContacts As ContactList = Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, RMIDS)
            If recordManagerContacts IsNot Nothing Then
                If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL") IsNot Nothing Then
                    If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL").GetValue(recordManagerContacts(0)) IsNot Nothing Then
                        If sTolist.Count = 0 Then
                            Dim sEmail As String = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL").GetValue(recordManagerContacts(0))
                            If Utilities.Computer.ValidEmail(sEmail, 255, True) Then
                                sTolist.Add(sEmail)

                            End If
                        End If


                        If sEmailAutoSendToRecordManager = "TRUE" Then
                            Dim sEmail As String = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL").GetValue(recordManagerContacts(0))
                            If Utilities.Computer.ValidEmail(sEmail, 255, True) Then
                                sCClist.Add(sEmail)

                            End If
                        End If

                    End If
                End If
            End If

            ' Each fixed To, Cc and Bcc setting is added as one entry, and only if ValidEmail
            ' accepts the whole text.
            If sEmailAutoEmailTo <> String.Empty Then
                If Utilities.Computer.ValidEmail(sEmailAutoEmailTo, 255, True) Then
                    sTolist.Add(sEmailAutoEmailTo)

                End If
            End If
            If sEmailAutoEmailcc <> String.Empty Then
                If Utilities.Computer.ValidEmail(sEmailAutoEmailcc, 255, True) Then
                    sCClist.Add(sEmailAutoEmailcc)

                End If
            End If
            If sEmailAutoEmailbcc <> String.Empty Then
                If Utilities.Computer.ValidEmail(sEmailAutoEmailbcc, 255, True) Then
                    sBcclist.Add(sEmailAutoEmailbcc)

                End If
            End If

            ' With no recipient at all, nothing is sent and an error naming Script_Name and the
            ' contact is logged. Otherwise Outlook sends the message, or displays it in preview.
            ' No image list is passed, so only the attachment path is added.
            If sTolist.Count = 0 And sCClist.Count = 0 And sBcclist.Count = 0 Then
                Dim CustomContact As String = cContact.ID.ToString
                If cContact.FullName IsNot Nothing Then CustomContact = cContact.FullName
                logfile.Record("ERROR : " + nRow("Script_Name") + "No email addresses to send to " + CustomContact)

            Else
                Dim UIAvaiable As Boolean = True
                SendEmailviaOutLook(logfile, oOutLook, sTolist, sCClist, sBcclist, mySubject, bodyHTML, senderAttachment, Nothing, True, lPreview)
            End If

            Dim CustomContactname As String = cContact.ID.ToString
            If cContact.FullName IsNot Nothing Then CustomContactname = cContact.FullName
            ' This line is logged whether or not a message was sent.
            If logfile IsNot Nothing Then logfile.Record("Custom : " + nRow("Script_Name") + " for " + CustomContactname)

        Catch ex As Exception
            logfile.Record("ERROR: " & ex.Message)
            LogError.Write(ex, "ActionEmail")
        End Try
    End Function

    ''' <summary>
    ''' Sends one email per contact from a Word template. The template is merged through Word into a
    ''' temporary HTML file, and its body plus any images Word saved beside it go to
    ''' SendEmailviaOutLook. An optional second template is merged into a PDF attachment. Recipients
    ''' are chosen the same way as in ActionEmailHTML. If the email template file does not exist,
    ''' nothing is merged or sent and only the closing log line is written.
    ''' </summary>
    Public Shared Function ActionEmail(HostFramework As ActFramework, ByRef oOutLook As Microsoft.Office.Interop.Outlook.Application, ByRef oWord As Microsoft.Office.Interop.Word.Application, ByVal nRow As DataRow, cContact As Contact, ByVal logfile As LogFile, ByVal lPreview As Boolean) As Boolean

        Try
            Dim oParentForm As Object = Nothing
            Dim oDbTable As ACTData.ACTTableName = Nothing
            Dim oSourceAsDataRow As DataRow = Nothing
            Dim cMyHeadLetterType As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim progressCustomSubAttachment As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim cCustomEntity As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            Dim cMyHeadLetter As CustomSubEntityGallanex = Nothing
            Dim cCustomAttachment As CustomSubEntityGallanex = Nothing
            Dim cEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            Dim Activity As Act.Framework.Activities.Activity = Nothing
            Dim oOpportunity As Opportunity = Nothing
            Dim cCompany As Company = Nothing
            Dim cGroup As Group = Nothing
            ' These print preferences are shared by the body, subject and attachment merges below.
            Dim oPRINT_PRE As New PreferencesDataSet(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\Gallanex.Common.DocEngine\")
            Dim blnSilent As Boolean = True
            Dim isProgressUsed As Boolean = True
            Dim isPdfMerge As Boolean = False
            Dim includeTasks As Boolean = False
            Dim Letters As New MergeDocuments(oParentForm, HostFramework, oDbTable, oSourceAsDataRow, cCustomAttachment, cMyHeadLetterType, cMyHeadLetter, progressCustomSubAttachment, cEntityList, cCustomEntity, Activity, oOpportunity, cContact, cCompany, cGroup, oPRINT_PRE, isProgressUsed)
            Letters.EmptyReturnString = String.Empty

            ' All the settings to send the Email
            Dim sEmailSubject As String = nRow("Email_Subject")
            Dim sEmailTemplate As String = nRow("Email_Template")
            Dim sEmailFormat As String = nRow("Email_Format")

            Dim sEmailAttachmentName As String = nRow("Email_AttachmentName")
            Dim sEmailAttachmentTemplate As String = nRow("Email_AttachmentTemplate")
            Dim sEmailAutoSMTPEmailClient As String = nRow("Email_AutoSMTPEmailClient")
            Dim sEmailAutoSMTPFromAddress As String = nRow("Email_AutoSMTPFromAddress")
            Dim sEmailAutoSMTPClient As String = nRow("Email_AutoSMTPClient")
            Dim sEmailAutoSMTPPort As String = nRow("Email_AutoSMTPPort")
            Dim sEmailAutoSMTPUserName As String = nRow("Email_AutoSMTPUserName")
            Dim sEmailAutoSMTPPassword As String = nRow("Email_AutoSMTPPassword")
            Dim sEmailAutoEnableSsl As String = nRow("Email_AutoEnableSsl")
            Dim sEmailAutoSendEmailFlds As String = nRow("Email_AutoSendEmailFlds")
            Dim sEmailAutoSendToRecordManager As String = nRow("Email_AutoSendToRecordManager")
            Dim sEmailAutoSendToManual As String = nRow("Email_AutoSendToManual")
            Dim sEmailAutoEmailTo As String = nRow("Email_AutoEmailTo")
            Dim sEmailAutoEmailcc As String = nRow("Email_AutoEmailcc")
            Dim sEmailAutoEmailbcc As String = nRow("Email_AutoEmailbcc")
            Dim sSharedLetterFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\"
            sSharedLetterFolder += "Contact\"

            Dim result As String
            ' Everything from merging to sending happens only when Email_Template exists in the
            ' workgroup's shared Contact folder.
            If File.Exists(sSharedLetterFolder & sEmailTemplate) Then
                ' GetTempFileName creates an empty .tmp file whose name, such as "tmp1A2B.tmp",
                ' serves only as a unique base name for the merged output. The placeholder is
                ' deleted straight after, and a failed delete is ignored.
                Dim sTempBaseFile As String = System.IO.Path.GetTempFileName
                result = Letters.MergeTemplate(oWord, sSharedLetterFolder & sEmailTemplate, System.IO.Path.GetTempPath, Utilities.Computer.JustFileName(sTempBaseFile), ".HTM", blnSilent, oPRINT_PRE, isProgressUsed, isPdfMerge, includeTasks)
                Try
                    File.Delete(sTempBaseFile)
                Catch ex As Exception
                End Try

                ' The message body is read from the merged HTML file, which is then deleted. The
                ' images folder beside it is left in place for the step below.
                Dim sEmailHTMLBody As String = Letters.GetMessageBody(result, oPRINT_PRE)
                If File.Exists(result) Then
                    Try
                        File.Delete(result)
                    Catch ex As Exception
                        Dim strName As String = ""
                    End Try
                End If

                ' The subject is merged by the merge engine's own MergeStringUsingBrackets with
                ' the print preferences, not by this class's version.
                Dim mySubject As String = Letters.MergeStringUsingBrackets(sEmailSubject, "<<", ">>", cContact, oPRINT_PRE)
                Dim senderAttachment As String = String.Empty

                If File.Exists(sSharedLetterFolder & sEmailAttachmentTemplate) Then

                    senderAttachment = Letters.MergeTemplate(Nothing, sSharedLetterFolder & sEmailAttachmentTemplate, System.IO.Path.GetTempPath, IIf(sEmailAttachmentName = String.Empty, "", sEmailAttachmentName), ".PDF", blnSilent, oPRINT_PRE, isProgressUsed, isPdfMerge, includeTasks)


                End If
                ' this code is to replace the html embedded images with actual attachments that Outlook can magically make pretty again
                ' and paste back into the message
                Dim folderWithEmbeddedImages As String = Directory.GetParent(result).FullName + "\" + Path.GetFileNameWithoutExtension(result) + "_files\"
                ' Word writes the images of a saved HTML page into a sibling "<name>_files"
                ' folder, so "C:\Temp\tmp1A2B.HTM" is paired with "C:\Temp\tmp1A2B_files\".
                ' Without that folder, strImages stays a one-slot array holding Nothing, which
                ' SendEmailviaOutLook skips.
                Dim strImages(0) As String
                If Directory.Exists(folderWithEmbeddedImages) Then
                    ' Files are gathered by five extension patterns. On Windows a three-letter
                    ' pattern also matches longer extensions that begin the same way, so "*.tif"
                    ' also returns ".tiff" files.
                    Dim imagesPng As String() = Directory.GetFiles(folderWithEmbeddedImages, "*.png")
                    Dim imagesJpgCase1 As String() = Directory.GetFiles(folderWithEmbeddedImages, "*.jpg")
                    Dim imagesGif As String() = Directory.GetFiles(folderWithEmbeddedImages, "*.gif")
                    Dim imagesBmp As String() = Directory.GetFiles(folderWithEmbeddedImages, "*.bmp")
                    Dim imagesTif As String() = Directory.GetFiles(folderWithEmbeddedImages, "*.tif")

                    Dim imageArraySize As Integer = 0
                    imageArraySize = imagesPng.Length
                    imageArraySize += imagesJpgCase1.Length
                    imageArraySize += imagesGif.Length
                    imageArraySize += imagesBmp.Length
                    imageArraySize += imagesTif.Length
                    ' The total is reduced by one to give ReDim's upper bound: two PNG and one JPG
                    ' give bound 2, which is three slots. An existing but empty folder gives bound
                    ' -1, an empty array.
                    imageArraySize -= 1
                    ReDim strImages(imageArraySize)
                    Dim counter As Integer = 0
                    For Each image In imagesPng
                        strImages(counter) = image
                        counter += 1
                    Next
                    For Each image In imagesJpgCase1
                        strImages(counter) = image
                        counter += 1
                    Next
                    For Each image In imagesGif
                        strImages(counter) = image
                        counter += 1
                    Next
                    For Each image In imagesBmp
                        strImages(counter) = image
                        counter += 1
                    Next
                    For Each image In imagesTif
                        strImages(counter) = image
                        counter += 1
                    Next
                End If

                Dim sTolist As New System.Collections.ArrayList
                Dim sCClist As New System.Collections.ArrayList
                Dim sBcclist As New System.Collections.ArrayList
                Dim newProperties As Act.Framework.ComponentModel.DBFieldDescriptor() = HostFramework.Contacts.GetFieldDescriptors()
                For Each ContactField As ContactFieldDescriptor In newProperties
                    If ContactField.ACTFieldType = Act.Framework.Database.FieldDataType.EMail Then
                        If sEmailAutoSendEmailFlds.Contains(ContactField.DisplayName) Then
                            If ContactField.GetValue(cContact) IsNot Nothing Then
                                Dim sEmail As String = ContactField.GetValue(cContact)
                                If Utilities.Computer.ValidEmail(sEmail, 255, True) Then
                                    sTolist.Add(sEmail)

                                End If
                            End If
                        End If
                    End If
                Next
                Dim RMIDS(0) As Guid
                RMIDS(0) = cContact.RecordManagerID
                ' As in ActionEmailHTML, the record manager's business email fills To when nothing
                ' else did, and it also goes to Cc when Email_AutoSendToRecordManager is exactly
                ' "TRUE".
                Dim recordManagerContacts As ContactList = Classes.Contacts.GetContactListByIDs(HostFramework, Nothing, RMIDS)
                If recordManagerContacts IsNot Nothing Then
                    If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL") IsNot Nothing Then
                        If HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL").GetValue(recordManagerContacts(0)) IsNot Nothing Then
                            If sTolist.Count = 0 Then
                                Dim sEmail As String = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL").GetValue(recordManagerContacts(0))
                                If Utilities.Computer.ValidEmail(sEmail, 255, True) Then
                                    sTolist.Add(sEmail)

                                End If
                            End If


                            If sEmailAutoSendToRecordManager = "TRUE" Then
                                Dim sEmail As String = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_EMAIL").GetValue(recordManagerContacts(0))
                                If Utilities.Computer.ValidEmail(sEmail, 255, True) Then
                                    sCClist.Add(sEmail)

                                End If
                            End If

                        End If
                    End If
                End If


                If sEmailAutoEmailTo <> String.Empty Then
                    If Utilities.Computer.ValidEmail(sEmailAutoEmailTo, 255, True) Then
                        sTolist.Add(sEmailAutoEmailTo)

                    End If
                End If
                If sEmailAutoEmailcc <> String.Empty Then
                    If Utilities.Computer.ValidEmail(sEmailAutoEmailcc, 255, True) Then
                        sCClist.Add(sEmailAutoEmailcc)

                    End If
                End If

                If sEmailAutoEmailbcc <> String.Empty Then
                    If Utilities.Computer.ValidEmail(sEmailAutoEmailbcc, 255, True) Then
                        sBcclist.Add(sEmailAutoEmailbcc)

                    End If
                End If

                If sTolist.Count = 0 And sCClist.Count = 0 And sBcclist.Count = 0 Then
                    Dim CustomContact As String = cContact.ID.ToString
                    If cContact.FullName IsNot Nothing Then CustomContact = cContact.FullName
                    logfile.Record("ERROR : " + nRow("Script_Name") + "No email addresses to send to " + CustomContact)

                Else
                    Dim UIAvaiable As Boolean = True
                    ' The body still holds the relative image paths Word wrote.
                    ' SendEmailviaOutLook attaches each image and points those src attributes at
                    ' the attachments.
                    SendEmailviaOutLook(logfile, oOutLook, sTolist, sCClist, sBcclist, mySubject, sEmailHTMLBody, senderAttachment, strImages, True, lPreview)
                End If

            End If
            Dim CustomContactname As String = cContact.ID.ToString
            If cContact.FullName IsNot Nothing Then CustomContactname = cContact.FullName

            ' This line is logged even when the template was missing and no message was sent.
            logfile.Record("Custom : " + nRow("Script_Name") + " for " + CustomContactname)

        Catch ex As Exception
            logfile.Record("ERROR: " & ex.Message)
            LogError.Write(ex, "ActionEmail")
        End Try
    End Function
    ''' <summary>
    ''' Sends one HTML message through System.Net.Mail after a random pause of about 1 to 5 seconds.
    ''' Addresses are joined into comma-separated text, which MailAddressCollection.Add parses. In
    ''' test mode only the semicolon-separated TestModeEmailTo addresses receive the message and the
    ''' real lists are ignored; an empty TestModeEmailTo returns False. Returns True once Send
    ''' completes and False after any logged failure.
    ''' </summary>
    Public Shared Function SendEmailviaSMTP(ByVal logactionfile As LogFile, ByVal toList As System.Collections.ArrayList, ByVal ccList As System.Collections.ArrayList, ByVal bccList As System.Collections.ArrayList, ByVal sEmailSubject As String, ByVal sEmailBody As String, ByVal sAttachments As String, ByVal strImages() As String, ByVal EmailFrom As String,
                                 ByVal SMTPClient As String, ByVal SMTPPort As String, ByVal SMTPUserName As String, ByVal SMTPPassword As String, ByVal TestMode As Boolean, ByVal TestModeEmailTo As String, ByVal EnableSSL As Boolean) As Boolean
        Try
            ' Rnd returns at least 0 and less than 1, so 5 * Rnd + 1 lies in [1, 6) and Int gives
            ' 1 to 5 seconds.
            Dim MySec As Integer = Int((5 * Rnd()) + 1)
            Dim x As DateTime = Now.AddSeconds(1 / 86400)

            Dim MyEndTime As DateTime
            x = Now
            ' AddSeconds(1 / 86400) adds only about 0.0000116 seconds, so the end time is in
            ' effect now plus MySec. The loop sleeps in whole seconds until that time passes, so a
            ' MySec of 3 waits about 4 seconds.
            MyEndTime = x.AddSeconds(1 / 86400).AddSeconds(MySec)

            Do While Now <= MyEndTime
                System.Threading.Thread.Sleep(1000)
            Loop


            Dim strTo As String
            strTo = String.Empty
            If toList IsNot Nothing Then
                For Each toEmail As String In toList
                    Dim clause1 As String = IIf(strTo <> String.Empty, ", " + toEmail, toEmail)
                    strTo = strTo + clause1
                Next
            End If
            Dim strCC As String
            strCC = String.Empty

            If ccList IsNot Nothing Then
                For Each ccEmail As String In ccList
                    Dim clause2 As String = IIf(strCC <> String.Empty, ", " + ccEmail, ccEmail)
                    strCC = strCC + clause2
                Next
            End If

            Dim strBCC As String
            strBCC = String.Empty

            If bccList IsNot Nothing Then
                For Each bccEmail As String In bccList
                    Dim clause2 As String = IIf(strBCC <> String.Empty, ", " + bccEmail, bccEmail)
                    strBCC = strBCC + clause2
                Next
            End If

            Dim smtpMail As MailMessage
            smtpMail = New MailMessage
            If TestMode = True Then
                If TestModeEmailTo = String.Empty Then
                    ' No Email given
                    Return False
                Else
                    Dim MyEmails() As String = TestModeEmailTo.Split(";")
                    For Each TestEmail In MyEmails
                        smtpMail.To.Add(TestEmail)
                    Next
                End If
            Else
                ' The whole comma-separated To text is added in one call. An empty To list gives
                ' an empty string here, which MailAddressCollection.Add rejects with an exception
                ' that is then logged.
                smtpMail.To.Add(strTo)

                If strCC <> String.Empty Then smtpMail.CC.Add(strCC)
                If strBCC <> String.Empty Then smtpMail.Bcc.Add(strBCC)

            End If
            smtpMail.Subject = sEmailSubject

            smtpMail.From = New System.Net.Mail.MailAddress(EmailFrom)
            ' Only one attachment path is handled, and only when that file exists.
            If File.Exists(sAttachments) Then

                '*************************************************************************************************
                ' Add an attachment to the email
                '*************************************************************************************************
                Dim mail1 As System.Net.Mail.Attachment

                mail1 = New System.Net.Mail.Attachment(sAttachments)

                smtpMail.Attachments.Add(mail1)
            End If
            '*************************************************************************************************
            '* Set the body text

            smtpMail.IsBodyHtml = True
            smtpMail.Body = sEmailBody

            Dim oSmtpClient As System.Net.Mail.SmtpClient
            oSmtpClient = New System.Net.Mail.SmtpClient(SMTPClient)
            oSmtpClient.Credentials = New System.Net.NetworkCredential(SMTPUserName, SMTPPassword)
            ' The port is set only when SMTPPort is numeric; otherwise SmtpClient keeps its
            ' default.
            If IsNumeric(SMTPPort) Then
                oSmtpClient.Port = Convert.ToInt32(SMTPPort)
            End If
            Try
                ' SSL is switched on when EnableSSL is True and is never switched off here.
                If EnableSSL Then oSmtpClient.EnableSsl = EnableSSL
            Catch ex As Exception
                LogError.Write(ex, "smtp.EnableSsl = EnableSSL")

            End Try


            oSmtpClient.Send(smtpMail)

            Return True
        Catch ex As Exception
            ' In test mode, failures are also shown in a message box, with the inner exception's
            ' message when there is one. In every mode they are written to both logs.
            If TestMode = True Then
                If ex.InnerException IsNot Nothing Then
                    MessageBox.Show("Exception: " + ex.Message + vbCr + vbCr + "Inner Exception: " + ex.InnerException.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("Exception: " + ex.Message, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                End If
            End If

            logactionfile.Write(" AutoRun : SendSMTP ERROR =" & ex.Message & vbCr)
            LogError.Write(ex, "SendSMTP")

        End Try
        Return False
    End Function
    ''' <summary>
    ''' Builds and sends one Outlook mail item with an HTML body, or displays it in preview. Outside
    ''' preview it first waits a random 5 to 29 seconds. Image paths in strImages are attached and
    ''' their src attributes rewritten to cid: references before the body is set. Returns True when
    ''' Send or Display returns. After any failure it logs, shows a message box when UiAvaiable is
    ''' True, and returns False.
    ''' </summary>
    Public Shared Function SendEmailviaOutLook(ByVal logactionfile As LogFile, ByVal oOutLook As Outlook.Application, ByVal toList As System.Collections.ArrayList, ByVal ccList As System.Collections.ArrayList, ByVal bccList As System.Collections.ArrayList, ByVal sEmailSubject As String, ByVal sEmailBody As String, ByVal sAttachments As String, ByVal strImages() As String, ByVal UiAvaiable As Boolean, ByVal lPreview As Boolean) As Boolean
        Try

            Dim oMailItem As Outlook.MailItem
            If Not lPreview Then
                ' 25 * Rnd + 5 lies in [5, 30), so Int gives 5 to 29 seconds. With the one-second
                ' sleep loop, the wait runs about a second longer.
                Dim MySec As Integer = Int((25 * Rnd()) + 5)
                Dim x As DateTime = Now.AddSeconds(1 / 86400)

                Dim MyEndTime As DateTime
                x = Now
                MyEndTime = x.AddSeconds(1 / 86400).AddSeconds(MySec)
                Do While Now <= MyEndTime
                    System.Threading.Thread.Sleep(1000)
                Loop
            End If


            Dim strTo As String
            strTo = String.Empty
            If toList IsNot Nothing Then
                For Each toEmail As String In toList
                    Dim clause1 As String = IIf(strTo <> String.Empty, " ; " + toEmail, toEmail)
                    strTo = strTo + clause1
                Next
            End If
            Dim strCC As String
            strCC = String.Empty

            If ccList IsNot Nothing Then
                For Each ccEmail As String In ccList
                    Dim clause2 As String = IIf(strCC <> String.Empty, " ; " + ccEmail, ccEmail)
                    strCC = strCC + clause2
                Next
            End If

            Dim strBCC As String
            strBCC = String.Empty

            If bccList IsNot Nothing Then
                For Each bccEmail As String In bccList
                    Dim clause2 As String = IIf(strBCC <> String.Empty, " ; " + bccEmail, bccEmail)
                    strBCC = strBCC + clause2
                Next
            End If

            ' Outlook creates the mail item. To is set even when strTo is empty, which leaves the
            ' message with no direct recipient.
            oMailItem = oOutLook.CreateItem(Outlook.OlItemType.olMailItem)
            oMailItem.To = strTo
            If Not ccList Is Nothing Or Not ccList Is String.Empty Then oMailItem.CC = strCC
            If Not bccList Is Nothing Or Not bccList Is String.Empty Then oMailItem.BCC = strBCC

            oMailItem.Subject = sEmailSubject

            If strImages IsNot Nothing Then
                '*************************************************************************************************
                'Replace the src in the body with the name of the attached file for Outlook to add it in when it displays the message
                '*************************************************************************************************
                For Each img As String In strImages
                    If img <> Nothing Then
                        Dim outlookAttachment As Outlook.Attachment = oMailItem.Attachments.Add(img, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value)

                        ' Point the img tag at the attached file, e.g. Activity_6_files/image002.png becomes cid:image002.png
                        sEmailBody = sEmailBody.Replace("src=""" & Directory.GetParent(img).Name.Replace(" ", "%20") + "/" + Path.GetFileName(img) + """", "src=""cid:" + Path.GetFileName(img) + """")

                    End If
                Next
            End If

            ' BodyFormat is set to HTML before HTMLBody is assigned, and the body already carries
            ' the cid: image references.
            oMailItem.BodyFormat = Outlook.OlBodyFormat.olFormatHTML
            oMailItem.HTMLBody = sEmailBody

            ' Each piece returned by SplitDelimitedLine, called with a comma and a double quote,
            ' is attached when its Section path exists. Pieces naming files that do not exist are
            ' skipped.
            For Each attachment As Object In Gallanex.Common.Utilities.Strings.SplitDelimitedLine(sAttachments, ",", """")

                If File.Exists(CType(attachment, Utilities.MySection).Section) Then
                    oMailItem.Attachments.Add(CType(attachment, Utilities.MySection).Section, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value)
                End If

            Next

            ' Preview opens the message on screen and leaves it unsent; otherwise Send hands it to
            ' Outlook.
            If lPreview = True Then
                oMailItem.Display()
            Else
                oMailItem.Send()
            End If

            Return True

        Catch ex As System.Net.Mail.SmtpException
            logactionfile.Write(ex.StatusCode.ToString() + ": " + ex.Message + vbCrLf + vbCrLf + ex.ToString())
            LogError.Write(ex, ex.StatusCode.ToString() + ": " + ex.Message + vbCrLf + vbCrLf + ex.ToString())
            ' These message boxes appear only when UiAvaiable is True, and both email actions pass
            ' True.
            If UiAvaiable = True Then
                If ex.InnerException IsNot Nothing Then
                    MessageBox.Show("SmtpException: " + ex.InnerException.Message + vbCr + vbCr + "Try restarting the PC to correct this issue.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("SmtpException: " + ex.Message + vbCr + vbCr + "Try restarting the PC to correct this issue.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch fex As FormatException
            logactionfile.Write("FormatException: Check the email addresses.  They should all be of the form '<Name>@<Address>'.  Use a comma to separate multiple addresses")
            LogError.Write(fex, "FormatException: Check the email addresses.  They should all be of the form '<Name>@<Address>'.  Use a comma to separate multiple addresses")
            If UiAvaiable = True Then
                If fex.InnerException IsNot Nothing Then
                    MessageBox.Show("FormatException: " + fex.InnerException.Message + vbCr + vbCr + "Try restarting the PC to correct this issue.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("FormatException: " + fex.Message + vbCr + vbCr + "Try restarting the PC to correct this issue.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            End If
        Catch ex As Exception

            logactionfile.Write(ex.Message)
            LogError.Write(ex, "SendReportEmailviaOutLook")
            oOutLook = New Microsoft.Office.Interop.Outlook.Application

            If oOutLook Is Nothing Then

                Try
                    'Create an Outlook Application object
                    oOutLook = CreateObject("Outlook.Application")
                Catch exx As Exception
                    LogError.Write(exx, "Exception:CreateObject:Outlook.Application")
                End Try
            End If
            If UiAvaiable = True Then
                If ex.InnerException IsNot Nothing Then
                    MessageBox.Show("Exception: " + ex.Message + vbCr + vbCr + "Inner Exception: " + ex.InnerException.Message + vbCr + vbCr + "Try restarting the PC to correct this issue" + vbCr + vbCr + "Or try closing Outlook on this PC.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Else
                    MessageBox.Show("Exception: " + ex.Message + vbCr + vbCr + "Try restarting the PC to correct this issue." + vbCr + vbCr + "Or try closing Outlook on this PC.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                End If
            End If
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Creates a record of the named custom table linked to the contact and, with attachcompany
    ''' True, to the contact's company.
    ''' </summary>
    Public Shared Function CreateCustom(ByVal HostFramework As Act.Framework.ActFramework, ByVal contact As Contact, ByVal tableName As String) As CustomSubEntityGallanex
        Return CreateCustom(HostFramework, contact, Nothing, Nothing, Nothing, True, False, tableName)
    End Function
    ''' <summary>
    ''' Same as above, with the caller choosing whether the contact's company is linked.
    ''' </summary>
    Public Shared Function CreateCustom(ByVal HostFramework As Act.Framework.ActFramework, ByVal contact As Contact, ByVal attachcompany As Boolean, ByVal tableName As String) As CustomSubEntityGallanex
        Return CreateCustom(HostFramework, contact, Nothing, Nothing, Nothing, attachcompany, False, tableName)
    End Function
    ''' <summary>
    ''' Creates and saves a record of the custom sub-entity table named by tableName and links it to
    ''' the given contact, company, group and opportunity. Returns the saved record. A table name
    ''' that is not found throws. A permission error shows a message box and returns Nothing. Other
    ''' errors are logged and rethrown.
    ''' </summary>
    Public Shared Function CreateCustom(ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal contact As Contact,
                                           ByVal company As Company,
                                           ByVal group As Group,
                                           ByVal opportunity As Opportunity,
                                           ByVal attachcompany As Boolean,
                                           ByVal attachcontacts As Boolean, ByVal tableName As String) As CustomSubEntityGallanex
        Try

            Dim cContactList As ContactList = Nothing
            Dim cCompanyList As CompanyList = Nothing
            Dim cGroupList As GroupList = Nothing
            Dim cOpportunityList As OpportunityList = Nothing

            cContactList = HostFramework.Contacts.GetContactAsContactList(contact)
            ' A Guid compared with Nothing is compared with Guid.Empty. The contact's company is
            ' therefore used only when attachcompany is True and the contact has a company;
            ' otherwise an explicitly passed company is linked.
            If attachcompany = True And contact.CompanyID <> Nothing Then
                cCompanyList = HostFramework.Companies.GetCompaniesByID(Nothing, {contact.CompanyID})
            Else
                If company IsNot Nothing Then
                    cCompanyList = HostFramework.Companies.GetCompanyAsCompanyList(company)
                End If
            End If

            If group IsNot Nothing Then
                cGroupList = HostFramework.Groups.GetGroupAsGroupList(group)
            End If

            If opportunity IsNot Nothing Then
                cOpportunityList = HostFramework.Opportunities.GetOpportunityAsOpportunityList(opportunity)
                If cOpportunityList IsNot Nothing Then
                    ' With attachcontacts True, the opportunity's contacts replace the single
                    ' contact passed in.
                    If attachcontacts = True Then
                        cContactList = opportunity.GetContacts(Nothing)
                    End If
                End If
            End If

            ' GetCustomEntityDescriptor resolves tableName. An unknown name throws with the name
            ' in the message, which the general Catch logs and rethrows.
            Dim cDes As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, tableName)
            If cDes Is Nothing Then
                Throw New Exception(tableName + " was not found in this database")
            End If
            Dim cCustomEntity As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            If cDes IsNot Nothing Then
                cCustomEntity = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cDes)
            End If
            ' The entity is created, linked to each list that is not Nothing, and saved once with
            ' Update.
            Dim cNewCustomEntity As CustomSubEntityGallanex = cCustomEntity.CreateEntity()
            cNewCustomEntity.SetContacts(cContactList)
            If cContactList IsNot Nothing Then
                cNewCustomEntity.SetContacts(cContactList)
            End If
            If cCompanyList IsNot Nothing Then
                cNewCustomEntity.SetCompanies(cCompanyList)
            End If

            If cGroupList IsNot Nothing Then
                cNewCustomEntity.SetGroups(cGroupList)
            End If

            If cOpportunityList IsNot Nothing Then
                cNewCustomEntity.SetOpportunities(cOpportunityList)
            End If

            cNewCustomEntity.Update()
            Return (cNewCustomEntity)
        Catch ex As Act.Framework.PermissionDeniedException
            ' The permission message box writes no log entry, and Exit Function returns Nothing to
            ' the caller.
            System.Windows.Forms.MessageBox.Show(ex.Message, "Permission Denied", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Exit Function
        Catch ex As Exception
            LogError.Write(ex, "SubItemNew")
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Returns the contact's value for the field found by GetContactFieldDescriptorByANY, or
    ''' String.Empty when that value is Nothing. For a name that matches no field, "Contact ID" or
    ''' "CID" return the contact ID, and anything else, "CampaignID" included, returns
    ''' defaultstring. Errors are logged and give String.Empty. The result is an Object, so callers
    ''' convert it themselves, for example with ToString.
    ''' </summary>
    Public Shared Function getFieldValue(ByVal HostFramework As ActFramework, ByVal cContact As Contact, ByVal fldName As String, ByVal defaultstring As String) As Object
        Try

            Dim cField As Act.Framework.Contacts.ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(fldName, HostFramework)
            If cField IsNot Nothing Then
                If (cField.GetValue(cContact) Is Nothing) Then
                    Return String.Empty
                Else
                    Return cField.GetValue(cContact)
                End If
            End If

            ' A real contact field named "CID" is found first above, so these fallbacks apply only
            ' when no such field exists.
            If fldName = "Contact ID" Or fldName = "Contact ID" Or fldName = "CID" Then
                Return cContact.ID.ToString
            End If


            If fldName = "CampaignID" Then
                Return defaultstring
            End If


            Return defaultstring
        Catch ex As Exception
            LogError.Write(ex, "getValueofCurrentRecord")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Replaces each LeftBracket…RightBracket token in RawTextString with the contact's value from
    ''' getFieldValue, using defaultstring for names that are not fields. Nothing returns
    ''' String.Empty, as does any exception. Text without tokens comes back unchanged.
    ''' </summary>
    Public Shared Function MergeStringUsingBrackets(ByVal HostFramework As ActFramework, ByVal RawTextString As String, ByVal LeftBracket As String, ByVal RightBracket As String, ByVal contact As Contact, ByVal defaultstring As String) As String
        Try
            If RawTextString Is Nothing Then Return String.Empty


            Dim iCount As Integer = 0

            ' Tokens are found with a plain IndexOf, so only the exact bracket strings passed in
            ' match; "%3C" in upper case is not a bracket. When a left bracket has no right
            ' bracket after it, the loop stops and the text merged so far is returned.
            While RawTextString.IndexOf(LeftBracket) <> -1

                ' iCount counts passes, not tokens. Replace below removes every copy of a token in
                ' one pass, so "<<Name>> and <<Name>>" takes a single pass.
                iCount = iCount + 1
                Dim iStartOfField As Integer = -1
                Dim iEndOfField As Integer = -1

                iStartOfField = RawTextString.IndexOf(LeftBracket)
                iEndOfField = RawTextString.IndexOf(RightBracket, iStartOfField + LeftBracket.Length)


                If iStartOfField <> -1 And iEndOfField <> -1 Then

                    ' The name length is the right bracket's index minus the start minus the right
                    ' bracket's length. That equals the name length only when both brackets are
                    ' the same length, as "<<"/">>" and "%3c"/"%3e" are. Example: in "Dear <<First
                    ' Name>>," the left bracket is at 5 and the right at 17, so the length is 17 -
                    ' 5 - 2 = 10 and the name is "First Name". The right bracket is searched for
                    ' after the left one, so a right bracket earlier in the text does not end it.
                    Dim sCurFld As String = RawTextString.Substring(iStartOfField + LeftBracket.Length, iEndOfField - iStartOfField - RightBracket.Length)
                    Dim sCurVal As String = String.Empty

                    ' ToString turns the field's Object value into text, so numbers and dates use
                    ' the current culture's default format.
                    sCurVal = getFieldValue(HostFramework, contact, sCurFld, defaultstring).ToString

                    ' Each pass rescans from the start, so a value that itself contains "<<...>>"
                    ' is merged again on a later pass.
                    RawTextString = RawTextString.Replace(LeftBracket & sCurFld & RightBracket, sCurVal)
                Else
                    Exit While
                End If

                ' The cap ends the loop after 201 passes, so a value that reintroduces its own
                ' token cannot loop forever.
                If iCount > 200 Then
                    Exit While
                End If
            End While

            Return RawTextString

        Catch ex As Exception
            LogError.Write(ex, "MergeStringUsingBrackets")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' String overload: parses HtmlString and merges with no extra DataRow, so unresolved bracket
    ''' tokens take CampaignID. Returns the body's inner HTML, or String.Empty when the document has
    ''' no body.
    ''' </summary>
    Public Shared Function MergeHtmlDocument(HostFramework As ActFramework, cContact As Contact, ByVal PreferencesPrint As Gallanex.Common.DocEngine.PreferencesDataSet, ByVal HtmlString As String, ByVal CampaignID As String) As String
        Dim strHTML As HtmlDocument = GetHtmlDocument(HtmlString)
        strHTML = MergeHtmlDocument(HostFramework, cContact, PreferencesPrint, strHTML, CampaignID, Nothing)
        If strHTML.Body Is Nothing Then
            Return String.Empty
        Else
            Return strHTML.Body.InnerHtml
        End If
    End Function
    ''' <summary>
    ''' A WebBrowser control, which needs an STA thread, is used here only as an HTML parser; it is
    ''' never shown or added to a form.
    ''' </summary>
    Public Shared Function GetHtmlDocument(ByVal html As String) As HtmlDocument

        Dim browser As New WebBrowser()
        browser.ScriptErrorsSuppressed = True
        browser.DocumentText = html
        ' OpenNew and Write fill the document synchronously, so browser.Document already holds the
        ' parsed HTML when it is returned, without waiting for the asynchronous navigation that
        ' DocumentText starts.
        browser.Document.OpenNew(True)
        browser.Document.Write(html)
        browser.Refresh()
        Return browser.Document

    End Function
    ''' <summary>
    ''' Fills each link whose data-merge attribute names a value. A contact field, found by display
    ''' name, is formatted by data type with format strings from PreferencesPrint. E-mail and URL
    ''' fields keep the link and get a mailto: or plain href; any other field replaces the whole
    ''' link with its filled text. "Contact ID" or "ContactID" insert the contact's ID. Other names
    ''' are read from cRow when it is given; otherwise &lt;&lt; &gt;&gt; or %3c %3e tokens inside
    ''' the link are merged with CampaignID as the default. Exceptions are rethrown.
    ''' </summary>
    Public Shared Function MergeHtmlDocument(HostFramework As ActFramework, cContact As Contact, ByVal PreferencesPrint As Gallanex.Common.DocEngine.PreferencesDataSet, ByVal HtmlDoc As HtmlDocument, ByVal CampaignID As String, ByVal cRow As DataRow) As HtmlDocument

        Try
            Dim cField As Act.Framework.Contacts.ContactFieldDescriptor

            ' HtmlDocument.Links holds only the hyperlink elements, so a data-merge attribute on
            ' any other element is not processed.
            For Each el As HtmlElement In HtmlDoc.Links

                Dim sCurVal As String = ""

                ' The data-merge value is matched as a field's display name. An empty or missing
                ' attribute matches no field and falls through to the branches below.
                cField = Classes.Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, el.GetAttribute("data-merge"))
                If cField IsNot Nothing Then
                    Select Case cField.ACTFieldType

                        Case FieldDataType.Memo

                            Try
                                sCurVal = cField.GetValue(cContact)
                                If sCurVal.StartsWith("<!DOCTYPE html") Then


                                    sCurVal = RTF.ConvertHTMLtoTXT(sCurVal)

                                End If
                                If sCurVal.ToString.Contains("</span>") Then

                                    sCurVal = RTF.ConvertSpantoTXT(sCurVal)

                                End If
                                'convert the value to RTF Text to process it. 
                                sCurVal = RTF.ConvertRTFtoTXT(cField.GetValue(cContact), New RichTextBox)
                                If sCurVal.ToUpper.StartsWith("{\RTF1") Then 'Is RTF Text

                                    sCurVal = RTF.ConvertRTFtoTXT(cField.GetValue(cContact), New RichTextBox)
                                ElseIf sCurVal.ToUpper.StartsWith("<SPAN ") Or _
                                       sCurVal.ToUpper.StartsWith("<!DOCTYPE ") Or _
                                       sCurVal.ToUpper.StartsWith("<P ") Or _
                                       sCurVal.ToUpper.StartsWith("<TABLE ") Or _
                                       sCurVal.ToUpper.StartsWith("<OL ") Or sCurVal.ToUpper.StartsWith("<A ") Or sCurVal.ToUpper.StartsWith("<UL ") Then 'its HTML Text
                                    sCurVal = RTF.ConvertHtmlToPlainText(cField.GetValue(cContact))
                                ElseIf sCurVal.ToUpper.StartsWith("<") Then

                                    sCurVal = RTF.ConvertHtmlToPlainText(cField.GetValue(cContact))
                                    If sCurVal Is String.Empty Then


                                        sCurVal = cField.GetValue(cContact)

                                    End If
                                Else 'assume its plain text
                                End If
                            Catch ex As Exception
                                ' If anything fails while converting a memo value, a line of
                                ' underscores is shown in place of the value.
                                sCurVal = "___________________"
                            End Try

                        Case Act.Framework.Database.FieldDataType.Picture

                            Try
                                sCurVal = cField.GetValue(cContact)
                            Catch ex As Exception
                                sCurVal = "___________________"
                            End Try

                        Case Act.Framework.Database.FieldDataType.AnnualEvent
                            ' Each typed field takes its format string from PreferencesPrint,
                            ' keyed "FieldDataType." plus the type name. A missing format is
                            ' written back with a default, so the first merge stores it in the
                            ' preferences. Number uses "{0:n0}" and Decimal "{0:n}", so under an
                            ' English culture 1234.5 shows as "1,235" and "1,234.50".
                            Dim formattedstring As String = PreferencesPrint.GetValue("FieldDataType.AnnualEvent")

                            If formattedstring = String.Empty Then
                                PreferencesPrint.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                formattedstring = "{0:d}"
                            End If

                            sCurVal = String.Format(formattedstring, cField.GetValue(cContact))

                        Case Act.Framework.Database.FieldDataType.Currency
                            Dim formattedstring As String = PreferencesPrint.GetValue("FieldDataType.Currency")

                            If formattedstring = String.Empty Then
                                PreferencesPrint.SetValue("FieldDataType.Currency", "{0:c}")
                                formattedstring = "{0:c}"
                            End If

                            sCurVal = String.Format(formattedstring, cField.GetValue(cContact))


                        Case Act.Framework.Database.FieldDataType.Date
                            Dim formattedstring As String = PreferencesPrint.GetValue("FieldDataType.Date")

                            If formattedstring = String.Empty Then
                                PreferencesPrint.SetValue("FieldDataType.Date", "{0:d}")
                                formattedstring = "{0:d}"
                            End If

                            sCurVal = String.Format(formattedstring, cField.GetValue(cContact))

                        Case Act.Framework.Database.FieldDataType.DateTime
                            Dim formattedstring As String = PreferencesPrint.GetValue("FieldDataType.DateTime")

                            If formattedstring = String.Empty Then
                                PreferencesPrint.SetValue("FieldDataType.DateTime", "{0:G}")
                                formattedstring = "{0:G}"
                            End If

                            sCurVal = String.Format(formattedstring, cField.GetValue(cContact))

                        Case Act.Framework.Database.FieldDataType.Time
                            Dim formattedstring As String = PreferencesPrint.GetValue("FieldDataType.Time")

                            If formattedstring = String.Empty Then
                                PreferencesPrint.SetValue("FieldDataType.Time", "{0:t}")
                                formattedstring = "{0:t}"
                            End If

                            sCurVal = String.Format(formattedstring, cField.GetValue(cContact))

                        Case Act.Framework.Database.FieldDataType.Decimal
                            Dim formattedstring As String = PreferencesPrint.GetValue("FieldDataType.Decimal")

                            If formattedstring = String.Empty Then
                                PreferencesPrint.SetValue("FieldDataType.Decimal", "{0:n}")
                                formattedstring = "{0:n}"
                            End If

                            sCurVal = String.Format(formattedstring, cField.GetValue(cContact))


                        Case Act.Framework.Database.FieldDataType.Number
                            Dim formattedstring As String = PreferencesPrint.GetValue("FieldDataType.Number")

                            If formattedstring = String.Empty Then
                                PreferencesPrint.SetValue("FieldDataType.Number", "{0:n0}")
                                formattedstring = "{0:n0}"
                            End If

                            sCurVal = String.Format(formattedstring, cField.GetValue(cContact))

                        Case Act.Framework.Database.FieldDataType.YesNo

                            Try
                                Dim formattedstring As String = PreferencesPrint.GetValue("FieldDataType.YesNo")

                                If formattedstring = String.Empty Then
                                    PreferencesPrint.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                    formattedstring = "TRUE:FALSE"
                                End If

                                ' The YesNo format is split at its first colon, so "Yes:No" shows
                                ' "Yes" for True and "No" for False. Without a colon, True makes
                                ' Substring throw and the Catch shows the raw value, while False
                                ' shows the whole format text.
                                If cField.GetValue(cContact) = True Then
                                    sCurVal = formattedstring.Substring(0, formattedstring.IndexOf(":"))
                                Else
                                    sCurVal = formattedstring.Substring(formattedstring.IndexOf(":") + 1)

                                End If
                            Catch ex As Exception
                                sCurVal = cField.GetValue(cContact).ToString
                            End Try

                        Case Else

                            Try
                                If cField.GetValue(cContact) IsNot Nothing Then
                                    sCurVal = cField.GetValue(cContact).ToString
                                Else
                                    sCurVal = String.Empty

                                End If
                            Catch ex As Exception
                                sCurVal = cField.GetValue(cContact)
                            End Try
                    End Select


                    ' The display-name text inside the link is replaced by the value. E-mail and
                    ' URL links then keep their anchor with the value as href, so linked text
                    ' "E-mail" becomes the address and the href becomes "mailto:" plus that
                    ' address.
                    If cField.ACTFieldType = FieldDataType.EMail Then
                        el.InnerHtml = el.InnerHtml.Replace(el.GetAttribute("data-merge"), sCurVal)
                        el.SetAttribute("href", "mailto:" + sCurVal)

                    ElseIf cField.ACTFieldType = FieldDataType.URL Then
                        el.InnerHtml = el.InnerHtml.Replace(el.GetAttribute("data-merge"), sCurVal)
                        el.SetAttribute("href", sCurVal)

                    Else
                        el.InnerHtml = el.InnerHtml.Replace(el.GetAttribute("data-merge"), sCurVal)
                        ' Setting OuterHtml to the filled InnerHtml removes the anchor tag and
                        ' leaves its text in place.
                        el.OuterHtml = el.InnerHtml
                    End If
                ElseIf el.GetAttribute("data-merge") = "Contact ID" Or el.GetAttribute("data-merge") = "ContactID" Then
                    el.InnerHtml = el.InnerHtml.Replace(el.GetAttribute("data-merge"), cContact.ID.ToString)
                    el.OuterHtml = el.InnerHtml
                Else


                    ' With a DataRow, the name is tried as a column as written and again with
                    ' spaces turned into underscores, so "Order Total" can match "Order_Total".
                    ' Columns(name) gives Nothing for an unknown column, so each lookup is skipped
                    ' quietly. Decimal values show with "n2" and dates as short dates.
                    If cRow IsNot Nothing Then
                        If cRow.Table.Columns(el.GetAttribute("data-merge")) IsNot Nothing Then
                            If TypeOf (cRow(el.GetAttribute("data-merge"))) Is Decimal Then
                                el.InnerHtml = el.InnerHtml.Replace(el.GetAttribute("data-merge"), Convert.ToDecimal(cRow(el.GetAttribute("data-merge"))).ToString("n2"))
                                el.OuterHtml = el.InnerHtml
                            ElseIf TypeOf (cRow(el.GetAttribute("data-merge"))) Is DateTime Then
                                el.InnerHtml = el.InnerHtml.Replace(el.GetAttribute("data-merge"), Convert.ToDateTime(cRow(el.GetAttribute("data-merge"))).ToShortDateString())
                                el.OuterHtml = el.InnerHtml
                            Else
                                el.InnerHtml = el.InnerHtml.Replace(el.GetAttribute("data-merge"), cRow(el.GetAttribute("data-merge")).ToString)
                                el.OuterHtml = el.InnerHtml
                            End If

                        End If
                        If cRow.Table.Columns(el.GetAttribute("data-merge").Replace(" ", "_")) IsNot Nothing Then
                            If TypeOf (cRow(el.GetAttribute("data-merge").Replace(" ", "_"))) Is Decimal Then
                                el.InnerHtml = el.InnerHtml.Replace(el.GetAttribute("data-merge").Replace(" ", "_"), Convert.ToDecimal(cRow(el.GetAttribute("data-merge").Replace(" ", "_"))).ToString("n2"))
                                el.OuterHtml = el.InnerHtml
                            ElseIf TypeOf (cRow(el.GetAttribute("data-merge").Replace(" ", "_"))) Is DateTime Then
                                el.InnerHtml = el.InnerHtml.Replace(el.GetAttribute("data-merge").Replace(" ", "_"), Convert.ToDateTime(cRow(el.GetAttribute("data-merge").Replace(" ", "_"))).ToShortDateString())
                                el.OuterHtml = el.InnerHtml
                            Else
                                el.InnerHtml = el.InnerHtml.Replace(el.GetAttribute("data-merge").Replace(" ", "_"), cRow(el.GetAttribute("data-merge").Replace(" ", "_")).ToString)
                                el.OuterHtml = el.InnerHtml
                            End If

                        End If

                    Else

                        ' Without a row, the link's whole HTML is merged, first for << >> tokens
                        ' and then for the lower-case URL-encoded "%3c" and "%3e" forms, with
                        ' CampaignID as the default for names that are not fields.
                        If el.OuterHtml.Contains("<<") And el.OuterHtml.Contains(">>") Then
                            el.OuterHtml = MergeStringUsingBrackets(HostFramework, el.OuterHtml, "<<", ">>", cContact, CampaignID)
                        End If
                        If el.OuterHtml.Contains("%3c") And el.OuterHtml.Contains("%3e") Then
                            el.OuterHtml = MergeStringUsingBrackets(HostFramework, el.OuterHtml, "%3c", "%3e", cContact, CampaignID)
                        End If
                    End If

                End If
            Next 'LINKS

            Return HtmlDoc
        Catch ex As Exception
            Throw ex

        End Try
    End Function


End Class
