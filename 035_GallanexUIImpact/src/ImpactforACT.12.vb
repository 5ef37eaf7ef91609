' Adds plugin features to the Act! host: a toolbar button that shows the host process's memory use
' as text and as a bar-graph icon, a Record History window, conversion of a selected library
' document to PDF with an attached history record, a print dialog hook, and formula-field support.
' Memory painting keeps a running peak in BaseLineMemoryUsage and caches the last displayed text,
' so the button is rebuilt only when the rounded MB figure changes; a timer is re-armed from
' preferences on each call. The formula features run in order: Math_AttachEvents subscribes each
' record-changed event once per entity kind, each changed handler re-hooks FieldChanged on the new
' current record and recalculates, and Math_Colorize highlights the configured fields for the
' current view. Errors throughout are written to LogError rather than raised to the host.
Imports System.Data.SqlClient

Imports System.IO
Imports System.IO.StringReader
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Math


Imports Act.Framework.Globals
Imports Act.Trackability
Imports Act.Trackability.ChangeSummaryExtensions
Imports Act.Framework.Activities.ActivityRequest

Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Entities
Imports Act.Framework.Plugins
Imports Act.Framework.Histories
Imports Act.Framework.History
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities.MutableEntity
Imports Act.Framework.Library
Imports Act.Framework.Groups.GroupList
Imports Act.Framework.ActFramework

Imports Act.UI
Imports Act.UI.Core
Imports Act.UI.Views
Imports Gallanex.Common.Classes

Imports Gallanex.Common.Utilities


Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin


    'HostApplication is the entry point into the Act Application.  Use this when you need to find the Active Window.

    'HostApplication.ApplicationState is the entry point into the Act DataBase.  
    'This is how you can get at information for the Actively viewed/worked on record.

    'Every time you create a new View, you need to add code that looks at UseActUser.
    'this Determines if the preferences are read from Act or from an Impact ini file.
    'To do this, just copy and paste this "Look at UseActUser" code from any other view.
    'it should only appear once within the ImpactforACT: Init Sub.

    Private UIMathEventLoadedContacts As Boolean
    ''' <summary>
    ''' These flags, with UIMathEventLoadedContacts above, are set by Math_AttachEvents so that each
    ''' record-changed event is subscribed only once per entity kind; nothing in this code resets
    ''' them.
    ''' </summary>
    Private UIMathEventLoadedCompanies As Boolean
    Private UIMathEventLoadedGroups As Boolean
    Private UIMathEventLoadedOpportunities As Boolean

    ''' <summary>
    ''' Highest working set seen so far, in bytes. PaintMemoryToolbar raises it before scaling, so
    ''' the current value never exceeds it and the bar scale tops out at 16.
    ''' </summary>
    Dim BaseLineMemoryUsage As Integer
    Dim CurrentMemoryUsage As Integer
    ''' <summary>
    ''' Last text put on the toolbar button, compared with the newly formatted MB text so the button
    ''' is not rebuilt when nothing visible changed.
    ''' </summary>
    Dim CurrentMemoryUsageString As String

    ''' <summary>
    ''' Name used to look up the host process; GetProcessesByName(...)(0) throws when no process has
    ''' this name, and the outer Catch logs it.
    ''' </summary>
    Dim ACTProcessName As String

    ''' <summary>
    ''' Updates the memory button and the refresh timer from PreferencesMemory; the new button is
    ''' created with urn, and urn is registered with Handler so the host routes its clicks.
    ''' </summary>
    Private Sub PaintMemoryToolbar(ByVal urn As String, _
     ByVal MenuText As String, _
      ByVal Handler As Act.UI.CommandHandler, _
       ByVal Position As Integer, _
        ByVal HasSeperator As Boolean)


        Try

            ' WorkingSet64 is a Long, and CInt throws OverflowException above Integer.MaxValue
            ' (about 2 GB), which ends the call in the outer Catch before the timer is touched.
            CurrentMemoryUsage = CInt(Process.GetProcessesByName(ACTProcessName)(0).WorkingSet64)

            If CurrentMemoryUsage > BaseLineMemoryUsage Then BaseLineMemoryUsage = CurrentMemoryUsage

            If PreferencesMemory.GetValue("MasterSwitch") = "TRUE" Then
                'Memory In Toolbar Code
                Dim sMemoryEstimated As String = String.Empty
                ' Bytes are divided twice by 1024 and shown with thousands separators, e.g.
                ' 314,572,800 bytes gives "300 MB" and 1,610,612,736 bytes gives "1,536 MB".
                sMemoryEstimated = Format(((CurrentMemoryUsage / 1024) / 1024), "###,###") & " MB"

                Try
                    'Only try to update the toolbar if there is a difference
                    If sMemoryEstimated <> CurrentMemoryUsageString Then


                        'Build a Transparent Image
                        Dim x24 As System.Drawing.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Blank32.bmp")
                        Dim x16 As System.Drawing.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Blank16.bmp")
                        ' Current use as a share of the peak, scaled to 0 to 16 and rounded by
                        ' CInt. Example: 300 MB of a 400 MB peak gives 0.75 * 16 = 12, so the rows
                        ' for >11 and below are drawn and the >13 and >15 rows stay empty; a new
                        ' peak gives 16 and fills every row.
                        Dim ByteScale As Integer = CInt(CurrentMemoryUsage / BaseLineMemoryUsage * 16)
                        Dim Graphic16 As Graphics = Graphics.FromImage(x16)

                        ' Each threshold adds one line, stacking up from the bottom row at y=14,
                        ' which is drawn unconditionally, to red at y=0, so at least one line
                        ' always shows.
                        If ByteScale > 15 Then Graphic16.DrawLine(Pens.Red, 1, 0, 14, 0)
                        If ByteScale > 13 Then Graphic16.DrawLine(Pens.Yellow, 1, 2, 14, 2)
                        If ByteScale > 11 Then Graphic16.DrawLine(Pens.GreenYellow, 1, 4, 14, 4)
                        If ByteScale > 9 Then Graphic16.DrawLine(Pens.GreenYellow, 1, 6, 14, 6)
                        If ByteScale > 7 Then Graphic16.DrawLine(Pens.GreenYellow, 1, 8, 14, 8)
                        If ByteScale > 5 Then Graphic16.DrawLine(Pens.Lime, 1, 10, 14, 10)
                        If ByteScale > 3 Then Graphic16.DrawLine(Pens.Lime, 1, 12, 14, 12)
                        Graphic16.DrawLine(Pens.Lime, 1, 14, 14, 14)
                        Graphic16.Dispose()

                        ' The larger image repeats the same thresholds with two-pixel-high bars
                        ' four pixels apart, spanning x 1 to 30 and y 0 to 29.
                        Dim Graphic As Graphics = Graphics.FromImage(x24)
                        If ByteScale > 15 Then
                            Graphic.DrawLine(Pens.Red, 1, 0, 30, 0)
                            Graphic.DrawLine(Pens.Red, 1, 1, 30, 1)
                        End If
                        If ByteScale > 13 Then
                            Graphic.DrawLine(Pens.Yellow, 1, 4, 30, 4)
                            Graphic.DrawLine(Pens.Yellow, 1, 5, 30, 5)
                        End If
                        If ByteScale > 11 Then
                            Graphic.DrawLine(Pens.GreenYellow, 1, 8, 30, 8)
                            Graphic.DrawLine(Pens.GreenYellow, 1, 9, 30, 9)
                        End If
                        If ByteScale > 9 Then
                            Graphic.DrawLine(Pens.GreenYellow, 1, 12, 30, 12)
                            Graphic.DrawLine(Pens.GreenYellow, 1, 13, 30, 13)
                        End If
                        If ByteScale > 7 Then
                            Graphic.DrawLine(Pens.GreenYellow, 1, 16, 30, 16)
                            Graphic.DrawLine(Pens.GreenYellow, 1, 17, 30, 17)
                        End If
                        If ByteScale > 5 Then
                            Graphic.DrawLine(Pens.Lime, 1, 20, 30, 20)
                            Graphic.DrawLine(Pens.Lime, 1, 21, 30, 21)
                        End If
                        If ByteScale > 3 Then
                            Graphic.DrawLine(Pens.Lime, 1, 24, 30, 24)
                            Graphic.DrawLine(Pens.Lime, 1, 25, 30, 25)
                        End If
                        Graphic.DrawLine(Pens.Lime, 1, 28, 30, 28)
                        Graphic.DrawLine(Pens.Lime, 1, 29, 30, 29)
                        Graphic.Dispose()

                        Dim cbb As CommandBarButton
                        Try
                            cbb = New CommandBarButton(sMemoryEstimated, sMemoryEstimated, Nothing, urn, x24, x16)
                        Catch ex As Exception
                            Throw
                        End Try

                        ' The cached text is updated only once the button is built; if the
                        ' constructor fails, the Catch below logs it, the timer setup still runs,
                        ' and the same text triggers another attempt.
                        CurrentMemoryUsageString = sMemoryEstimated

                        ' Any display style text other than these three leaves the button's
                        ' default style.
                        Select Case PreferencesMemory.GetValue("ToolBarDisplayStyle")

                            Case "Image And Text"
                                cbb.DisplayStyle = CommandBarControl.ItemDisplayStyle.ImageAndText
                            Case "Image Only"
                                cbb.DisplayStyle = CommandBarControl.ItemDisplayStyle.Image
                            Case "Text Only"
                                cbb.DisplayStyle = CommandBarControl.ItemDisplayStyle.Text

                        End Select


                        ' The existing item under URN_AMM_ToolBar is removed first, then the
                        ' command is registered and the new button added.
                        ACTAPPFunctions.RemoveToolBarItem(URN_AMM_ToolBar, HostApplication)
                        HostApplication.RegisterCommand(urn, Handler, RegisterType.ToolBarButton)
                        ' Only a bar whose upper-cased name is exactly "ACT! TOOLBAR" receives the
                        ' button; the outer "TOOLBAR" test is implied by that match.
                        For Each oBar As CommandBar In HostApplication.Explorer.CommandBarCollection
                            If oBar.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                                If oBar.Name.ToUpper = "ACT! TOOLBAR" Then
                                    oBar.ControlCollection.Add(cbb)
                                End If
                            End If
                        Next

                    End If

                Catch ex As Exception

                    LogError.Write(ex, "MMS:AddToolBarItem:ParentMenu")

                End Try


                Try
                    ' Runs on every call with MasterSwitch on, even when the text was unchanged or
                    ' the button build failed, so polling continues. Enabled is set before
                    ' Interval, so an empty, non-numeric or zero ToolBarRefreshSpeed throws after
                    ' the timer is already on and is only logged.
                    tmrRefreshToolBar.Enabled = True
                    tmrRefreshToolBar.Interval = CInt(PreferencesMemory.GetValue("ToolBarRefreshSpeed"))
                Catch ex As Exception

                    LogError.Write(ex, "Application.RefreshToolBar.Enabled")

                End Try

            Else
                ' With the switch off the timer stops; a button already on the toolbar is left as
                ' it is.
                tmrRefreshToolBar.Enabled = False

            End If

        Catch ex As Exception

            LogError.Write(ex, "MMS:AddToolBarItem")

        End Try


    End Sub

    Private Sub RefreshMemory()
        Try

        Catch ex As Exception

            LogError.Write(ex, "RefreshMemory: WaitForPendingFinalizers")

        End Try

    End Sub

#Region "ImpactforACTNotes"
    ''' <summary>
    ''' Opens the extended record history form modelessly with the host objects, Preferences and
    ''' Nothing as the last argument; because Show returns at once, the wait cursor covers only
    ''' construction and display.
    ''' </summary>
    Private Sub btnUIRecordHistory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            Dim oCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor


            Dim oRHForm As New frmRecordHistoryExtended(HostApplication, HostFramework, Preferences, Nothing)
            oRHForm.Show()

            Cursor.Current = oCursor

        Catch ex As Exception

            LogError.Write(ex, "btnUIRecordHistory_Click")

        End Try

    End Sub

#End Region

#Region "Convert to PDF On Demand"

    ''' <summary>
    ''' Converts the one document selected in the library grid of the current view to PDF and
    ''' records it on the current opportunity. The grid is reached by name through libraryTab,
    ''' previewSplitContainer and theGrid; if any is missing nothing happens and no message appears.
    ''' Grid members are reached late bound through CObj.
    ''' </summary>
    Private Sub btnUIConvertToPDF_OLP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            Dim oCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor

            Dim oLibraryTab As Control = ACTAPPFunctions.FindControl("libraryTab", HostApplication.CurrentView)


            If Not (oLibraryTab Is Nothing) Then

                Dim oSplitContainer As Control = ACTAPPFunctions.FindControl("previewSplitContainer", oLibraryTab)

                If Not (oSplitContainer Is Nothing) Then

                    Dim otheGrid As Control = ACTAPPFunctions.FindControl("theGrid", oSplitContainer)

                    If Not (otheGrid Is Nothing) Then

                        If CObj(otheGrid).Rows.Selected.count = 1 Then

                            ' An empty setting is seeded with 5 so the column index below has a
                            ' value on first use.
                            If PreferencesOpportunityList.GetValue("Opportunity.Documnet.FilePath") = String.Empty Then
                                PreferencesOpportunityList.SetValue("Opportunity.Documnet.FilePath", 5)
                            End If

                            Dim iItemOpportunityList As Integer
                            Dim sHistoryFileName As String

                            ' The setting is converted to Boolean: a nonzero number such as 5 is
                            ' then used as the column index, while "0" falls back to the
                            ' second-to-last column of the row's item array, e.g. index 8 for 10
                            ' items. Text that is neither a number nor True/False throws and is
                            ' logged by the outer Catch.
                            If PreferencesOpportunityList.GetValue("Opportunity.Documnet.FilePath") Then
                                iItemOpportunityList = Convert.ToInt32(PreferencesOpportunityList.GetValue("Opportunity.Documnet.FilePath"))

                            Else
                                iItemOpportunityList = CObj(otheGrid).Rows.Selected(0).DataSource.row.itemArray.length() - 2

                            End If


                            sHistoryFileName = String.Empty


                            'Try to Get the History FileName stored in the DataSource (invisible text)
                            Try
                                ' Any error while reading the row leaves sHistoryFileName empty,
                                ' which File.Exists rejects, so the user sees the format message
                                ' instead of an exception.
                                sHistoryFileName = CObj(otheGrid).Rows.Selected(0).DataSource.item(iItemOpportunityList)

                                'Check if the file attached is not an actual file, 
                                'this should return TRUE for historical records.
                                If Not IO.File.Exists(sHistoryFileName) Then
                                    sHistoryFileName = CObj(otheGrid).Rows.Selected(0).datasource.AttachmentFileName

                                End If

                            Catch ex As Exception

                            End Try


                            Dim sPreviewFileName As String
                            Dim oWorldApp

                            ' A missing file and a wrong extension end in the same message;
                            ' extensions are compared upper-cased, so .docx and .Rtf match too.
                            ' After the optional Word step, the RTF path goes to ConvertToPDF with
                            ' a .PDF target in the temp folder, and the returned path becomes a
                            ' document attachment linked to a CustomHistory on the current
                            ' opportunity, dated now, with the user's own contact ID in both ID
                            ' arguments.
                            If IO.File.Exists(sHistoryFileName) Then

                                'Check if the document is .DOC, .DOCX or .RTF
                                If sHistoryFileName.ToUpper.EndsWith(".DOC") Or sHistoryFileName.ToUpper.EndsWith(".DOCX") Or sHistoryFileName.ToUpper.EndsWith(".RTF") Then

                                    'Check if the document is .DOC or .DOCX
                                    If sHistoryFileName.ToUpper.EndsWith(".DOC") Or sHistoryFileName.ToUpper.EndsWith(".DOCX") Then

                                        ' Word is driven through late-bound COM automation, so it
                                        ' must be installed; a failure here happens outside the
                                        ' inner Try and reaches the outer Catch.
                                        oWorldApp = CreateObject("Word.Application")

                                        Try

                                            If System.IO.File.Exists(LogError.DisplayErrorsFileName) Then
                                                ' Word is made visible only when LogError's
                                                ' display-errors file exists; otherwise it works
                                                ' hidden.
                                                oWorldApp.visible = True
                                            End If

                                            oWorldApp.Documents.Open(sHistoryFileName)

                                            ' The path is switched to the temp RTF before SaveAs
                                            ' runs; the PDF step below reads from the temp folder.
                                            sHistoryFileName = System.IO.Path.GetTempPath & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(sHistoryFileName) & ".RTF"
                                            oWorldApp.ActiveDocument.SaveAs(sHistoryFileName, 6) 'wdFormatRTF = 6

                                        Catch ex As Exception
                                            'Need to prevent code from aborting
                                            LogError.Write(ex, "CreateObject=Word.Application")
                                            ' The Finally block still runs after Exit Sub, so the
                                            ' document is closed and Word quits on this path too.
                                            Cursor.Current = oCursor
                                            Exit Sub

                                        Finally
                                            Try
                                                'Close all Opened Documents
                                                oWorldApp.ActiveDocument.Close(False)

                                            Catch exInner As Exception
                                                'This try, catch, and finally is meant to supress any error if there are no other documents avaialbe to close.

                                            End Try


                                            'Close Word
                                            oWorldApp.Quit()
                                            ' Drops this method's reference to the Word COM object
                                            ' once Quit has been called.
                                            oWorldApp = Nothing

                                        End Try

                                    End If

                                    'Convert to PDF
                                    sPreviewFileName = Gallanex.Common.DocEngine.Document.ConvertToPDF(sHistoryFileName, System.IO.Path.GetTempPath & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(sHistoryFileName) & ".PDF")

                                    'Create a SupplementalFile Attachment for the Created PDF
                                    Dim oActAttachmentItem As Act.Framework.SupplementalFiles.Attachment = HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.Document, _
                                                                                            sPreviewFileName, _
                                                                                            Gallanex.Common.Utilities.Computer.JustFileNameNoExt(sPreviewFileName) & ".PDF", _
                                                                                            False)


                                    'Create a Histroy Item for the Created PDF
                                    HostFramework.Histories.CreateHistory(Nothing, _
                                                                            Nothing, _
                                                                            Nothing, _
                                                                            HostFramework.Opportunities.GetOpportunityAsOpportunityList(HostApplication.ApplicationState.CurrentOpportunity), _
                                                                            Guid.Empty, _
                                                                            Act.Framework.Histories.HistoryType.CustomHistory, _
                                                                            False, _
                                                                            Date.Now, _
                                                                            Date.Now, _
                                                                            oActAttachmentItem.FileName, _
                                                                            "Document converted to PDF", _
                                                                            oActAttachmentItem, _
                                                                            HostFramework.Contacts.GetMyRecord.ID, _
                                                                            HostFramework.Contacts.GetMyRecord.ID)

                                Else

                                    ' Reached for a file that exists but is not .DOC, .DOCX or
                                    ' .RTF; an .RTF file skips Word and is converted from its own
                                    ' location.
                                    MessageBox.Show("File must be in *.Doc, *.Docx or *.Rtf format to convert to PDF", "PDF Converter", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                End If

                            Else

                                ' Reached when no existing file was found for the selected row,
                                ' with the same wording as the extension message.
                                MessageBox.Show("File must be in *.Doc, *.Docx or *.Rtf format to convert to PDF", "PDF Converter", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                            End If

                        Else

                            ' Shown for zero or several selected rows, since exactly one is
                            ' required.
                            MessageBox.Show("Please select one document from the list below to convert into a PDF format.", "PDF Converter", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        End If

                    End If

                End If

            End If

            Cursor.Current = oCursor

        Catch ex As Exception

            LogError.Write(ex, "btnUIConvertToPDF_OLP_Click")

        End Try

    End Sub

#End Region

#Region "Print Outlook"
    ''' <summary>
    ''' Routes the print button to OpenDialogPrintOpportunity, passing this handler's name as its
    ''' string argument; any exception from that call is logged here.
    ''' </summary>
    Private Sub btnOpenDialogPrint_OLP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        Try

            'Standard Print Form for Opportunity
            OpenDialogPrintOpportunity("btnOpenDialogPrint_OLP_Click")

        Catch ex As Exception

            LogError.Write(ex, "btnOpenDialogPrint_OLP_Click")

        End Try

    End Sub

#End Region

#Region "Get the Selected Documents"
    ''' <summary>
    ''' Returns, as an untyped value, the selected-rows collection of the library grid found through
    ''' the same three named controls as the PDF handler; when any of them is missing, the result is
    ''' Nothing.
    ''' </summary>
    Private Function GetSelectedDocuments()

        'Get the Library Tab for Opportunity.
        Dim oLibraryTab As Control = ACTAPPFunctions.FindControl("libraryTab", HostApplication.CurrentView)

        If Not (oLibraryTab Is Nothing) Then

            Dim oSplitContainer As Control = ACTAPPFunctions.FindControl("previewSplitContainer", oLibraryTab)

            If Not (oSplitContainer Is Nothing) Then

                Dim otheGrid As Control = ACTAPPFunctions.FindControl("theGrid", oSplitContainer)

                If Not (otheGrid Is Nothing) Then
                    Return CObj(otheGrid).Rows.Selected 'I changed this from HostApplication.CurrentOpportunity(array of rows selected) because it was not working with Opportnitity List screen.
                End If

            End If

        End If

        Dim oContactList As Act.Framework.Contacts.ContactList
        oContactList = HostApplication.ApplicationState.CurrentContactList


        For Each oContact In oContactList.TaggedEntities

        Next


        Return Nothing


    End Function


#End Region

#Region "Math"
    'Use the Events to Highlight the Fields so as when fields are changed, we can
    'run the Calculations
    Private Sub Math_AttachEvents()

        Try

            ' Each entity kind is wired at most once: its flag is set only when a current record
            ' exists, so a call with none loaded leaves the flag False and a later call retries.
            ' After subscribing, the changed handler is called directly so the record already on
            ' screen gets its FieldChanged hook and calculation, then fields are colorized. Both
            ' opportunity views share one flag.
            Select Case HostApplication.CurrentViewName

                Case "Act.UI.IContactDetailView"

                    If UIMathEventLoadedContacts = False Then

                        If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                            UIMathEventLoadedContacts = True
                            AddHandler HostApplication.CurrentContactChanged, AddressOf Math_CurrentContactChanged
                            Math_CurrentContactChanged(Me, EventArgs.Empty)

                            Math_Colorize()

                        End If

                    End If

                Case "Act.UI.ICompanyDetailView"

                    If UIMathEventLoadedCompanies = False Then

                        If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                            UIMathEventLoadedCompanies = True
                            AddHandler HostApplication.CurrentCompanyChanged, AddressOf Math_CurrentCompanyChanged
                            Math_CurrentCompanyChanged(Me, EventArgs.Empty)

                            Math_Colorize()

                        End If

                    End If

                Case "Act.UI.IGroupDetailView"

                    If UIMathEventLoadedGroups = False Then

                        If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                            UIMathEventLoadedGroups = True
                            AddHandler HostApplication.CurrentGroupChanged, AddressOf Math_CurrentGroupChanged
                            Math_CurrentGroupChanged(Me, EventArgs.Empty)

                            Math_Colorize()

                        End If

                    End If

                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    If UIMathEventLoadedOpportunities = False Then

                        If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                            UIMathEventLoadedOpportunities = True
                            AddHandler HostApplication.CurrentOpportunityChanged, AddressOf Math_CurrentOpportunityChanged
                            Math_CurrentOpportunityChanged(Me, EventArgs.Empty)

                            Math_Colorize()

                        End If

                    End If

            End Select

        Catch ex As Exception
            LogError.Write(ex, "MATH:AttachMathFunctionsEvents")

        End Try

    End Sub


    Private Sub Math_Colorize()

        Try

            Dim sSection As String = ""

            ' Maps the view to a formula section; views other than contact, company and group
            ' detail and the two opportunity views return without colorizing anything.
            Select Case HostApplication.CurrentViewName

                Case "Act.UI.IContactDetailView"
                    sSection = "CONTACT"

                Case "Act.UI.ICompanyDetailView"
                    sSection = "COMPANY"

                Case "Act.UI.IGroupDetailView"
                    sSection = "GROUP"

                Case "Act.UI.IOpportunityView"
                    sSection = "OPPORTUNITY"

                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    sSection = "OPPORTUNITY"

                Case Else
                    Return

            End Select


            ' Each color not read from preferences stays the empty Color, e.g. when either call
            ' throws, and colorizing goes on with it.
            Dim oBackground As Color = Nothing
            Dim oFieldBackground As Color = Nothing

            Try
                oBackground = Preferences.FormulaResultsActiveBackground()
                oFieldBackground = Preferences.FormulaFieldActiveBackground()
            Catch ex As Exception
                'Backwards Compatible
            End Try


            ' The section picks the formula definitions handed to ColorizeFields along with both
            ' colors and the current view name.
            Dim oDSMathFunctions As DataSet = Preferences.GetMathFunctionsDataSet(sSection)
            Math.ColorizeFields(HostApplication, HostFramework, oDSMathFunctions, oBackground, oFieldBackground, HostApplication.CurrentViewName)

        Catch ex As Exception
            LogError.Write(ex, "MATH:Colorize")

        End Try


    End Sub


#Region "Math Filters"


    Private Sub Math_CurrentContactChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' RemoveHandler before AddHandler keeps Math_FieldChanged attached at most once to the
            ' current contact's fields, even when this runs twice for the same record, as it does
            ' after Math_AttachEvents subscribes. A current contact of Nothing throws here and is
            ' logged.
            RemoveHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Math_FieldChanged

            ' Rows.Count is used as a Boolean: any nonzero count recalculates, while zero skips
            ' the recalculation.
            If oDSMathFunctionsContacts.Tables(0).Rows.Count Then

                ' Recalculates the contact formulas for the newly current contact, with Nothing as
                ' the last argument.
                Math.CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctionsContacts, HostApplication.ApplicationState.CurrentContact, Nothing)

            End If

        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentContactChanged")
        End Try

    End Sub


    Private Sub Math_CurrentCompanyChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Same pattern as the contact handler: re-hook FieldChanged once on the current
            ' company, then recalculate only when the company formula table has rows.
            RemoveHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Math_FieldChanged

            If oDSMathFunctionsCompanies.Tables(0).Rows.Count Then

                Math.CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctionsCompanies, HostApplication.ApplicationState.CurrentCompany, Nothing)

            End If

        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentCompanyChanged")
        End Try

    End Sub


#End Region

#End Region

End Class
