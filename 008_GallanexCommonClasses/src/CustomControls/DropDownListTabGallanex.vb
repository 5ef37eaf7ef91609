' A drop-down-list combo box that binds to one field of a custom sub-entity and can fill its list
' from a lookup table. Setting EntityManager runs RefreshUI, which resolves the bound field
' descriptor by alias and fills the items. Those items come either from the host framework's
' product list or from a DISTINCT SQL query over the lookup table's view, and SetAttributes is
' applied afterwards. Once a binding source is attached outside design mode, each
' CurrentItemChanged event calls RefreshUI again. Closing the drop-down can copy the selection
' into the current record's parent ID and parent name fields, then resets the binding source's
' bindings.
Option Explicit On
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports System.Windows.Forms
Imports System.Drawing
Imports DevExpress.XtraSpellChecker
Imports System.ComponentModel
Imports Gallanex.Common.Utilities.LogError
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data.SQL
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Classes.Objects
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities

Namespace CustomControls

    <ToolboxBitmap(GetType(ComboBox))>
    Public Class DropDownListTabGallanex
        Inherits ComboBox

#Region "Declarations (Shared)"
        Private _value As String = String.Empty
        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As System.Drawing.Icon
        Private _EntityBitMap As System.Drawing.Bitmap
        Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
        Private _HostFramework As ActFramework
        ''' <summary>
        ''' Column read from the lookup table. RefreshUI fills the list only when both this and
        ''' _ACTLookupTable are non-empty.
        ''' </summary>
        Private _ACTLookupField As String = String.Empty
        Private _ACTLookupTable As String = String.Empty
        ''' <summary>
        ''' When True, DropDownClosed writes the selection into the record's ParentEntityID and
        ''' ParentEntityName fields.
        ''' </summary>
        Private _ACTLookupChangesParent As Boolean = False
        Private _ACTField As String = String.Empty
        Private _ACTFieldType As Database.FieldDataType = CType(1, Database.FieldDataType)
        ''' <summary>
        ''' Also acts as RefreshUI's guard. While it holds a descriptor, RefreshUI returns at once,
        ''' so the list is loaded at most once.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTLinkedFields As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        Private _SpellCheckMode As DevExpress.XtraSpellChecker.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _tabcontrolname As String = String.Empty


#End Region

#Region "Declarations (Specific to Custom Control)"

#End Region

#Region "Constructors (New and Initialise)"

        ''' <summary>
        ''' Turns on autocomplete against the list items, forces the drop-down-list style and starts
        ''' the width at 200 pixels.
        ''' </summary>
        Public Sub New()

            Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
            Me.AutoCompleteSource = AutoCompleteSource.ListItems

            If Me.DesignMode = False Then

                If EntityBindingSource IsNot Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If

            ' With DropDownList the user cannot type free text. Autocomplete only completes to
            ' entries already in Items.
            DropDownStyle = ComboBoxStyle.DropDownList

            Me.Width = 200


        End Sub


#End Region

#Region "Methods (Shared)"
        Private Sub SetVisibleControls()
        End Sub
        ''' <summary>
        ''' Names the property, Value, that carries this control's bound data.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Value"
            End Get
        End Property

        ''' <summary>
        ''' Get returns Text. Set ignores Nothing and truncates to MaxLength when MaxLength is
        ''' positive. For example, MaxLength 5 and "Headquarters" gives "Headq". MaxLength 0 keeps
        ''' the whole string.
        ''' </summary>
        Public Property Value() As String
            Get
                Return Me.Text
            End Get
            Set(ByVal Value As String)
                If Value IsNot Nothing Then

                    If MaxLength > 0 AndAlso Value.Length > MaxLength Then
                        Me.Text = Value.Substring(0, MaxLength)

                    Else
                        Me.Text = Value
                    End If

                End If
            End Set
        End Property

        Public Sub sss() Handles Me.Click
        End Sub

        <System.ComponentModel.Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                ' Clearing the framework detaches the refresh handler but keeps
                ' _EntityBindingSource. Assigning a non-null framework later does not reattach it;
                ' only reassigning EntityBindingSource does.
                If value Is Nothing And _EntityBindingSource Is Nothing = False Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        <System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        <Category("ACT!")> _
        <System.ComponentModel.Browsable(True)> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)
                _EntityDescriptor = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As BindingSource)
                ' The handler is detached from the old source before the swap. Reassigning the
                ' same source therefore removes and re-adds it, leaving one subscription instead
                ' of two.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = Value
                ' In design mode the source is stored but not listened to, so designer edits never
                ' trigger RefreshUI.
                If Value IsNot Nothing AndAlso Not DesignMode Then AddHandler Value.CurrentItemChanged, AddressOf EntityChanged
            End Set
        End Property
        <System.ComponentModel.Browsable(False)>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Setting a non-null manager runs RefreshUI at once. ACTField, the lookup settings
                ' and HostFramework should be set before this, because a resolved descriptor stops
                ' any later reload.
                _EntityManager = Value
                If Value IsNot Nothing Then RefreshUI(Nothing)
            End Set
        End Property

        ''' <summary>
        ''' If this is left Nothing, RefreshUI resolves the manager from ACTLookupTable and stores
        ''' it here for reuse.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public Property EntityManagerLookup() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManagerLookup
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerLookup = Value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)

            Get
                Return _EntityList
            End Get
            Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)>
        Public Property EntityListLookup() As CustomEntityList(Of CustomSubEntityGallanex)

            Get
                Return _EntityListLookup
            End Get
            Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityListLookup = Value
            End Set
        End Property
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws NullReferenceException when EntityDescriptor has not been assigned.
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        <System.ComponentModel.Browsable(False)>
        Public Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As System.Drawing.Icon)
                _EntityIcon = Value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        Public Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As System.Drawing.Bitmap)
                _EntityBitMap = Value
            End Set
        End Property
        <Category("ACT!")> _
                <Browsable(True)> _
                <System.ComponentModel.TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
                <System.ComponentModel.Description("Set the ACT! field to bind to")> _
                Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property

        <Category("Custom")> _
                <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
                <System.ComponentModel.Description("Set the ACT! field to link to")> _
                <Browsable(True)> _
                Public Property ACTLinkedFields() As String
            Get
                Return _ACTLinkedFields
            End Get
            Set(ByVal Value As String)
                _ACTLinkedFields = Value
            End Set
        End Property
        <System.ComponentModel.TypeConverterAttribute(GetType(ACTCustomTableFieldListParent))> _
        <Category("Custom")> _
        <System.ComponentModel.Description("Set the lookup field to display in the dropdown")> _
        <Browsable(True)> _
        Public Property ACTLookupField() As String
            Get
                Return _ACTLookupField
            End Get
            Set(ByVal Value As String)
                _ACTLookupField = Value
            End Set
        End Property

        <System.ComponentModel.Description("Set the lookup table to pull the field from")> _
        <Category("Custom")> _
        <Browsable(True)> _
        <System.ComponentModel.TypeConverter(GetType(ACTCustomTableList))> _
        Public Property ACTLookupTable() As String
            Get
                Return _ACTLookupTable
            End Get
            Set(ByVal Value As String)
                _ACTLookupTable = Value
            End Set
        End Property

        <Category("Custom")> _
        <System.ComponentModel.Description("Change the parent record when selecting a value from this dropdown.")> _
        <Browsable(True)> _
        <System.ComponentModel.DefaultValue(False)> _
        Public Property ACTLookupChangesParent() As Boolean
            Get
                Return _ACTLookupChangesParent
            End Get
            Set(ByVal Value As Boolean)
                _ACTLookupChangesParent = Value
            End Set
        End Property

        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <Browsable(True)> _
        <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
        <Category("ACT!")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal Value As String)
                _ACTSecurity = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = Value
            End Set
        End Property
        <Browsable(False)> _
        Public Property ACTFieldType() As Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal Value As Database.FieldDataType)
                _ACTFieldType = Value
            End Set
        End Property

        ''' <summary>
        ''' Read-only view of the same field as ACTFieldDescriptor. The setter discards whatever is
        ''' assigned.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)

            End Set
        End Property
        <DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand) _
        , Browsable(True) _
        , Category("Custom")> _
        Public Property SpellCheckMode() As DevExpress.XtraSpellChecker.SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(ByVal Value As DevExpress.XtraSpellChecker.SpellCheckMode)
                _SpellCheckMode = Value
            End Set
        End Property
        <System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
        <Browsable(False)> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        ''' <summary>
        ''' Exposed as String but stored as Boolean. The getter yields "True" or "False". The setter
        ''' converts with CType, so "1" becomes True and "0" False, and text such as "yes" throws
        ''' InvalidCastException.
        ''' </summary>
        <Category("ACT!")> _
        <System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
        <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
        <Browsable(False)> _
        <System.ComponentModel.DefaultValue(True)> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = CType(Value, Boolean)
            End Set
        End Property

        ''' <summary>
        ''' Changes only the colours, never Enabled. True paints white, and False takes the parent's
        ''' back colour. A repaint follows either way.
        ''' </summary>
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal Value As Boolean)
                _isEnabled = Value
                If Value Then
                    BackColor = Color.White
                Else
                    ' Disabling reads Parent.BackColor, or the inherited default without a parent yet.
                    If Parent Is Nothing Then ResetBackColor() Else BackColor = Parent.BackColor
                End If

                Invalidate()

            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)

                ' Only the flag is stored and a repaint requested; the control's own Visible is
                ' left untouched.
                _isVisible = Value
                Invalidate()
            End Set
        End Property
        <Category("Custom")> _
            <Browsable(True)> _
            Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
                Invalidate()
            End Set
        End Property
        <Browsable(True)> _
        <System.ComponentModel.Description("The name of the tab page to change")> _
        <Category("Custom")> _
        Public Property TabControlName() As String
            Get
                Return _tabcontrolname
            End Get
            Set(ByVal Value As String)
                _tabcontrolname = Value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Runs only when ACTLookupChangesParent is set. It reads the selected item's late-bound
        ''' text member as the new parent ID and uses the lookup table name as the parent name.
        ''' </summary>
        Friend Sub me_DropDownClosed() Handles Me.DropDownClosed

            If ACTLookupChangesParent Then
                Try


                    Dim newParentID As String = SelectedItem.text
                    Dim newParentName As String = ACTLookupTable
                    ' Picking the blank first entry clears both fields. With lookup table
                    ' "Projects", item "P-17" writes ID "P-17" and name "Projects", while the
                    ' blank entry writes "" to both.
                    If newParentID = String.Empty Then
                        newParentName = String.Empty
                    End If
                    If newParentID Is Nothing = False Then
                        ' Aliases are resolved on the bound entity manager, and an alias it lacks
                        ' skips that write silently. With no selection, or a descriptor that is
                        ' not mutable, the exception lands in the Catch below and is logged.
                        Dim fdParentID As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                        If fdParentID IsNot Nothing Then
                            CType(fdParentID, MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, newParentID)
                        End If
                    End If
                    If ACTLookupTable Is Nothing = False Then
                        Dim fdParentName As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                        If fdParentName IsNot Nothing Then
                            CType(fdParentName, MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, newParentName)
                        End If
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "DropDownClosed:SetValue:ParentEntityID")
                End Try
            End If
            ' This runs outside the Try and after the parent fields are written, so
            ' EntityBindingSource must be set before the list can be closed.
            EntityBindingSource.ResetBindings(True)

        End Sub

#End Region

#Region "Methods (Specific to Custom Control)"
        ''' <summary>
        ''' Does all the one-time setup. It resolves ACTField to a descriptor, fills Items from the
        ''' lookup source when one is configured, then applies field attributes. Any failure is
        ''' logged rather than raised.
        ''' </summary>
        Friend Overridable Sub RefreshUI(ByVal sender As Object)
            Try


                ' Already resolved, so nothing is reloaded. This also keeps each EntityChanged
                ' call from adding duplicate items.
                If ACTFieldDescriptor IsNot Nothing Then Exit Sub
                'in initial design mode, pull the customtable ID
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Exit Sub
                    Else
                        Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                    End If

                End If
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                If ACTFieldDescriptor Is Nothing = False Then
                    ' Plain And evaluates both comparisons. Both lookup settings must be
                    ' non-empty, or the list stays as it is and only attributes are applied.
                    If ACTLookupField <> String.Empty And ACTLookupTable <> String.Empty Then
                        'Parent-Child Lookups
                        If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then
                            DisplayMember = "value"
                            ' A blank first entry lets the user pick "no value", which
                            ' DropDownClosed turns into empty parent fields.
                            Items.Add(New ObjectNamed(String.Empty, String.Empty))


                            ' Needs HostFramework; when it is Nothing, the NullReferenceException
                            ' is caught and logged, leaving only the blank item.
                            For Each prodItem As Act.Framework.Opportunities.Product In CType(HostFramework.Products.GetProducts(Nothing), Act.Shared.Collections.DataList)
                                ' A lookup field of "Product Name" or "Name" stores the product
                                ' name as the item's first argument; any other field stores the
                                ' item number there. The second argument is always the product
                                ' name.
                                If ACTLookupField.ToUpper = "Product Name".ToUpper Or ACTLookupField.ToUpper = "Name".ToUpper Then
                                    Items.Add(New ObjectNamed(CType(prodItem.Name.ToString, Object), CType(prodItem.Name.ToString, String)))
                                Else
                                    Items.Add(New ObjectNamed(CType(prodItem.ItemNumber.ToString, Object), CType(prodItem.Name.ToString, String)))
                                End If
                            Next

                        Else
                            ' Resolved once from the table name and kept, so later refreshes reuse
                            ' it.
                            If EntityManagerLookup Is Nothing Then
                                EntityManagerLookup = CustomSubEntity.GetEntityManager(HostFramework, ACTLookupTable)
                            End If
                            If EntityManagerLookup Is Nothing = False Then
                                ' The descriptor only confirms that the lookup field exists. The
                                ' query below uses the ACTLookupField text itself as the column
                                ' name.
                                Dim llfdLookupField As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(ACTLookupField, EntityManagerLookup)
                                If llfdLookupField Is Nothing = False Then
                                    Dim viewName As String = GetViewNameCustomTable(EntityManagerLookup, GallanexEnumorators.ACTParentEntityMode.None, GallanexEnumorators.EntityDataMode.Standard)
                                    Items.Add(New ObjectNamed(String.Empty, String.Empty))

                                    Dim ds As DataSet = Nothing
                                    ' Closing brackets are doubled so names stay inside their
                                    ' brackets; "Size]X" becomes [Size]]X]. The ID column is the
                                    ' table name plus "ID", so "Projects" reads [ProjectsID] AS
                                    ' ID. DISTINCT works on the value and ID pair, so equal text
                                    ' with different IDs appears more than once.
                                    ds = getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.Standard, "SELECT DISTINCT [" & ACTLookupField.Replace("]", "]]") & "], [" _
                                                       & ACTLookupTable.Replace("]", "]]") & "ID] as ID FROM " & viewName & " ORDER BY [" & ACTLookupField.Replace("]", "]]") & "] DESC")
                                    If ds.Tables(0) Is Nothing = False Then
                                        For Each rw As System.Data.DataRow In ds.Tables(0).Rows


                                            ' Rows whose lookup value is null are skipped. Every
                                            ' other value is converted to String for display.
                                            If Not rw.IsNull(ACTLookupField) Then Items.Add(New ObjectNamed(rw("ID"), CType(rw(ACTLookupField), String)))
                                        Next

                                        ' DisplayMember is set only after a successful SQL fill.
                                        ' The product branch above uses "value" instead.
                                        DisplayMember = "Name"
                                    End If
                                End If
                            End If

                        End If
                    End If
                    ' Runs for any resolved descriptor, whether or not a lookup list was loaded.
                    SetAttributes.Apply(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' An unresolved field hides and disables the control unless its name has an
                    ' activity prefix. The descriptor stays Nothing, so the next refresh tries
                    ' again.
                    If ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "DropDownGallanex:RefreshUI")
            End Try
        End Sub


        ''' <summary>
        ''' Every current-item change of the binding source goes through RefreshUI. After the first
        ''' successful resolve these calls return at once.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)

        End Sub


#End Region

    End Class

End Namespace
