' Checks whether the custom sub-entity picked in cboActivityAttachedTo already holds seventeen
' activity total fields, looked up by alias, and offers to create them when any are absent.
' Control flows from the lookups to either an information box or a confirmation prompt, and a Yes
' answer leads to a creation pass run under a database lock with a progress window. Any exception
' raised along the way ends in Utilities.LogError.Write rather than reaching the caller. The file
' also declares two integer enums, one for tab pages and one for template kinds, and two delegate
' types tied to the form.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes

Partial Public Class frmAboutImpact
    Inherits Classes.CustomControls.FormGallanex

#Region " Members "
#End Region


#Region " Methods "

    ''' <summary>
    ''' Runs every alias lookup first and only then decides what to show, so a single dialog lists
    ''' all absent fields at once. Field creation happens only after an explicit Yes, and only
    ''' inside the lock and Finally block below.
    ''' </summary>
    Private Sub uiBtnAddDefaultFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddDefaultFields.Click
        Try

            ' The two locals work together: the flag decides the branch at the end, and the
            ' message collects one line per absent field. Each append starts with vbCr, so a
            ' non-empty message always begins with a line break.
            Dim isFieldMissing As Boolean = False
            Dim message As String = String.Empty

            ' SelectedItem is converted implicitly to CustomEntityDescriptor. If nothing is
            ' selected, descriptor is Nothing and descriptor.Name throws on the next line, which
            ' lands in the outer Catch and is logged.
            Dim descriptor As CustomEntityDescriptor = cboActivityAttachedTo.SelectedItem

            Dim oManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            ' Every alias lookup below, and the DisplayName shown in the dialogs, goes through
            ' this one manager for the selected entity.
            oManager = Classes.CustomSubEntity.GetEntityManager(HostFramework, descriptor.Name)

            ' A lookup returning Nothing counts as missing. The checks are independent, so all
            ' gaps are gathered. For example, if only Activities Count and Activities Next Date
            ' are absent, message becomes vbCr "Activities Count (number)" vbCr "Activities Next
            ' Date (date)".
            Dim oFieldACount As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Count", oManager)
            If oFieldACount Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Count (number)"
            End If

            Dim oFieldACountOpen As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Open", oManager)
            If oFieldACountOpen Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Count Open (number)"
            End If

            Dim oFieldACountClosed As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Closed", oManager)
            If oFieldACountClosed Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Count Closed (number)"
            End If

            ' The type in brackets is only display text. It matches the type used later, where the
            ' four Percentage fields are created as Number_Decimal.
            Dim oFieldACountPercent As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Count Percentage", oManager)
            If oFieldACountPercent Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Count Percentage (decimal)"
            End If

            Dim oFieldADur As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration", oManager)
            If oFieldADur Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Duration (number)"
            End If

            Dim oFieldADurOpen As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Open", oManager)
            If oFieldADurOpen Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Duration Open (number)"
            End If

            Dim oFieldADurClosed As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Closed", oManager)
            If oFieldADurClosed Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Duration Closed (number)"
            End If

            Dim oFieldADurPercent As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Duration Percentage", oManager)
            If oFieldADurPercent Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Duration Percentage (decimal)"
            End If

            Dim oFieldABCount As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count", oManager)
            If oFieldABCount Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Billable Count (number)"
            End If

            Dim oFieldABCountOpen As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Open", oManager)
            If oFieldABCountOpen Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Billable Count Open (number)"
            End If

            Dim oFieldABCountClosed As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Closed", oManager)
            If oFieldABCountClosed Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Billable Count Closed (number)"
            End If

            Dim oFieldABCountPercent As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Count Percentage", oManager)
            If oFieldABCountPercent Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Billable Count Percentage (decimal)"
            End If

            ' The billable group repeats the same four-part pattern as the plain group above:
            ' total, Open, Closed and Percentage. Four groups of four make sixteen fields, and
            ' Next Date is the seventeenth.
            Dim oFieldABDur As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration", oManager)
            If oFieldABDur Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Billable Duration (number)"
            End If

            Dim oFieldABDurOpen As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Open", oManager)
            If oFieldABDurOpen Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Billable Duration Open (number)"
            End If

            Dim oFieldABDurClosed As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Closed", oManager)
            If oFieldABDurClosed Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Billable Duration Closed (number)"
            End If

            Dim oFieldABDurPercent As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Billable Duration Percentage", oManager)
            If oFieldABDurPercent Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Billable Duration Percentage (decimal)"
            End If


            ' The only date field in the set; it is created with FieldDataType.Date further down.
            Dim oFieldANextDate As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByAlias("Activities Next Date", oManager)
            If oFieldANextDate Is Nothing Then
                isFieldMissing = True
                message += vbCr + "Activities Next Date (date)"
            End If



            ' Reached only when all seventeen lookups returned a descriptor.
            If Not isFieldMissing Then
                MessageBox.Show("All default calculated fields are in the custom table named: " & oManager.ManagedEntity.DisplayName & ".", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The summary text is a header line, then the accumulated list, which already
                ' starts with vbCr, then a trailing vbCr. Both prompts below append their own
                ' closing sentence to it.
                Dim sout As String = "Activity total fields are missing from the " & oManager.ManagedEntity.DisplayName & " table." & vbCr + message + vbCr
                ' The permission check gates everything in the missing-fields path. When it
                ' returns False, no further dialog is shown by this handler.
                If ACTData.CanUserModifyDatabase(HostFramework) Then
                    ' Whether the file named by LogError.DisplayErrorsFileName exists decides
                    ' between offering to create the fields and showing the
                    ' contact-your-administrator text.
                    If System.IO.File.Exists(Utilities.LogError.DisplayErrorsFileName) Then

                        ' Button2 is the default, so pressing Enter answers No and leaves the
                        ' schema untouched.
                        If MessageBox.Show(sout + vbCr + "Would you like to add these fields now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            ' The progress form is created before the Try so that the Finally
                            ' block can always close it.
                            Dim oFrm As New Utilities.frmProgressBarwithTitle
                            Try
                                Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                                oFrm.Text = "Impact Suite"
                                ' Setting the owner to this form keeps the progress window tied to
                                ' it while it is shown.
                                oFrm.Owner = Me.FindForm
                                oFrm.lblTitle.Text = "updated table: " & oManager.ManagedEntity.DisplayName
                                ' The maximum of 17 is one unit per field created below, and the
                                ' bar starts at 1 before the first step.
                                oFrm.ProgressBar1.Maximum = 17
                                oFrm.ProgressBar1.Value = 1
                                oFrm.Visible = True
                                oFrm.Show()
                                oFrm.Refresh()
                                ' DoEvents lets the progress window paint before the blocking lock
                                ' and schema calls start.
                                Application.DoEvents()

                                ' The lock is taken before any field is created. The Finally block
                                ' releases it whether the creations succeed or one of them throws.
                                HostFramework.Database.LockDatabase(DatabaseLockReason.HostServer)

                                ' Each field uses the same four steps: set the label, advance the
                                ' bar, pump messages, then call SubEntityFieldCreate. All
                                ' seventeen fields are requested regardless of which lookups
                                ' failed. Whatever happens for a field that already exists is
                                ' decided inside SubEntityFieldCreate.
                                oFrm.lblTitle.Text = "Calculated field: Activities Count"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Count", "Activities Count", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Count Open"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Count Open", "Activities Count Open", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Count Closed"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Count Closed", "Activities Count Closed", Act.Framework.Database.FieldDataType.Number_Integer, 8, 6, 2, True, False, 0, Nothing, Nothing)

                                ' Percentage fields pass Number_Decimal together with the 8, 6, 2
                                ' size arguments. Most count and duration fields pass
                                ' Number_Integer with 8, 0, 0.
                                oFrm.lblTitle.Text = "Calculated field: Activities Count Percentage"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Count Percentage", "Activities Count Percentage", Act.Framework.Database.FieldDataType.Number_Decimal, 8, 6, 2, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Duration"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Duration", "Activities Duration", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Duration Open"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Duration Open", "Activities Duration Open", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Duration Closed"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Duration Closed", "Activities Duration Closed", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Duration Percentage"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Duration Percentage", "Activities Duration Percentage", Act.Framework.Database.FieldDataType.Number_Decimal, 8, 6, 2, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Billable Count"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Billable Count", "Activities Billable Count", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Billable Count Open"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Billable Count Open", "Activities Billable Count Open", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Billable Count Closed"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Billable Count Closed", "Activities Billable Count Closed", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Billable Count Percentage"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Billable Count Percentage", "Activities Billable Count Percentage", Act.Framework.Database.FieldDataType.Number_Decimal, 8, 6, 2, True, False, 0, Nothing, Nothing)

                                ' Billable duration fields follow the same argument pattern as the
                                ' non-billable duration fields above.
                                oFrm.lblTitle.Text = "Calculated field: Activities Billable Duration"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Billable Duration", "Activities Billable Duration", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Billable Duration Open"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Billable Duration Open", "Activities Billable Duration Open", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Billable Duration Closed"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Billable Duration Closed", "Activities Billable Duration Closed", Act.Framework.Database.FieldDataType.Number_Integer, 8, 0, 0, True, False, 0, Nothing, Nothing)

                                oFrm.lblTitle.Text = "Calculated field: Activities Billable Duration Percentage"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Billable Duration Percentage", "Activities Billable Duration Percentage", Act.Framework.Database.FieldDataType.Number_Decimal, 8, 6, 2, True, False, 0, Nothing, Nothing)

                                ' The last step. After it the bar has taken seventeen steps, one
                                ' per field.
                                oFrm.lblTitle.Text = "Calculated field: Activities Next Date"
                                oFrm.ProgressBar1.PerformStep()
                                Application.DoEvents()
                                'create the FieldDescriptor
                                Classes.CustomSubEntity.SubEntityFieldCreate(HostFramework, descriptor, "Activities Next Date", "Activities Next Date", Act.Framework.Database.FieldDataType.Date, 8, 0, 0, True, False, 0, Nothing, Nothing)



                            Finally
                                ' This runs on success and on failure alike. An exception from a
                                ' creation call still reaches the outer Catch after the unlock and
                                ' close.
                                HostFramework.Database.UnlockDatabase()
                                oFrm.Close()
                            End Try
                        End If
                    Else
                        ' Reached when the user may modify the database but the file checked above
                        ' does not exist. The button result is not read.
                        MessageBox.Show(sout + "Please contact your database administrator.", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                    End If
                End If


            End If


        Catch ex As Exception
            ' The exception is logged under the handler's name and not rethrown, so the click ends
            ' quietly after logging.
            Utilities.LogError.Write(ex, "uiBtnAddDefaultFields")
        End Try
    End Sub



#End Region

#Region "       Custom Types "

    ''' <summary>
    ''' No explicit values are given, so members number from 0 in declaration order: About is 0 and
    ''' Other is 7. Reordering or inserting a member shifts every later value.
    ''' </summary>
    Public Enum TabPageIndex As Integer
        About
        Modules
        Table
        Activity
        Templates
        Math
        NavBar
        Other
    End Enum

    ''' <summary>
    ''' Values are implicit as well, from Project = 0 to ThirdParty = 7, so any stored or compared
    ''' integer depends on this order.
    ''' </summary>
    Public Enum TemplateType As Integer
        Project
        View
        Table
        Repx
        Chart
        Pivot
        Free
        ThirdParty
    End Enum

    ''' <summary>
    ''' The sender is typed as frmAboutImpact rather than Object, so handlers get the form directly
    ''' without a cast.
    ''' </summary>
    Public Delegate Sub AboutLoadedEventHandler(ByVal sender As frmAboutImpact, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Despite its name, this is a parameterless Sub delegate, not an EventArgs type.
    ''' </summary>
    Public Delegate Sub CustomEventArgs()

#End Region


End Class
