' Handles the nav bar buttons of the Smart Notes edit form and evaluates math formulas for the
' record being edited. Print reads two network preferences and then either opens the document
' engine's print dialog with the current record and its first linked contact, company and group,
' or prints a capture of the window to a preview. Open Parent reads the parent's id and name from
' the current record and opens that record's editor. CalculateMathFunctions loads the entity's
' formulas from a shared XML file and swaps each bracketed token for a field value. It then hands
' the expression to GetMathResults and UpdateMathFieldResults, and refreshes the binding if any
' field changed.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Act.Framework
Imports Act.Framework.UI
Imports Com = Act.Framework.Companies
Imports Opp = Act.Framework.Opportunities
Imports Pro = Act.Framework.Projects
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Drawing.Imaging
Imports System.Xml
Imports wordapplication = Microsoft.Office.Interop.Word.Application
Imports wordDocument = Microsoft.Office.Interop.Word.Document
Imports Gallanex.Common.DocEngine


Partial Public Class frmSubEntityItemEditSmartNotes
    Inherits System.Windows.Forms.Form

#Region "Declarations"


#End Region

#Region "Events"

    ''' <summary>
    ''' Picks one of two print paths from the QuickPrintButton preference: the document engine
    ''' dialog when it is off, or a full-window capture sent to print preview when it is on.
    ''' </summary>
    Private Sub usrBtnPrint_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnPrintClick

        Try
            'Get the user's quick print preference (Broken NEW version)
            Dim bQuickPrint As Boolean = False
            Dim bQuickPrintLandscape As Boolean = False

            ' Missing preferences are first written as "FALSE", so later reads find a value. Any
            ' error in here is swallowed and leaves both flags False, which sends the click to the
            ' dialog path.
            Try
                'Check if the user has set the reg key. If tehya ren't then set to default of false 
                If PreferencesNetwork.GetValue("QuickPrintButton") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintButton", "FALSE")


                ' Only a stored value equal to "TRUE" turns quick print on; "FALSE" or any other
                ' text leaves it off.
                bQuickPrint = IIf(PreferencesNetwork.GetValue("QuickPrintButton") = "TRUE", True, False)

                'Check if landscape is set. 
                If PreferencesNetwork.GetValue("QuickPrintLandscape") = String.Empty Then PreferencesNetwork.SetValue("QuickPrintLandscape", "FALSE")

                bQuickPrintLandscape = IIf(PreferencesNetwork.GetValue("QuickPrintLandscape") = "TRUE", True, False)

            Catch ex As Exception
            End Try

            'Just in case there is an error with landscape, set it to false by default. This will stop theerrors popping up, even then tho there are no formatting issues

            If bQuickPrint = False Then

                ' The sub-entity list and its manager stay Nothing and are passed to the dialog
                ' that way.
                Dim entitySubEntities As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                Dim entitySubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                Dim entityContact As Act.Framework.Contacts.Contact = Nothing
                Dim entityCompany As Com.Company = Nothing
                Dim entityGroup As Act.Framework.Groups.Group = Nothing
                Dim entitiesContact As Act.Framework.Contacts.ContactList = Nothing
                Dim entityiesCompany As Com.CompanyList = Nothing
                Dim entityiesGroup As Act.Framework.Groups.GroupList = Nothing

                ' Each list is reduced to its first item. A list that is Nothing or empty leaves
                ' the matching variable Nothing; with two linked contacts, only the one at index 0
                ' is passed on.
                entitiesContact = EntityBindingSource.Current.GetContacts(Nothing)
                entityiesCompany = EntityBindingSource.Current.GetCompanies(Nothing)
                entityiesGroup = EntityBindingSource.Current.GetGroups(Nothing)

                If entitiesContact IsNot Nothing Then
                    If entitiesContact.Count > 0 Then
                        entityContact = entitiesContact(0)
                    End If
                End If

                If entityiesCompany IsNot Nothing Then
                    If entityiesCompany.Count > 0 Then
                        entityCompany = entityiesCompany(0)
                    End If
                End If

                If entityiesGroup IsNot Nothing Then
                    If entityiesGroup.Count > 0 Then
                        entityGroup = entityiesGroup(0)
                    End If
                End If


                Dim EntityRow As DataRow = Nothing

                ' A grid with no usable current row throws here, and the error is ignored so
                ' EntityRow simply stays Nothing.
                If EntityGridEx IsNot Nothing Then
                    Try
                        EntityRow = EntityGridEx.GetRow.DataRow.Row
                    Catch ex As Exception

                    End Try
                End If

                Dim frmDocEngine As New Gallanex.Common.DocEngine.frmDialogPrintEntity(HostFramework, EntityViewMode, EntityTabMode, 10, String.Empty, EntityRow, EntityBindingSource.Current, EntityManager, ParentEntityItem, ParentEntityManager, entitySubEntities, entitySubEntityManager, Nothing, Nothing, entityContact, entityCompany, entityGroup, PreferencesNetwork, Preferences_Entity, 0, 0, 0)
                ' ShowDialog blocks until the print dialog is closed.
                frmDocEngine.ShowDialog()

            Else

                ' Margins are in hundredths of an inch, so 30 gives 0.3 inch on each side.
                Dim margins As New System.Drawing.Printing.Margins(30, 30, 30, 30)

                Me.PrintForm1.PrinterSettings.DefaultPageSettings.Margins = margins

                ' The capture goes to a print preview window instead of straight to the printer.
                Me.PrintForm1.PrintAction = Printing.PrintAction.PrintToPreview
                Me.PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = bQuickPrintLandscape

                ' The nav bar and designer toolbar are hidden so they do not appear in the printed
                ' image.
                Me.usrPanelNavBar.Visible = False
                Me.usrPanelNavBar.Visible = False
                'Hide the the designer toolbar
                If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                    ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = False
                End If
                ' The back colour is saved so the Finally block can put it back after the white
                ' print background.
                Dim colThisBackColor As System.Drawing.Color = Me.BackColor
                Me.BackColor = Color.White
                ' Lets the form repaint with the hidden controls and white background before the
                ' window is captured.
                Application.DoEvents()

                Try
                    ' The Finally below restores the form even if this print call throws.
                    Me.PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.FullWindow)
                Finally
                    'Reunhide 
                    If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) IsNot Nothing Then
                        ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me).Visible = True
                    End If

                    ' Restores what was hidden and the original back colour once the capture has
                    ' been taken, also when printing fails.
                    Me.usrPanelNavBar.Visible = True
                    Me.BackColor = colThisBackColor
                End Try


            End If

        Catch ex As Exception
            ' Print failures are only logged; the user sees no message.
            LogError.Write(ex, "usrPanelNavBar_BtnPrintClick")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the parent record named by the current record's ParentEntityID and ParentEntityName
    ''' fields. If either is empty it shows a message instead.
    ''' </summary>
    Private Sub usrBtnOpenParent_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnOpenParentClick

        Try

            Dim sParentEntityGUID As String = String.Empty
            Dim sParentEntityName As String = String.Empty

            'Get the parent entity GUID
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                ' The descriptor lookup and GetValue run again here, because the check above does
                ' not keep the value.
                sParentEntityGUID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager).GetValue(EntityBindingSource.Current).ToString
            End If

            'Get the parent entity name
            If CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current) IsNot Nothing Then
                sParentEntityName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager).GetValue(EntityBindingSource.Current)
            End If

            'check that a parent has been set.
            If sParentEntityGUID = String.Empty Or sParentEntityName = String.Empty Then

                MessageBox.Show("This record is not attached to a parent.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                ' The entity name picks the manager, and the GUID picks the record within it.
                Dim PEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, sParentEntityName)

                ' Text that is not a valid GUID makes this constructor throw, and the outer Catch
                ' logs it.
                Dim ParentGuid As Guid = New Guid(sParentEntityGUID)

                Dim EntityItem As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(ParentGuid, PEntityManager)

                ' If no record has that GUID, nothing is opened and nothing is shown.
                If EntityItem IsNot Nothing Then
                    CustomSubEntity.SubEntityItemEdit(Me.HostFramework, EntityViewMode, EntityTabMode, EntityItem, Nothing, PEntityManager)
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "usrBtnOpenParent_Click")
        End Try

    End Sub

    Private Sub usrBtnDesigner_Click(sender As Object, e As EventArgs) Handles usrPanelNavBar.BtnDesignerClick

        OpenDesigner()
    End Sub

#End Region

#Region "Calculate Math functions"


    ''' <summary>
    ''' Runs every active formula for this entity in OrderID order. A formula is skipped when its
    ''' override field's value is true. Otherwise each [Table.Field] token is replaced by a value
    ''' from a contact, the current record or the parent record, and the resulting expression goes
    ''' to GetMathResults and UpdateMathFieldResults.
    ''' </summary>
    Public Sub CalculateMathFunctions()

        Dim dRow() As DataRow
        Dim dRow1 As DataRow
        Dim objresult As Object
        Dim ds1 As Object
        Dim ds2 As DataSet
        Dim bUpdated As Boolean
        Dim iRow As Integer
        Dim bFormulaPassed As Boolean
        Dim fb As CustomEntityFieldDescriptor
        Dim OverRideField As String

        Try

            ' The file name comes from EntityName. For an entity named ORDERS the shared file is
            ' ORDERS.MathFunctions.xml.
            ds2 = PreferencesNetwork.GetMathFunctionsDataSet(PreferencesNetwork.PreferenceFolderShared & EntityName & ".MathFunctions.xml")
            ' With no table loaded, the method returns without touching any field or the binding.
            If ds2.Tables.Count = 0 Then
                Exit Sub
            End If

            bUpdated = False
            ds1 = New DataSet
            ds1.Tables.Add(ds2.Tables(0).Clone)

            ' An empty filter selects every row, sorted ascending by OrderID, so formulas are
            ' handled in that order.
            dRow = ds2.Tables(0).Select("", "OrderID")

            For iRow = 0 To dRow.Length - 1

                dRow1 = dRow(iRow)

                If dRow1("Active") = True Then

                    bFormulaPassed = False
                    ' The override field is written in brackets, and only the text between the
                    ' first "[" and the first "]" is used. With no brackets the Substring call
                    ' throws, and sFieldName stays empty.
                    OverRideField = dRow1("OverRideField").ToString


                    Dim sFieldName As String = String.Empty

                    If OverRideField Is Nothing = False Then
                        Try
                            sFieldName = OverRideField.Substring(OverRideField.IndexOf("[") + 1, (OverRideField.IndexOf("]") - OverRideField.IndexOf("[")) - 1)
                        Catch ex As Exception

                        End Try
                    End If

                    ' If the override field exists and its value converts to True, the formula
                    ' below is skipped for this row.
                    fb = CustomSubEntity.GetFieldDescriptorByAlias(sFieldName, EntityManager)
                    If fb Is Nothing = False Then

                        Dim bError As Boolean = False

                        If bError = False Then
                            bFormulaPassed = CBool(fb.GetValue(EntityBindingSource.Current))
                        End If
                    End If

                    If bFormulaPassed = False Then

                        'Stage 1 get all expressions eg. [Activity.Rate],[Contact.Text1]
                        Dim strReturn As String = dRow1("Formula").ToUpper
                        ' bProceed goes False whenever a token cannot supply a real value, and it
                        ' is passed on to UpdateMathFieldResults.
                        Dim bProceed As Boolean = True
                        Dim iCount As Integer = 0

                        ' The loop ends when no "[" remains, or when the first bracketed token
                        ' cannot be cut out. Each pass has to replace that token, or the loop
                        ' never finishes.
                        While Not strReturn.IndexOf("[") = -1

                            Dim sCalculatedValue As String = String.Empty
                            Dim objresultExpr As Object = Nothing
                            Dim sFieldNameExpr As String = String.Empty

                            Try
                                ' Takes the first token only. In "[ACTIVITY.RATE]*[CONTACT.TEXT1]"
                                ' this gives "ACTIVITY.RATE".
                                sFieldNameExpr = strReturn.Substring(strReturn.IndexOf("[") + 1, (strReturn.IndexOf("]") - strReturn.IndexOf("[")) - 1)

                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & vbCr & vbCr & strReturn, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit While
                            End Try

                            'Remove the table name
                            Try
                                ' Keeps the text after the first dot, so "ACTIVITY.RATE" becomes
                                ' "RATE". With no dot, IndexOf returns -1 and the whole token is
                                ' kept.
                                sFieldNameExpr = sFieldNameExpr.Substring(sFieldNameExpr.IndexOf(".") + 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " & ex.Message & vbCr & vbCr & sFieldNameExpr, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try


                            'only get one at a time. 
                            'Get the actual table name to find a product match 

                            Dim sTableName As String = String.Empty

                            Try
                                ' Keeps the text before the last dot, so "ACTIVITY.RATE" gives
                                ' "ACTIVITY". With no dot, Substring(0, -1) throws, a message is
                                ' shown, and sTableName keeps the whole token.
                                sTableName = strReturn.Substring(strReturn.IndexOf("[") + 1, (strReturn.IndexOf("]") - strReturn.IndexOf("[")) - 1)
                                Try
                                    sTableName = sTableName.Substring(0, sTableName.LastIndexOf("."))
                                Catch ex As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & sTableName, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & vbCr & vbCr & sTableName, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim sFieldValue As String = String.Empty
                            Try
                                ' The full token text is used to rebuild "[...]" for Replace.
                                ' Replace swaps every copy of the token, so a field used twice in
                                ' a formula is resolved once.
                                sFieldValue = strReturn.Substring(strReturn.IndexOf("[") + 1, (strReturn.IndexOf("]") - strReturn.IndexOf("[")) - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & vbCr & vbCr & sFieldValue, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            ' The upper-cased table name is matched against the names that
                            ' ACTData.GetTableName returns for the contact, company and group
                            ' tables.
                            Select Case sTableName.ToUpper
                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)
                                    Dim fContact As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sFieldNameExpr, HostFramework)
                                    If Not fContact Is Nothing Then

                                        Dim EntityContacts As Act.Framework.Contacts.ContactList = EntityBindingSource.Current.getcontacts(Nothing)
                                        Dim EntityContact As Act.Framework.Contacts.Contact = Nothing


                                        ' A value is read only when exactly one contact is linked.
                                        ' With none, or with several (which also shows a warning),
                                        ' the value stays empty and becomes "0" below.
                                        Select Case EntityContacts.Count
                                            Case 0
                                                'Do nothing
                                            Case 1
                                                'ok
                                                If Not fContact.GetValue(EntityContacts(0)) Is Nothing Then
                                                    sCalculatedValue = Strings.StripNonNumeric(CStr(fContact.GetValue(EntityContacts(0))))
                                                Else
                                                    sCalculatedValue = "0"
                                                End If

                                            Case Else
                                                MessageBox.Show("There are multiple contacts attached. The math formula can not be run.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        End Select

                                        ' For a String, comparing with Nothing is the same as
                                        ' comparing with an empty string.
                                        If sCalculatedValue = Nothing Or sCalculatedValue = String.Empty Then
                                            sCalculatedValue = "0"
                                            bProceed = False
                                        End If

                                    Else
                                        bProceed = False
                                    End If

                                    strReturn = strReturn.Replace("[" & sFieldValue & "]", sCalculatedValue)

                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)
                                    ' Company tokens always become "0" and stop bProceed.
                                    sCalculatedValue = "0"
                                    bProceed = False
                                    strReturn = strReturn.Replace("[" & sFieldValue & "]", sCalculatedValue)

                                Case ACTData.GetTableName(ACTData.ACTTableName.TBL_GROUP)
                                    ' Group tokens get the same treatment as company tokens.
                                    sCalculatedValue = "0"
                                    bProceed = False
                                    strReturn = strReturn.Replace("[" & sFieldValue & "]", sCalculatedValue)
                                Case Else
                                    'must be a custom field. either from the main entity or a parent entity or 
                                    'Find the field name
                                    Dim bUseParentValue As Boolean = False
                                    ' Looks for the field on the current entity first. If it is
                                    ' not found, the table name minus its first five characters is
                                    ' used as the entity to search, so "XXXXXORDERS" looks in
                                    ' "ORDERS".
                                    Dim ExpressionFieldDesc As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(sFieldNameExpr, EntityManager)

                                    If ExpressionFieldDesc Is Nothing Then

                                        If sTableName.Length >= 5 Then
                                            ExpressionFieldDesc = CustomSubEntity.GetFieldDescriptorByAlias(HostFramework, sFieldNameExpr, sTableName.Substring(5))
                                            If Not ExpressionFieldDesc Is Nothing Then
                                                bUseParentValue = True
                                            End If
                                        End If
                                    End If

                                    If Not ExpressionFieldDesc Is Nothing Then


                                        ' A field found through the table name is read from
                                        ' ParentEntityItem, not from the current record.
                                        If bUseParentValue Then
                                            If Not ExpressionFieldDesc.GetValue(ParentEntityItem) Is Nothing Then
                                                sCalculatedValue = CStr(ExpressionFieldDesc.GetValue(ParentEntityItem))
                                            Else
                                                sCalculatedValue = "0"
                                            End If

                                        Else
                                            If Not ExpressionFieldDesc.GetValue(EntityBindingSource.Current) Is Nothing Then
                                                sCalculatedValue = CStr(ExpressionFieldDesc.GetValue(EntityBindingSource.Current))
                                            Else
                                                sCalculatedValue = "0"
                                            End If
                                        End If

                                        ' An empty value from either record becomes "0" and also
                                        ' stops bProceed.
                                        If sCalculatedValue = Nothing Or sCalculatedValue = String.Empty Then
                                            sCalculatedValue = "0"
                                            bProceed = False
                                        End If

                                    Else
                                        ' As a last try, the table name minus its first five
                                        ' characters is compared, ignoring case, with the parent
                                        ' manager's display name, and the field is then read from
                                        ' the parent record.
                                        If Not Me.ParentEntityManager Is Nothing Then

                                            If sTableName.Length >= 5 AndAlso sTableName.Substring(5).ToUpper = ParentEntityManager.ManagedEntity.DisplayName.ToUpper Then
                                                ExpressionFieldDesc = CustomSubEntity.GetFieldDescriptorByAlias(sFieldNameExpr, ParentEntityManager)
                                                If Not ExpressionFieldDesc Is Nothing AndAlso Not ExpressionFieldDesc.GetValue(ParentEntityItem) Is Nothing Then sCalculatedValue = CStr(ExpressionFieldDesc.GetValue(ParentEntityItem))
                                            End If

                                        End If

                                        ' Unlike the branches above, a failed lookup here leaves
                                        ' the value empty rather than "0".
                                        If sCalculatedValue = Nothing Or sCalculatedValue = String.Empty Then bProceed = False
                                    End If

                                    ' This runs even when no descriptor was found. In that case
                                    ' the token is replaced with an empty string, unless the parent
                                    ' entity supplied a value.
                                    strReturn = strReturn.Replace("[" & sFieldValue & "]", sCalculatedValue)

                            End Select

                        End While

                        Try
                            objresult = Nothing
                            ' The result of GetMathResults goes to UpdateMathFieldResults along
                            ' with bProceed. bUpdated stays True once any row reports an update.
                            objresult = GetMathResults(dRow1, strReturn)
                            bUpdated = UpdateMathFieldResults(dRow1, objresult, bProceed) Or bUpdated

                        Catch ex As Exception

                            ' Shows both the stored formula and the expression after substitution,
                            ' so the user can see which token gave a bad value.
                            MessageBox.Show("Error in formula." &
                                vbCr & vbCr & "Formula   :    " & dRow1("Formula").ToString &
                                vbCr & vbCr & "Expression:    " & strReturn, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Try

                    End If
                End If


            Next

            'needed for the product calculations
            If bUpdated Then
                ' ResetItem on the current position makes the bound controls read the current
                ' record again, so the written results appear.
                EntityBindingSource.ResetItem(EntityBindingSource.Position)
                bUpdated = False
            End If


        Catch ex As Exception
            ' Any other error ends the whole run and is only logged; formulas already processed
            ' keep their results.
            LogError.Write(ex, "CalculateMathFunctions")
        End Try

    End Sub

#End Region

End Class
