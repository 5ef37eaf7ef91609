' A button that, when clicked, opens a picker for the record type named by LinkedTable and copies
' values from the chosen record into the record currently held by EntityBindingSource.
' LinkedFields lists the field pairs to copy. Each source value is read through the matching
' framework field descriptor, or a data-row column for products. Each value is written through
' EntityManager or through the hosting form's own SetValue. The host must assign HostApplication,
' HostFramework, EntityManager and EntityBindingSource before a click, because the populate
' routines rely on them. After copying, the current item is reset so bound editors redisplay, and
' on the products and custom-table paths the form's calculations can then run.
Imports System.ComponentModel
Imports Act.Framework.ActFramework

Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Certifications
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.UserDefinedFields
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.UI.Core
Imports Act.UI
Imports Act.UI.ButtonBar

Imports DevExpress.XtraEditors

Imports Gallanex.Common.Utilities

Namespace CustomControls
    ''' <summary>
    ''' The toolbox icon is taken from the standard Button type.
    ''' </summary>
    <ToolboxBitmap(GetType(Button))> _
    Public Class LinkContactFields
        Inherits Button

        ''' <summary>
        ''' Fixed at Running and passed to the product selection form; nothing in this class
        ''' reassigns it.
        ''' </summary>
        Private ApplicationMode As Utilities.GallanexEnumorators.ApplicationMode = Utilities.GallanexEnumorators.ApplicationMode.Running

#Region " Public Properites "
        ''' <summary>
        ''' Backing fields for the designer properties below. All start empty, and an empty
        ''' _buttontext makes ButtonText derive a default caption.
        ''' </summary>
        Private _LinkedTable As String = String.Empty
        Private _LinkedFields As String = String.Empty
        Private _buttontext As String = String.Empty

        ''' <summary>
        ''' A semicolon-separated list of Source:Destination pairs, parsed again on each click. For
        ''' "CONTACTID:Field1;Phone:Field2", the contact ID is copied into Field1 and the Phone
        ''' value into Field2. Entries without a colon, such as the empty one left by a trailing
        ''' semicolon, are skipped. In an entry like "a:b:c", only a and b are used.
        ''' </summary>
        <Category("Custom")> _
        <Browsable(True)> _
        <Description("Set the field to link to")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property LinkedFields() As String
            Get
                Return Me._LinkedFields
            End Get
            Set(ByVal value As String)
                Me._LinkedFields = value
            End Set
        End Property

        ''' <summary>
        ''' A read-only alias that returns the same value as LinkedTable.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTLookupTable() As String
            Get
                Return Me.LinkedTable
            End Get
        End Property

        ''' <summary>
        ''' The record type to pick from. btn_Click compares it case-insensitively against Company,
        ''' Contact, Group, Opportunity and Products. Any other value, including empty, is treated
        ''' as the name of a custom table. The constructor starts it at Contact.
        ''' </summary>
        <Category("Custom")> _
        <Browsable(True)> _
        <Description("Set the linked table to pull the fields from")> _
        <TypeConverter(GetType(ACTLinkTableList))> _
        Public Property LinkedTable() As String
            Get
                Return Me._LinkedTable
            End Get
            Set(ByVal value As String)
                Me._LinkedTable = value
            End Set
        End Property

        ''' <summary>
        ''' When True, PopulateFieldsFromCustomTable calls RunMath after copying. The products path
        ''' runs the form's calculations whether or not this is set.
        ''' </summary>
        <Category("Custom")> _
        <Browsable(True)> _
        <Description("Run all math functions after selecting."), DefaultValue(True)> _
        Public Property RunMathOnClick() As Boolean
            Get
                Return Me._RunMathOnClick
            End Get
            Set(ByVal value As Boolean)
                Me._RunMathOnClick = value
            End Set
        End Property
        Private _RunMathOnClick As Boolean = True

#Region " Button Text Properties "

        ''' <summary>
        ''' Returns the constant name Text, the control property that ButtonText writes.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' The caption shown on the button, kept in _buttontext with Text updated alongside it.
        ''' </summary>
        <Browsable(True)> _
        <Description("The text on the button.")> _
        <Category("Custom")> _
        Public Property ButtonText() As String
            Get
                ' With no stored caption, the getter picks a default from the prefix of Text and
                ' also writes that default into Text. For example, the constructor's Text of
                ' Lookup Contacts matches neither prefix, so Open Pick List is returned. Because
                ' _buttontext stays empty, this check repeats on every read.
                If (_buttontext = String.Empty) Then
                    If (Me.Text.StartsWith("LinkContactFields")) Then
                        Me.Text = "Contacts Pick List"
                        Return "Contacts Pick List"
                    ElseIf (Me.Text.StartsWith("LinkCompanyFields")) Then
                        Me.Text = "Company Pick List"
                        Return "Company Pick List"
                    Else
                        Me.Text = "Open Pick List"
                        Return "Open Pick List"
                    End If
                Else
                    Return _buttontext
                End If
            End Get
            Set(ByVal value As String)
                ' An empty value is ignored, so once a caption is set it can't be cleared back to
                ' the derived default. Any other value updates both Text and the stored caption.
                If value = String.Empty Then
                Else
                    Me.Text = value
                    _buttontext = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' A flag backed by _RunDesignerWizard, True by default.
        ''' </summary>
        Public Property RunDesignerWizard As Boolean
            Get
                Return Me._RunDesignerWizard
            End Get
            Set(ByVal value As Boolean)
                Me._RunDesignerWizard = value
            End Set
        End Property
        ''' <summary>
        ''' Returns a fixed name paired with RunDesignerWizard.
        ''' </summary>
        Public ReadOnly Property RunDesignerWizardName As String
            Get
                Return "EditorLinkedFields"
            End Get
        End Property
        Dim _RunDesignerWizard As Boolean = True

#End Region
#End Region

#Region " Defaults "

        ''' <summary>
        ''' Sets designer defaults: Contact as the linked table and a 140 by 30 size. TabStop is
        ''' False, so keyboard navigation skips the button, and TabIndex 999 places it late in the
        ''' order if TabStop is turned on.
        ''' </summary>
        Public Sub New()
            Me.LinkedTable = "Contact"
            Me.Text = "Lookup Contacts"
            Me.UseVisualStyleBackColor = True
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Me.Width = 140
            Me.Height = 30
            Me.TabStop = False
            Me.TabIndex = 999

            If Me.DesignMode = True Then
                Me.SetStyle(ControlStyles.UserPaint, True)
            End If

            ' FlatStyle.System lets the operating system draw the button face.
            Me.FlatStyle = FlatStyle.System
        End Sub

#End Region

#Region " Private Functions "

        ''' <summary>
        ''' Handles if we can edit the control.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetVisibleControls()
            Me.Enabled = True
        End Sub


#End Region

#Region " Public Functions "

        ''' <summary>
        ''' Handles the Button's Click event.
        ''' </summary>
        ''' <param name="sender">Object that raised the event</param>
        ''' <param name="e">Event arguments</param>
        ''' <remarks></remarks>
        Public Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
            Try
                Dim ce As New CustomEventArgs

                If ce.Cancel = True Then Exit Sub

                ' Both sides are upper-cased, so contact, Contact and CONTACT all reach
                ' PopulateFieldsFromContact. Anything escaping a populate routine is logged under
                ' btn_Click rather than shown.
                Select Case (Me.LinkedTable).ToUpper
                    Case "Company".ToUpper
                        PopulateFieldsFromCompany()
                    Case "Contact".ToUpper
                        PopulateFieldsFromContact()
                    Case "Group".ToUpper
                        PopulateFieldsFromGroup()
                    Case "Opportunity".ToUpper
                        PopulateFieldsFromOpportunity()
                    Case "Products".ToUpper
                        PopulateFieldsFromProducts()
                    ' Unmatched names, including an empty LinkedTable, go to the custom table
                    ' path, which uses the name to find the source entity manager.
                    Case Else
                        PopulateFieldsFromCustomTable()
                End Select
            Catch ex As Exception
                LogError.Write(ex, "btn_Click")
            End Try
        End Sub

        ''' <summary>
        ''' Populates the fields with values from a contact record
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PopulateFieldsFromContact()
            ' Each entity routine has the same shape. It shows the picker modally, takes the first
            ' selected record and copies each mapped field. It then disposes the picker and resets
            ' the current item of EntityBindingSource so bound editors show the new values.
            Try
                ' The picker receives the contact table constant plus LinkedTable, and
                ' HostApplication is passed as the dialog owner.
                Dim frmContact As New Views.frmEntityPicker(HostApplication, HostFramework, ACTTableName.TBL_CONTACT, LinkedTable)
                If frmContact.ShowDialog(HostApplication) = DialogResult.OK Then
                    ' Only the first entry of the selection list is used, so a multi-record
                    ' selection copies from one record.
                    Dim c As Contact = frmContact.SelectedContactList(0)
                    If Not LinkedFields = String.Empty Then
                        ' LinkedFields is split again for each pair. Index 0 of the inner split is
                        ' the source field and index 1 the destination.
                        For i As Integer = 0 To Split(LinkedFields, ";").Length - 1
                            If Split(LinkedFields, ";")(i).ToString.Contains(":") = True Then
                                Dim DestinationField As String = Split(Split(LinkedFields, ";")(i), ":")(1)
                                Dim SourceField As String = Split(Split(LinkedFields, ";")(i), ":")(0)
                                ' Each pair has its own handler, so a bad field name shows a
                                ' message naming both fields and the loop moves on to the next
                                ' pair instead of abandoning the rest.
                                Try
                                    Dim value = String.Empty
                                    ' The exact string CONTACTID bypasses the descriptor lookup
                                    ' and copies the contact's ID as text. The comparison is
                                    ' case-sensitive.
                                    If SourceField = "CONTACTID" Then
                                        value = (c.ID.ToString)
                                    Else
                                        ' Any other name is resolved to a contact field descriptor
                                        ' through HostFramework and read from the picked contact.
                                        value = Contacts.GetContactFieldDescriptorByANY(SourceField, HostFramework).GetValue(c)
                                    End If
                                    ' The destination is resolved through EntityManager and
                                    ' written onto the binding source's current object.
                                    ' EntityManager and EntityBindingSource must therefore be set
                                    ' and a record must be current.
                                    CustomSubEntity.GetFieldDescriptorByANYString(DestinationField, EntityManager).SetValue(EntityBindingSource.Current, value)
                                Catch eX As Exception
                                    MessageBox.Show("Field was not linked. REASON: " & eX.Message & ControlChars.CrLf &
                                                    ControlChars.CrLf & "Source Field = " & SourceField &
                                                    ControlChars.CrLf & "Destination Field = " & DestinationField,
                                                    "Gallanex.UI.Impact", MessageBoxButtons.OK,
                                                    MessageBoxIcon.Exclamation)
                                End Try
                            End If
                        Next
                    End If
                    ' cleanupMemory is called only after an OK result.
                    frmContact.cleanupMemory()
                End If
                ' Dispose and the reset run whether the dialog was accepted or cancelled, so a
                ' cancelled pick still refreshes the current item.
                frmContact.Dispose()
                EntityBindingSource.ResetItem(EntityBindingSource.Position)
            Catch ex As Exception
                LogError.Write(ex, "PopulateFieldsFromContact")
            End Try
        End Sub

        ''' <summary>
        ''' Populates the fields with values from a company record
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PopulateFieldsFromCompany()
            Try
                ' Same flow as the contact routine, but with the company table constant and no
                ' special ID field.
                Dim frmCompany As New Views.frmEntityPicker(HostApplication, HostFramework, ACTTableName.TBL_COMPANY, LinkedTable)
                If frmCompany.ShowDialog(HostApplication) = DialogResult.OK Then
                    Dim c As Company = frmCompany.SelectedCompanyList(0)
                    If Not LinkedFields = String.Empty Then
                        For i As Integer = 0 To Split(LinkedFields, ";").Length - 1
                            If Split(LinkedFields, ";")(i).ToString.Contains(":") = True Then
                                Dim DestinationField As String = Split(Split(LinkedFields, ";")(i), ":")(1)
                                Dim SourceField As String = Split(Split(LinkedFields, ";")(i), ":")(0)
                                Try
                                    ' Reads the source through a company field descriptor looked
                                    ' up by name.
                                    Dim value = Companies.GetCompanyFieldDescriptorByANY(SourceField, HostFramework).GetValue(c)
                                    CustomSubEntity.GetFieldDescriptorByANYString(DestinationField, EntityManager).SetValue(EntityBindingSource.Current, value)
                                Catch eX As Exception
                                    MessageBox.Show("Field was not linked. REASON: " & eX.Message & ControlChars.CrLf &
                                                    ControlChars.CrLf & "Source Field = " & SourceField &
                                                    ControlChars.CrLf & "Destination Field = " & DestinationField, "Gallanex.UI.Impact", MessageBoxButtons.OK,
                                                MessageBoxIcon.Exclamation)
                                End Try
                            End If
                        Next
                    End If
                End If
                frmCompany.Dispose()
                EntityBindingSource.ResetItem(EntityBindingSource.Position)
            Catch ex As Exception
                LogError.Write(ex, "PopulateFieldsFromCompany")
            End Try
        End Sub

        ''' <summary>
        ''' Populates the fields with values from a group record
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PopulateFieldsFromGroup()
            Try
                Dim frmGroup As New Views.frmEntityPicker(HostApplication, HostFramework, ACTTableName.TBL_GROUP, LinkedTable)
                ' This picker and the opportunity picker are shown without an owner window, unlike
                ' the contact and company pickers.
                If frmGroup.ShowDialog = DialogResult.OK Then
                    Dim g As Group = frmGroup.SelectedGroupList(0)
                    If Not LinkedFields = String.Empty Then
                        For i As Integer = 0 To Split(LinkedFields, ";").Length - 1
                            If Split(LinkedFields, ";")(i).ToString.Contains(":") = True Then
                                Dim DestinationField As String = Split(Split(LinkedFields, ";")(i), ":")(1)
                                Dim SourceField As String = Split(Split(LinkedFields, ";")(i), ":")(0)
                                Try
                                    ' Group values come from a group field descriptor resolved
                                    ' through HostFramework.
                                    Dim value = Groups.GetGroupFieldDescriptorByANY(SourceField, HostFramework).GetValue(g)
                                    CustomSubEntity.GetFieldDescriptorByANYString(DestinationField, EntityManager).SetValue(EntityBindingSource.Current, value)

                                Catch eX As Exception
                                    MessageBox.Show("Field was not linked. REASON: " & eX.Message & ControlChars.CrLf &
                                                    ControlChars.CrLf & "Source Field = " & SourceField &
                                                    ControlChars.CrLf & "Destination Field = " & DestinationField, "Gallanex.UI.Impact", MessageBoxButtons.OK,
                                                MessageBoxIcon.Exclamation)
                                End Try
                            End If
                        Next
                    End If
                End If
                frmGroup.Dispose()
                EntityBindingSource.ResetItem(EntityBindingSource.Position)
            Catch ex As Exception
                LogError.Write(ex, "PopulateFieldsFromGroups")
            End Try
        End Sub

        ''' <summary>
        ''' Populates the fields with values from an opportunity record
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PopulateFieldsFromOpportunity()
            Try
                Dim frmOpportunity As New Views.frmEntityPicker(HostApplication, HostFramework, ACTTableName.TBL_OPPORTUNITY, LinkedTable)
                If frmOpportunity.ShowDialog = DialogResult.OK Then
                    Dim o As Opportunity = frmOpportunity.SelectedOpportunityList(0)
                    If Not LinkedFields = String.Empty Then
                        For i As Integer = 0 To Split(LinkedFields, ";").Length - 1
                            If Split(LinkedFields, ";")(i).ToString.Contains(":") = True Then
                                Dim DestinationField As String = Split(Split(LinkedFields, ";")(i), ":")(1)
                                Dim SourceField As String = Split(Split(LinkedFields, ";")(i), ":")(0)
                                Try
                                    ' The opportunity lookup takes the framework first and the
                                    ' field name second, the reverse of the other entity helpers.
                                    Dim value = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, SourceField).GetValue(o)
                                    CustomSubEntity.GetFieldDescriptorByANYString(DestinationField, EntityManager).SetValue(EntityBindingSource.Current, value)
                                Catch eX As Exception
                                    MessageBox.Show("Field was not linked. REASON: " & eX.Message & ControlChars.CrLf &
                                                    ControlChars.CrLf & "Source Field = " & SourceField &
                                                    ControlChars.CrLf & "Destination Field = " & DestinationField, "Gallanex.UI.Impact", MessageBoxButtons.OK,
                                                MessageBoxIcon.Exclamation)
                                End Try
                            End If
                        Next
                    End If
                End If
                frmOpportunity.Dispose()
                EntityBindingSource.ResetItem(EntityBindingSource.Position)
            Catch ex As Exception
                LogError.Write(ex, "PopulateFieldsFromOpportunity")
            End Try
        End Sub

        ''' <summary>
        ''' Populates fields with values from a product record.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PopulateFieldsFromProducts()
            ' Products don't use the entity picker. A product selection form returns a data row,
            ' and the mapped source fields are its column names.
            Try
                ' create a preference object to set all the views/fields we want displayed for the user
                Dim strProductPath As String = String.Empty
                ' Without a logged-on framework, the preferences get an empty workgroup path and
                ' the database name _Startup. Once logged on, both come from the current workgroup
                ' and database.
                Dim strProductDatabaseName As String = "_Startup"
                If HostFramework.IsLoggedOn Then
                    strProductPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    strProductDatabaseName = HostFramework.CurrentDatabase
                End If
                ' The preferences are tied to a view folder under the user's Personal folder and
                ' the product view name. The database name is set again after construction.
                Dim _ProductPreferances As Preferences_View = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.Views.Product_ServiceList\", strProductPath, strProductDatabaseName, "Product_Service")
                _ProductPreferances.CurrentDatabaseName = strProductDatabaseName

                ' The product form receives no entity, the preferences built above, 0 and the
                ' Running application mode.
                Dim frmProduct As New Views.frmSetProducts(HostApplication, HostFramework, Nothing, _ProductPreferances, 0, ApplicationMode)
                If frmProduct.ShowDialog = DialogResult.OK Then


                    ' RowSelected can be Nothing even after OK. In that case no fields are copied
                    ' and no calculations run.
                    Dim selectedDR As DataRowView = frmProduct.RowSelected

                    If Not selectedDR Is Nothing Then
                        If Not LinkedFields = String.Empty Then
                            For i As Integer = 0 To Split(LinkedFields, ";").Length - 1
                                If Split(LinkedFields, ";")(i).ToString.Contains(":") = True Then
                                    Dim DestinationField As String = Split(Split(LinkedFields, ";")(i), ":")(1)
                                    Dim SourceField As String = Split(Split(LinkedFields, ";")(i), ":")(0)
                                    Try
                                        ' Where a value goes depends on the form hosting this
                                        ' button. Under the form type tested next, the value goes
                                        ' through that form's SetValue. When the button has no
                                        ' form at all, it is written through EntityManager. Under
                                        ' any other form type, this pair is left unchanged.
                                        If (Me.FindForm Is Nothing) = False Then
                                            If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanexProducts Then
                                                'ok, we are setting the value from within frmsubentity
                                                Dim datavalue = String.Empty

                                                Try
                                                    ' The column is first looked up by the exact source
                                                    ' name. If that throws, the lookup is retried with
                                                    ' every occurrence of "Product " removed, so a
                                                    ' source of "Product Name" falls back to a column
                                                    ' called Name.
                                                    datavalue = Convert.ToString(frmProduct.RowSelected.Row.Item(SourceField))
                                                Catch ex As Exception
                                                    datavalue = Convert.ToString(frmProduct.RowSelected.Row.Item(SourceField.Replace("Product ", "")))
                                                End Try


                                                ' The form itself is passed as the first argument,
                                                ' along with the destination name and the text
                                                ' value.
                                                CType(Me.FindForm, frmSubEntityItemEditGallanexProducts).SetValue(Me.FindForm, DestinationField, datavalue)
                                            End If
                                        Else
                                            ' With no hosting form, the column value is converted
                                            ' to text and written through EntityManager to the
                                            ' current record.
                                            Dim value = Convert.ToString(frmProduct.RowSelected.Row.Item(SourceField))
                                            CustomSubEntity.GetFieldDescriptorByANYString(DestinationField, EntityManager).SetValue(EntityBindingSource.Current, value)
                                        End If

                                    Catch eX As Exception
                                        MessageBox.Show("Field was not linked. REASON: " & eX.Message & ControlChars.CrLf &
                                                        ControlChars.CrLf & "Source Field = " & SourceField &
                                                        ControlChars.CrLf & "Destination Field = " & DestinationField, "Gallanex.UI.Impact", MessageBoxButtons.OK,
                                                                          MessageBoxIcon.Exclamation)
                                    End Try
                                End If
                            Next
                            ' The null check lets this step pass when no binding source was
                            ' assigned.
                            If Not EntityBindingSource Is Nothing Then EntityBindingSource.ResetItem(EntityBindingSource.Position)
                            ' Calculations run with -1 after the copy loop, only when LinkedFields
                            ' is non-empty and a row was selected, and regardless of
                            ' RunMathOnClick. A form of any other type is cast to the general edit
                            ' form type; if that cast fails, the outer handler logs the exception.
                            If (Me.FindForm Is Nothing) = False Then
                                If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanexProducts Then
                                    CType(Me.FindForm, frmSubEntityItemEditGallanexProducts).CalculateMathFunctions(-1)
                                Else
                                    CType(Me.FindForm, frmSubEntityItemEditGallanex).CalculateMathFunctions(-1)
                                End If
                            End If
                        End If
                    End If
                End If
                ' Disposed whether or not OK was chosen.
                frmProduct.Dispose()


            Catch ex As Exception
                LogError.Write(ex, "PopulateFieldsFromContact")
            End Try
        End Sub

        ''' <summary>
        ''' Populates the fields with values from a custom entity.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub PopulateFieldsFromCustomTable()
            Try
                ' The picker opens for the custom table type, with LinkedTable naming which custom
                ' entity to list. The host is cast to Form to act as owner.
                Dim frmCustomRecord As New Views.frmEntityPicker(HostApplication, HostFramework, ACTTableName.TBL_CUSTOM, LinkedTable)
                If frmCustomRecord.ShowDialog(CType(HostApplication, Form)) = DialogResult.OK Then

                    ' Only the first picked record is copied.
                    Dim c As CustomEntity = frmCustomRecord.SelectedEntityList(0)

                    ' A separate manager for the source entity, found by LinkedTable, is needed
                    ' because EntityManager resolves destination names, not fields of the picked
                    ' record.
                    Dim sourceEM As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(HostFramework, LinkedTable)

                    If Not LinkedFields = String.Empty Then
                        For i As Integer = 0 To Split(LinkedFields, ";").Length - 1
                            If Split(LinkedFields, ";")(i).ToString.Contains(":") = True Then
                                Dim DestinationField As String = Split(Split(LinkedFields, ";")(i), ":")(1)
                                Dim SourceField As String = Split(Split(LinkedFields, ";")(i), ":")(0)
                                Try
                                    ' The source value keeps its original type here, unlike the
                                    ' products path, which converts to text.
                                    Dim value = CustomSubEntity.GetFieldDescriptorByANYString(SourceField, sourceEM).GetValue(c)
                                    ' Under the products edit form type, the value goes through
                                    ' that form's SetValue. Under any other form, or no form, it
                                    ' is written through EntityManager to the current record.
                                    If (Me.FindForm Is Nothing) = False Then
                                        If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanexProducts Then
                                            'ok, we are setting the value from within frmsubentity
                                            CType(Me.FindForm, frmSubEntityItemEditGallanexProducts).SetValue(Me.FindForm, DestinationField, value)
                                        Else
                                            CustomSubEntity.GetFieldDescriptorByANYString(DestinationField, EntityManager).SetValue(EntityBindingSource.Current, value)
                                        End If
                                    Else
                                        CustomSubEntity.GetFieldDescriptorByANYString(DestinationField, EntityManager).SetValue(EntityBindingSource.Current, value)
                                    End If
                                Catch eX As Exception
                                    MessageBox.Show("Field was not linked. REASON: " & eX.Message & ControlChars.CrLf &
                                                    ControlChars.CrLf & "Source Field = " & SourceField &
                                                    ControlChars.CrLf & "Destination Field = " & DestinationField,
                                                    "Gallanex.UI.Impact", MessageBoxButtons.OK,
                                                    MessageBoxIcon.Exclamation)
                                End Try
                            End If
                        Next
                    End If

                    ' The reset and RunMath happen only after an OK result, before the picker is
                    ' disposed.
                    If Not EntityBindingSource Is Nothing Then EntityBindingSource.ResetItem(EntityBindingSource.Position)

                    ' RunMath applies the stored calculation definitions for EntityName to the
                    ' current record.
                    If RunMathOnClick = True Then
                        RunMath()
                    End If
                End If
                frmCustomRecord.Dispose()
            Catch ex As Exception
                LogError.Write(ex, "PopulateFieldsFromContact")
            End Try
        End Sub

#End Region


#Region " Math Functions "

        ''' <summary>
        ''' Loads calculation definitions from a mathfunctions.xml file kept in a folder named after
        ''' EntityName under the workgroup's supplemental path. It applies each active definition to
        ''' the current record in OrderID order. If the file is missing, only the cursor changes.
        ''' EntityName, EntityManager and EntityBindingSource must be set.
        ''' </summary>
        Private Sub RunMath()
            Try
                ' The wait cursor is set back to default at the end of the try block.
                Cursor.Current = Cursors.WaitCursor

                Dim ops As DataSet = New DataSet

                If System.IO.File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityName & "\mathfunctions.xml") = True Then
                    Dim strMathPath As String = String.Empty
                    ' Same fallback as the products path: an empty path and _Startup until the
                    ' framework is logged on.
                    Dim strMathDatabaseName As String = "_Startup"
                    If HostFramework.IsLoggedOn Then
                        strMathPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                        strMathDatabaseName = HostFramework.CurrentDatabase
                    End If

                    Dim MathPreferances As Preferences_Impact
                    ' A failure building the preferences is rethrown to the outer handler, which
                    ' logs it under RunMath and skips every calculation.
                    Try
                        MathPreferances = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V11\Gallanex.UI.Toolkit\", strMathPath, strMathDatabaseName)
                        MathPreferances.CurrentDatabaseName = strMathDatabaseName
                    Catch ex As Exception
                        Throw ex
                    End Try

                    ' The file is read into a DataSet, and only its first table is used.
                    ops.ReadXml(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityName & "\mathfunctions.xml")

                    Dim rows() As DataRow

                    ' The empty filter keeps every row, and the sort string orders them by OrderID
                    ' ascending. For OrderID values 3, 1 and 2, the rows run as 1, 2, 3.
                    rows = ops.Tables(0).Select("", "OrderID")

                    For i As Integer = 0 To rows.Length - 1
                        Dim dr As DataRow = rows(i)
                        ' Inactive rows are skipped. Each active row is passed with the current
                        ' record, the destination manager, the custom table constant, the hosting
                        ' form and the preferences, with the remaining arguments left as Nothing.
                        If dr.Item("Active") = True Then 'only process rows designated as active
                            Math.CalculateMathRow(HostApplication, HostFramework, dr, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTTableName.TBL_CUSTOM, Me.FindForm, MathPreferances)
                        End If
                    Next
                End If

                Cursor.Current = Cursors.Default
            Catch ex As Exception
                LogError.Write(ex, "RunMath")
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' State for the shared control properties below. Setting them doesn't change the button's
        ''' own Enabled or Visible.
        ''' </summary>
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty


#Region " Shared Custom control Functions "

        <Browsable(False)>
        Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                ' Setting False copies the parent's back color, so the button must already have a
                ' Parent; True sets white. Only the color changes, followed by a repaint.
                _isEnabled = value
                If value = False Then
                    Me.BackColor = Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)>
        Public Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                ' The value is stored and the control repainted; Visible itself is not touched.
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <Browsable(True)>
        <Category("Custom")>
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                ' The text is stored and the control repainted; no ToolTip component is attached
                ' here.
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

#End Region

#Region " ACT! Data Binding "


        ''' <summary>
        ''' The entity name RunMath uses to build the folder path of the mathfunctions file.
        ''' </summary>
        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property
        Dim _EntityName As String = String.Empty

        ''' <summary>
        ''' EntityDisplayName reads DisplayName from this descriptor, so the descriptor must be
        ''' assigned first.
        ''' </summary>
        <Browsable(True)>
        Public Property EntityDescriptor As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        Private _EntityDescriptor As CustomEntityDescriptor

        ''' <summary>
        ''' Supplies the current record that the populate routines and RunMath write into.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                _EntityBindingSource = value
            End Set
        End Property

        ''' <summary>
        ''' The destination manager used to resolve destination field names. Assigning a non-null
        ''' value runs RefreshUI, which enables the button.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If (value Is Nothing) = False Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

        <Browsable(False)>
        Public Property EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManagerLookup
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerLookup = value
            End Set
        End Property


        <Browsable(False)>
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityListLookup
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityListLookup = value
            End Set
        End Property

        ''' <summary>
        ''' Throws if EntityDescriptor is Nothing.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)>
        Public Property EntityIcon As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Icon)
                _EntityIcon = value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityBitMap As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        Dim _EntityBindingSource As BindingSource
        Dim _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Dim _EntityIcon As Icon
        Dim _EntityBitMap As Bitmap
        Dim _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Dim _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)

        Dim _HostFramework As ActFramework
        Dim _HostApplication As Object

        ''' <summary>
        ''' Assigning Nothing while a binding source is set detaches EntityChanged from that
        ''' source's CurrentItemChanged event.
        ''' </summary>
        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                If (value Is Nothing) And (_EntityBindingSource IsNot Nothing) Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        ''' <summary>
        ''' Typed as Object. It is passed as the dialog owner and to the pickers, and the custom
        ''' table path casts it to Form, so a Form is needed there.
        ''' </summary>
        <Browsable(False)>
        Public Property HostApplication As Object
            Get
                Return _HostApplication
            End Get
            Set(ByVal value As Object)
                _HostApplication = value
            End Set
        End Property

#End Region
        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub


        ''' <summary>
        ''' Handles setting any visible fields on the host framework.
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <remarks></remarks>
        Private Sub RefreshUI(sender As Object)
            ' Returns early until EntityManager is set; otherwise it only enables the button.
            ' Errors are logged with LinkedTable in the message.
            Try

                If EntityManager Is Nothing = True Then Exit Sub

                'programatically set values here:
                Me.Enabled = True
            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & LinkedTable)
            End Try
        End Sub

        ''' <summary>
        ''' Called by the BindingSource when the Current object changes. 
        ''' </summary>
        ''' <param name="sender"></param>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Private Sub EntityChanged(sender As Object, e As EventArgs)
            ' Gives RefreshUI the event-handler signature that CurrentItemChanged requires.
            RefreshUI(sender)
        End Sub
    End Class

End Namespace
