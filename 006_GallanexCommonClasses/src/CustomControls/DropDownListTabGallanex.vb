' A pick-only ComboBox bound to a field of an ACT! custom sub-entity that fills its items from a
' lookup source and can write the chosen lookup back into the current record's parent fields.
' Setting EntityBindingSource subscribes EntityChanged to CurrentItemChanged, and both that event
' and assigning a non-null EntityManager call RefreshUI. RefreshUI resolves ACTFieldDescriptor and
' loads items either from the ACT! product list or from a SQL query against the lookup custom
' table. Closing the dropdown with ACTLookupChangesParent on writes ParentEntityID and
' ParentEntityName into EntityBindingSource.Current and then resets the bindings. HostFramework,
' EntityManager and EntityBindingSource therefore need to be assigned before items load or a
' selection is made.
Imports VB = Microsoft.VisualBasic
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Data
Imports System.Windows.Forms
Imports Act.UI
Imports System.ComponentModel
Imports System.Drawing
Imports DevExpress.XtraGrid

Namespace CustomControls


    ''' <summary>
    ''' The constructor forces DropDownList style, so users can only pick listed items and Text
    ''' mirrors the selected item.
    ''' </summary>
    <ToolboxBitmap(GetType(ComboBox))>
    Public Class DropDownListTabGallanex : Inherits ComboBox

        Private _value As String = String.Empty
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap

        ''' <summary>
        ''' Manager for the lookup table rather than the bound entity; RefreshUI creates it from
        ''' ACTLookupTable on first need unless one was assigned beforehand.
        ''' </summary>
        Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)

        Private _HostFramework As ActFramework
        ''' <summary>
        ''' ACTLookupField and ACTLookupTable must both be non-empty for RefreshUI to load lookup
        ''' items.
        ''' </summary>
        Private _ACTLookupField As String = String.Empty
        Private _ACTLookupTable As String = String.Empty
        Private _ACTLookupChangesParent As Boolean = False
        Private _ACTField As String = String.Empty
        Private _ACTFieldType As FieldDataType = FieldDataType.Text
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTLinkedFields As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Matches the DefaultValue attribute on SpellCheckMode, so the designer only serializes a
        ''' changed mode.
        ''' </summary>
        Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _tabcontrolname As String = String.Empty

        ''' <summary>
        ''' Always returns "Value", the name of the property below that exposes the control's text.
        ''' </summary>
        <Browsable(False)>
        ReadOnly Property ACTPropertyName()
            Get
                Return "Value"
            End Get
        End Property

        Sub New()
            ' Autocomplete suggests from the items already in the list.
            Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Me.AutoCompleteSource = AutoCompleteSource.ListItems

            'Set up standard bindings with standard events.
            If Not MyBase.DesignMode Then
                ' The backing field has no initializer and nothing assigns it before this point,
                ' so the handler is in practice attached by the EntityBindingSource setter.
                If Not EntityBindingSource Is Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If

            MyBase.DropDownStyle = ComboBoxStyle.DropDownList
            Width = 200
        End Sub

        Private Sub SetVisibleControls()
        End Sub

        ''' <summary>
        ''' Get returns Text; Set ignores Nothing and truncates to MaxLength when it is positive,
        ''' e.g. MaxLength 5 turns "Chicago" into "Chica"; MaxLength 0 means no truncation.
        ''' </summary>
        Public Property Value() As String
            Get
                Return Me.Text
            End Get
            Set(ByVal value As String)
                If Not value Is Nothing Then
                    If MaxLength > 0 AndAlso value.Length > Me.MaxLength Then
                        Me.Text = value.Substring(0, MaxLength)
                    Else
                        Me.Text = value
                    End If
                End If
            End Set
        End Property

        Sub sss() Handles MyBase.Click
        End Sub

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                ' Clearing the framework detaches EntityChanged but keeps the binding source
                ' reference; assigning a framework again does not reattach the handler.
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        <Browsable(True)>
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Detaching from the old source first keeps the control from listening to two
                ' sources, or subscribing twice when the same source is reassigned; no
                ' subscription is made in design mode.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing AndAlso Not DesignMode Then AddHandler value.CurrentItemChanged, AddressOf EntityChanged
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value

                ' A non-null manager triggers an immediate RefreshUI, so HostFramework, ACTField
                ' and the lookup settings should be set before it for items to load.
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityManagerLookup() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManagerLookup
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerLookup = value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityListLookup() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityListLookup
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityListLookup = value
            End Set
        End Property


        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                ' Reads EntityDescriptor directly, so EntityDescriptor must be assigned first.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)>
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(value As Icon)
                _EntityIcon = value
            End Set
        End Property

        <Browsable(False)>
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        <Category("ACT!"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(ACTCustomTableFieldList))>
        Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Category("Custom"), Browsable(True), Description("Set the ACT! field to link to"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Property ACTLinkedFields() As String
            Get
                Return _ACTLinkedFields
            End Get
            Set(ByVal value As String)
                _ACTLinkedFields = value
            End Set
        End Property

        <Category("Custom"), Browsable(True), Description("Set the lookup field to display in the dropdown"), TypeConverter(GetType(ACTCustomTableFieldListParent))>
        Public Property ACTLookupField() As String
            Get
                Return _ACTLookupField
            End Get
            Set(ByVal value As String)
                _ACTLookupField = value
            End Set
        End Property

        <Category("Custom"), Browsable(True), Description("Set the lookup table to pull the field from"), TypeConverter(GetType(ACTCustomTableList))>
        Public Property ACTLookupTable() As String
            Get
                Return _ACTLookupTable
            End Get
            Set(ByVal value As String)
                _ACTLookupTable = value
            End Set
        End Property
        ''' <summary>
        ''' When true, DropDownClosed writes the selected item's text to ParentEntityID and
        ''' ACTLookupTable to ParentEntityName on the current record.
        ''' </summary>
        <Category("Custom"), Browsable(True), Description("Change the parent record when selecting a value from this dropdown."), DefaultValue(False)>
        Public Property ACTLookupChangesParent() As Boolean
            Get
                Return _ACTLookupChangesParent
            End Get
            Set(ByVal value As Boolean)
                _ACTLookupChangesParent = value
            End Set
        End Property

        <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property

        <Browsable(False)>
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <Browsable(False)>
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only alias of ACTFieldDescriptor; assignments through this property are discarded.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                'nada
            End Set
        End Property

        <Category("Custom"), Browsable(True), DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand)>
        Public Property SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(ByVal value As DevExpress.XtraSpellChecker.SpellCheckMode)
                _SpellCheckMode = value
            End Set
        End Property

        <Browsable(False), Description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <Browsable(False)>
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                ' Only the appearance changes: disabled borrows the parent's BackColor, so Parent
                ' must be set; enabled uses white. Enabled itself is not touched.
                If Value = False Then
                    BackColor = Parent.BackColor
                Else
                    BackColor = System.Drawing.Color.White
                End If
                Invalidate()
            End Set
        End Property

        <Browsable(False)>
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                ' Stores the flag and repaints; the Visible property is left unchanged.
                _isVisible = Value
                Invalidate()
            End Set
        End Property

        <Browsable(True), Category("Custom")>
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Invalidate()
            End Set
        End Property

        <Category("Custom"), Description("The name of the tab page to change"), Browsable(True)>
        Public Property TabControlName() As String
            Get
                Return _tabcontrolname
            End Get
            Set(value As String)
                _tabcontrolname = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Runs after every dropdown close, including when the selection did not change.
        ''' </summary>
        Friend Sub me_DropDownClosed() Handles Me.DropDownClosed
            Dim s As String

            If Not TabControlName = String.Empty Then
                s = "DD"
            End If

            If ACTLookupChangesParent Then
                Try
                    ' Read late-bound from the selected item; with nothing selected SelectedItem
                    ' is Nothing, the call throws and the Catch below logs it, so no parent field
                    ' is written.
                    Dim strText As String = SelectedItem.text
                    Dim _ACTLookupName As String = ACTLookupTable

                    ' Picking the blank first item clears the table name as well, so both
                    ' ParentEntityID and ParentEntityName receive empty strings.
                    If strText = String.Empty Then
                        _ACTLookupName = String.Empty
                    End If

                    If Not strText Is Nothing Then
                        Dim fldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                        If Not fldDescriptor Is Nothing Then
                            ' Writes into the record currently selected in EntityBindingSource,
                            ' not into this control's own field.
                            fldDescriptor.SetValue(EntityBindingSource.Current, strText)
                        End If
                    End If

                    If Not ACTLookupTable Is Nothing Then
                        Dim fldName As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                        If Not fldName Is Nothing Then
                            fldName.SetValue(EntityBindingSource.Current, _ACTLookupName)
                        End If
                    End If

                Catch ex As Exception
                    ' Errors are logged and swallowed so the ResetBindings call below still runs.
                    LogError.Write(ex, "DropDownClosed:SetValue:ParentEntityID")
                End Try
            End If
            ' Runs outside the Try and after the parent fields are written, so
            ' EntityBindingSource must already be set.
            EntityBindingSource.ResetBindings(True)
        End Sub

        ''' <summary>
        ''' Exits at once when ACTFieldDescriptor is already set, so items load only once; because
        ''' items are appended without clearing, this early exit also keeps repeated
        ''' CurrentItemChanged events from duplicating them.
        ''' </summary>
        Friend Overridable Sub RefreshUI(ByVal sender As Object)

            Try
                If Not ACTFieldDescriptor Is Nothing Then Exit Sub
                ' No manager and no field is a silent no-op; a field without a manager throws, and
                ' the outer Catch logs it.
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then Exit Sub
                    Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                End If

                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                'Load the DropDown from the lookup
                If Not ACTFieldDescriptor Is Nothing Then

                    ' Both lookup settings must be non-empty; with either blank only the field
                    ' descriptor is resolved and no items are added.
                    If ACTLookupField <> String.Empty And ACTLookupTable <> String.Empty Then
                        ' Case-insensitive match against the product list name; any other table
                        ' name is treated as a custom lookup table.
                        If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then

                            ' A blank first item lets the user clear the value.
                            DisplayMember = "value"
                            Me.Items.Add(New Objects.ObjectNamed(String.Empty, String.Empty))

                            For Each Product As Act.Framework.Opportunities.Product In HostFramework.Products.GetProducts(Nothing)
                                ' For "Product Name" or "Name" (any case) both arguments are the
                                ' product name; otherwise the first is the item number, e.g.
                                ' lookup field "SKU" with item "P-100" named "Widget" adds
                                ' ObjectNamed("P-100", "Widget").
                                If ACTLookupField.ToUpper = "Product Name".ToUpper Or ACTLookupField.ToUpper = "Name".ToUpper Then
                                    Me.Items.Add(New Objects.ObjectNamed(Product.Name.ToString, Product.Name.ToString))
                                Else
                                    Me.Items.Add(New Objects.ObjectNamed(Product.ItemNumber.ToString, Product.Name.ToString))
                                End If
                            Next
                        Else
                            ' Cached in the property, so the lookup manager is looked up by table
                            ' name only once.
                            If EntityManagerLookup Is Nothing Then
                                EntityManagerLookup = CustomSubEntity.GetEntityManager(HostFramework, ACTLookupTable)
                            End If

                            If Not EntityManagerLookup Is Nothing Then
                                Dim FldDescriptorLookup As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTLookupField, EntityManagerLookup)

                                If Not FldDescriptorLookup Is Nothing Then
                                    ' The view holding the lookup table's rows, which the query
                                    ' below reads from.
                                    Dim SQLTable As String = SQL.GetViewNameCustomTable(EntityManagerLookup, ACTParentEntityMode.Normal, EntityDataMode.ACT)
                                    Me.Items.Add(New Objects.ObjectNamed(String.Empty, String.Empty))

                                    ' Doubling "]" keeps a name inside its square-bracket
                                    ' identifier, e.g. "Cost]Code" becomes [Cost]]Code], so the
                                    ' name cannot end the identifier early.
                                    Dim lookupFieldSql As String = ACTLookupField.Replace("]", "]]")
                                    Dim lookupTableSql As String = ACTLookupTable.Replace("]", "]]")
                                    Dim ds As DataSet = Nothing
                                    ' Selects each distinct value with the table's "<table>ID"
                                    ' column aliased as ID, e.g. table "Region" reads [RegionID];
                                    ' DISTINCT covers both columns, so one value with two IDs
                                    ' yields two rows. Rows come sorted by value descending.
                                    ds = SQL.getSQLDataSet(HostFramework, EntityDataMode.ACT, "SELECT DISTINCT [" & lookupFieldSql & "], [" & lookupTableSql & "ID] as ID FROM " & SQLTable & " ORDER BY [" & lookupFieldSql & "] DESC")
                                    If Not ds.Tables(0) Is Nothing Then
                                        For Each dt As DataRow In ds.Tables(0).Rows
                                            ' Null lookup values are skipped; the result column
                                            ' keeps the unescaped field name, so the row is
                                            ' indexed by ACTLookupField as given.
                                            If Not dt.IsNull(ACTLookupField) Then Me.Items.Add(New Objects.ObjectNamed(dt("ID"), dt(ACTLookupField)))
                                        Next
                                        ' Custom-table items display their "Name" member, while
                                        ' product items above use "value".
                                        DisplayMember = "Name"
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Called whenever the field descriptor resolved, whether or not lookup items
                    ' were loaded.
                    SetAttributes.ei(HostFramework, Me, ACTFieldDescriptor, EntityManager, Me.EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' An unresolved field hides and disables the control unless its name begins
                    ' with "ACTIVITY " or "TBL_ACTIVITY "; the prefix match is case-sensitive and
                    ' includes the trailing space.
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Enabled = False
                        Visible = False
                    End If
                End If

            Catch ex As Exception
                ' Logged and not rethrown, so callers such as the EntityManager setter never see
                ' the failure.
                LogError.Write(ex, "DropDownGallanex:RefreshUI")
            End Try


        End Sub

        ''' <summary>
        ''' Handler for CurrentItemChanged; after the first successful resolve it has no effect
        ''' because of RefreshUI's early exit.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub

    End Class

End Namespace
