' Keeps calculated fields current as the user navigates and edits records in the host application.
' When the current group or opportunity changes, its handler reattaches Math_FieldChanged to that
' record's fields and runs the navigation calculations. Each later field edit is routed by the
' current view name to Math.CalculateValueChanged with that table's rule set. A rule set whose
' first table has no rows skips its calculation, and exceptions are logged rather than raised.
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.MutableEntities.MutableEntity.FieldCollection
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.WebService
Imports System.IO
Imports System.Windows
Imports System.Windows.Forms
Imports Act.Framework.Opportunities

''' <summary>
''' ImpactforACT
''' </summary>
Partial Public Class ImpactforACT
    Implements IPlugin

    ' friend declarations

    ' private variables


#Region "Math Events"

    Private Sub Math_CurrentGroupChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Add Math field change event handler
            RemoveHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Math_FieldChanged
            ' Removing before adding keeps exactly one subscription when the same record becomes
            ' current again; removing an unattached delegate does nothing, so the first navigation
            ' is fine.
            AddHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Math_FieldChanged

            ' Calculate Math functions
            If oDSMathFunctionsGroups.Tables(0).Rows.Count <> 0 Then
                ' Runs the group rule set against the newly current group so derived fields are
                ' right before any edit.
                Math.CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctionsGroups, HostApplication.ApplicationState.CurrentGroup)
            End If
        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentGroupChanged")
        End Try
    End Sub

    Private Sub Math_CurrentOpportunityChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Add Math field change event handler
            RemoveHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Math_FieldChanged
            AddHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Math_FieldChanged

            ' Calculate Math functions
            If oDSMathFunctionsOpportunities.Tables(0).Rows.Count <> 0 Then
                Math.CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctionsOpportunities, HostApplication.ApplicationState.CurrentOpportunity)
            End If
        Catch ex As Exception
            LogError.Write(ex, "MATH:Application_CurrentOpportunityChanged")
        End Try
    End Sub

    ''' <summary>
    ''' fieldName is compared with table-qualified names such as TBL_CONTACT.BUSINESS_POSTALCODE and
    ''' passed to a per-table descriptor lookup.
    ''' </summary>
    Private Sub Math_FieldChanged(ByVal fieldName As String)
        Try
            ' The active view, not the record that raised the event, picks the table; views
            ' outside these cases leave the edit uncalculated.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    ' Update Geocode and zoom on the Map
                    If fieldName = "TBL_CONTACT.BUSINESS_POSTALCODE" Then
                        ' A successful geocode redraws the map radius on the navigation bar; a
                        ' failure marks the postal code as not found instead.
                        If ContactUpdateGeocode() Then
                            NavBarGallanex.UpdateRadius()
                        Else
                            NavBarGallanex.SetPostalCodeNotFound()
                        End If
                    End If

                    ' Calculate Math functions on field changing
                    If oDSMathFunctionsContacts.Tables(0).Rows.Count <> 0 Then
                        ' Calculate
                        Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctionsContacts, Nothing, , , HostApplication.ApplicationState.CurrentContact, Nothing, Nothing, _
                                              Nothing, Nothing, Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(fieldName, HostFramework), ACTData.ACTTableName.Contacts)
                    End If

                    ' refresh row on the Cardex View IF on SplitScreen
                    If Not usrViewContactList Is Nothing Then
                        ' In split-screen mode only the row at the list's current position is
                        ' refreshed, so the edited contact's entry shows the new values.
                        If usrViewContactList.SetSplitScreenModeContact Then
                            usrViewContactList.RefreshRow(usrViewContactList.RowPosition)
                        End If
                    End If

                ' CalculateValueChanged takes the record in a table-specific optional slot:
                ' contact, company, group and opportunity each fill a later position, the rest
                ' staying Nothing or omitted.
                Case "Act.UI.ICompanyDetailView"
                    ' Calculate Math functions on field changing
                    If oDSMathFunctionsCompanies.Tables(0).Rows.Count <> 0 Then
                        ' Calculate
                        Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctionsCompanies, Nothing, , , , HostApplication.ApplicationState.CurrentCompany, Nothing, _
                                              Nothing, Nothing, Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(fieldName, HostFramework), ACTData.ACTTableName.Companies)
                    End If

                Case "Act.UI.IGroupDetailView"
                    ' Calculate Math functions on field changing
                    If oDSMathFunctionsGroups.Tables(0).Rows.Count <> 0 Then
                        ' Calculate
                        Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctionsGroups, Nothing, , , , , HostApplication.ApplicationState.CurrentGroup, _
                                              Nothing, Nothing, Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(fieldName, HostFramework), ACTData.ACTTableName.Groups)
                    End If

                    ' Calculate Math functions on field changing
                Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                    ' List and detail opportunity views share this branch, and this descriptor
                    ' lookup takes framework and field name in the reverse order of the other
                    ' tables.
                    If oDSMathFunctionsOpportunities.Tables(0).Rows.Count <> 0 Then
                        ' Calculates
                        Math.CalculateValueChanged(HostApplication, HostFramework, oDSMathFunctionsOpportunities, Nothing, , , , , , HostApplication.ApplicationState.CurrentOpportunity, _
                                              Nothing, Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, fieldName), ACTData.ACTTableName.Opportunities)
                    End If
            End Select

        Catch ex As Exception
            LogError.Write(ex, "MATH:Math_FieldChanged")
        End Try

    End Sub

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' AddDefaultLayouts
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddDefaultLayouts()
        ' Any exception while resolving the workgroup path is caught and ignored, so this method
        ' never throws.
        Try
            ' The Gallanex folder is looked for under the workgroup supplemental path; when it is
            ' absent the method returns at once.
            If Not Directory.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\") Then
                Return
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
