' Adds a "Go To" button to the host's toolbar for the view that is showing. The view's interface
' name picks the toolbar, and the matching entity word goes into the tooltip. Each button is added
' through ACTAPPFunctions.AddToolBarItem with the caller's URN and bitmap. Calendar, task, report
' list and dashboard views get no button, and neither does any view name not listed.
Imports Gallanex.Common.UI.Culture.Resources
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.Framework

Public Class PowerStrip

#Region "Methods"

    ''' <summary>
    ''' The caller supplies the URN that identifies the button. The one bitmap is passed for both
    ''' image arguments, so the button shows the same image in both places.
    ''' </summary>
    Public Shared Sub AddGotoToolbar(ByVal HostApplication As Act.UI.ActApplication, ByVal URN_PROJECT_GOTO_ToolBar As String, ByVal ProjectBitMap16 As System.Drawing.Bitmap)

        Try
            Try
                ' CurrentViewName is matched as whole strings against these interface names, so a
                ' view whose name differs in any way falls through and adds nothing.
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        ' The label is GOTOstr alone, and the tooltip adds the entity word after a
                        ' space, GOTOstr & " " & CONTACT. The final True and 2 are passed the same
                        ' in every case below.
                        ACTAPPFunctions.AddToolBarItem("Contact Detail Toolbar", URN_PROJECT_GOTO_ToolBar, UIStrings.GOTOstr, UIStrings.GOTOstr & " " & UIStrings.CONTACT, ProjectBitMap16, ProjectBitMap16, HostApplication, True, 2)
                    Case "Act.UI.IContactListView"
                        ACTAPPFunctions.AddToolBarItem("Contact List Toolbar", URN_PROJECT_GOTO_ToolBar, UIStrings.GOTOstr, UIStrings.GOTOstr & " " & UIStrings.CONTACT, ProjectBitMap16, ProjectBitMap16, HostApplication, True, 2)
                    Case "Act.UI.ICompanyDetailView"
                        ACTAPPFunctions.AddToolBarItem("Company Detail Toolbar", URN_PROJECT_GOTO_ToolBar, UIStrings.GOTOstr, UIStrings.GOTOstr & " " & UIStrings.COMPANY, ProjectBitMap16, ProjectBitMap16, HostApplication, True, 2)
                    Case "Act.UI.ICompanyListView"
                        ACTAPPFunctions.AddToolBarItem("Company List Toolbar", URN_PROJECT_GOTO_ToolBar, UIStrings.GOTOstr, UIStrings.GOTOstr & " " & UIStrings.COMPANY, ProjectBitMap16, ProjectBitMap16, HostApplication, True, 2)
                    Case "Act.UI.IGroupDetailView"
                        ACTAPPFunctions.AddToolBarItem("Group Detail Toolbar", URN_PROJECT_GOTO_ToolBar, UIStrings.GOTOstr, UIStrings.GOTOstr & " " & UIStrings.GROUP, ProjectBitMap16, ProjectBitMap16, HostApplication, True, 2)
                    Case "Act.UI.IGroupListView"
                        ACTAPPFunctions.AddToolBarItem("Group List Toolbar", URN_PROJECT_GOTO_ToolBar, UIStrings.GOTOstr, UIStrings.GOTOstr & " " & UIStrings.GROUP, ProjectBitMap16, ProjectBitMap16, HostApplication, True, 2)
                    Case "Act.UI.IOpportunityDetailView"
                        ACTAPPFunctions.AddToolBarItem("Opportunity Detail Toolbar", URN_PROJECT_GOTO_ToolBar, UIStrings.GOTOstr, UIStrings.GOTOstr & " " & UIStrings.OPPORTUNITY, ProjectBitMap16, ProjectBitMap16, HostApplication, True, 2)
                    ' The opportunity list view is matched by the name "Act.UI.IOpportunityView",
                    ' with no "List" in it, but it still uses the "Opportunity List Toolbar".
                    Case "Act.UI.IOpportunityView"
                        ACTAPPFunctions.AddToolBarItem("Opportunity List Toolbar", URN_PROJECT_GOTO_ToolBar, UIStrings.GOTOstr, UIStrings.GOTOstr & " " & UIStrings.OPPORTUNITY, ProjectBitMap16, ProjectBitMap16, HostApplication, True, 2)
                    ' These four cases are empty, so these views add nothing, just like an
                    ' unmatched name.
                    Case "Act.UI.ICalendarView"
                    Case "Act.UI.ITaskView"
                    Case "Act.UI.IReportListView"
                    Case "Act.UI.IDashboardView"
                End Select

            Catch ex As Exception
                ' Errors from the host calls are logged under this tag and not rethrown. The outer
                ' handler silently swallows anything the logging itself throws, so the caller
                ' never sees an exception.
                LogError.Write(ex, "PowerStrip:AddGotoToolbar")
            End Try
        Catch ex As Exception
        End Try

    End Sub
#End Region

End Class
