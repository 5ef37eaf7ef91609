' Static helpers for the Act opportunity entity that show edit, pick and bulk-update dialogs, push
' a list into the application's current opportunity view, format one field value as text by its
' Act data type, and collect the contacts, companies or groups linked to a set of opportunities
' (or all records not linked). Field type checks and value formatting both resolve the field
' through GetOpportunityFieldDescriptorByANYMutable and then branch on its ACTFieldType. Dialog
' helpers log failures through LogError.Write and return Nothing, while the lookup helpers
' rethrow, so callers must handle exceptions from those.
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.Database
Imports Act.Framework.Contacts
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Act.UI
Imports Act.UI.UILookupManager.SimpleOpportunityQuery

Partial Public Class Opportunities

    ''' <summary>
    ''' Shows the supplied edit form for one opportunity and hands back the form's OpportunityList
    ''' whether the dialog ends with OK or not; Nothing comes back only when an exception was caught
    ''' and logged.
    ''' </summary>
    Public Shared Function OpportunityEdit(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal opportunityList As OpportunityList, ByVal currentOpportunity As Opportunity, ByVal frmActEntityEditGallanex As frmActEntityEditGallanex) As OpportunityList

        Dim impact As Preferences_Impact = Nothing
        Dim view As Preferences_View

        ' Preference files are read from the Gallanex.UI.Toolkit folder under the support folder,
        ' together with the current workgroup path.
        Dim preferencepath As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\"
        Dim workgroup As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString

        ' Impact preferences are loaded first because their SharedPreferences value decides
        ' whether the view preferences for the "Opportunity_New" key are read as shared.
        impact = New Preferences_Impact(preferencepath, workgroup, HostFramework.CurrentDatabase)
        ' The comparison with "TRUE" is an exact string match, so "True" or "true" gives False
        ' here.
        view = New Preferences_View(preferencepath, workgroup, HostFramework.CurrentDatabase, "Opportunity_New", IIf(impact.SharedPreferences = "TRUE", True, False), "")

        Dim grid As New Janus.Windows.GridEX.GridEX

        Try

            If Not frmActEntityEditGallanex Is Nothing Then
                frmActEntityEditGallanex.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                frmActEntityEditGallanex.AutoScroll = True
                frmActEntityEditGallanex.ControlBox = True
            End If

            If Not frmActEntityEditGallanex Is Nothing Then
                frmActEntityEditGallanex.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                frmActEntityEditGallanex.AutoScroll = True
                frmActEntityEditGallanex.ControlBox = True
            End If

            ' These settings are applied to the form directly, without the Nothing check used by
            ' the blocks above.
            frmActEntityEditGallanex.MinimizeBox = False
            frmActEntityEditGallanex.ShowInTaskbar = False

            ' ShowEntityDialog runs modally, so the form's OpportunityList is read only after the
            ' user closes it.
            Dim Result As DialogResult = frmActEntityEditGallanex.ShowEntityDialog(currentOpportunity)

            If Result = Windows.Forms.DialogResult.OK Then
                Return frmActEntityEditGallanex.OpportunityList
            Else
                Return frmActEntityEditGallanex.OpportunityList
            End If

        Catch ex As Exception
            LogError.Write(ex, "OpportunityEdit")
        End Try

        Return Nothing

    End Function
    ''' <summary>
    ''' Opens the opportunity picker and returns the first selected opportunity, or Nothing when the
    ''' dialog is cancelled or fails.
    ''' </summary>
    Public Shared Function GetOpportunity(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework) As Opportunity
        Try
            ' Using disposes the picker form once the selection has been read, including on the
            ' return path.
            Using ActionsContactView As New frmSelectOpportunities(HostApplication, HostFramework)

            If ActionsContactView.ShowDialog = Windows.Forms.DialogResult.OK Then
                Return ActionsContactView.SelectedOpportuinities(0)
            End If
            End Using

        Catch ex As PermissionDeniedException
            MessageBox.Show(ex.Message, "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            LogError.Write(ex, "AttachToOpportunities")
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Convenience overload that supplies a default query on the Description query type and False
    ''' for isAllContacts.
    ''' </summary>
    Public Shared Function SetCurrentOpportunityList(ByVal HostApplication As ActApplication, ByVal opportuntyList As OpportunityList) As Boolean
        Return SetCurrentOpportunityList(HostApplication, opportuntyList, New UILookupManager.SimpleOpportunityQuery(Nothing, Nothing, OpportunityQueryType.Description), False)
    End Function
    Public Shared Function SetCurrentOpportunityList(ByVal HostApplication As ActApplication, ByVal opportuntyList As OpportunityList, ByVal currentOpportunityQuery As IOpportunitySource) As Boolean

        ' CallByName binds the method on ApplicationState by name at run time, so a missing or
        ' mismatched method surfaces only as a runtime exception, which this overload does not
        ' catch.
        CallByName(HostApplication.ApplicationState, "SetCurrentOpportunityList", CallType.Method, opportuntyList, currentOpportunityQuery)
        Return True
    End Function
    ''' <summary>
    ''' Same late-bound call with the extra isAllContacts argument; any failure is rethrown to the
    ''' caller.
    ''' </summary>
    Public Shared Function SetCurrentOpportunityList(ByVal HostApplication As ActApplication, ByVal opportuntyList As OpportunityList, ByVal currentOpportunityQuery As IOpportunitySource, ByVal isAllContacts As Boolean) As Boolean
        Try
            CallByName(HostApplication.ApplicationState, "SetCurrentOpportunityList", CallType.Method, opportuntyList, currentOpportunityQuery, isAllContacts)
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "Coming_Soon..."
    ''' <summary>
    ''' Overload that passes Nothing as the application to the full ChangeValues.
    ''' </summary>
    Public Shared Sub ChangeValues(ByVal HostFramework As ActFramework, ByVal OpportunityList As OpportunityList, ByVal sType As String)
        Call ChangeValues(Nothing, HostFramework, OpportunityList, sType)
    End Sub

    ''' <summary>
    ''' Asks for confirmation with the list count, then applies only the changes the user ticked on
    ''' the UpdateOpportunities form to every opportunity in the list.
    ''' </summary>
    Public Shared Sub ChangeValues(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal OpportunityList As OpportunityList, ByVal sType As String)
        Try
            Using frm As New UpdateOpportunities(HostFramework, HostApplication)
            ' For a list of 3 opportunities the label reads "Update 3 opportunities?".
            frm.SetLblText("Update " + OpportunityList.Count.ToString + " opportunities?")
            frm.SetbtnText("Update Now")

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' An exception inside this loop ends it and is logged; opportunities already saved
                ' by Update keep their changes.
                For Each opp As Opportunity In OpportunityList
                    ' Removal runs before attachment, so choosing the same contact for both leaves
                    ' it attached.
                    If frm.RemoveContact Then
                        opp.UpdateContacts(Nothing, New System.Guid() {frm.ContactToRemove.ID})
                    End If
                    If frm.AttachContact Then
                        opp.UpdateContacts(New System.Guid() {frm.ContactToAttach.ID}, Nothing)
                    End If
                    If frm.UpdateStatus Then
                        opp.Status = frm.GetOppStatus
                    End If
                    If frm.UpdateProbability Then
                        opp.Probability = frm.GetOppProbability
                    End If
                    If frm.UpdateOpenDate Then
                        opp.OpenDate = frm.GetOppOpenDate
                    End If
                    If frm.UpdateEstCloseDate Then
                        opp.EstimatedCloseDate = frm.GetOppEstCloseDate
                    End If
                    If frm.UpdateActualDate Then
                        opp.ActualCloseDate = frm.GetOppActualCloseDate
                    End If
                    If frm.UpdateProcessStage Then
                        opp.Stage = frm.GetOppStage
                    End If
                    If frm.UpdateRecordManager Then
                        opp.SetRecordManager(frm.GetOppRecordManager)
                    End If
                    ' Update saves each opportunity before the next is processed, one record at a
                    ' time.
                    opp.Update()
                Next
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "ChangeValues")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the named field exists and its ACTFieldType equals the requested
    ''' type; an unknown field or a caught exception gives False.
    ''' </summary>
    Public Shared Function isFieldDataTyped(ByVal FieldName As String, ByVal HostFramework As ActFramework, ByVal FieldDataType As FieldDataType) As Boolean
        Try
            Dim opportunityEntityFieldDescriptor As MutableEntityFieldDescriptor = GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)
            If opportunityEntityFieldDescriptor Is Nothing Then Return False
            Return opportunityEntityFieldDescriptor.ACTFieldType = FieldDataType
        Catch ex As Exception
            LogError.Write(ex, "Contact:isPhoneField")
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Reads one field of an opportunity and returns it as display text chosen by the field's Act
    ''' data type; an empty result is replaced by sEmptyReturnStringValue, and any failure is
    ''' rethrown as ACTFieldNotFound.
    ''' </summary>
    Public Shared Function GetTableValue(ByVal HostFramework As ActFramework, ByVal FieldName As String, ByVal CurrentOpportunity As Opportunity, ByVal sEmptyReturnStringValue As String) As String
        Try
            Dim sRetValue As String = String.Empty
            Dim opporutnityEntityFieldInfo As MutableEntityFieldDescriptor
            ' A failed descriptor lookup and a Nothing descriptor both end in the same
            ' ACTFieldNotFound exception.
            Try
                opporutnityEntityFieldInfo = GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)
            Catch ex As Exception
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_OPPORTUNITY.ToString())
            End Try
            If opporutnityEntityFieldInfo Is Nothing Then
                Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_OPPORTUNITY.ToString())
            End If

            Dim sValue As String = Nothing
            Dim dValue As Date = Nothing
            Dim iIntValue As Integer = 0
            Dim dblDoubleValue As Decimal = 0
            Dim lBoolValue As Boolean = False
            ' Each branch swallows its own conversion errors, leaving sRetValue empty so the
            ' caller's empty replacement is returned instead.
            Select Case opporutnityEntityFieldInfo.ACTFieldType
                Case FieldDataType.Date
                    Try
                        dValue = CDate(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        ' Comparing a Date with Nothing tests against the default date, so an
                        ' unset value yields an empty string rather than the default date's text.
                        If dValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = dValue.ToLongDateString
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.DateTime
                    Try
                        dValue = CDate(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        If dValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = dValue.ToLongDateString
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.DateTimeUtc
                    Try
                        dValue = CDate(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        If dValue = Nothing Then
                            sRetValue = ""
                        Else
                            ' ToUniversalTime returns a Date that is implicitly converted to text
                            ' here, so the output uses the current culture's general date format
                            ' instead of the long date used above.
                            sRetValue = dValue.ToUniversalTime
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.Time
                    Try
                        dValue = CDate(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        If dValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = dValue.ToLongTimeString
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.AnsiText, FieldDataType.AnsiMemo, FieldDataType.UnicodeMemo, FieldDataType.UnicodeText
                    Try
                        sValue = CStr(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        ' For text fields a Nothing or empty value leaves sRetValue empty; sValue
                        ' is reset but not used further.
                        If sValue = Nothing Then
                            sValue = ""
                        Else
                            sRetValue = sValue
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.Guid
                    Try
                        sValue = CStr(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        If sValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = sValue
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.Byte
                    Try
                        sValue = CStr(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        If sValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = sValue
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.Integer
                    Try
                        iIntValue = CInt(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        ' Nothing for an Integer is 0, so a stored 0 is returned as empty text and
                        ' then replaced by sEmptyReturnStringValue.
                        If iIntValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = iIntValue.ToString
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.Currency
                    Try
                        dblDoubleValue = CDec(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        ' A zero amount likewise becomes empty; 1234.5 formats with the current
                        ' culture's currency format, for example "$1,234.50" under en-US.
                        If dblDoubleValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = dblDoubleValue.ToString("c")
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.Decimal
                    Try
                        dblDoubleValue = CDec(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        If dblDoubleValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = dblDoubleValue.ToString
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.Short
                    Try
                        iIntValue = CInt(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        If iIntValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = iIntValue.ToString("d")
                        End If
                    Catch ex As Exception

                    End Try
                ' A Reference field matches this empty case, so its text stays empty and becomes
                ' sEmptyReturnStringValue.
                Case FieldDataType.Reference
                Case FieldDataType.Lookup
                    Try
                        sValue = CStr(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        If sValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = sValue
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.Timespan
                    Try
                        sValue = CStr(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        If sValue = Nothing Then
                            sRetValue = ""
                        Else
                            sRetValue = sValue
                        End If
                    Catch ex As Exception

                    End Try
                Case FieldDataType.Boolean
                    Try
                        lBoolValue = CBool(opporutnityEntityFieldInfo.GetValue(CurrentOpportunity))
                        ' False yields the literal "False", so a Boolean field never falls back to
                        ' the empty replacement unless conversion fails.
                        If lBoolValue = False Then
                            sRetValue = "False"
                        Else
                            sRetValue = lBoolValue.ToString
                        End If
                    Catch ex As Exception

                    End Try
                Case Else
                    Try

                    Catch ex As Exception

                    End Try
            End Select
            ' The empty check runs before and after conversion because the replacement text itself
            ' is passed through the converter, and the converter may return empty text.
            If sRetValue = String.Empty Then sRetValue = sEmptyReturnStringValue
            ' A throwaway RichTextBox is given to RTF.ConvertMEMOtoASC and disposed right after
            ' the call.
            Using rtb As New RichTextBox
                sRetValue = RTF.ConvertMEMOtoASC(sRetValue, rtb)
            End Using
            If sRetValue = String.Empty Then sRetValue = sEmptyReturnStringValue
            Return sRetValue
        Catch ex As Exception
            ' Any failure in the whole method, including the conversion step, reaches the caller
            ' as ACTFieldNotFound with the table name "TBL_Opportunity".
            Throw New Gallanex.Common.Classes.ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Opportunity")
        End Try
    End Function
    ''' <summary>
    ''' Collects the IDs of every contact linked to the listed opportunities and returns those
    ''' contacts, or, when lReverseLookup is True, every contact in the database that is not linked.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal opportunityList As Act.Framework.Opportunities.OpportunityList, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList
        Try
            ' The array starts with one element, so the first ReDim Preserve guids(0) keeps its
            ' size and each later link adds one; with no links it keeps that single default
            ' element.
            Dim guids() As System.Guid = New System.Guid(0) {}
            Dim i As Integer = 0

            For Each thisOpportunity As Opportunity In opportunityList
                If Not thisOpportunity.GetContacts(Nothing) Is Nothing Then
                    ' A contact linked to several opportunities is added once per link, so guids
                    ' can hold duplicates.
                    For Each c As Contact In thisOpportunity.GetContacts(Nothing)
                        ReDim Preserve guids(i)
                        guids(i) = c.ID
                        i += 1
                    Next
                End If
            Next

            If Not lReverseLookup Then
                Return Contacts.GetContactListByIDs(HostFramework, Nothing, guids)
            End If

            ' The reverse lookup loads every contact and scans guids for each, so its cost grows
            ' with contacts times links.
            Dim fullContactList As Act.Framework.Contacts.ContactList = HostFramework.Contacts.GetContacts(Nothing)

            ' Sized to the full contact count because at most every contact can be unlinked.
            Dim inverseGuids(fullContactList.Count - 1) As Guid
            Dim j As Integer = 0
            For Each thisContact As Act.Framework.Contacts.Contact In fullContactList
                Dim bIsIn As Boolean = False
                For Each g As Guid In guids
                    If g = thisContact.ID Then
                        bIsIn = True
                        Exit For
                    End If
                Next
                If Not bIsIn Then
                    Try
                        inverseGuids(j) = thisContact.ID
                        j += 1
                    Catch ex As Exception
                        Dim s As String = "SS"
                    End Try
                End If
            Next
            ' Trims the array to the j IDs found; with 4 contacts of which 2 are linked, j is 2
            ' and the array becomes two elements, while j of 0 leaves one element at its default
            ' value.
            ReDim Preserve inverseGuids(System.Math.Max(j, 1) - 1)
            Return HostFramework.Contacts.GetContactsByID(Nothing, inverseGuids)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Company counterpart of GetContacts: linked companies by ID, or with lReverseLookup every
    ''' company not linked to any listed opportunity.
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As ActFramework, ByVal opportunityList As Act.Framework.Opportunities.OpportunityList, ByVal lReverseLookup As Boolean) As Act.Framework.Companies.CompanyList
        Try
            Dim guids() As System.Guid = New System.Guid(0) {}
            Dim i As Integer = 0

            For Each thisOpportunity As Opportunity In opportunityList
                If Not thisOpportunity.GetCompanies(Nothing) Is Nothing Then
                    For Each c As Act.Framework.Companies.Company In thisOpportunity.GetCompanies(Nothing)
                        ReDim Preserve guids(i)
                        guids(i) = c.ID
                        i += 1
                    Next
                End If
            Next

            If Not lReverseLookup Then
                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, guids)
            End If

            ' Copying the IDs into an ArrayList allows Contains for the membership test on each
            ' company.
            Dim inverseGuidList = New System.Collections.ArrayList
            inverseGuidList.AddRange(guids)

            ' Starts with one element and grows by ReDim Preserve per unlinked company, so when
            ' every company is linked the array keeps a single default element.
            Dim inverseGuids(0) As Guid
            Dim uboInverse As Integer = 0

            For Each thisCompany As Act.Framework.Companies.Company In HostFramework.Companies.GetCompanies(Nothing)
                If Not inverseGuidList.Contains(thisCompany.ID) Then
                    ReDim Preserve inverseGuids(uboInverse)
                    inverseGuids(uboInverse) = thisCompany.ID
                    uboInverse = uboInverse + 1
                End If
            Next
            Return Companies.GetCompanyListByIDs(HostFramework, Nothing, inverseGuids)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Group counterpart of GetContacts and GetCompanies, with the same one-element start,
    ''' duplicate handling and reverse lookup through an ArrayList membership test.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As ActFramework, ByVal opportunityList As Act.Framework.Opportunities.OpportunityList, ByVal lReverseLookup As Boolean) As Act.Framework.Groups.GroupList
        Try
            Dim guids() As System.Guid = New System.Guid(0) {}
            Dim i As Integer = 0

            For Each thisOpportunity As Opportunity In opportunityList
                If Not thisOpportunity.GetGroups(Nothing) Is Nothing Then
                    For Each g As Act.Framework.Groups.Group In thisOpportunity.GetGroups(Nothing)
                        ReDim Preserve guids(i)
                        guids(i) = g.ID
                        i += 1
                    Next
                End If
            Next
            If Not lReverseLookup Then
                Return Groups.GetGroupListByIDs(HostFramework, Nothing, guids)
            End If

            Dim inverseGuidList = New System.Collections.ArrayList
            inverseGuidList.AddRange(guids)

            Dim inverseGuids(0) As Guid
            Dim ubo As Integer = 0

            ' Each group in the database is tested against the linked IDs; those absent are
            ' appended in enumeration order.
            For Each thisGroup As Act.Framework.Groups.Group In HostFramework.Groups.GetGroups(Nothing)
                If Not inverseGuidList.Contains(thisGroup.ID) Then
                    ReDim Preserve inverseGuids(ubo)
                    inverseGuids(ubo) = thisGroup.ID
                    ubo = ubo + 1
                End If
            Next
            ' The reverse result is built from inverseGuids, so its order follows the order in
            ' which the framework returned the groups.
            Return Groups.GetGroupListByIDs(HostFramework, Nothing, inverseGuids)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
