' Shows a drop-down list bound to one field of an ACT! custom sub-entity, filled either from the
' ACT! product list or from a SQL query over another custom table. Hosts assign HostFramework,
' EntityDescriptor, EntityBindingSource and EntityManager. Setting a non-null EntityManager, a
' change of the binding source's current record, and each opening of the list all lead to
' PopulateDropDown, which resolves ACTFieldDescriptor from ACTField and rebuilds Items. When the
' list closes, the choice is written into the current bound record, together with any fields named
' in ACTLinkedFields and, optionally, the parent-record fields, and a named TabControlGallanex
' switches to a page matching the text. On the sub-entity edit form, losing focus flags an empty
' value when the field does not allow empties.
Imports System.Drawing.Design
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.ComponentModel
Imports DevExpress.XtraSpellChecker
Imports System.Drawing
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data

Namespace CustomControls

    ''' <summary>
    ''' Reuses the standard ComboBox toolbox bitmap for this control in the designer.
    ''' </summary>
    <ToolboxBitmapAttribute(GetType(ComboBox))>
    Public Class DropDownListGallanex
        Inherits ComboBox

#Region "Variables"

        'Custom Entity
        Private _value As String = String.Empty

        ''' <summary>
        ''' Field descriptor looked up on the first LostFocus inside the sub-entity edit form and
        ''' then reused, so later changes to ACTFieldDescriptor do not reach the empty-value check
        ''' once this is set.
        ''' </summary>
        Private _CustomFieldDescriptor As Database.FieldDescriptor
        ''' <summary>
        ''' Created in the constructor and owned by this control; LostFocus sets and clears its
        ''' message to show the empty-field error beside the list.
        ''' </summary>
        Private _ErrorProvider As ErrorProvider

#End Region

#Region "Entity properties"

        ''' <summary>
        ''' Names the property that carries the bound value, matching the Value property below and
        ''' the initial DisplayMember.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName
            Get
                Return "Value"
            End Get
        End Property


        Sub New()

            ' Completion draws only on entries already in Items, so it covers exactly what the
            ' last PopulateDropDown loaded.
            AutoCompleteMode = AutoCompleteMode.SuggestAppend
            AutoCompleteSource = AutoCompleteSource.ListItems

            If Not DesignMode Then
                If Not EntityBindingSource Is Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If

            Me.DisplayMember = "Value"

            ' DropDownList style only lets Text take values that exist in Items; the Value setter
            ' relies on this to detect an unknown value and add it.
            DropDownStyle = ComboBoxStyle.DropDownList

            Me.Width = 200

            ' The icon sits to the right of the control and blinks every 1000 ms for as long as an
            ' error message is set.
            _ErrorProvider = New ErrorProvider()
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink

        End Sub

        Private Sub SetVisibleControls()
        End Sub

        ''' <summary>
        ''' Value is simply the combo Text. A Nothing value fails the TypeOf test and is ignored.
        ''' When MaxLength is positive, longer text is cut, e.g. MaxLength 5 and "Alphabet" gives
        ''' "Alpha". Otherwise, if Text does not end up equal to the value, as when no item matches
        ''' in DropDownList style, a new item is added that carries the lookup field and table names
        ''' plus the value, and Text is assigned again so that it now matches that item.
        ''' </summary>
        Public Overloads Property Value As String
            Get
                Return Me.Text
            End Get
            Set(value As String)
                If TypeOf value Is String Then
                    If MaxLength > 0 AndAlso value.Length > MaxLength Then
                        Me.Text = value.Substring(0, MaxLength)
                    Else
                        Me.Text = value
                        If Me.Text <> value Then
                            Me.Items.Add(New Objects.ObjectNamed("[" & ACTLookupField & "], [" & ACTLookupTable & "ID] ", value))
                            Me.Text = value
                        End If
                    End If
                End If
            End Set
        End Property

        Private _HostFramework As ActFramework

        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(value As ActFramework)
                ' Clearing the host also detaches EntityChanged from the current binding source,
                ' so record changes stop calling RefreshUI; the binding source reference is kept,
                ' and assigning a new host later does not reattach the handler.
                _HostFramework = value
                If value Is Nothing And Me._EntityBindingSource IsNot Nothing Then
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        Private _EntityName As String = String.Empty
        ''' <summary>
        ''' Gets or sets the EntityName, this is used when attaching directly to this control to use another entityname rather than the underlying ACT view name
        ''' </summary>
        ''' <value>
        ''' The Entity Name.
        ''' </value>
        <Browsable(True), Category("ACT!")>
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String
            Get
                Return Me._EntityName
            End Get
            Set(ByVal Value As String)
                Me._EntityName = Value
            End Set
        End Property

        ''' <summary>
        ''' Used by LostFocus to find the field descriptor and read by EntityDisplayName.
        ''' </summary>
        Private _EntityDescriptor As CustomEntityDescriptor
        ''' <summary>
        ''' Gets the Entity Descriptor, this can be accessed by the ActApplication.GetEntityDescriptor function
        ''' </summary>
        ''' <value>
        ''' The Entity Descriptro.
        ''' </value>
        <Browsable(True)>
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return Me._EntityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)
                Me._EntityDescriptor = Value
            End Set
        End Property

        ''' <summary>
        ''' Current on this source is the record that every write in DropDownClosed targets, so it
        ''' must be set before the list closes when linked or parent fields are configured.
        ''' </summary>
        Private _EntityBindingSource As BindingSource
        <Browsable(False)>
        Public Property EntityBindingSource As BindingSource
            Get
                Return Me._EntityBindingSource
            End Get
            Set(value As BindingSource)
                ' Detaching from the old source first means only the current source drives
                ' RefreshUI; assigning the same source again removes and re-adds the handler,
                ' leaving exactly one.
                If Me._EntityBindingSource IsNot Nothing Then
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                Me._EntityBindingSource = value
                ' Not subscribed while hosted in the designer, so record changes there do not
                ' trigger RefreshUI.
                If value IsNot Nothing AndAlso Not DesignMode Then
                    AddHandler value.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' Gets Or sets the Entity Manager associated with the Entity Name
        ''' </summary>
        ''' <value>
        ''' The Entity Manager.
        ''' </value>
        ''' 
        <Browsable(False)>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))

                ' A non-null manager runs RefreshUI at once, which fills the list only while
                ' ACTFieldDescriptor is still unresolved; assigning Nothing only clears the field.
                Me._EntityManager = Value
                If Value Is Nothing Then
                Else
                    RefreshUI(Nothing)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Manager for the table named by ACTLookupTable. PopulateDropDown and DropDownClosed
        ''' create it when it is Nothing and then keep reusing it, so after ACTLookupTable changes
        ''' it must be reset to Nothing before the new table is loaded.
        ''' </summary>
        Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' Gets Or sets the Entity Manager associated with the Entity Name
        ''' </summary>
        ''' <value>
        ''' The Entity Manager.
        ''' </value>
        ''' 
        <Browsable(False)>
        Public Property EntityManagerLookup() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityManagerLookup
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))

                Me._EntityManagerLookup = Value
            End Set
        End Property

        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' Gets Or sets the Entity Manager associated with the Entity Name
        ''' </summary>
        ''' <value>
        ''' The Entity Manager.
        ''' </value>
        <Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityList
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
        ''' <summary>
        ''' Gets Or sets the Entity Manager associated with the Entity Name
        ''' </summary>
        ''' <value>
        ''' The Entity Manager.
        ''' </value>
        <Browsable(False)>
        Public Property EntityListLookup() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityListLookup
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityListLookup = value
            End Set
        End Property

        ''' <summary>
        ''' Gets the EntityDisplayName, this is used for Tabpage 
        ''' </summary>
        ''' <value>
        ''' The Entity Display Name 
        ''' </value>
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' EntityDescriptor must be assigned first; otherwise reading this throws a
                ' NullReferenceException.
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property

        Private _EntityIcon As Icon
        ''' <summary>
        ''' Gets or Sets the EntityIcon, 
        ''' </summary>
        ''' <value>
        ''' The Icon.
        ''' </value>
        <Browsable(False)>
        Public Property EntityIcon() As Icon
            Get
                Return Me._EntityIcon
            End Get
            Set(ByVal Value As Icon)
                Me._EntityIcon = Value
            End Set
        End Property

        Private _EntityBitMap As Bitmap
        ''' <summary>
        ''' Gets or Sets the EntityBitMap, 
        ''' </summary>
        ''' <value>
        ''' The EntityBitMap.
        ''' </value>
        <Browsable(False)>
        Public Property EntityBitMap() As Bitmap
            Get
                Return Me._EntityBitMap
            End Get
            Set(ByVal Value As Bitmap)
                Me._EntityBitMap = Value
            End Set
        End Property

#End Region

#Region "ACT Field, ACT Field Descriptor and Catprio Field Descriptor (Items List Field Desciptor)"

        ''' <summary>
        ''' Alias of the field on this entity that the control shows; PopulateDropDown resolves it
        ''' through EntityManager, and an alias it cannot resolve makes the control hide itself.
        ''' </summary>
        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Gets or sets the ACT field to display in the dropdown 
        ''' built from the catperiod id value 
        ''' </summary>
        <Category("ACT!"), Browsable(True),
            Description("Set the ACT! field to bind to"),
            TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                Return Me._ACTField
            End Get
            Set(ByVal Value As String)
                Me._ACTField = Value
            End Set
        End Property

#End Region


#Region "Lookup Values so its easy to show the related record"

        ''' <summary>
        ''' Semicolon-separated pairs of the form source:target, read in DropDownClosed. The part
        ''' before the colon names a field of the looked-up record, or a product attribute such as
        ''' Price or Product SKU; the part after it is the alias of the field on this entity that
        ''' receives the value. Example: "Price:UnitPrice;Product SKU:SKU" copies both values once a
        ''' product is chosen. Entries without a colon are skipped.
        ''' </summary>
        Private _ACTLinkedFields As String = String.Empty
        ''' <summary>
        ''' Gets or sets the ACT field to link to the same parent record 
        ''' built from the catperiod id value 
        ''' </summary>
        <Category("Custom"), Browsable(True),
        Description("Set the ACT! field to link to"),
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTLinkedFields() As String
            Get
                Return Me._ACTLinkedFields
            End Get
            Set(ByVal Value As String)
                Me._ACTLinkedFields = Value
            End Set
        End Property


        ''' <summary>
        ''' Column of the lookup table whose values fill the list; for the product list, Name or
        ''' Product Name lists product names and any other value lists item numbers.
        ''' </summary>
        Private _ACTLookupField As String = String.Empty
        ''' <summary>
        ''' Gets or sets the ACT field to add as a lookup 
        ''' built from the catperiod id value 
        ''' </summary>
        <Category("Custom"), Browsable(True),
           Description("Set the lookup field to display in the dropdown"),
            TypeConverter(GetType(ACTCustomTableFieldListParent))>
        Public Property ACTLookupField() As String
            Get
                Return Me._ACTLookupField
            End Get
            Set(ByVal Value As String)
                Me._ACTLookupField = Value
            End Set
        End Property


        ''' <summary>
        ''' The text "ACT! Product List", compared case-insensitively, switches to the product
        ''' catalog. Any other name is also used to form the ID column, e.g. table Vendor gives
        ''' VendorID.
        ''' </summary>
        Private _ACTLookupTable As String = String.Empty
        ''' <summary>
        ''' Gets or sets the ACT field to add as a lookup 
        ''' built from the catperiod id value 
        ''' </summary>
        <Category("Custom"), Browsable(True),
           Description("Set the lookup table to pull the field from"),
            TypeConverter(GetType(ACTCustomTableList))>
        Public Property ACTLookupTable() As String
            Get
                Return Me._ACTLookupTable
            End Get

            Set(ByVal Value As String)
                Me._ACTLookupTable = Value
            End Set
        End Property

        ''' <summary>
        ''' When true, closing the list writes the selected item's text into the current record's
        ''' ParentEntityID field and the lookup table name into ParentEntityName.
        ''' </summary>
        <Category("Custom")>
        <DefaultValue(False)>
        <Browsable(True), Description("Change the parent record when selecting a value from this dropdown.")>
        Public Property ACTLookupChangesParent As Boolean

#End Region

#Region "ACT: ACT Security"

        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Gets or sets the ACT field which controls the user that this field is displayed too
        ''' </summary>
        ''' <value>ACT! FieldName</value>
        <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"),
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTSecurity() As String
            Get
                Return Me._ACTSecurity
            End Get
            Set(ByVal Value As String)
                Me._ACTSecurity = Value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Set by PopulateDropDown from ACTField; while it is Nothing, RefreshUI keeps reloading
        ''' the list and DropDownClosed writes nothing.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        <Browsable(False)>
        Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return Me._ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)
                Me._ACTFieldDescriptor = value
            End Set
        End Property

        Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)
        <Browsable(False)>
        Public Property ACTFieldType As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only view of ACTFieldDescriptor: the getter returns the same descriptor and
        ''' assignments are discarded. DropDownClosed uses it as both the guard and the target for
        ''' writing this control's value.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return Me._ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)

            End Set
        End Property

        Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
        <Category("Custom"), Browsable(True),
         DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType)>
        Public Property SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode
            Get
                Return Me._SpellCheckMode
            End Get
            Set(value As DevExpress.XtraSpellChecker.SpellCheckMode)
                Me._SpellCheckMode = value
            End Set
        End Property

        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing

        <Browsable(False), Description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable As Boolean = True

        Private _ACTisRemovable As Boolean = True
        <Category("ACT!"), Browsable(False),
         Description("Can the end-user remove this control from the form."),
         DefaultValue(True),
         TypeConverter(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable As String
            Get
                Return _ACTisRemovable
            End Get
            Set(value As String)
                _ACTisRemovable = value
            End Set
        End Property

        Private _isEnabled As Boolean = True

        <Browsable(False)>
        Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                _isEnabled = value
                If Not value Then ' If Disabled set the control to the parents colour 
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        Private _isVisible As Boolean = True

        <Browsable(False)>
        Public Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        Private _tooltip As String = String.Empty

        <Browsable(True), Category("Custom")>
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        Private _tabcontrolname As String = String.Empty
        <Category("Custom"), Browsable(True), Description("The name of the tab page to change from the value of the dropdown"),
         TypeConverter(GetType(GetTabControlsTypeConverter))>
        Public Property TabControlName As String
            Get
                Return _tabcontrolname
            End Get
            Set(value As String)
                _tabcontrolname = value
                Me.Invalidate()
            End Set
        End Property

        Private _tabcontrolshowtabs As Boolean = False
        <Category("Custom"), Browsable(True), Description("Are the tab at the top of the tab control visible"),
         DefaultValue(False),
         TypeConverter(GetType(DesignerTypeConverter))>
        Public Property TabControlShowTabs As String
            Get
                Return _tabcontrolshowtabs
            End Get
            Set(value As String)
                _tabcontrolshowtabs = value
                Me.Invalidate()
            End Set
        End Property

        <Browsable(True),
         DefaultValue(False),
         Description("Hides all the completed records in the drop down list."),
         Category("Custom")>
        Public Property HideCompleted() As Boolean = False

        ''' <summary>
        ''' Any Text change, including one made by the Value setter or by binding, brings the linked
        ''' tab page back in step.
        ''' </summary>
        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                If TabControlName <> String.Empty Then
                    UpdateTabControlPage()
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub


        ''' <summary>
        ''' Selection changes also sync the tab page; together with TextChanged this can run
        ''' UpdateTabControlPage twice for one choice, and the second run only selects the same page
        ''' again.
        ''' </summary>
        Friend Sub me_SelectedValueChanged() Handles Me.SelectedValueChanged
            Try
                If TabControlName <> String.Empty Then
                    UpdateTabControlPage()
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        Private Sub DropDownListGallanex_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus

            Try

                ' The empty-value check runs only when the control sits on
                ' frmSubEntityItemEditGallanex; on any other form, losing focus does nothing.
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then

                    ' Clearing first removes an earlier error once the user has supplied a value.
                    _ErrorProvider.SetError(Me, String.Empty)

                    If _CustomFieldDescriptor Is Nothing Then
                        ' Looked up once and cached; if the lookup returns Nothing, it is tried
                        ' again on the next focus loss.
                        _CustomFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityDescriptor, ACTFieldDescriptor)
                    End If
                    If Not _CustomFieldDescriptor Is Nothing Then
                        ' Text made only of spaces counts as empty, e.g. "  " trims to "" and
                        ' raises the error when AllowEmpty is False.
                        If _CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim = "" Then
                            _ErrorProvider.SetError(Me, "Field can not be empty.")
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Failures are logged rather than raised, so leaving the control is not
                ' interrupted.
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilt on every opening, so the list reflects the lookup data at that moment and
        ''' ACTFieldDescriptor is resolved again from ACTField.
        ''' </summary>
        Friend Sub me_DropDown() Handles Me.DropDown
            PopulateDropDown()
        End Sub

        Friend Sub me_DropDownClosed() Handles Me.DropDownClosed


            ' The tab page follows the new choice first; the linked and parent fields are then
            ' written into the bound record.
            If TabControlName <> String.Empty Then
                UpdateTabControlPage()
            End If


            If Me.ACTLinkedFields <> String.Empty Then

                Dim cnt As Integer
                ' Each pass splits ACTLinkedFields again and handles one source:target entry.
                For cnt = 0 To Split(ACTLinkedFields, ";").Length - 1

                    If Split(ACTLinkedFields, ";")(cnt).ToString.Contains(":") Then
                        ' The target alias is the text after the first colon; anything after a
                        ' second colon is ignored, e.g. "Cost:UnitCost:x" targets UnitCost.
                        Dim SGLfld As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Split(Split(ACTLinkedFields, ";")(cnt), ":")(1), Me.EntityManager)

                        ' Nothing is written until PopulateDropDown has resolved
                        ' ACTFieldDescriptor, which FieldDescriptor returns.
                        If FieldDescriptor IsNot Nothing Then
                            Dim sv As String = String.Empty

                            If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then

                                ' For products, the source key chooses which attribute to copy; it
                                ' is matched against Name, ItemNumber, Cost and Price under either
                                ' spelling.
                                Dim key As String = Split(Split(ACTLinkedFields, ";")(cnt), ":")(0)


                                For Each product As Act.Framework.Opportunities.Product In HostFramework.Products.GetProducts(Nothing)
                                    Dim ss As String = String.Empty

                                    ' ACTLookupField chooses which product attribute is compared
                                    ' with Value; an unrecognised field leaves ss empty, so only
                                    ' an empty Value would match.
                                    If Me.ACTLookupField.ToString.ToUpper = "Product Name".ToUpper Or Me.ACTLookupField.ToString.ToUpper = "Name".ToUpper Then
                                        ss = product.Name
                                    ElseIf Me.ACTLookupField.ToString.ToUpper = "Product SKU".ToUpper Or Me.ACTLookupField.ToString.ToUpper = "ItemNumber".ToUpper Then
                                        ss = product.ItemNumber
                                    ElseIf Me.ACTLookupField.ToString.ToUpper = "Product Cost".ToUpper Or Me.ACTLookupField.ToString.ToUpper = "Cost".ToUpper Then
                                        ss = product.Cost

                                    ElseIf Me.ACTLookupField.ToString.ToUpper = "Product Price".ToUpper Or Me.ACTLookupField.ToString.ToUpper = "Price".ToUpper Then
                                        ss = product.Price
                                    End If

                                    ' The match ignores case, e.g. Value "widget" matches product
                                    ' "Widget" and, with key "Cost", takes its Cost. The Price
                                    ' branch has no Exit For, so scanning continues and the last
                                    ' matching product's price is the one kept.
                                    If Me.Value.ToString.ToUpper = ss.ToString.ToUpper Then
                                        If key.ToUpper = "Product Name".ToUpper Or key.ToUpper = "Name".ToUpper Then
                                            sv = product.Name

                                            Exit For
                                        ElseIf key.ToUpper = "Product SKU".ToUpper Or key.ToUpper = "ItemNumber".ToUpper Then
                                            sv = product.ItemNumber
                                            Exit For

                                        ElseIf key.ToUpper = "Product Cost".ToUpper Or key.ToUpper = "Cost".ToUpper Then
                                            sv = product.Cost

                                            Exit For
                                        ElseIf key.ToUpper = "Product Price".ToUpper Or key.ToUpper = "Price".ToUpper Then
                                            sv = product.Price

                                        End If
                                    End If


                                Next
                            Else
                                ' The lookup manager is created on demand from ACTLookupTable and
                                ' cached for later passes and loads.
                                If EntityManagerLookup Is Nothing Then
                                    EntityManagerLookup = Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTLookupTable)
                                End If
                                ' A value is fetched only when the selected item holds a Guid; for
                                ' any other selection sv stays empty.
                                If Not EntityManagerLookup Is Nothing AndAlso TypeOf Me.SelectedItem Is Gallanex.Common.Classes.Objects.ObjectNamed AndAlso TypeOf CType(Me.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value Is Guid Then
                                    Dim FindThis As String = Split(Split(ACTLinkedFields, ";")(cnt), ":")(0)
                                    Dim LinkedGuid As Guid = CType(CType(Me.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value, Guid)
                                    Dim objSub As CustomSubEntityGallanex = CustomSubEntity.GetCustomSubEntityByGuid(LinkedGuid, EntityManagerLookup)
                                    ' The source field is found by any identifying string, so the
                                    ' text before the colon may be a field name or an alias on the
                                    ' lookup table.
                                    Dim SubFD As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(Split(Split(ACTLinkedFields, ";")(cnt), ":")(0), EntityManagerLookup)

                                    If Not SubFD Is Nothing Then
                                        sv = SubFD.GetValue(objSub)
                                    End If
                                End If
                            End If
                            ' The target receives sv even when it stayed empty, so a lookup that
                            ' found nothing clears that linked field.
                            If SGLfld IsNot Nothing Then
                                Dim mfd As MutableEntityFieldDescriptor = SGLfld
                                mfd.SetValue(EntityBindingSource.Current, sv)
                            End If

                            ' This control's own value is written on every linked entry, so the
                            ' bound record gets it even when the lookup found nothing.
                            Dim mfd2 As MutableEntityFieldDescriptor = FieldDescriptor
                            mfd2.SetValue(EntityBindingSource.Current, Me.Value)


                            ' Makes controls bound to this source reread the current record,
                            ' showing the values just written.
                            EntityBindingSource.ResetCurrentItem()
                        End If
                    End If


                Next
            End If

            If ACTLookupChangesParent Then

                Try
                    If Me.SelectedItem Is Nothing Then
                    Else
                        ' Read through late binding, so the selected item must expose a text
                        ' member at run time; otherwise the exception is logged below.
                        Dim strValue As String = Me.SelectedItem.text
                        Dim strParentName As String = ACTLookupTable
                        ' An empty selection, such as the blank first item, writes an empty
                        ' ParentEntityID and also clears ParentEntityName.
                        If strValue = String.Empty Then
                            strParentName = String.Empty
                        End If

                        If Not strValue Is Nothing Then
                            Dim ACTFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                            If Not ACTFieldDescriptor Is Nothing Then
                                Dim mfd As MutableEntityFieldDescriptor = ACTFieldDescriptor
                                mfd.SetValue(EntityBindingSource.Current, strValue)
                            End If
                        End If
                        If Not ACTLookupTable Is Nothing Then
                            Dim ACTFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                            If Not ACTFieldDescriptor Is Nothing Then
                                Dim mfd As MutableEntityFieldDescriptor = ACTFieldDescriptor
                                mfd.SetValue(EntityBindingSource.Current, strParentName)
                            End If
                        End If
                    End If
                Catch es As Exception
                    ' Logged so that a failed parent update does not escape the close handler.
                    LogError.Write(es, "DropDownClosed:SetValue:ParentEntityID")
                End Try
            End If

        End Sub

        ''' <summary>
        ''' Updates the tab control, if a tab control is associated with this control.
        ''' </summary>
        Private Sub UpdateTabControlPage()

            Try
                ' Searches by name across the whole form first, then within this control's parent
                ' for when the control is not yet on a form.
                Dim objTab As TabControlGallanex = CType(ACTAPPFunctions.FindControlByName(TabControlName, Me.FindForm), TabControlGallanex)
                If objTab Is Nothing Then
                    objTab = CType(ACTAPPFunctions.FindControlByName(TabControlName, Me.Parent), TabControlGallanex)
                End If
                If Not objTab Is Nothing Then
                    ' Compared as a string because TabControlShowTabs is a String; any value other
                    ' than "false" in some case shows the tabs.
                    If TabControlShowTabs.ToUpper = "FALSE" Then
                        objTab.ShowTabs = False
                    Else
                        objTab.ShowTabs = True
                    End If

                    ' Empty text leaves the currently selected page unchanged.
                    If Me.Value.ToString <> String.Empty Then

                        For Each tbp As TabPage In objTab.TabPages
                            ' The first page whose Name contains the value, ignoring case, wins;
                            ' e.g. Value "Bill" selects a page named "tpBilling" even if a later
                            ' page is named exactly "Bill".
                            If tbp.Name.ToUpper.Contains(Me.Value.ToString.ToUpper) Then
                                objTab.SelectedTab = tbp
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
        ''' Called by the EntityManager setter and on binding-source record changes. It loads the
        ''' list only while ACTFieldDescriptor is unresolved, so once a load has found the field,
        ''' later record changes do not reload; opening the list still does. Errors are logged, not
        ''' raised.
        ''' </summary>
        Friend Overridable Sub RefreshUI(ByVal sender As Object)
            Try
                If Not ACTFieldDescriptor Is Nothing Then
                Else
                    PopulateDropDown()
                End If

            Catch e As Exception
                LogError.Write(e, "DropDownGallanex:RefreshUI")
            End Try

        End Sub

        Private Sub PopulateDropDown()
            Try
                'Load data into Drop down.
                If EntityManager Is Nothing Then
                    ' With no manager, an empty ACTField means the control is unbound and stays
                    ' empty; a set ACTField raises an error that the outer handler logs.
                    If ACTField = String.Empty Then
                        Exit Sub
                    Else
                        Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                    End If
                Else
                    ' Resolved again on every load, so a changed ACTField takes effect the next
                    ' time the list opens.
                    ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                End If
                If Not ACTFieldDescriptor Is Nothing Then
                    ' The selection is restored by position after the rebuild, not by value, so if
                    ' rows are added above it, a different entry ends up selected.
                    Dim iSelectedIndex As Integer = Me.SelectedIndex
                    Me.Items.Clear()
                    ' Both the lookup field and the lookup table must be set; without them Items
                    ' stays empty after the clear.
                    If ACTLookupField <> String.Empty And ACTLookupTable <> String.Empty Then
                        If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then
                            Me.DisplayMember = "value"

                            ' The blank first entry lets the user choose no value.
                            Me.Items.Add(New Classes.Objects.ObjectNamed(String.Empty, String.Empty))

                            For Each product As Act.Framework.Opportunities.Product In HostFramework.Products.GetProducts(Nothing)

                                ' Name or Product Name lists product names; any other field lists
                                ' item numbers, each paired with the product name.
                                If Me.ACTLookupField.ToUpper = "Product Name".ToUpper Or Me.ACTLookupField.ToUpper = "Name".ToUpper Then
                                    Me.Items.Add(New Classes.Objects.ObjectNamed(product.Name.ToString, product.Name.ToString))
                                Else
                                    Me.Items.Add(New Classes.Objects.ObjectNamed(product.ItemNumber.ToString, product.Name.ToString))

                                End If
                            Next
                        Else
                            If EntityManagerLookup Is Nothing Then
                                EntityManagerLookup = Classes.CustomSubEntity.GetEntityManager(HostFramework, ACTLookupTable)
                            End If

                            If Not EntityManagerLookup Is Nothing Then

                                Dim LookupFD As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTLookupField, EntityManagerLookup)
                                If Not LookupFD Is Nothing Then
                                    ' The view name comes from the lookup manager, while the
                                    ' column names come from ACTLookupField and ACTLookupTable.
                                    Dim LookupViewName As String = SQL.GetViewNameCustomTable(EntityManagerLookup)
                                    Me.Items.Add(New Classes.Objects.ObjectNamed(String.Empty, String.Empty))
                                    ' Closing brackets are doubled so that a name containing ]
                                    ' still reads as one bracketed SQL identifier, e.g. "A]B"
                                    ' becomes [A]]B].
                                    Dim LookupFieldSql As String = ACTLookupField.Replace("]", "]]")
                                    Dim LookupTableSql As String = ACTLookupTable.Replace("]", "]]")
                                    Dim ds As DataSet = Nothing
                                    If HideCompleted = True Then
                                        ' With field Company and table Vendor this runs SELECT
                                        ' DISTINCT [Company], [VendorID] as ID FROM the view,
                                        ' ordered by [Company], with the Completed filter added
                                        ' when HideCompleted is set.
                                        ds = SQL.getSQLDataSet(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.NotDeleted, "SELECT DISTINCT [" & LookupFieldSql & "], [" & LookupTableSql & "ID] as ID FROM " & LookupViewName & "  WHERE Completed = 'false' ORDER BY [" & LookupFieldSql & "] ")
                                    Else
                                        ds = SQL.getSQLDataSet(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.NotDeleted, "SELECT DISTINCT [" & LookupFieldSql & "], [" & LookupTableSql & "ID] as ID FROM " & LookupViewName & "  ORDER BY [" & LookupFieldSql & "] ")
                                    End If

                                    If Not ds.Tables(0) Is Nothing Then
                                        ' Items here display their Name member, unlike product
                                        ' items, which display value.
                                        Me.DisplayMember = "Name"

                                        For Each dr As DataRow In ds.Tables(0).Rows
                                            ' Rows with a null lookup value are skipped; the
                                            ' column is read by the unescaped ACTLookupField name,
                                            ' which is the column name the query returns.
                                            If Not dr(ACTLookupField) Is DBNull.Value Then
                                                Me.Items.Add(New Classes.Objects.ObjectNamed(dr("ID"), dr(ACTLookupField)))
                                            End If
                                        Next

                                    End If
                                End If
                            End If
                        End If
                    End If
                    Classes.SetAttributes.ck(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)

                    SetVisibleControls()
                    Try
                        ' An index beyond the new item count throws; the exception is ignored, so
                        ' a shorter list simply ends with no selection.
                        Me.SelectedIndex = iSelectedIndex
                    Catch ex As Exception
                    End Try
                Else
                    ' When ACTField cannot be resolved, the control disables and hides itself,
                    ' except for fields named with the "ACTIVITY " or "TBL_ACTIVITY " prefixes,
                    ' which are left as they are.
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If

                End If
            Catch ex As Exception
                LogError.Write(ex, "DropDownGallanex:PopulateDropDown")
            End Try
        End Sub

        ''' <summary>
        ''' Attached to the binding source's CurrentItemChanged event; passes the source on to
        ''' RefreshUI as sender.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub

        Private Sub DropDownListGallanex_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
            Dim s As String = ""
        End Sub

        Private Sub DropDownListGallanex_Validated(sender As Object, e As EventArgs) Handles Me.Validated
            Dim s As String = ""
        End Sub
    End Class
End Namespace
