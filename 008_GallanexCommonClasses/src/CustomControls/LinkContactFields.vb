' A button for a form that edits a bound sub-entity record. A click opens a picker for a contact,
' company, group, opportunity, product or custom-entity record, then copies chosen fields from the
' pick into the binding source's current item. LinkedTable picks the table, and LinkedFields, a
' semicolon list of read:write pairs, says which fields to copy. The host must first set
' HostApplication, HostFramework, EntityManager and EntityBindingSource, because the populate
' routines pass them on or write through them. After copying, the current item is re-read by bound
' controls, and product or custom picks may rerun the form's math functions.
Imports Act.UI, Act.Framework, Act.Framework.Contacts, Gallanex.common.views, Gallanex.Common.classes.ACTData, Act.Framework.CustomEntities, Gallanex.common.utilities, System.Windows.Forms, System.Drawing.Design, System.ComponentModel, System.IO, Act.Framework.Groups
Namespace CustomControls
''' <summary>
''' Derives from Button, so it keeps normal painting and focus behaviour; all of its own work starts
''' from the Click handler further down.
''' </summary>
<ToolboxBitmap(GetType(Button))> _
Public Class LinkContactFields
    Inherits Button

    ''' <summary>
    ''' Defaults point at the contact table and keep the button out of keyboard tabbing (TabStop
    ''' False, TabIndex 999); properties the designer sets afterwards override these.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        Me.LinkedTable = "Contact"
        Me.Text = "Lookup Contacts"
        Me.UseVisualStyleBackColor = True
        Me.DialogResult = DialogResult.None
        Me.Width = 140
        Me.Height = 30
        Me.TabStop = False
        Me.TabIndex = 999

        If Me.DesignMode Then
            MyBase.SetStyle(ControlStyles.UserPaint, True)
        End If

        Me.FlatStyle = FlatStyle.System
    End Sub

    ''' <summary>
    ''' Only re-enables the button; visibility is not touched despite the name.
    ''' </summary>
    Sub SetVisibleControls()
        Me.Enabled = True
    End Sub


#Region "Properties for ACT value to pull from"

    ''' <summary>
    ''' Compared case-insensitively in btn_Click. Company, Contact, Group, Opportunity and Products
    ''' each get their own picker, and any other value is treated as a custom entity name.
    ''' </summary>
    Private _LinkedTable As String = String.Empty
    <Description("Set the linked table to pull the fields from"), Browsable(True), Category("Custom")> _
    <TypeConverter(GetType(ACTLinkTableList))> Public Property LinkedTable() As String
        Get
            Return _LinkedTable
        End Get
        Set(ByVal value As String)
            _LinkedTable = value
        End Set
    End Property


    ''' <summary>
    ''' Pairs are split on ";" and each pair on ":". The first segment is read from the picked
    ''' record and the second is written to the bound item. For "Phone:Work Phone;Notes", Phone is
    ''' read and Work Phone written, while Notes has no colon and is skipped. In "A:B:C" the C is
    ''' ignored.
    ''' </summary>
    Private _LinkedFields As String = String.Empty
    <Description("Set the field to link to"), Browsable(True), Category("Custom")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property LinkedFields() As String
        Get
            Return _LinkedFields
        End Get
        Set(ByVal value As String)
            _LinkedFields = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only mirror of LinkedTable, hidden from the property grid.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property ACTLookupTable() As String
        Get
            Return Me.LinkedTable
        End Get
    End Property

    ''' <summary>
    ''' Checked only after a custom-entity pick; product picks recalculate whether or not this is
    ''' set.
    ''' </summary>
    Private _RunMathOnClick As Boolean = True
    <Browsable(True), Category("Custom"), DefaultValue(True), Description("Run all math functions after selecting.")> _
    Public Property RunMathOnClick() As Boolean
        Get
            Return _RunMathOnClick
        End Get
        Set(ByVal value As Boolean)
            _RunMathOnClick = value
        End Set
    End Property

    ''' <summary>
    ''' Always the fixed name Text, whatever the control's state.
    ''' </summary>
    <Browsable(False)> Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "Text"
        End Get
    End Property
#End Region

    Private _buttontext As String = String.Empty
    <Description("The text on the button."), _
     Browsable(True), _
     Category("Custom")> _
    Public Property ButtonText() As String
        Get
            'if this is a design add then make default

            If _buttontext = String.Empty Then
                ' The getter has a side effect: while no text was stored, it rewrites Text from
                ' Text's current prefix. "LinkContactFields1" becomes "Contacts Pick List", while
                ' the constructor's "Lookup Contacts" matches neither prefix and becomes "Open
                ' Pick List".
                If Me.Text.StartsWith("LinkContactFields") Then
                    Me.Text = "Contacts Pick List"
                    Return "Contacts Pick List"
                ElseIf Me.Text.StartsWith("LinkCompanyFields") Then
                    Me.Text = "Company Pick List"
                    Return "Company Pick List"
                Else
                    Me.Text = "Open Pick List"
                    Return "Open Pick List"
                End If
            Else
                'otherwise return the variable
                Return _buttontext
            End If
        End Get
        Set(ByVal value As String)
            ' Empty values are ignored, so once set, ButtonText cannot be cleared back to the
            ' derived defaults.
            If value <> String.Empty Then
                Me.Text = value
                _buttontext = value
            End If
        End Set
    End Property


    Public Property RunDesignerWizard As Boolean = True

    ''' <summary>
    ''' Fixed editor name, returned regardless of RunDesignerWizard.
    ''' </summary>
    Public ReadOnly Property RunDesignerWizardName As String
        Get
            Return "EditorLinkedFields"
        End Get
    End Property

    ''' <summary>
    ''' NOT BROWSABLE
    ''' </summary>
    <Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Set(ByVal value As ActFramework)
            _HostFramework = value
            ' Clearing the framework while a binding source is set detaches EntityChanged, so
            ' later current-item changes no longer reach RefreshUI.
            If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
        Get
            Return _HostFramework
        End Get
    End Property
    Dim _HostFramework As ActFramework

    ''' <summary>
    ''' NOT BROWSABLE
    ''' </summary>
    <Browsable(False)> _
    Public Property HostApplication() As Object
        Set(ByVal value As Object)
            _HostApplication = value
        End Set
        Get
            Return _HostApplication
        End Get
    End Property
    Dim _HostApplication As Object

    ''' <summary>
    ''' TYPE CONVERTER - POPULATE WITH CUSTOM ENTITY LIST
    ''' </summary>
    <Category("ACT!")> _
    <Browsable(True)> _
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Set(ByVal value As String)
            _EntityName = value
        End Set
        Get
            Return _EntityName
        End Get
    End Property
    Dim _EntityName As String = String.Empty

    <Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
        Get
            Return _EntityDescriptor
        End Get
    End Property
    Dim _EntityDescriptor As CustomEntityDescriptor

    ''' <summary>
    ''' NOT BROWSABLE
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property
    Dim _EntityBindingSource As BindingSource

    ''' <summary>
    ''' NOT BROWSABLE
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' Setting a manager immediately runs RefreshUI, which enables the button; setting
            ' Nothing leaves Enabled as it was.
            If value IsNot Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
        Get
            Return _EntityManager
        End Get
    End Property
    Dim _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)


    ''' <summary>
    ''' NOT BROWSABLE
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityManagerLookup() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerLookup = value
        End Set
        Get
            Return _EntityManagerLookup
        End Get
    End Property
    Dim _EntityManagerLookup As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' NOT BROWSABLE
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
        Get
            Return _EntityList
        End Get
    End Property
    Dim _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' NOT BROWSABLE
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityListLookup() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityListLookup = value
        End Set
        Get
            Return _EntityListLookup
        End Get
    End Property
    Dim _EntityListLookup As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' NOT BROWSABLE
    ''' </summary>
    <browsable(false)> _
    Public ReadOnly Property [EntityDisplayName]() As String
        Get
            ' Needs EntityDescriptor to be set first; with none, reading this throws.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property

    ''' <summary>
    ''' NOT BROWSABLE
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Set(ByVal value As System.Drawing.Icon)
            _EntityIcon = value
        End Set
        Get
            Return _EntityIcon
        End Get
    End Property
    Dim _EntityIcon As System.Drawing.Icon

    ''' <summary>
    ''' NOT BROWSABLE
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
        Get
            Return _EntityBitMap
        End Get
    End Property
    Dim _EntityBitMap As System.Drawing.Bitmap


    ''' <summary>
    ''' Entry point for every pick. It routes on LinkedTable to one populate routine, and each
    ''' routine shows its picker, copies the LinkedFields pairs and refreshes the binding.
    ''' </summary>
    Public Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Try
            Dim args As New CustomEventArgs

            If Not args.Cancel Then

                ' Both sides are upper-cased, so "products", "PRODUCTS" and "Products" all reach
                ' the product picker.
                Select Case LinkedTable.ToUpper
                    Case "Company".ToUpper()
                        PopulateFieldsFromCompany()
                    Case "Contact".ToUpper
                        PopulateFieldsFromContact()
                    Case "Group".ToUpper
                        PopulateFieldsFromGroup()
                    Case "Opportunity".ToUpper
                        PopulateFieldsFromOpportunity()
                    Case "Products".ToUpper
                        PopulateFieldsFromProducts()
                    Case Else
                        ' Any unmatched name, including a misspelt built-in one such as
                        ' "Contacts", is passed on as a custom entity table name.
                        PopulateFieldsFromCustomTable()
                End Select

            End If

        Catch ex As Exception
            ' Each populate routine catches its own errors, so this mainly logs failures of the
            ' dispatch itself, such as a LinkedTable of Nothing failing on ToUpper.
            LogError.Write(ex, "btn_Click")
        End Try
    End Sub

    Private Sub PopulateFieldsFromContact()

        Try

            'show data picker
            'loop through linkedfields and populate the fields


            Dim f As New frmEntityPicker(Me.HostApplication, Me.HostFramework, ACTTableName.TBL_CONTACT, Me.LinkedTable)

            ' Only this picker is given HostApplication as its dialog owner; the other pickers are
            ' shown without one.
            If f.ShowDialog(Me.HostApplication) = DialogResult.OK Then
                ' Only the first selected contact is used; any further selections are ignored.
                Dim c As Contact = f.SelectedContactList(0)

                If Me.LinkedFields <> String.Empty Then


                    ' An empty map was excluded just above, so at least one segment exists here;
                    ' the string is split again on each pass.
                    For i = 0 To Split(Me.LinkedFields, ";").Length - 1
                        If Split(Me.LinkedFields, ";")(i).ToString.Contains(":") Then

                            Dim sourcefield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(1)
                            Dim destinationfield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(0)

                            Dim rowValue As Object
                            Try
                                'get value from ACT
                                If destinationfield = "CONTACTID" Then
                                    ' CONTACTID is not a field lookup; it copies the picked
                                    ' contact's ID as a string.
                                    rowValue = c.ID.ToString
                                Else
                                    ' Any other name is resolved against the framework's contact
                                    ' fields, and the untyped value goes straight into the
                                    ' destination field.
                                    rowValue = GetContactFieldDescriptorByANY(destinationfield, Me.HostFramework).GetValue(c)
                                End If

                                'now write value
                                GetFieldDescriptorByANYString(sourcefield, Me.EntityManager).SetValue(Me.EntityBindingSource.Current, rowValue)
                            Catch ex As Exception
                                ' A failed pair only shows a message; the loop carries on, so the
                                ' other pairs are still copied.
                                MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & destinationfield & vbCr & "Destination Field = " & sourcefield, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try

                        End If
                    Next

                End If
            End If
            ' Dispose is reached for both OK and Cancel, but is skipped if an exception escapes to
            ' the outer catch.
            f.Dispose()

            ' Runs whatever the dialog result, making bound controls re-read the current item.
            ' With no binding source this throws and the outer catch logs it.
            Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)

        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromContact")

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the contact routine, except that there is no CONTACTID case and field names are
    ''' resolved against company fields.
    ''' </summary>
    Private Sub PopulateFieldsFromCompany()

        Try

            'show data picker
            'loop through linkedfields and populate the fields


            Dim f As New frmEntityPicker(Me.HostApplication, Me.HostFramework, ACTTableName.TBL_COMPANY, Me.LinkedTable)

            If f.ShowDialog() = DialogResult.OK Then
                ' Only the first selected company is used.
                Dim c As Companies.Company = f.SelectedCompanyList(0)

                If Me.LinkedFields <> String.Empty Then


                    For i = 0 To Split(Me.LinkedFields, ";").Length - 1
                        If Split(Me.LinkedFields, ";")(i).ToString.Contains(":") Then

                            Dim sourcefield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(1)
                            Dim destinationfield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(0)

                            Dim rowValue As Object
                            Try
                                'get value from ACT
                                rowValue = GetCompanyFieldDescriptorByANY(destinationfield, Me.HostFramework).GetValue(c)

                                'now write value
                                GetFieldDescriptorByANYString(sourcefield, Me.EntityManager).SetValue(Me.EntityBindingSource.Current, rowValue)
                            Catch ex As Exception
                                MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & destinationfield & vbCr & "Destination Field = " & sourcefield, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try

                        End If
                    Next

                End If
            End If
            f.Dispose()

            Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)

        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromCompany")

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the contact routine, with field names resolved against group fields and only
    ''' the first selected group used.
    ''' </summary>
    Private Sub PopulateFieldsFromGroup()

        Try

            'show data picker
            'loop through linkedfields and populate the fields


            Dim f As New frmEntityPicker(Me.HostApplication, Me.HostFramework, ACTTableName.TBL_GROUP, Me.LinkedTable)

            If f.ShowDialog() = DialogResult.OK Then
                Dim _group As Group = f.SelectedGroupList(0)

                If Me.LinkedFields <> String.Empty Then


                    For i = 0 To Split(Me.LinkedFields, ";").Length - 1
                        If Split(Me.LinkedFields, ";")(i).ToString.Contains(":") Then

                            Dim sourcefield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(1)
                            Dim destinationfield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(0)

                            Dim rowValue As Object
                            Try
                                'get value from ACT
                                rowValue = GetGroupFieldDescriptorByANY(destinationfield, Me.HostFramework).GetValue(_group)

                                'now write value
                                GetFieldDescriptorByANYString(sourcefield, Me.EntityManager).SetValue(Me.EntityBindingSource.Current, rowValue)
                            Catch ex As Exception
                                MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & destinationfield & vbCr & "Destination Field = " & sourcefield, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try

                        End If
                    Next

                End If
            End If
            f.Dispose()

            Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)

        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromGroups")

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the contact routine, using opportunity fields and the first selected
    ''' opportunity.
    ''' </summary>
    Private Sub PopulateFieldsFromOpportunity()

        Try

            'show data picker
            'loop through linkedfields and populate the fields


            Dim f As New frmEntityPicker(Me.HostApplication, Me.HostFramework, ACTTableName.TBL_OPPORTUNITY, Me.LinkedTable)

            If f.ShowDialog() = DialogResult.OK Then
                ' The lookup helper below takes the framework first and the field name second, the
                ' reverse of the other routines' helpers.
                Dim _opportunity As Opportunities.Opportunity = f.SelectedOpportunityList(0)

                If Me.LinkedFields <> String.Empty Then


                    For i = 0 To Split(Me.LinkedFields, ";").Length - 1
                        If Split(Me.LinkedFields, ";")(i).ToString.Contains(":") Then

                            Dim sourcefield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(1)
                            Dim destinationfield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(0)

                            Dim rowValue As Object
                            Try
                                'get value from ACT
                                rowValue = GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, destinationfield).GetValue(_opportunity)

                                'now write value
                                GetFieldDescriptorByANYString(sourcefield, Me.EntityManager).SetValue(Me.EntityBindingSource.Current, rowValue)
                            Catch ex As Exception
                                MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & destinationfield & vbCr & "Destination Field = " & sourcefield, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try

                        End If
                    Next

                End If
            End If
            f.Dispose()

            Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)

        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromOpportunity")

        End Try
    End Sub

    ''' <summary>
    ''' Unlike the picker routines, this one reads from a product list dialog's selected data row.
    ''' It either hands values to the products edit form or writes them through the entity manager,
    ''' then always recalculates the form's math functions.
    ''' </summary>
    Private Sub PopulateFieldsFromProducts()
        Try


            'show data picker
            'loop through linkedfields and populate the fields
            Dim dataView As String = String.Empty
            ' These defaults are kept when no user is logged on: an empty data view and the
            ' "_Startup" database name.
            Dim currentDatabase As String = "_Startup"

            'we need to set the dataview and current database
            If Me.HostFramework.IsLoggedOn Then
                dataView = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                currentDatabase = Me.HostFramework.CurrentDatabase
            End If

            ' The view is built late-bound on an Object, so its members, such as
            ' CurrentDatabaseName, are resolved at run time.
            Dim CustomView As Object = New Preferences_View(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V5\Gallanex.Views.Product_ServiceList\", dataView, currentDatabase, "Product_Service", False, String.Empty)
            CustomView.CurrentDatabaseName = currentDatabase

            Dim f As New frmSetProducts(Me.HostApplication, Me.HostFramework, Nothing, CustomView, 0)

            If f.ShowDialog = DialogResult.OK Then
                Dim row As Object = f.RowSelected

                ' Without a selected row or a field map, nothing is copied and no recalculation
                ' happens.
                If row IsNot Nothing AndAlso Me.LinkedFields <> String.Empty Then


                    For i = 0 To Split(Me.LinkedFields, ";").Length - 1
                        If Split(Me.LinkedFields, ";")(i).ToString.Contains(":") Then

                            ' The local names are swapped relative to the other routines, but the
                            ' direction is the same: the first segment names a product row column
                            ' to read and the second names the field to write.
                            Dim destinationfield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(1)
                            Dim sourcefield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(0)

                            Dim rowValue As String
                            Try

                                'this part was added when we added the Quote grid to the opportunity edit

                                If TypeOf Me.FindForm() Is frmSubEntityItemEditGallanexProducts Then

                                    Dim fld1 As String = String.Empty
                                    Try
                                        ' The selected row must be a DataRowView; anything else
                                        ' makes TryCast yield Nothing, and that pair fails into
                                        ' the message box below.
                                        fld1 = Convert.ToString(TryCast(f.RowSelected, DataRowView).Row(sourcefield))
                                    Catch ex As Exception
                                        ' A first segment that is not a column is retried without
                                        ' its "Product " prefix. "Product Price" is tried as
                                        ' "Price" when the row has no "Product Price" column.
                                        fld1 = Convert.ToString(TryCast(f.RowSelected, DataRowView).Row(sourcefield.Replace("Product ", "")))
                                    End Try

                                    ' On the products edit form, the value is handed to the form's
                                    ' own SetValue instead of going through the entity manager and
                                    ' binding source.
                                    TryCast(Me.FindForm, frmSubEntityItemEditGallanexProducts).SetValue(Me.FindForm(), destinationfield, fld1)

                                Else
                                    'get value from ACT
                                    rowValue = Convert.ToString(TryCast(f.RowSelected, DataRowView).Row(sourcefield))

                                    'now write value
                                    GetFieldDescriptorByANYString(destinationfield, Me.EntityManager).SetValue(Me.EntityBindingSource.Current, rowValue)
                                End If

                            Catch ex As Exception
                                MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & sourcefield & vbCr & "Destination Field = " & destinationfield, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try

                        End If
                    Next
                    ' Guarded here, unlike in the contact, company, group and opportunity
                    ' routines, because the products-form path may run without a binding source.
                    If Me.EntityBindingSource IsNot Nothing Then
                        Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
                    End If
                    ' Recalculation ignores RunMathOnClick. A form that is neither of the two edit
                    ' form types makes TryCast yield Nothing, and the call then fails into the
                    ' outer log.
                    If TypeOf Me.FindForm() Is frmSubEntityItemEditGallanexProducts Then
                        TryCast(Me.FindForm, frmSubEntityItemEditGallanexProducts).CalculateMathFunctions()
                    Else
                        TryCast(Me.FindForm, frmSubEntityItemEditGallanex).CalculateMathFunctions()
                    End If
                End If
            End If
            f.Dispose()


        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromContact")
        End Try
    End Sub

    ''' <summary>
    ''' Picks a record of the custom entity named by LinkedTable, then reads through that entity's
    ''' manager and writes through this control's EntityManager. The two managers can belong to
    ''' different entities.
    ''' </summary>
    Private Sub PopulateFieldsFromCustomTable()

        Try
            'show data picker
            'loop through linkedfields and populate the fields


            Dim f As New frmEntityPicker(Me.HostApplication, Me.HostFramework, ACTTableName.TBL_CUSTOM, Me.LinkedTable)

            If f.ShowDialog() = DialogResult.OK Then
                ' Only the first selected entity is used.
                Dim c As CustomEntity = f.SelectedEntityList(0)

                'get entity manager and search
                Dim manager As CustomSubEntityManager(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.LinkedTable)

                ' The manager fetched just above is the one the read side uses; the destination
                ' still goes through EntityManager.
                If Me.LinkedFields <> String.Empty Then


                    For i = 0 To Split(Me.LinkedFields, ";").Length - 1
                        If Split(Me.LinkedFields, ";")(i).ToString.Contains(":") Then

                            Dim sourcefield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(1)
                            Dim destinationfield As String = Split(Split(Me.LinkedFields, ";")(i), ":")(0)

                            Dim rowValue As Object
                            Try
                                'get value from ACT
                                rowValue = CustomSubEntity.GetFieldDescriptorByANYString(destinationfield, manager).GetValue(c)

                                'now write value
                                If TypeOf Me.FindForm() Is frmSubEntityItemEditGallanexProducts Then
                                    ' The products edit form receives the value through its own
                                    ' SetValue; other forms get it written into the binding
                                    ' source's current item.
                                    TryCast(Me.FindForm, frmSubEntityItemEditGallanexProducts).SetValue(Me.FindForm(), sourcefield, rowValue)
                                Else
                                    GetFieldDescriptorByANYString(sourcefield, Me.EntityManager).SetValue(Me.EntityBindingSource.Current, rowValue)
                                End If

                            Catch ex As Exception
                                MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & destinationfield & vbCr & "Destination Field = " & sourcefield, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End Try

                        End If
                    Next

                End If

                ' Refreshed only after OK, unlike the built-in table routines, which refresh after
                ' every dialog.
                If Me.EntityBindingSource IsNot Nothing Then
                    Me.EntityBindingSource.ResetItem(Me.EntityBindingSource.Position)
                End If

                ' Math runs after the refresh, so calculations see the copied values in the
                ' current item.
                If Me.RunMathOnClick Then
                    RunMath()
                End If

            End If
            ' Skipped when an exception reaches the outer catch.
            f.Dispose()

        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromContact")

        End Try
    End Sub

    ''' <summary>
    ''' Applies the entity's saved math definitions to the current item, one active row at a time,
    ''' and passes the form along so each calculation can reach it.
    ''' </summary>
    Private Sub RunMath()
        Try
            ' The wait cursor is reset only on success; an exception goes to the log with the
            ' cursor left as it is.
            Cursor.Current = Cursors.WaitCursor
            Dim ds As New DataSet
            ' The file is found under the workgroup folder by EntityName, not LinkedTable. A
            ' workgroup of C:\WG and an EntityName of Orders give
            ' C:\WG\Gallanex\Toolkit\Orders\mathfunctions.xml. Without the file nothing is
            ' calculated.
            If (System.IO.File.Exists(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityName & "\mathfunctions.xml")) Then
                ds.ReadXml(Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & Me.EntityName & "\mathfunctions.xml")

                ' An empty filter keeps every row of the file's first table, and the sort puts
                ' them in ascending OrderID order, so rows run in that order.
                Dim workrows() As DataRow = ds.Tables(0).Select("", "OrderID")
                For i = 0 To workrows.Length - 1
                    With workrows(i)
                        ' Rows whose Active value does not equal True are skipped without being
                        ' evaluated.
                        If .Item("Active") = True Then
                            ' The many Nothing arguments leave those optional inputs unset; the
                            ' custom table type and the hosting form tell CalculateMathRow where
                            ' to apply results.
                            CalculateMathRow(Me.HostApplication, Me.HostFramework, workrows(i), Me.EntityBindingSource.Current, Me.EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTTableName.TBL_CUSTOM, Me.FindForm())
                        End If
                    End With
                Next
            End If
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            LogError.Write(ex, "RunMath")

        End Try
    End Sub

    ''' <summary>
    ''' Does not change Enabled; it only recolours the button and repaints.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property [isEnabled]() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal Value As Boolean)
            _isEnabled = Value
            'Sets background color of field if user makes it readonly
            If Value = False Then
                ' Requires a parent control; on an unparented button this throws.
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Drawing.Color.White
            End If
            Me.Invalidate()
            Return
        End Set
    End Property
    Dim _isEnabled As Boolean = True


    ''' <summary>
    ''' Only stores the flag and repaints; Visible itself is unchanged.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property [isVisible]() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal Value As Boolean)
            _isVisible = Value
            Me.Invalidate()
        End Set
    End Property
    Dim _isVisible As Boolean = True

    ''' <summary>
    ''' Stored and repainted only; nothing in this control shows it as a tooltip.
    ''' </summary>
    <Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal Value As String)
            _tooltip = Value
            Me.Invalidate()
        End Set
    End Property
    Dim _tooltip As String = String.Empty

    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The only effect is to enable the button once an entity manager exists; the sender is not
    ''' used.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)

        Try

            ' With no manager yet, the button keeps whatever Enabled state it already had.
            If Me.EntityManager Is Nothing Then
                Exit Sub
            End If

            Me.Enabled = True

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.LinkedTable)
        End Try
    End Sub

    ''' <summary>
    ''' Handler for the binding source's current-item changes, and the handler detached when
    ''' HostFramework is cleared; it just reruns RefreshUI.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshUI(sender)
    End Sub

End Class
End Namespace
