' Routes each ribbon or command bar click on the opportunity list control to the matching method
' of the control, chosen by comparing the clicked command's key with each menu item's key. Several
' commands share one target, so different buttons can open the same dialog or panel. A separate
' close handler turns tag mode off by saving a preference and then reusing the tag mode toggle.
' Two parameterless delegate types are declared for callbacks.
#Region " Imports "

Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Gallanex.Common.Classes
Imports Gallanex.Common.UI
Imports Gallanex.Common.UI.Query
Imports Gallanex.Common.UI.StatusFilter

Imports Gallanex.Common.WebService
Imports Act.UI




Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts


Imports DevExpress.XtraPivotGrid.Customization
Imports DevExpress.XtraPivotGrid.OLAP.AdoWrappers
Imports System.Data.SqlClient


Imports Act.Shared.Collections
Imports Act.Framework
Imports gcalendar
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports gextension
Imports gdata
#End Region


Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

#Region " Globals "

#End Region


#Region " BEGIN MODULE COMMANDBARS "

#End Region

#Region " Universal Ribbon "

    ''' <summary>
    ''' Every command from UiCommandManager1 arrives here; a key that matches no Case falls through
    ''' the Select and nothing happens.
    ''' </summary>
    Private Sub UiCommandManager1_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Dim isShiftClick As Boolean = False
        Dim isCTRLClick As Boolean = False
        With e
            Select Case .Command.Key

                Case mnuRefreshOpportunityList.Key
                    Me.RefreshOpportunityListPlus()

                Case mnuNewOpp.Key
                    CreateOpportunity()

                Case mnuEdit.Key   'EDIT OPPORTUNITY
                    Me.EditOpportunity()

                Case mnuDuplicate.Key
                    Me.DuplicateOpportunity()

                Case mnuGotoContact.Key

                    Me.GotoContact()

                Case mnuCreateLookup.Key
                    Me.CreateLookup()

                Case mnuCreateLookupReveresed.Key
                    Me.CreateLookupReversed()

                ' Three separate commands, including the ACT customize item, all open the same
                ' field chooser for the grid.
                Case mnuColumns.Key, mnuColumnsCustomize.Key, ACT_Customize_columns.Key
                    Me.GridExShowFields()

                Case mnuColumnSetManager.Key
                    ' The same layouts dialog opens with False here and with True for the new
                    ' column set command.
                    Me.OpenSelectLayouts(False)

                Case mnuColumnSetNew.Key
                    Me.OpenSelectLayouts(True)

                Case mnuColumnSetSave.Key


                    ' The confirmation appears only when SavePreferences returns True. The name
                    ' shown is taken from the current layout file for this EntityViewMode's text.
                    If Me.SavePreferences Then
                        MessageBox.Show("The current column set named '" & Gallanex.Common.Utilities.Computer.JustFileNameNoExt(PreferencesOLP.xmlFileNameCurrentLayout(Me.EntityViewMode.ToString)) & "' has been saved.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    End If




                Case mnuUpdateMultiples.Key
                    Me.OpenUpdateOpportunities()
                Case mnuDelete.Key

                    ' Delete reuses the existing click handler, passing on this event's sender and
                    ' args.
                    Call mnuOpportunityDelete_Click(sender, e)


                Case mnuColor.Key
                    Me.OpenColorRules(0, 0)
                Case mnuDocuments.Key
                    Me.OpenDialogPrint(0)

                ' Both the query and new query commands just refresh the query panel's UI.
                Case mnuQuery.Key, mnuQueryNew.Key
                    Me.UpdateQueryPanelUI()

                Case mnuQuerySave.Key
                    Me.QuerySave()

                Case mnuQueryManage.Key
                    Me.QueryManage()

                Case mnuQueryClear.Key
                    Me.QueryClear()

                Case mnuQueryFilterRow.Key
                    Me.UpdateFilterRowUI()

                Case mnuSort.Key
                    Me.GridExShowSort()
                Case mnuGroupBy.Key
                    Me.GridExShowGroupBy()

                Case mnuExpand.Key
                    ' Commands from here on mostly forward the original sender and e to their own
                    ' click handlers, so those handlers receive Janus command args rather than the
                    ' args of a plain menu click.
                    Me.mnuExpand_Click(sender, e)
                Case mnuCollapse.Key
                    Me.mnuCollapse_Click(sender, e)

                Case mnuOptions.Key
                    Me.OpenAbout()

                Case mnuACT_editMode.Key
                    Me.mnuACT_editMode_Click(sender, e)

                Case mnuACT_TagMode.Key
                    Me.mnuACT_TagMode_Click(sender, e)


                Case mnuHeader.Key
                    Me.mnuHeader_Click(sender, e)


                Case mnuAppearence.Key
                    Me.mnuAppearance_Click(sender, e)

                Case mnuACT_viewToolbar.Key
                    Me.mnuACT_viewToolbar_Click(sender, e)

                Case mnuACT_ExportTo.Key
                    Me.ExportTo()


                Case EXPORT2EXCEL.Key
                    Me.ExportToExcel()

                Case mnuACT_viewCardStyle.Key
                    Me.mnuACT_viewCardStyle_Click(sender, e)

                Case RESETPANELS.Key
                    Me.mnuResetPanels_click(sender, e)


                Case mnuPrint.Key
                    Me.GridExPrintPreview(sender, e)

                ' The interactive help and general help commands open the same help.
                Case mnuHelpInteractive.Key, mnuHelp.Key
                    Me.OpenHelp()

                Case mnuHelpPDF.Key
                    Me.OpenHelpPDF()

                Case mnuHelpForum.Key
                    ' Opens the forum page through the shell with Process.Start, which normally
                    ' uses the default browser.
                    Process.Start("http://www.vendor.example/ACTAddonForum/")

            End Select
        End With


    End Sub


#End Region


    ''' <summary>
    ''' This handler has no Handles clause, so it runs only where it is attached with AddHandler. It
    ''' writes "FALSE" to the PanelTagMode preference before calling the toggle, and passes Nothing
    ''' for both arguments, so mnuACT_TagMode_Click cannot use its sender or e on this path.
    ''' </summary>
    Private Sub UibtnCloseTagMode_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        PreferencesOLP.SetValue("PanelTagMode", "FALSE")

        Me.mnuACT_TagMode_Click(Nothing, Nothing)

    End Sub

    ''' <summary>
    ''' Both delegates take no arguments and return nothing, so any parameterless Sub of this
    ''' control can be wrapped in either.
    ''' </summary>
    Public Delegate Sub SetDataBindingCallback()
    Public Delegate Sub SetDataSourceCallback()


End Class
