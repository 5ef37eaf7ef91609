' A drop-down list control bound to one field of an ACT! custom sub-entity. It fills its items
' from the ACT! product list or from a lookup custom table, and writes the chosen value back into
' the current record of its binding source. Setting EntityManager calls RefreshUI, which resolves
' the field descriptor from ACTField, fills Items once, and passes the control to
' SetAttributes.DropDown and SetVisibleControls. The binding source's CurrentItemChanged event
' re-enters RefreshUI through EntityChanged. When the list closes, values are copied into the
' fields named in ACTLinkedFields and, if enabled, into the parent-entity fields. Text and
' selection changes also switch the selected page of a named tab control, so HostFramework and
' EntityBindingSource should be set before EntityManager.
Option Explicit On
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities

Namespace CustomControls
    <ToolboxBitmap(GetType(ComboBox))> Public Class DropDownListGallanex
        Inherits ComboBox
        Private _value As String = String.Empty
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        ''' <summary>
        ''' Manager for the lookup table; it is created on first need in RefreshUI or
        ''' me_DropDownClosed and reused after that.
        ''' </summary>
        Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
        Private _HostFramework As ActFramework
        ''' <summary>
        ''' Together with _ACTLookupTable, chooses the item source: both must be non-empty for
        ''' RefreshUI to fill Items, and a table of "ACT! Product List" (any case) switches to
        ''' product mode.
        ''' </summary>
        Private _ACTLookupField As String = String.Empty
        Private _ACTLookupTable As String = String.Empty
        Private _ACTLookupChangesParent As Boolean = False
        Private _ACTField As String = String.Empty
        Private _ACTFieldType As FieldDataType = CType(1, FieldDataType)
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Semicolon-separated pairs "lookupField:aliasOnThisEntity", e.g. "Product
        ''' SKU:ItemCode;Product Price:UnitPrice"; entries without a colon are skipped when the list
        ''' closes.
        ''' </summary>
        Private _ACTLinkedFields As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _tabcontrolname As String = String.Empty
        Private _tabcontrolshowtabs As Boolean = True

        ''' <summary>
        ''' Names the Value property below as the one that carries the control's bound data.
        ''' </summary>
        <Browsable(False)> Public Overloads ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Value"
            End Get
        End Property

        Public Sub New()
            MyBase.New()
            ' Suggestions come from the list items, and the DropDownList style below limits the
            ' text to those items.
            Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Me.AutoCompleteSource = AutoCompleteSource.ListItems

            If Me.DesignMode = False Then
                If Not Me.EntityBindingSource Is Nothing Then AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If

            ' Items are shown through their Value property by default; RefreshUI switches this to
            ' "Name" for custom-table lookups.
            Me.DisplayMember = "Value"
            Me.DropDownStyle = ComboBoxStyle.DropDownList

            Me.Width = 200
        End Sub

        ''' <summary>
        ''' Checks whether the host has a pick list for the bound field and, if so, reads that
        ''' field's pick-list attribute; DirectCast requires FieldDescriptor to be a
        ''' DBFieldDescriptor.
        ''' </summary>
        Private Sub SetVisibleControls()
            If Not HostFramework.PickLists.GetPickLists()(DirectCast(FieldDescriptor, DBFieldDescriptor)) Is Nothing Then
                Dim ii As PickListAttribute = CType(CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor).Attributes(CType(7, FieldProperty)), PickListAttribute)
            End If
        End Sub
        ''' <summary>
        ''' The value is simply the control's Text, so reading it gives whatever is displayed,
        ''' including an empty string when nothing is chosen.
        ''' </summary>
        Public Property Value() As String
            Get
                Return Me.Text
            End Get
            Set(ByVal Value As String)
                ' A Nothing value leaves the current text unchanged instead of clearing it.
                If Not Value Is Nothing Then
                    ' Text longer than a set MaxLength is cut, e.g. MaxLength 5 turns "Widget99"
                    ' into "Widge". A MaxLength of 0 means no limit.
                    If Me.MaxLength > 0 AndAlso Value.Length > Me.MaxLength Then
                        Me.Text = Value.Substring(0, Me.MaxLength)
                    Else
                        Me.Text = Value
                    End If
                End If
            End Set
        End Property

        <Browsable(False)> Public Property HostFramework() As ActFramework
            Get
                Return Me._HostFramework
            End Get
            Set(ByVal Value As ActFramework)
                Me._HostFramework = Value
            End Set
        End Property

        <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> Public Property EntityName() As String
            Get
                Return Me._EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property

        <Browsable(True)> Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return Me._EntityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property

        <Browsable(False)> Public Property EntityBindingSource() As BindingSource
            Get
                Return Me._EntityBindingSource
            End Get
            Set(ByVal Value As BindingSource)
                ' The handler is detached from the old source before the new one is attached, so
                ' replacing the source never makes RefreshUI run twice per change; no handler is
                ' attached in design mode.
                If Me._EntityBindingSource IsNot Nothing Then RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Me._EntityBindingSource = Value
                If Value IsNot Nothing AndAlso Not DesignMode Then AddHandler Value.CurrentItemChanged, AddressOf EntityChanged
            End Set
        End Property

        <Browsable(False)> Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                Me._EntityManager = Value
                ' Assigning a manager immediately triggers RefreshUI, which fills the list; a
                ' Nothing manager is stored without refreshing.
                If Not Value Is Nothing Then RefreshUI(Nothing)
            End Set
        End Property

        <Browsable(False)> Public Property EntityManagerLookup() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityManagerLookup
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                Me._EntityManagerLookup = Value
            End Set
        End Property

        <Browsable(False)> Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityList
            End Get
            Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property

        <Browsable(False)> Public Property EntityListLookup() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityListLookup
            End Get
            Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityListLookup = Value
            End Set
        End Property

        <Browsable(False)> Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Requires EntityDescriptor to be set; otherwise reading this throws a
                ' NullReferenceException.
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> Public Property EntityIcon() As Icon
            Get
                Return Me._EntityIcon
            End Get
            Set(ByVal Value As Icon)
                Me._EntityIcon = Value
            End Set
        End Property

        <Browsable(False)> Public Property EntityBitMap() As Bitmap
            Get
                Return Me._EntityBitMap
            End Get
            Set(ByVal Value As Bitmap)
                Me._EntityBitMap = Value
            End Set
        End Property

        <Category("ACT!"), Browsable(True), TypeConverter(GetType(ACTCustomTableFieldList)), Description("Set the ACT! field to bind to")> Public Property ACTField() As String
            Get
                Return Me._ACTField
            End Get
            Set(ByVal Value As String)
                Me._ACTField = Value
            End Set
        End Property
        <Category("Custom"), Browsable(True), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), Description("Set the ACT! field to link to")> Public Property ACTLinkedFields() As String
            Get
                Return Me._ACTLinkedFields
            End Get
            Set(ByVal Value As String)
                Me._ACTLinkedFields = Value
            End Set
        End Property

        <Category("Custom"), Browsable(True), TypeConverter(GetType(ACTCustomTableFieldListParent)), Description("Set the lookup field to display in the dropdown")> Public Property ACTLookupField() As String
            Get
                Return Me._ACTLookupField
            End Get
            Set(ByVal Value As String)
                Me._ACTLookupField = Value
            End Set
        End Property

        <Category("Custom"), Browsable(True), TypeConverter(GetType(ACTCustomTableList)), Description("Set the lookup table to pull the field from")> Public Property ACTLookupTable() As String
            Get
                Return Me._ACTLookupTable
            End Get
            Set(ByVal Value As String)
                Me._ACTLookupTable = Value
            End Set
        End Property

        <Category("Custom"), Browsable(True), Description("Change the parent record when selecting a value from this dropdown.")> Public Property ACTLookupChangesParent() As Boolean
            Get
                Return Me._ACTLookupChangesParent
            End Get
            Set(ByVal Value As Boolean)
                Me._ACTLookupChangesParent = Value
            End Set
        End Property

        <Category("ACT!"), Browsable(True), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), Description("The users and/or teams which have privileges to this feild")> Public Property ACTSecurity() As String
            Get
                Return Me._ACTSecurity
            End Get
            Set(ByVal Value As String)
                Me._ACTSecurity = Value
            End Set
        End Property

        <Browsable(False)> Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return Me._ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                Me._ACTFieldDescriptor = Value
            End Set
        End Property


        'property to implement on user controls to determine what datatype the pick list is
        <Browsable(False)> Public Property ACTFieldType() As FieldDataType
            Get
                Return Me._ACTFieldType
            End Get
            Set(ByVal Value As FieldDataType)
                Me._ACTFieldType = Value
            End Set
        End Property

        <Browsable(False)> Public Overloads Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                ' Returns the same descriptor as ACTFieldDescriptor, so resolving it in RefreshUI
                ' also makes it visible here.
                Return _ACTFieldDescriptor
            End Get

            Set(ByVal Value As CustomEntityFieldDescriptor)
            End Set
        End Property

        ' Property on the base ACT Textbox object 
        <Browsable(False), Description("Is this control bindable to an ACT! field ")> Public Property ACTBindable() As Boolean
            Get
                Return Me._ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                Me._ACTBindable = Value
            End Set
        End Property

        <Category("ACT!"), Browsable(False), Description("Can the end-user remove this control from the form."), DefaultValue(True), TypeConverter(GetType(DesignerTypeConverter))> Public Property ACTisRemovable() As String
            Get
                ' The Boolean is exposed as the text "True" or "False" for the designer's type
                ' converter.
                Return CStr(Me._ACTisRemovable)
            End Get
            Set(ByVal Value As String)
                ' CBool throws on text that is neither a Boolean nor a number, so only convertible
                ' strings are accepted.
                Me._ACTisRemovable = CBool(Value)
            End Set
        End Property

        <Browsable(False)> Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                If Value = False Then
                    ' A disabled look takes the parent's background, so Parent must already be set
                    ' when this is assigned False.
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Invalidate()
            End Set
        End Property

        <Browsable(False)> Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                _isVisible = Value
                Invalidate()
            End Set
        End Property

        <Category("Custom"), Browsable(True)> Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
                Invalidate()
            End Set
        End Property

        <Category("Custom"), Browsable(True), TypeConverter(GetType(GetTabControlsTypeConverter)), Description("The name of the tab page to change from the value of the dropdown")> Public Property TabControlName() As String
            Get
                Return Me._tabcontrolname
            End Get
            Set(ByVal Value As String)
                _tabcontrolname = Value
                Invalidate()
            End Set
        End Property

        <Category("Custom"), Browsable(True), TypeConverter(GetType(DesignerTypeConverter)), Description("Are the tab at the top of the tab control visible")> Public Property TabControlShowTabs() As String
            Get
                ' Exposed as "True"/"False"; UpdateTabControlPage compares the upper-cased text
                ' with "FALSE" to decide ShowTabs.
                Return CStr(Me._tabcontrolshowtabs)
            End Get
            Set(ByVal Value As String)
                _tabcontrolshowtabs = CBool(Value)
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Draws each marker image in the bottom-right corner of the clip area, e.g. a 200x21 clip
        ''' and a 16x16 image puts it at (184, 5).
        ''' </summary>
        Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
            If Me.Enabled = False Then
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            If Me.Enabled = False Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

        ''' <summary>
        ''' Every text change re-selects the tab page when a tab control name is set; any error is
        ''' rethrown to the caller.
        ''' </summary>
        Private Sub Me_Changed() Handles Me.TextChanged
            Try

                If Not Me.TabControlName = String.Empty Then
                    UpdateTabControlPage()
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Selection changes run the same tab-page update as text changes.
        ''' </summary>
        Friend Sub me_SelectedValueChanged() Handles Me.SelectedValueChanged
            Try

                If Not Me.TabControlName = String.Empty Then
                    UpdateTabControlPage()
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Runs when the list closes; the tab page is updated first, then linked fields and finally
        ''' the parent-entity fields are written.
        ''' </summary>
        Friend Sub me_DropDownClosed() Handles Me.DropDownClosed
            If Not Me.TabControlName = String.Empty Then UpdateTabControlPage()

            ''  Check for linked data Custom Fields
            If Not Me.ACTLinkedFields = String.Empty Then
                ' The string is split again for each pair, so the loop count and each entry both
                ' come from the current ACTLinkedFields text.
                For cnt As Integer = 0 To Split(Me.ACTLinkedFields, ";").Length - 1
                    If Split(Me.ACTLinkedFields, ";")(cnt).ToString.Contains(":") Then
                        ' The part after the colon is the alias of the field on this entity that
                        ' receives the looked-up value, e.g. "Product SKU:ItemCode" gives the
                        ' ItemCode field.
                        Dim Dis As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Split(Split(Me.ACTLinkedFields, ";")(cnt), ":")(1), Me.EntityManager)

                        'Get the lookup value
                        If Not Me.FieldDescriptor Is Nothing Then
                            ' Stays empty when no product or lookup record matches, so the linked
                            ' field is then cleared.
                            Dim LookupValue As String = String.Empty

                            ' Product mode is chosen by a case-insensitive compare, matching the
                            ' "ACT! Product List" check in RefreshUI.
                            If Me.ACTLookupTable.ToUpper = "ACT! product LIST".ToUpper Then
                                ''Get the linked field name
                                Dim ProdField As String = Split(Split(Me.ACTLinkedFields, ";")(cnt), ":")(0)

                                Dim prods As Product
                                ' Scans all products for the one whose ACTLookupField property
                                ' equals the shown value, ignoring case. For example, with lookup
                                ' field "Product Name", value "Widget" and pair "Product
                                ' Price:UnitPrice", the price of the product named Widget becomes
                                ' LookupValue.
                                For Each prods In HostFramework.Products.GetProducts(Nothing)
                                    Dim ProdVal As String = String.Empty
                                    'GEt the correct value to campare to
                                    If Me.ACTLookupField.ToString.ToUpper = "Product Name".ToUpper Then
                                        ProdVal = prods.Name
                                    ElseIf Me.ACTLookupField.ToString.ToUpper = "Product SKU".ToUpper Then
                                        ProdVal = prods.ItemNumber
                                    ElseIf Me.ACTLookupField.ToString.ToUpper = "Product Cost".ToUpper Then
                                        ProdVal = CStr(prods.Cost)
                                    ElseIf Me.ACTLookupField.ToString.ToUpper = "Product Price".ToUpper Then
                                        ProdVal = CStr(prods.Price)
                                    End If


                                    ' If ACTLookupField names none of the four product properties,
                                    ' ProdVal stays empty and only an empty value can match.
                                    If Me.Value.ToString.ToUpper = ProdVal.ToString.ToUpper Then
                                        'Get the product infomation

                                        If ProdField.ToUpper = "Product Name".ToUpper Then
                                            LookupValue = prods.Name
                                            Exit For
                                        ElseIf ProdField.ToUpper = "Product SKU".ToUpper Then
                                            LookupValue = prods.ItemNumber
                                            Exit For
                                        ElseIf ProdField.ToUpper = "Product Cost".ToUpper Then
                                            LookupValue = CStr(prods.Cost)
                                            Exit For
                                        ElseIf ProdField.ToUpper = "Product Price".ToUpper Then
                                            LookupValue = CStr(prods.Price)
                                        End If

                                    End If
                                Next
                            Else
                                ' Get the entity manager for the lookup table (ACTLookupTable)
                                If EntityManagerLookup Is Nothing Then EntityManagerLookup = CustomSubEntity.GetEntityManager(HostFramework, Me.ACTLookupTable)
                                ' The lookup-table branch needs the selected item to carry a Guid,
                                ' as the ID column loaded in RefreshUI does; product items and the
                                ' blank first item carry strings and are skipped.
                                If Not EntityManagerLookup Is Nothing AndAlso TypeOf Me.SelectedItem Is Objects.ObjectNamed AndAlso TypeOf CType(Me.SelectedItem, Objects.ObjectNamed).Value Is Guid Then
                                    Dim SearchIn As String = Split(Split(ACTLinkedFields, ";")(cnt), ":")(0)
                                    ' Loads the full lookup record for the selected ID so any of
                                    ' its fields can be copied.
                                    Dim SearchForEntity As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(CType(CType(Me.SelectedItem, Objects.ObjectNamed).Value, Guid), EntityManagerLookup)
                                    ' The part before the colon names the source field in the
                                    ' lookup table, found by any of its identifying strings.
                                    Dim SearchForDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(Split(Split(ACTLinkedFields, ";")(cnt), ":")(0), EntityManagerLookup)
                                    If Not SearchForDescriptor Is Nothing Then
                                        LookupValue = CType(DirectCast(SearchForDescriptor, MutableEntityFieldDescriptor).GetValue(SearchForEntity), String)
                                    End If
                                End If
                            End If
                            'Set the linked field data
                            If Not Dis Is Nothing Then DirectCast(Dis, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, LookupValue)
                            ' The bound field is written inside the loop, so it is only saved when
                            ' there is at least one colon pair and the field descriptor is
                            ' resolved.
                            DirectCast(Me.FieldDescriptor, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, Me.Value)

                            ' Makes bound controls reread the record; this raises
                            ' CurrentItemChanged, and the resulting RefreshUI call returns at once
                            ' because the descriptor is already set.
                            Me.EntityBindingSource.ResetCurrentItem()
                        End If

                    End If
                Next
            End If


            'Set the parent entity
            If ACTLookupChangesParent Then
                ' Mark the parent as the new selected value
                Try
                    ' The selected item's text is read late-bound; with no selection this throws,
                    ' and the error is logged below instead of propagating.
                    Dim gui As String = CStr(SelectedItem.text)
                    Dim ParentName As String = Me.ACTLookupTable
                    ' An empty selection clears both parent fields, e.g. choosing the blank first
                    ' item writes an empty ParentEntityID and ParentEntityName.
                    If gui = String.Empty Then ParentName = String.Empty
                    If Not gui Is Nothing Then
                        ' Each parent field is written only if this entity has a field with that
                        ' alias; missing aliases are skipped silently.
                        Dim ParentEntityIDDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager)
                        If Not ParentEntityIDDescriptor Is Nothing Then
                            DirectCast(ParentEntityIDDescriptor, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, gui)
                        End If
                    End If
                    If Not Me.ACTLookupTable Is Nothing Then
                        Dim ParentEntityNameDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager)
                        If Not ParentEntityNameDescriptor Is Nothing Then
                            DirectCast(ParentEntityNameDescriptor, MutableEntityFieldDescriptor).SetValue(Me.EntityBindingSource.Current, ParentName)
                        End If
                    End If
                Catch SetValueEX As Exception
                    ' Failures here are logged and swallowed, so closing the list never raises an
                    ' error from the parent update.
                    LogError.Write(SetValueEX, "DropDownClosed:SetValue:ParentEntityID")
                End Try
            End If

        End Sub

        ''' <summary>
        ''' Finds the tab control by name on the form, applies ShowTabs and selects a page whose
        ''' name contains the current value.
        ''' </summary>
        Private Sub UpdateTabControlPage()
            Try

                ' CType throws if the named control exists but is not a TabControlGallanex; a
                ' missing control yields Nothing and nothing changes.
                Dim tb As TabControlGallanex = CType(ACTAPPFunctions.FindControlByName(Me.TabControlName, Me.FindForm), TabControlGallanex)
                If Not tb Is Nothing Then
                    If Me.TabControlShowTabs.ToUpper = "FALSE" Then
                        tb.ShowTabs = False
                    Else
                        tb.ShowTabs = True
                    End If

                    ' Select the approprite tab
                    If Me.Value.ToString <> String.Empty Then
                        ' Search for the tab that has the same name
                        For Each tp As Janus.Windows.UI.Tab.UITabPage In tb.TabPages
                            ' The first page in TabPages order whose name contains the value,
                            ' ignoring case, wins; e.g. value "Bill" selects "tpBilling" even if
                            ' "tpBillingOld" comes later.
                            If tp.Name.ToUpper.Contains(Me.Value.ToString.ToUpper) Then
                                tb.SelectedTab = tp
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
        ''' Builds the list only once: after the field descriptor is resolved, later calls, such as
        ''' each record change, return immediately and keep the existing items.
        ''' </summary>
        Friend Overridable Sub RefreshUI(ByVal sender As Object)
            Try
                If Not Me.ACTFieldDescriptor Is Nothing Then Exit Sub

                If EntityManager Is Nothing Then
                    ' This exception is caught below and only logged, so callers see no error when
                    ' the manager is missing.
                    Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                Else
                    ' Resolves the bound field by its alias on this entity; a Nothing result hides
                    ' the control further down.
                    Me.ACTFieldDescriptor = DirectCast(CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager), CustomEntityFieldDescriptor)
                    If Not Me.ACTFieldDescriptor Is Nothing Then
                        ' Check to see if there has been a Lookup Field and table set
                        If Me.ACTLookupField <> String.Empty And Me.ACTLookupTable <> String.Empty Then
                            ' Check if should populate with productlist
                            If Me.ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then
                                ' Product items show their first constructor argument, which is
                                ' the product name or the item number.
                                Me.DisplayMember = "value"
                                ' A blank first item lets the user choose no value.
                                Me.Items.Add(New Objects.ObjectNamed(String.Empty, CStr(String.Empty)))
                                Dim prods As Product
                                For Each prods In HostFramework.Products.GetProducts(Nothing)
                                    If Me.ACTLookupField.ToUpper = "Product Name".ToUpper Then
                                        ' Any lookup field other than "Product Name", including
                                        ' cost or price, lists item numbers instead of names.
                                        Me.Items.Add(New Objects.ObjectNamed(prods.Name.ToString, prods.Name.ToString))
                                    Else
                                        Me.Items.Add(New Objects.ObjectNamed(prods.ItemNumber.ToString, prods.Name.ToString))
                                    End If
                                Next
                            Else
                                ' Populate from a custom table
                                Dim viewname As String
                                ' Check which custom table it should be populated from (lookupTable)
                                If EntityManagerLookup Is Nothing Then EntityManagerLookup = CustomSubEntity.GetEntityManager(HostFramework, Me.ACTLookupTable)
                                If Not EntityManagerLookup Is Nothing Then
                                    ' Use the ACTLookupField to populate the combobox
                                    Dim FieldDescriptorLookup As CustomEntityFieldDescriptor = DirectCast(CustomSubEntity.GetFieldDescriptorByANYString(Me.ACTLookupField, EntityManagerLookup), CustomEntityFieldDescriptor)

                                    ' Items are loaded only if the lookup field exists in the
                                    ' lookup table; otherwise the list stays empty.
                                    If Not FieldDescriptorLookup Is Nothing Then
                                        ' The view excludes deleted rows, so removed lookup
                                        ' records never appear as choices.
                                        viewname = Data.SQL.GetViewNameCustomTable(EntityManagerLookup, GallanexEnumorators.ACTParentEntityMode.ParentEntityNormal, GallanexEnumorators.EntityDataMode.EntityDataExcludeDeleted)
                                        Me.Items.Add(New Objects.ObjectNamed(String.Empty, CStr(String.Empty)))
                                        Dim ds As DataSet = Nothing


                                        ' Closing brackets in the names are doubled so each name
                                        ' stays one bracketed identifier. E.g. table "Regions" and
                                        ' field "Region Name" give SELECT DISTINCT [Region Name],
                                        ' [RegionsID] as ID ... ORDER BY [Region Name] DESC.
                                        ' DISTINCT covers both columns, so equal names with
                                        ' different IDs each appear once.
                                        ds = Data.SQL.getSQLDataSet(Me.HostFramework, GallanexEnumorators.EntityDataMode.EntityDataExcludeDeleted, _
                                        "SELECT DISTINCT [" & Replace(Me.ACTLookupField, "]", "]]") & "], [" & Replace(Me.ACTLookupTable, "]", "]]") & "ID] as ID" & " FROM " & viewname & " ORDER BY [" & Replace(Me.ACTLookupField, "]", "]]") & "] DESC")

                                        If Not ds.Tables(0) Is Nothing Then
                                            ' Lookup items show their Name, the field text, while
                                            ' their Value holds the record ID used when the list
                                            ' closes.
                                            Me.DisplayMember = "Name"
                                            Dim dr As DataRow
                                            For Each dr In ds.Tables(0).Rows
                                                ' Rows with a null lookup value are skipped rather
                                                ' than shown as blank entries.
                                                If Not dr(Me.ACTLookupField) Is DBNull.Value Then
                                                    Me.Items.Add(New Objects.ObjectNamed(dr("ID"), CStr(dr(Me.ACTLookupField))))
                                                End If
                                            Next
                                        End If
                                    End If
                                End If

                            End If
                        End If


                        ' Assign any userdefined attributes (Tabs etc)
                        ' Call subs in Util based on FieldType (Pick lists assigned to control, histories etc)
                        SetAttributes.DropDown(HostFramework, Me, ACTFieldDescriptor, EntityManager)

                        ' Assign any visible controls and pick lists 
                        SetVisibleControls()
                    Else
                        ' Hide the control when the field has not been added to the entity form and is that control
                        If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                            ' Both conditions must hold, so fields starting with "ACTIVITY " or
                            ' "TBL_ACTIVITY " stay shown even when no descriptor is found.
                            Me.Enabled = False
                            Me.Visible = False
                        End If

                    End If

                End If
            Catch ex As Exception
                ' Every error in the refresh is logged here and not rethrown.
                LogError.Write(ex, "DropDownGallanex:RefreshUI")
            End Try
        End Sub

        ''' <summary>
        ''' Handles the binding source's CurrentItemChanged event so a record change reaches
        ''' RefreshUI.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            Me.RefreshUI(sender)
        End Sub

    End Class

End Namespace
