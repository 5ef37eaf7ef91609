' Drop-down list that edits one field of the current record of a custom sub-entity: it fills its
' items from a lookup source, either the host framework's product list or a custom table read by
' SQL, and writes the chosen value back to the record. Setting EntityManager runs RefreshUI at
' once, and so does each CurrentItemChanged of EntityBindingSource; RefreshUI resolves
' ACTFieldDescriptor and fills the list only on its first successful run. When the drop-down
' closes, the value and any ACTLinkedFields entries are written into EntityBindingSource.Current,
' and the parent-link fields are optionally rewritten. Text and selection changes can switch pages
' of a named tab control, and losing focus on an item-edit form flags a required field left empty.
' Option Strict Off lets SelectedItem.text be resolved at run time.
Option Strict Off

Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Data
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Events
Imports Act.Framework.Opportunities
Imports Act.Framework.Serialization
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework.Registration
Imports ACTAPPFunctions = Gallanex.Common.Classes.lsACT
Namespace CustomControls

    ''' <summary>
    ''' Uses the stock ComboBox image in the designer toolbox.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class DropDownListGallanex
        Inherits System.Windows.Forms.ComboBox

        Dim _value As String = String.Empty
        ''' <summary>
        ''' Cached by the LostFocus handler on first use so the required-field check looks the
        ''' descriptor up only once.
        ''' </summary>
        Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
        ''' <summary>
        ''' Created in the constructor and used only by the LostFocus required-field check.
        ''' </summary>
        Private _ErrorProvider As ErrorProvider

        ''' <summary>
        ''' Always returns the name of the property that carries the bound value.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Value"
            End Get
        End Property

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        ''' <summary>
        ''' Manager of the entity being edited; ACTField and the ParentEntityID/ParentEntityName
        ''' aliases are resolved against it.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        ''' <summary>
        ''' Manager of the lookup table; RefreshUI and me_DropDownClosed load it from ACTLookupTable
        ''' when it is still Nothing.
        ''' </summary>
        Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
        Private _HostFramework As ActFramework

        Private _ACTLookupField As String = String.Empty
        Private _ACTLookupTable As String = String.Empty
        Private _ACTLookupChangesParent As Boolean = False
        Private _ACTField As String = String.Empty
        Private _ACTFieldType As FieldDataType = FieldDataType.Unknown
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTLinkedFields As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType

        Dim imgNotEnabled As System.Drawing.Bitmap = Nothing
        Dim imgNotVisible As System.Drawing.Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _tabcontrolname As String = String.Empty
        Private _tabcontrolshowtabs As Boolean = True

        Public Sub New()

            ' Suggests and appends matches taken from the items already in the list as the user
            ' types.
            AutoCompleteMode = AutoCompleteMode.SuggestAppend
            AutoCompleteSource = AutoCompleteSource.ListItems
            If Not DesignMode AndAlso EntityBindingSource IsNot Nothing Then AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            ' RefreshUI later changes this to "value" for products or "Name" for custom-table
            ' rows, depending on the lookup source.
            DisplayMember = "Value"
            ' DropDownList style lets the user pick only an existing item, not type free text.
            DropDownStyle = ComboBoxStyle.DropDownList
            Width = 200
            ' The error icon sits to the right of the control and blinks every 1000 ms while an
            ' error is set.
            _ErrorProvider = New System.Windows.Forms.ErrorProvider()
            _ErrorProvider.SetIconAlignment(Me, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink

        End Sub
        Private Sub SetVisibleControls()

        End Sub
#Region "simple properties"
        ''' <summary>
        ''' Reads straight from Text; the setter ignores Nothing and cuts the text to MaxLength when
        ''' MaxLength is positive, so with MaxLength 5 the value "Widgets" becomes "Widge", and the
        ''' default of 0 applies no limit.
        ''' </summary>
        Public Property Value() As String
            Get
                Return Me.Text
            End Get
            Set(ByVal value As String)
                If value IsNot Nothing Then
                    If MaxLength > 0 AndAlso value.Length > MaxLength Then
                        Text = value.Substring(0, MaxLength)
                    Else
                        Text = value
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Setting this to Nothing while a binding source is attached unsubscribes from
        ''' CurrentItemChanged, so RefreshUI stops being triggered by record changes.
        ''' </summary>
        <Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                _HostFramework = value

                If value Is Nothing And Not (_EntityBindingSource Is Nothing) Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If

            End Set
        End Property

        <Category("ACT!"), _
TypeConverter(GetType(ACTTableTypeConverterWithEntity)), _
        Browsable(True)> _
    Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' The setter detaches the handler from the old source before attaching it to the new one,
        ''' so at most one subscription exists; no handler is attached in design mode.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing AndAlso Not DesignMode Then AddHandler value.CurrentItemChanged, AddressOf EntityChanged
            End Set
        End Property

        ''' <summary>
        ''' A non-Nothing value runs RefreshUI immediately, so HostFramework, EntityDescriptor,
        ''' ACTField and the lookup properties must be set before this one for the list to be built.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If

            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityManagerLookup() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManagerLookup
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerLookup = value
            End Set
        End Property

        <Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)> _
     Public Property EntityListLookup() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityListLookup
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityListLookup = value
            End Set
        End Property

        ''' <summary>
        ''' Dereferences EntityDescriptor, so it needs EntityDescriptor to be set first.
        ''' </summary>
        <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Icon)
                _EntityIcon = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        ''' <summary>
        ''' Alias looked up in EntityManager by RefreshUI; if no descriptor is found, the control is
        ''' hidden unless the alias starts with "ACTIVITY " or "TBL_ACTIVITY ".
        ''' </summary>
        <Browsable(True), _
        Description("Set the ACT! field to bind to"), _
        Category("ACT!"), _
        TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        ''' <summary>
        ''' Parsed by me_DropDownClosed as semicolon-separated "source:target" pairs; the source
        ''' names a product attribute or a lookup-table field, and the target is an alias in
        ''' EntityManager, e.g. "Phone:ContactPhone". Entries without a colon are skipped.
        ''' </summary>
        <Category("Custom"), _
    Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        Description("Set the ACT! field to link to"), _
        Browsable(True)> _
    Public Property ACTLinkedFields() As String
            Get
                Return _ACTLinkedFields
            End Get
            Set(ByVal value As String)
                _ACTLinkedFields = value
            End Set
        End Property

        ''' <summary>
        ''' Column of the lookup table shown in the list; for the product list, "Product Name" or
        ''' "Name" lists names, and any other value lists item numbers.
        ''' </summary>
        <Description("Set the lookup field to display in the dropdown"), _
        Browsable(True), _
        Category("Custom"), _
        TypeConverter(GetType(ACTCustomTableFieldListParent))> _
        Public Property ACTLookupField() As String
            Get
                Return _ACTLookupField
            End Get
            Set(ByVal value As String)
                _ACTLookupField = value
            End Set
        End Property

        ''' <summary>
        ''' The name "ACT! Product List", compared case-insensitively, selects the framework's
        ''' products; any other name is loaded as a custom table, and its "&lt;name&gt;ID" column
        ''' supplies item keys.
        ''' </summary>
        <Description("Set the lookup table to pull the field from"), _
        Browsable(True), _
        Category("Custom"), _
            TypeConverter(GetType(ACTCustomTableList))> _
        Public Property ACTLookupTable() As String
            Get
                Return _ACTLookupTable
            End Get
            Set(ByVal value As String)
                _ACTLookupTable = value
            End Set
        End Property

        ''' <summary>
        ''' When true, closing the drop-down rewrites the ParentEntityID and ParentEntityName fields
        ''' of the current record from the selection.
        ''' </summary>
        <Browsable(True)> _
    <Category("Custom")> _
    <Description("Change the parent record when selecting a value from this dropdown.")> _
    <DefaultValue(False)> _
    Public Property ACTLookupChangesParent() As Boolean
            Get
                Return _ACTLookupChangesParent
            End Get
            Set(ByVal value As Boolean)
                _ACTLookupChangesParent = value
            End Set
        End Property

        <Category("ACT!"), _
    Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
        Browsable(True), Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property
        ''' <summary>
        ''' Returns the same descriptor as ACTFieldDescriptor, and the setter stores nothing;
        ''' me_DropDownClosed writes Value through this property.
        ''' </summary>
        <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property

        <Category("Custom"), _
    DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType), _
        Browsable(True)> _
    Public Property SpellCheckMode() As DevExpress.XtraSpellChecker.SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(ByVal value As DevExpress.XtraSpellChecker.SpellCheckMode)
                _SpellCheckMode = value
            End Set
        End Property

        <Browsable(False), _
        Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Kept as a Boolean but exposed as text; CBool accepts strings such as "True" or "False"
        ''' and throws InvalidCastException for text it cannot convert.
        ''' </summary>
        <TypeConverter(GetType(DesignerTypeConverter)), _
     DefaultValue(True), _
        Category("ACT!"), _
        Description("Can the end-user remove this control from the form."), _
        Browsable(False)> _
    Public Property ACTisRemovable() As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property


        ''' <summary>
        ''' Only records the flag and recolours the control; the Enabled property is left unchanged.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' A disabled control takes its parent's back color, or the inherited default when
                ' there is no Parent yet.
                If value = False Then
                    If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
                Else
                    ' An enabled control is painted white regardless of its parent.
                    Me.BackColor = System.Drawing.Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Only records the flag and repaints; the Visible property is left unchanged.
        ''' </summary>
        <Browsable(False)> _
            Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        <Browsable(True), Category("Custom")> _
            Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Name of a TabControlGallanex on the same form; a non-empty name turns on page switching
        ''' after text changes, selection changes and drop-down close.
        ''' </summary>
        <Category("Custom"), _
        TypeConverter(GetType(GetTabControlsTypeConverter)), _
        Description("The name of the tab page to change from the value of the dropdown"), _
        Browsable(True)> _
    Public Property TabControlName() As String
            Get
                Return _tabcontrolname
            End Get
            Set(ByVal value As String)
                _tabcontrolname = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Stored as a Boolean and returned via CStr, which gives "True" or "False";
        ''' UpdateTabControlPage hides the tabs only when this reads "FALSE" in any case.
        ''' </summary>
        <Browsable(True), Category("Custom"), _
            TypeConverter(GetType(DesignerTypeConverter)), _
            Description("Are the tab at the top of the tab control visible")> _
            Public Property TabControlShowTabs() As String
            Get
                Return CStr(_tabcontrolshowtabs)
            End Get
            Set(ByVal value As String)
                _tabcontrolshowtabs = CBool(value)
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Runs the tab-page switch on every text change; exceptions are rethrown to the caller.
        ''' </summary>
        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                If TabControlName <> String.Empty Then UpdateTabControlPage()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Friend Sub me_SelectedValueChanged() Handles Me.SelectedValueChanged
            Try
                If TabControlName <> String.Empty Then UpdateTabControlPage()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Runs the required-field check only when the control sits on a
        ''' frmSubEntityItemEditGallanex form, and it clears any earlier error first, so a corrected
        ''' value removes the icon. Exceptions are logged, not rethrown.
        ''' </summary>
        Private Sub DropDownListGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
            Try
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                    _ErrorProvider.SetError(Me, String.Empty)
                    If _CustomFieldDescriptor Is Nothing Then
                        _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, ACTFieldDescriptor)
                    End If

                    If _CustomFieldDescriptor IsNot Nothing Then
                        ' Whitespace-only text counts as empty, so "   " fails when the field does
                        ' not allow empty values.
                        If (_CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim() = "") Then
                            _ErrorProvider.SetError(Me, "Field can not be empty.")
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try

        End Sub

        ''' <summary>
        ''' Switches the tab page, then copies linked-field values from the chosen lookup record
        ''' into the current record, and then optionally relinks the record's parent.
        ''' </summary>
        Friend Sub me_DropDownClosed() Handles Me.DropDownClosed
            If TabControlName <> String.Empty Then UpdateTabControlPage()
            Dim i As Integer
            If ACTLinkedFields <> String.Empty Then
                'save the linked fields:
                For i = 0 To Split(ACTLinkedFields, ";").Length - 1
                    If Split(ACTLinkedFields, ";")(i).ToString.Contains(":") Then
                        Dim fd1 As CustomEntityFieldDescriptor
                        ' fd1 is the target field in the edited entity; if the alias is not found,
                        ' fd1 stays Nothing and only this control's own value is written.
                        fd1 = CustomSubEntity.GetFieldDescriptorByAlias(Split(Split(ACTLinkedFields, ";")(i), ":")(1), EntityManager)
                        ' Nothing is written for the pair unless this control's own field
                        ' descriptor has been resolved by RefreshUI.
                        If FieldDescriptor IsNot Nothing Then
                            'get linkedfield value:
                            Dim parentID As String = String.Empty


                            If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then

                                Dim parentFieldSelection As String = Split(Split(ACTLinkedFields, ";")(i), ":")(0)

                                'Lookup data from product table
                                For Each prd As Product In HostFramework.Products.GetProducts(Nothing)
                                    Dim dataFromLookupTable As String = String.Empty
                                    ' Selects which product attribute is compared with the current
                                    ' text, based on ACTLookupField.
                                    If ACTLookupField.ToString.ToUpper = "Product Name".ToUpper Or ACTLookupField.ToString.ToUpper = "Name".ToUpper Then
                                        dataFromLookupTable = prd.Name
                                    ElseIf ACTLookupField.ToString.ToUpper = "Product SKU".ToUpper Or ACTLookupField.ToString.ToUpper = "ItemNumber".ToUpper Then
                                        dataFromLookupTable = prd.ItemNumber
                                    ElseIf ACTLookupField.ToString.ToUpper = "Product Cost".ToUpper Or ACTLookupField.ToString.ToUpper = "Cost".ToUpper Then
                                        dataFromLookupTable = prd.ItemNumber
                                    ElseIf ACTLookupField.ToString.ToUpper = "Product Price".ToUpper Or ACTLookupField.ToString.ToUpper = "Price".ToUpper Then
                                        dataFromLookupTable = prd.ItemNumber
                                    End If

                                    ' The current text and each product attribute are compared in
                                    ' upper case. Cost and price lookups are compared by item number, as listed.
                                    If Value.ToString.ToUpper = dataFromLookupTable.ToString.ToUpper Then
                                        ' On a match, the product attribute named by the source
                                        ' part is copied as text; the name, SKU and cost branches
                                        ' stop at the first matching product.
                                        If parentFieldSelection.ToUpper = "Product Name".ToUpper Or parentFieldSelection.ToUpper = "Name".ToUpper Then
                                            parentID = prd.Name
                                            Exit For
                                        ElseIf parentFieldSelection.ToUpper = "Product SKU".ToUpper Or parentFieldSelection.ToUpper = "ItemNumber".ToUpper Then
                                            parentID = prd.ItemNumber
                                            Exit For
                                        ElseIf parentFieldSelection.ToUpper = "Product Cost".ToUpper Or parentFieldSelection.ToUpper = "Cost".ToUpper Then
                                            parentID = CStr(prd.Cost)
                                            Exit For
                                        ElseIf parentFieldSelection.ToUpper = "Product Price".ToUpper Or parentFieldSelection.ToUpper = "Price".ToUpper Then
                                            parentID = CStr(prd.Price)
                                        End If
                                    End If
                                Next
                            Else
                                'Code for custom tables
                                If EntityManagerLookup Is Nothing Then
                                    ' Loads the lookup manager here too, because RefreshUI may
                                    ' have returned early without creating it.
                                    EntityManagerLookup = CustomSubEntity.GetEntityManager(HostFramework, ACTLookupTable)
                                End If


                                ' Only custom-table items carry a Guid, the row ID added by
                                ' RefreshUI, so the blank first item and product items skip this
                                ' lookup.
                                If EntityManagerLookup IsNot Nothing AndAlso TypeOf SelectedItem Is Gallanex.Common.Classes.Objects.ObjectNamed AndAlso TypeOf CType(SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value Is Guid Then
                                    'get the parent in the linked field
                                    Dim fd2 As CustomEntityFieldDescriptor
                                    Dim cse As CustomSubEntityGallanex
                                    Dim s1 As String = Split(Split(ACTLinkedFields, ";")(i), ":")(0)
                                    ' Loads the lookup record by the selected item's Guid and
                                    ' reads the source field from it; e.g. for
                                    ' "Phone:ContactPhone", the Phone field of the chosen record
                                    ' becomes parentID.
                                    cse = CustomSubEntity.GetCustomSubEntityByGuid(CType(CType(SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Guid), EntityManagerLookup)
                                    fd2 = CustomSubEntity.GetFieldDescriptorByANYString(Split(Split(ACTLinkedFields, ";")(i), ":")(0), EntityManagerLookup)
                                    If fd2 IsNot Nothing Then
                                        parentID = CStr(fd2.GetValue(cse))
                                    End If
                                End If
                            End If


                            ' If no product or lookup record matched, parentID is still empty and
                            ' the linked field is set to an empty string. The linked field is
                            ' written first, then this control's own value, and ResetCurrentItem
                            ' then raises CurrentItemChanged, which re-enters RefreshUI, where it
                            ' returns early because the descriptor is already set.
                            If fd1 IsNot Nothing Then fd1.SetValue(EntityBindingSource.Current, parentID)
                            FieldDescriptor.SetValue(EntityBindingSource.Current, Value)
                            EntityBindingSource.ResetCurrentItem()
                        End If
                    End If
                Next
            End If

            If ACTLookupChangesParent = True Then
                Try
                    ' Late-bound read of the selected item's text; if nothing is selected, the
                    ' exception is caught and logged below.
                    Dim newparentid As String = SelectedItem.text
                    Dim newparenttable As String = ACTLookupTable
                    ' An empty selection also clears the parent table name, so the record is
                    ' unlinked from any parent.
                    If newparentid = String.Empty Then newparenttable = String.Empty
                    If newparentid IsNot Nothing Then
                        Dim fdParentID As CustomEntityFieldDescriptor = Nothing
                        fdParentID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                        If fdParentID IsNot Nothing Then
                            fdParentID.SetValue(EntityBindingSource.Current, newparentid)
                        End If
                    End If

                    If ACTLookupTable IsNot Nothing Then
                        Dim fdParentName As CustomEntityFieldDescriptor = Nothing
                        fdParentName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                        If fdParentName IsNot Nothing Then
                            fdParentName.SetValue(EntityBindingSource.Current, newparenttable)
                        End If
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "DropDownClosed:SetValue:ParentEntityID")
                End Try
            End If
        End Sub

        Private Sub UpdateTabControlPage()
            Try
                ' Searches the whole form first, then the parent container; if a control is found
                ' with that name but is not a TabControlGallanex, CType throws and the exception
                ' is rethrown.
                Dim ctl As TabControlGallanex = CType(ACTAPPFunctions.FindControlByName(TabControlName, Me.FindForm), TabControlGallanex)
                If ctl Is Nothing Then ctl = CType(ACTAPPFunctions.FindControlByName(TabControlName, Me.Parent), TabControlGallanex)
                If ctl IsNot Nothing Then
                    If TabControlShowTabs.ToUpper = "FALSE" Then ctl.ShowTabs = False Else ctl.ShowTabs = True

                    ' An empty value leaves the current page unchanged.
                    If Value.ToString <> String.Empty Then
                        For Each t As TabPage In ctl.TabPages
                            ' Selects the first page, in collection order, whose name contains the
                            ' value in any case; e.g. value "Sales" selects "tabSalesInfo", and
                            ' with "tabSales" listed before "tabSalesArchive", "tabSales" wins.
                            If t.Name.ToUpper.Contains(Value.ToString.ToUpper) Then
                                ctl.SelectedTab = t
                                Exit For
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Builds the list at most once: after ACTFieldDescriptor has been resolved, later calls
        ''' from EntityManager or record changes return at once, so lookup data loaded later is not
        ''' picked up.
        ''' </summary>
        Friend Overridable Sub RefreshUI(ByVal sender As Object)
            Try

                ' A descriptor already set means the list has been built.
                If ACTFieldDescriptor IsNot Nothing Then Exit Sub

                If EntityManager Is Nothing Then
                    ' With no manager and no field name there is nothing to bind yet; a field name
                    ' without a manager throws, and the exception is logged by the handler below.
                    If ACTField = String.Empty Then
                    Else
                        Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                    End If
                Else

                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                    If ACTFieldDescriptor IsNot Nothing Then
                        ' Both lookup settings must be non-empty for any items to be added;
                        ' otherwise the list stays empty and only the attributes are applied.
                        If ACTLookupField <> String.Empty And ACTLookupTable <> String.Empty Then

                            If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then
                                Me.DisplayMember = "value"
                                ' A blank first item lets the user clear the value.
                                Me.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(String.Empty, String.Empty))
                                For Each prd As Product In HostFramework.Products.GetProducts(Nothing)
                                    If ACTLookupField.ToUpper = "Product Name".ToUpper Or ACTLookupField.ToUpper = "Name".ToUpper Then
                                        Me.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(prd.Name.ToString, prd.Name.ToString))
                                    Else
                                        Me.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(prd.ItemNumber.ToString, prd.Name.ToString))
                                    End If
                                Next
                            Else
                                If EntityManagerLookup Is Nothing Then
                                    EntityManagerLookup = CustomSubEntity.GetEntityManager(HostFramework, ACTLookupTable)
                                End If


                                If EntityManagerLookup IsNot Nothing Then

                                    Dim f1 As CustomEntityFieldDescriptor = Nothing
                                    ' The lookup field is resolved against the lookup table before
                                    ' querying, so an unknown field name adds no items at all, not
                                    ' even the blank one.
                                    f1 = CustomSubEntity.GetFieldDescriptorByANYString(ACTLookupField, EntityManagerLookup)
                                    If f1 IsNot Nothing Then
                                        ' View of the lookup table covering data from all parents
                                        ' and all records.
                                        Dim s1 As String = SQL.GetViewNameCustomTable(EntityManagerLookup, ACTParentEntityMode.ShowDataFromAllParents, EntityDataMode.ShowAllData)
                                        Me.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(String.Empty, String.Empty))
                                        Dim ds As DataSet = Nothing
                                        ' Doubling "]" keeps a name inside its square-bracket
                                        ' identifier, e.g. "A]B" becomes "[A]]B]".
                                        Dim lookupFieldName As String = ACTLookupField.Replace("]", "]]")
                                        Dim lookupTableName As String = ACTLookupTable.Replace("]", "]]")
                                        ' DISTINCT applies to the pair of value and ID, so two
                                        ' records with the same text both appear; rows come in
                                        ' descending order of the lookup value. For table
                                        ' "Vendors" and field "Name", the key column read is
                                        ' [VendorsID].
                                        ds = SQL.getSQLDataSet(HostFramework, EntityDataMode.ShowAllData, "SELECT DISTINCT [" & lookupFieldName & "], [" & lookupTableName & "ID] as ID FROM " & s1 & " ORDER BY [" & lookupFieldName & "] DESC")
                                        If ds.Tables(0) IsNot Nothing Then
                                            ' Custom-table items are displayed by their Name
                                            ' member.
                                            Me.DisplayMember = "Name"
                                            For Each row As DataRow In ds.Tables(0).Rows
                                                ' Rows whose lookup value is DBNull are left out;
                                                ' the row ID becomes the item's value, which
                                                ' me_DropDownClosed later reads as a Guid.
                                                If Not row(ACTLookupField) Is DBNull.Value Then Me.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(row("ID"), CStr(row(ACTLookupField))))
                                            Next
                                        End If
                                    End If
                                End If
                            End If


                        End If
                        SetAttributes.bp(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                        SetVisibleControls()
                    Else


                        ' An unresolved alias hides and disables the control, but activity fields
                        ' keep their current state.
                        If ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                            Me.Enabled = False
                            Me.Visible = False
                        End If

                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "DropDownGallanex:RefreshUI")
            End Try

        End Sub

        ''' <summary>
        ''' Forwards a record change on the binding source to RefreshUI, passing the binding source
        ''' as sender.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub

        Private Sub DropDownListGallanex_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating
            Dim msg As String = ""
        End Sub

        Private Sub DropDownListGallanex_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Validated
            Dim msg As String = ""
        End Sub
#End Region

    End Class
End Namespace
