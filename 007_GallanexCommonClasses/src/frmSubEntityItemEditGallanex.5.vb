' Event handlers for the navigation-bar buttons of a sub-entity item edit form, plus the routine
' that recalculates its math formulas. Every handler works on EntityBindingSource.Current:
' creating a new item, recalculating and saving, printing, or opening the linked parent record.
' SaveChanges acts as a gate: the new-item path calls it before adding, and the math path calls it
' after recalculating. The math definitions are loaded once into oDSMathFunctions and reused on
' later calls. Exceptions are written to LogError instead of being shown, except in the math
' routine, which shows a message box for each parse or formula failure.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.CalendarCombo
Imports System.Drawing
Imports System.IO
Imports Gallanex.Common.Utilities
Imports Act.UI.Core
Imports VB = Microsoft.VisualBasic
Imports System.Object
Imports Act.Framework.Database
Imports Act.Framework.Views
Imports Act.UI
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups


Partial Public Class frmSubEntityItemEditGallanex
    Inherits System.Windows.Forms.Form


#Region "Declarations"

    'Events

    'Layout File Related

    'Math.....

    'Controls

#End Region

    ''' <summary>
    ''' Creates a new sub-entity item, fills its defaults, selects it and announces it through
    ''' CustomSubEntityNew, but only after pending edits to the current item were saved
    ''' successfully.
    ''' </summary>
    Private Sub btnNew_Click(ByVal sender As Object, ByVal ea As System.EventArgs) Handles usrPanelNavBar.btnNewClick
        Try

            Dim oCustomEntityItemEventArgs As CustomEntityItemEventArgs = Nothing
            Dim oEntity As CustomSubEntityGallanex = Nothing

            'Find the record if it is already available before asking do to a save changes
            If SaveChanges() Then

                ' BindingSource.AddNew adds the item to the list and moves Position to it, so the
                ' getContacts, getCompanies, getGroups and getOpportunities calls in the next
                ' statement read the new item.
                oEntity = EntityBindingSource.AddNew

                ' The defaulting call receives the form's host, mode, manager, parent and
                ' preference context, plus the new item's linked contacts, companies, groups and
                ' opportunities, so defaults can come from any of them.
                CustomSubEntity.SubEntityItemAddDefaultValues(HostApplication, _
                                                                                HostFramework, _
                                                                                EntityViewMode, _
                                                                                EntityTabMode, _
                                                                                EntityName, _
                                                                                EntityManager, _
                                                                                EntityBindingSource, _
                                                                                ParentEntityManager, _
                                                                                ParentEntityItem, _
                                                                                Nothing, _
                                                                                EntityBindingSource.Current.getContacts(Nothing), _
                                                                                EntityBindingSource.Current.getCompanies(Nothing), _
                                                                                EntityBindingSource.Current.getGroups(Nothing), _
                                                                                EntityBindingSource.Current.getOpportunities(Nothing), _
                                                                                Preferences_Entity, _
                                                                                PreferencesNetwork, _
                                                                                CurrentLayoutFileName, String.Empty, String.Empty, oEntity)


                'After the new item is created we now have to find it in the list to reslect it
                For Counter As Integer = 0 To EntityBindingSource.DataSource.Count - 1
                    ' Finds the new item by ID so Position points at it wherever it sits in the
                    ' data source; if no ID matches, Position stays where it was.
                    If oEntity.ID = CType(EntityBindingSource.DataSource(Counter).ID, Guid) Then
                        Try
                            EntityBindingSource.Position = Counter
                            EntityBindingSource.ResetCurrentItem()
                        Catch ex As Exception
                            ' Rethrowing sends a positioning failure to the outer handler, which
                            ' logs it and skips the event raise below.
                            Throw
                        End Try
                        Exit For
                    End If
                Next

                ' The nav bar is refreshed after repositioning so it reflects the new item's place
                ' in the list.
                UpdateNavBar()

                ' This runs only when SaveChanges succeeded, so Current is the new item.
                oCustomEntityItemEventArgs = New CustomEntityItemEventArgs(EntityBindingSource.Current, ParentEntityItem, EntityName, EntityManager, EntityBindingSource, Nothing, Nothing)

                'Raise the event
                RaiseEvent CustomSubEntityNew(EntityBindingSource.Current, oCustomEntityItemEventArgs)

            End If

        Catch ex As Exception

            ' Failures are only logged; the user gets no message from this handler.
            Call LogError.Write(ex, "btnNew_Click")

        End Try
    End Sub

    ''' <summary>
    ''' Recalculates all active math formulas for the current record and saves the result,
    ''' confirming to the user only when the save succeeds.
    ''' </summary>
    Private Sub btnMath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.btnMathClick
        Try

            ' Validate commits the edit in progress in the focused control, so the formulas read
            ' the values on screen rather than stale ones.
            If Me.Validate() Then

                CalculateMathFunctions()

                ' The recalculated values are written to the bound item and then saved; a failed
                ' save leaves them in memory without a message.
                If SaveChanges() Then

                    UpdateNavBar()

                    MessageBox.Show("Math formulas were recalculated and applied to this record.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

            End If

        Catch ex As Exception

            Call LogError.Write(ex, "btnMath_Click")

        End Try
    End Sub

    Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnCancelClick
        Try
            ' Setting DialogResult before Close lets a caller that opened this form with
            ' ShowDialog see Cancel.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            Call LogError.Write(ex, "uiBtnCancel_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Prints either through the document print dialog or, when the quick-print preference is on,
    ''' by capturing the form itself as a print preview.
    ''' </summary>
    Private Sub usrBtnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnPrintClick
        Try

            Dim flgQuickPrint, flgLandscape As Boolean
            flgQuickPrint = False
            flgLandscape = False

            ' A missing preference is written back as "FALSE", and only the exact text "TRUE"
            ' turns an option on; if reading preferences throws, both flags stay False and the
            ' print dialog is used.
            Try
                'Load the security settings
                If PreferencesNetwork.GetValue("QuickPrintButton") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintButton", "FALSE")
                flgQuickPrint = IIf(PreferencesNetwork.GetValue("QuickPrintButton") = "TRUE", True, False)

                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")
                flgLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)
            Catch ex As Exception
            End Try


            ' Dialog path: the print dialog gets the first linked contact, company and group of
            ' the current item, each left Nothing when none is linked.
            If Not flgQuickPrint Then
                Dim oEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim oEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim oContact As Contact = Nothing
                Dim oCompany As Company = Nothing
                Dim oGroup As Group = Nothing
                Dim oContacts As ContactList = Nothing
                Dim oCompanies As CompanyList = Nothing
                Dim oGroups As GroupList = Nothing


                oContacts = EntityBindingSource.Current.GetContacts(Nothing)
                oCompanies = EntityBindingSource.Current.GetCompanies(Nothing)
                oGroups = EntityBindingSource.Current.GetGroups(Nothing)
                ' Guards against a Nothing or empty list before taking the first entry.
                If oContacts IsNot Nothing AndAlso oContacts.Count > 0 Then oContact = oContacts.Item(0)
                If oCompanies IsNot Nothing AndAlso oCompanies.Count > 0 Then oCompany = oCompanies.Item(0)
                If oGroups IsNot Nothing AndAlso oGroups.Count > 0 Then oGroup = oGroups.Item(0)


                ' The entity list and list manager are passed as Nothing, so the dialog works on
                ' the single current record and its grid row.
                Dim oFrmPrint As New Gallanex.Common.DocEngine.frmDialogPrintEntity(Me.HostFramework, Me.EntityViewMode, Me.EntityTabMode, "10", String.Empty, EntityGridEx.GetRow.DataRow.Row, EntityBindingSource.Current, EntityManager, ParentEntityItem, ParentEntityManager, oEntityList, oEntityManager, Nothing, Nothing, oContact, oCompany, oGroup, PreferencesNetwork, Preferences_Entity, 0, 0, 0)

                oFrmPrint.ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here explicitly.
                oFrmPrint.Dispose()
            Else

                'Set the margins
                Dim thePrintMargins As New System.Drawing.Printing.Margins(30, 30, 30, 30)
                ' Margins values are in hundredths of an inch, so 30 gives 0.3 inch on every side;
                ' PrintToPreview shows a preview instead of printing directly.
                PrintForm1.PrinterSettings.DefaultPageSettings.Margins = thePrintMargins
                PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPreview

                'Print as landscape
                PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = flgLandscape

                ' The nav bar and the designer toolbar (when present) are hidden and the
                ' background made white so they do not appear in the captured image.
                Me.usrPanelNavBar.Visible = False
                Me.usrPanelNavBar.Visible = False
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False

                'Remember the backround color
                Dim originalBackColor As System.Drawing.Color
                originalBackColor = Me.BackColor
                Me.BackColor = Color.White

                ' DoEvents lets the form repaint with the hidden toolbars and white background
                ' before it is captured.
                System.Windows.Forms.Application.DoEvents()

                ' The Finally block restores the toolbars and background colour even when printing
                ' throws.
                Try
                    'Print the form
                    PrintForm1.Print(Me, CType(4, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption))
                Finally
                    If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                    Me.usrPanelNavBar.Visible = True
                    Me.BackColor = originalBackColor
                End Try

            End If

        Catch ex As Exception

            Call LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")

        End Try
    End Sub

    ''' <summary>
    ''' Opens the editor for the record named by this item's ParentEntityID and ParentEntityName
    ''' fields.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnOpenParentClick

        Dim lcEntity As String 'Entity name
        Dim lcID As String 'Entity ID
        Dim oEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Dim entity As CustomSubEntityGallanex

        Try

            lcID = String.Empty
            lcEntity = String.Empty

            ' Each field value is converted to text only when it is not Nothing; otherwise it
            ' stays empty.
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then lcID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then lcEntity = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current)

            ' Both the ID and the entity name are required; if either is empty, the user is told
            ' and nothing opens.
            If lcID = String.Empty Or lcEntity = String.Empty Then
                MessageBox.Show("This record is not attached to a parent.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The entity manager is looked up by the stored parent entity name, so the parent can
            ' be of a different entity type than this item.
            oEntityManager = CustomSubEntity.GetEntityManager(HostFramework, lcEntity)

            ' New Guid throws when the stored ID is not GUID text; the exception goes to the catch
            ' block and is logged.
            Dim oGuid As New Guid(lcID)

            entity = CustomSubEntity.GetCustomSubEntityByGuid(oGuid, oEntityManager)

            ' If no record has that GUID, nothing opens and no message appears.
            If entity IsNot Nothing Then
                CustomSubEntity.SubEntityItemEdit(HostFramework, Me.EntityViewMode, Me.EntityTabMode, entity, Nothing, oEntityManager)
            End If


        Catch ex As Exception

            Call LogError.Write(ex, "usrBtnOpenParent_Click")

        End Try

    End Sub

    Private Sub usrBtnDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles usrPanelNavBar.BtnDesignerClick
        ' Delegates to OpenDesigner.
        OpenDesigner()
    End Sub


#Region "Events"

    ''' <summary>
    ''' Evaluates every active math function for the current item in OrderID order. For each one it
    ''' replaces each bracketed field token in the uppercased formula with a value from linked
    ''' contacts, this item or the parent item. It then evaluates the result with GetMathResults and
    ''' writes it back through UpdateMathFieldResults. It resets the bound item once at the end if
    ''' any function changed a value.
    ''' </summary>
    Public Overloads Sub CalculateMathFunctions()

        Dim oFunctions() As DataRow
        Dim oFunctionDR As DataRow
        Dim lcOverRideField As String
        Dim CounterOverRideFields As Integer
        Dim CounterX As Integer
        Dim flgOverRide As Boolean

        Try

            ' The definitions are read from the shared preference folder file named after
            ' EntityName only on the first call, then cached in oDSMathFunctions for later calls.
            If oDSMathFunctions Is Nothing Then oDSMathFunctions = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & ".MathFunctions.xml")

            ' With no table in the definitions there is nothing to evaluate.
            If oDSMathFunctions.Tables.Count = 0 Then Exit Sub

            Dim lcOverRideFieldValue As String

            'Assume that there are no changes 
            Dim flgChangesExist As Boolean
            flgChangesExist = False

            Dim oDS As Object = New DataSet
            oDS.Tables.Add(oDSMathFunctions.Tables(0).Clone) 'So we can set the defaults in the tables the same way as the grid
            ' An empty filter with sort "OrderID" returns every row in ascending OrderID order,
            ' which sets the order the functions run in.
            oFunctions = oDSMathFunctions.Tables(0).Select("", "OrderID")

            For CounterX = 0 To oFunctions.Length - 1
                oFunctionDR = oFunctions(CounterX)

                If oFunctionDR.Item("Active") = True Then
                    flgOverRide = False
                    lcOverRideField = oFunctionDR.Item("OverRideField").ToString()
                    lcOverRideFieldValue = String.Empty


                    'First thing to do is check to see if the math function is going to override
                    'the value in a field
                    If lcOverRideField IsNot Nothing Then
                        'Parse the fields
                        Try
                            ' Takes the text between the first "[" and the first "]", e.g. "TOTAL
                            ' [AMOUNT]" gives "AMOUNT"; with no brackets the length becomes
                            ' negative, Substring throws and the value stays empty.
                            lcOverRideFieldValue = lcOverRideField.Substring(lcOverRideField.IndexOf("[") + 1, lcOverRideField.IndexOf("]") - lcOverRideField.IndexOf("[") - 1)
                        Catch ex As Exception
                            'Field empty
                        End Try
                    End If


                    ' The target field is looked up by alias on this sub-entity's own manager.
                    Dim cfd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(lcOverRideFieldValue, EntityManager)

                    If cfd IsNot Nothing Then
                        'Value has been entered and won't be overwritten if the formula is empty
                        Dim flgFormulaEmpty As Boolean = False
                        ' flgFormulaEmpty is False, so this case runs: the target field's current
                        ' value is converted to Boolean, and a True value skips the function,
                        ' leaving the field's existing value in place.
                        Select Case False
                            Case flgFormulaEmpty
                                flgOverRide = cfd.GetValue(EntityBindingSource.Current)
                        End Select
                    End If


                    If Not flgOverRide Then


                        ' Uppercasing the formula makes token names and table comparisons
                        ' independent of how the formula was typed.
                        Dim lcFormula As String = oFunctionDR.Item("Formula").ToUpper
                        Dim flgCalculate As Boolean = True
                        ' flgCalculate starts True and is turned off by any token that cannot be
                        ' resolved; it goes with the result to UpdateMathFieldResults.
                        CounterOverRideFields = 0

                        Dim ParentEntityID As String
                        Dim oParentEntityFieldDescriptor As CustomEntityFieldDescriptor
                        Dim oContact As Contact
                        Dim oContacts As ContactList
                        Dim lcValues As String
                        Dim lcProspectField As String

                        Dim lcSearchField As Object

                        Dim lcTable As String
                        Dim oCustomEntitieFieldDescriptor As ContactFieldDescriptor
                        Dim flgLoadedParent As Boolean

                        ' Each pass reads only the first bracketed token and must remove it from
                        ' lcFormula through a Replace, or this loop never ends.
                        Do Until lcFormula.IndexOf("[") = -1

                            lcValues = String.Empty
                            lcSearchField = Nothing
                            lcProspectField = String.Empty

                            'Search formula for a variable
                            'Get the formula
                            'Get the prospect field
                            Try
                                ' The same first token is parsed three ways. For "[ORDERS.PRICE] *
                                ' 2", the field is "PRICE" (after the first dot), the table is
                                ' "ORDERS" (before the last dot) and the full token "ORDERS.PRICE"
                                ' is kept for the Replace.
                                lcProspectField = lcFormula.Substring(lcFormula.IndexOf("[") + 1, lcFormula.IndexOf("]") - lcFormula.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & vbCr & vbCr & lcFormula, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try


                            'Strip off table name
                            Try
                                ' With no dot, IndexOf returns -1 and Substring(0) keeps the whole
                                ' token as the field name, e.g. "PRICE".
                                lcProspectField = lcProspectField.Substring(lcProspectField.IndexOf(".") + 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " & ex.Message & vbCr & vbCr & lcProspectField, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            'Get the table name
                            ParentEntityID = String.Empty
                            Try
                                ParentEntityID = lcFormula.Substring(lcFormula.IndexOf("[") + 1, lcFormula.IndexOf("]") - lcFormula.IndexOf("[") - 1)

                                Try
                                    ' For a token with no dot, LastIndexOf gives -1 and Substring
                                    ' throws; the message box appears and ParentEntityID keeps the
                                    ' whole token, so it falls through to the custom-entity case
                                    ' below.
                                    ParentEntityID = ParentEntityID.Substring(0, ParentEntityID.LastIndexOf("."))
                                Catch ex As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & ParentEntityID, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try


                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & vbCr & vbCr & ParentEntityID, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            'Get the caption
                            lcOverRideField = String.Empty
                            Try
                                ' lcOverRideField is reused here to hold the whole token text,
                                ' which each Replace below uses to remove the token.
                                lcOverRideField = lcFormula.Substring(lcFormula.IndexOf("[") + 1, lcFormula.IndexOf("]") - lcFormula.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & lcOverRideField, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            lcTable = ParentEntityID.ToUpper

                            ' The table part decides the value source: a linked contact, company
                            ' or group, or otherwise a field of this item or its parent.
                            Select Case lcTable
                                    'Custom Contact field
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)

                                    oCustomEntitieFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(lcProspectField, HostFramework)

                                    If oCustomEntitieFieldDescriptor IsNot Nothing Then

                                        oContacts = EntityBindingSource.Current.getcontacts(Nothing)
                                        oContact = Nothing

                                        ' Exactly one linked contact is required: zero contacts
                                        ' leave the value empty, which becomes "0" with
                                        ' calculation off, and several contacts raise a warning
                                        ' with the same result.
                                        Select Case oContacts.Count
                                            Case 0
                                            Case 1
                                                ' Unless the "MathFormula.StripNonNumeric"
                                                ' preference is exactly "FALSE", non-numeric
                                                ' characters are removed from the contact value
                                                ' before it enters the formula.
                                                If oCustomEntitieFieldDescriptor.GetValue(oContacts.Item(0)) IsNot Nothing Then
                                                    'A preference can turn off StripNonNumeric
                                                    If PreferencesNetwork.GetValue("MathFormula.StripNonNumeric") = "FALSE" Then
                                                        lcValues = oCustomEntitieFieldDescriptor.GetValue(oContacts.Item(0))
                                                    Else
                                                        lcValues = Gallanex.Common.Utilities.Strings.StripNonNumeric(oCustomEntitieFieldDescriptor.GetValue(oContacts.Item(0)))
                                                    End If
                                                Else
                                                    ' An unset field gets a placeholder instead of an
                                                    ' empty value: field types 10 through 13 get a
                                                    ' time-of-day literal, and all other types get "0".
                                                    Select Case oCustomEntitieFieldDescriptor.ACTFieldType
                                                        Case 10 To 13
                                                            lcValues = "12:00:00 PM"
                                                        Case Else
                                                            lcValues = "0"
                                                    End Select
                                                End If
                                            Case Else
                                                MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        End Select

                                        ' Comparing a String to Nothing in VB also matches an
                                        ' empty string, so both cases become "0" and turn
                                        ' calculation off.
                                        If lcValues = Nothing Or lcValues = String.Empty Then
                                            lcValues = "0"
                                            flgCalculate = False
                                        End If

                                    Else
                                        ' When no contact field matches the name, lcValues is
                                        ' still empty, so the Replace below removes the token from
                                        ' the formula.
                                        flgCalculate = False
                                    End If

                                    ' Replacing the exact bracketed token removes it from the
                                    ' formula, so the next pass finds the next "[".
                                    lcFormula = lcFormula.Replace("[" & lcOverRideField & "]", lcValues)

                                ' Company and group tokens are replaced with an empty string and
                                ' turn calculation off.
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)
                                    'Future Use
                                    flgCalculate = False
                                    lcFormula = lcFormula.Replace("[" & lcOverRideField & "]", lcValues)
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                    'Future Use
                                    flgCalculate = False
                                    lcFormula = lcFormula.Replace("[" & lcOverRideField & "]", lcValues)
                                Case Else
                                    ' Field lookup order: this sub-entity's manager first, then
                                    ' the entity named by the table text after its first five
                                    ' characters, then the form's parent manager.
                                    flgLoadedParent = False

                                    ' A field found on this item's own manager is read from the
                                    ' current item (flgLoadedParent stays False).
                                    oParentEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(lcProspectField, EntityManager)

                                    If oParentEntityFieldDescriptor Is Nothing Then

                                        ' The length check keeps Substring(5) from throwing;
                                        ' "ABCDEPRICE" would look up the entity "PRICE".
                                        If ParentEntityID.Length >= 5 Then

                                            oParentEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, lcProspectField, ParentEntityID.Substring(5))
                                            If oParentEntityFieldDescriptor IsNot Nothing Then flgLoadedParent = True

                                        End If

                                    End If


                                    If oParentEntityFieldDescriptor IsNot Nothing Then
                                        ' flgLoadedParent chooses the source: ParentEntityItem
                                        ' when the field came from the named entity, otherwise the
                                        ' current item; unset values get the same placeholders as
                                        ' contact fields.
                                        If flgLoadedParent Then
                                            'Value of parent
                                            If oParentEntityFieldDescriptor.GetValue(ParentEntityItem) IsNot Nothing Then
                                                lcValues = oParentEntityFieldDescriptor.GetValue(ParentEntityItem)
                                            Else
                                                Select Case oParentEntityFieldDescriptor.ACTFieldType
                                                    Case 10 To 13
                                                        lcValues = "12:00:00 PM"
                                                    Case Else
                                                        lcValues = "0"
                                                End Select
                                            End If
                                        Else
                                            'Value of child
                                            If oParentEntityFieldDescriptor.GetValue(EntityBindingSource.Current) IsNot Nothing Then
                                                lcValues = oParentEntityFieldDescriptor.GetValue(EntityBindingSource.Current)
                                            Else
                                                Select Case oParentEntityFieldDescriptor.ACTFieldType
                                                    Case 10 To 13
                                                        lcValues = "12:00:00 PM"
                                                    Case Else
                                                        lcValues = "0"
                                                End Select
                                            End If
                                        End If

                                        ' An empty resolved value still goes into the formula as
                                        ' "0", but marks the result as not calculable.
                                        If lcValues = Nothing Or lcValues = String.Empty Then
                                            lcValues = "0"
                                            flgCalculate = False
                                        End If

                                    Else
                                        If ParentEntityManager IsNot Nothing Then
                                            ' This last lookup only applies when the table text
                                            ' after its first five characters equals the parent
                                            ' manager's entity display name, ignoring case.
                                            If ParentEntityID.Substring(5).ToUpper = ParentEntityManager.ManagedEntity.DisplayName.ToUpper Then oParentEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(lcProspectField, ParentEntityManager)
                                        End If
                                        ' A parent field defaults to "0" when its value is
                                        ' Nothing; an empty-string value also becomes "0" and
                                        ' turns calculation off.
                                        If oParentEntityFieldDescriptor IsNot Nothing Then
                                            lcValues = "0"
                                            If oParentEntityFieldDescriptor.GetValue(ParentEntityItem) IsNot Nothing Then lcValues = oParentEntityFieldDescriptor.GetValue(ParentEntityItem)
                                            If lcValues = String.Empty Then
                                                lcValues = "0"
                                                flgCalculate = False
                                            End If
                                        Else
                                            ' When no lookup found the field, the token is
                                            ' replaced with an empty string and calculation is
                                            ' turned off.
                                            flgCalculate = False
                                        End If
                                    End If

                                    ' As in the contact case, this Replace removes the token, so
                                    ' each pass consumes one.
                                    lcFormula = lcFormula.Replace("[" & lcOverRideField & "]", lcValues)

                            End Select

                        Loop

                        Try

                            'We need to run the formula
                            Dim oTotal As Object = Nothing
                            ' Only the fully substituted expression reaches GetMathResults, and a
                            ' Nothing result means the target field is not updated.
                            oTotal = GetMathResults(oFunctionDR, lcFormula)
                            If oTotal IsNot Nothing Then
                                ' The update call comes before Or, so it runs for every function
                                ' even after an earlier one already recorded a change.
                                flgChangesExist = UpdateMathFieldResults(oFunctionDR, oTotal, flgCalculate) Or flgChangesExist
                            End If

                        Catch ex As Exception
                            ' The message shows both the stored formula and the substituted
                            ' expression; processing continues with the next function.
                            MessageBox.Show("Error in formula." & vbCr & vbCr & "Formula   :    " & oFunctionDR.Item("Formula").ToString() & vbCr & vbCr & "Expression:    " & lcFormula, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try

                    End If
                End If
            Next

            'If there is any change in any value then we will put that it is in
            'edit mode so that it will be saved when the array is complete
            If flgChangesExist Then
                ' One ResetItem after all functions makes bound controls re-read the current item
                ' once, instead of after each function.
                EntityBindingSource.ResetItem(EntityBindingSource.Position)
                flgChangesExist = False
            End If


        Catch ex As Exception
            ' Errors outside the per-step handlers stop the remaining functions and are only
            ' logged.
            LogError.Write(ex, "CalculateMathFunctions")

        End Try


    End Sub

#End Region


End Class
