' A combo box that fills its list once from either the ACT! product list or a distinct-value query
' over a lookup custom table, and can write the chosen item back into the parent-link fields of
' the current bound record. Loading is started by assigning a non-null EntityManager, and by each
' CurrentItemChanged of EntityBindingSource outside design mode; both paths go to RefreshUI.
' RefreshUI stops early once ACTFieldDescriptor is set, so the list is built only on the first
' call that resolves the field. HostFramework, ACTField and the lookup properties must therefore
' be set before EntityManager. Closing the dropdown writes ParentEntityID and ParentEntityName
' when ACTLookupChangesParent is on, then resets the bindings.
Imports Act.Framework.Activities
Imports Act.Framework.Communications
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities
Imports Act.Framework.Database
Imports DevExpress.XtraSpellChecker
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Data

Namespace CustomControls

    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
    Public Class DropDownListTabGallanex
        Inherits System.Windows.Forms.ComboBox

#Region "Properties"

        Private _value As String = String.Empty
        ''' <summary>
        ''' Reads straight from Text, so it always shows what the combo box currently displays. A
        ''' Nothing value is ignored and leaves Text unchanged. When MaxLength is positive, longer
        ''' input is cut to fit: with MaxLength 5, "Hello World" becomes "Hello".
        ''' </summary>
        Public Property Value As String
            Get
                Return Me.Text
            End Get

            Set(value As String)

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
        ''' Always returns the string "Value", the name of the property above. It has no As clause
        ''' and is hidden from the property grid.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property ACTPropertyName
            Get
                Return "Value"
            End Get
        End Property

        Private Sub SetVisibleControls()

        End Sub

        ''' <summary>
        ''' Used by RefreshUI to read products and to build the lookup manager, so it must be
        ''' assigned before anything triggers a refresh.
        ''' </summary>
        Private _HostFramework As Act.Framework.ActFramework
        <System.ComponentModel.Browsable(False)> _
        Public Property HostFramework As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(value As Act.Framework.ActFramework)
                _HostFramework = value
                ' Clearing the framework also detaches EntityChanged from the current binding
                ' source, so later record changes no longer call RefreshUI. The binding source
                ' reference itself is kept.
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        Private _EntityName As String = String.Empty
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName As String
            Get
                Return _EntityName
            End Get
            Set(value As String)
                _EntityName = value
            End Set
        End Property

        Private _EntityDescriptor As CustomEntityDescriptor
        <System.ComponentModel.Browsable(True)> _
        Public Property EntityDescriptor As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' The record source whose Current item receives the parent values written in
        ''' me_DropDownClosed.
        ''' </summary>
        Private _EntityBindingSource As BindingSource
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                ' The handler on the old source is removed before it is replaced, so a source this
                ' control no longer holds stops calling EntityChanged. In design mode no handler
                ' is attached.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing AndAlso Not DesignMode Then AddHandler value.CurrentItemChanged, AddressOf EntityChanged
            End Set
        End Property

        ''' <summary>
        ''' The manager against which ACTField and the ParentEntityID and ParentEntityName aliases
        ''' are resolved.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Any non-null assignment runs RefreshUI at once, so the framework, ACTField and
                ' lookup settings must already be in place. Setting Nothing leaves the list as it
                ' is.
                _EntityManager = value
                If value IsNot Nothing Then RefreshUI(Nothing)
            End Set
        End Property


        ''' <summary>
        ''' When this is still Nothing at refresh time, RefreshUI fills it from ACTLookupTable, so a
        ''' value set in advance replaces that lookup.
        ''' </summary>
        Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManagerLookup
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerLookup = value

            End Set

        End Property

        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value

            End Set

        End Property

        Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityListLookup
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityListLookup = value

            End Set

        End Property

        ''' <summary>
        ''' Requires EntityDescriptor to be set; reading it while EntityDescriptor is Nothing
        ''' throws.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property EntityDisplayName As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        Private _EntityIcon As System.Drawing.Icon
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityIcon As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        Private _EntityBitMap As System.Drawing.Bitmap
        <System.ComponentModel.Browsable(False)> _
        Public Property EntityBitMap As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        Private _ACTLookupField As String = String.Empty
        ''' <summary>
        ''' Reads and writes _ACTField, declared further down. RefreshUI resolves this alias against
        ''' EntityManager to find the bound field.
        ''' </summary>
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("Set the ACT! field to bind to")> _
        <System.ComponentModel.TypeConverterAttribute(GetType(ACTCustomTableFieldList))>
        Public Property ACTField As String
            Get
                Return _ACTField
            End Get
            Set(value As String)
                _ACTField = value
            End Set
        End Property

        Private _ACTLinkedFields As String = String.Empty
        <System.ComponentModel.Category("Custom")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("Set the ACT! field to link to")> _
         <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTLinkedFields As String
            Get
                Return _ACTLinkedFields
            End Get
            Set(value As String)
                _ACTLinkedFields = value
            End Set
        End Property

        Private _ACTLookupTable As String = String.Empty
        <System.ComponentModel.Category("Custom")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("Set the lookup field to display in the dropdown")> _
        <System.ComponentModel.TypeConverterAttribute(GetType(ACTCustomTableFieldListParent))> _
        Public Property ACTLookupField As String
            Get
                Return _ACTLookupField
            End Get
            Set(value As String)
                _ACTLookupField = value
            End Set
        End Property


        ''' <summary>
        ''' Compared case-insensitively with "ACT! Product List" to switch to the product list. Any
        ''' other name is used as the lookup entity and also builds the ID column name, so "Orders"
        ''' reads the column OrdersID.
        ''' </summary>
        <System.ComponentModel.Category("Custom")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("Set the lookup table to pull the field from")> _
        <System.ComponentModel.TypeConverterAttribute(GetType(ACTCustomTableList))> _
        Public Property ACTLookupTable As String
            Get
                Return _ACTLookupTable
            End Get
            Set(value As String)
                _ACTLookupTable = value
            End Set
        End Property

        ''' <summary>
        ''' When True, each close of the dropdown copies the selected item into the bound record's
        ''' ParentEntityID and ParentEntityName fields.
        ''' </summary>
        Private _ACTLookupChangesParent As Boolean = False
        <System.ComponentModel.Category("Custom")> _
        <System.ComponentModel.DefaultValue(False)> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("Change the parent record when selecting a value from this dropdown.")> _
        Public Property ACTLookupChangesParent As Boolean
            Get
                Return _ACTLookupChangesParent
            End Get
            Set(value As Boolean)
                _ACTLookupChangesParent = value
            End Set
        End Property

        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Also serves as the loaded flag for RefreshUI: while it is Nothing a refresh tries again,
        ''' and once it is set every refresh returns at once.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTFieldType As FieldDataType = FieldDataType.TEXT
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        <System.ComponentModel.Category("ACT!")> _
<System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
          <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity As String
            Get
                Return _ACTSecurity
            End Get
            Set(value As String)
                _ACTSecurity = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public Property ACTFieldType As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        ''' <summary>
        ''' Reads the same backing field as ACTFieldDescriptor; assigning through this property
        ''' stores nothing.
        ''' </summary>
        <System.ComponentModel.Browsable(False)> _
        Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)

            End Set
        End Property
        Private _SpellCheckMode As SpellCheckMode = SpellCheckMode.AsYouType
        <System.ComponentModel.Category("Custom")> _
        <System.ComponentModel.DefaultValue(SpellCheckMode.AsYouType)> _
        <System.ComponentModel.Browsable(True)> _
        Public Property SpellCheckMode As SpellCheckMode
            Get
                Return _SpellCheckMode
            End Get
            Set(value As SpellCheckMode)
                _SpellCheckMode = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.DefaultValue(True)> _
        <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
        <System.ComponentModel.TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property

        Dim imgNotEnabled As System.Drawing.Bitmap = Nothing
        Dim imgNotVisible As System.Drawing.Bitmap = Nothing
        Private _isEnabled As Boolean = True
        ''' <summary>
        ''' Only changes colours and does not set Enabled. False takes the parent's background,
        ''' which needs Parent to be non-null; True restores white. Invalidate then repaints the
        ''' control.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                _isEnabled = value

                If Not value Then
                    BackColor = Parent.BackColor
                Else
                    BackColor = System.Drawing.Color.White
                End If
                Invalidate()
            End Set
        End Property
        Private _isVisible As Boolean = True
        <System.ComponentModel.Browsable(False)> _
        Public Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                _isVisible = value
                Invalidate()
            End Set
        End Property
        Private _tooltip As String = String.Empty
        <System.ComponentModel.Category("Custom")> _
        <System.ComponentModel.Browsable(True)> _
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Stores the name and requests a repaint; nothing else in this class uses it.
        ''' </summary>
        Private _tabcontrolname As String = String.Empty
        <System.ComponentModel.Category("Custom")> _
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("The name of the tab page to change")> _
        Public Property TabControlName As String
            Get
                Return _tabcontrolname
            End Get
            Set(value As String)
                _tabcontrolname = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Autocomplete suggests from the list items themselves. DropDownList style stops free
        ''' typing, so a choice can only come from the filled list. The handler line only acts if a
        ''' binding source already exists at construction; later sources are hooked up by the
        ''' EntityBindingSource setter.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            AutoCompleteMode = Windows.Forms.AutoCompleteMode.SuggestAppend
            AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
            If Not DesignMode Then
                If EntityBindingSource IsNot Nothing Then AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            Me.DropDownStyle = ComboBoxStyle.DropDownList

            Width = 200

        End Sub

#End Region

#Region "Methods"
        Public Sub sss() Handles Me.Click

        End Sub
        ''' <summary>
        ''' The whole block is wrapped in a Try, so a failed write is logged and the ResetBindings
        ''' call below still runs.
        ''' </summary>
        Friend Sub me_DropDownClosed() Handles Me.DropDownClosed

            If ACTLookupChangesParent Then
                Try
                    ' The selected item is read through late binding. If no item is selected,
                    ' SelectedItem is Nothing, the access throws, and the exception is logged.
                    Dim ObjNameID As String = SelectedItem.text
                    Dim ObjParentEntityName = ACTLookupTable
                    ' Picking the blank first row yields an empty ID and also blanks the parent
                    ' table name, so both ParentEntityID and ParentEntityName are written as empty
                    ' strings.
                    If ObjNameID = String.Empty Then
                        ObjParentEntityName = String.Empty
                    End If
                    If ObjNameID IsNot Nothing Then
                        ' ParentEntityID is resolved on the bound entity's manager and written
                        ' only if that alias exists. The value goes into
                        ' EntityBindingSource.Current, which must therefore hold a record.
                        Dim cfParent = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", EntityManager)
                        If cfParent IsNot Nothing Then
                            DirectCast(cfParent, MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, ObjNameID)
                        End If
                    End If

                    ' ACTLookupTable starts as String.Empty, so this branch runs unless the
                    ' property was set to Nothing.
                    If ACTLookupTable IsNot Nothing Then
                        Dim cfParentEntityName = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", EntityManager)
                        If cfParentEntityName IsNot Nothing Then
                            DirectCast(cfParentEntityName, MutableEntityFieldDescriptor).SetValue(EntityBindingSource.Current, ObjParentEntityName)
                        End If
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "DropDownClosed:SetValue:ParentEntityID")
                End Try
            End If
            ' This runs on every close, even when the selection did not change, and it runs after
            ' the parent fields are written.
            EntityBindingSource.ResetBindings(True)
        End Sub

        ''' <summary>
        ''' Builds the list once. Later calls exit at the first check, because ACTFieldDescriptor
        ''' stays set after the first success.
        ''' </summary>
        Friend Overridable Sub RefreshUI(sender As Object)

            Try
                If ACTFieldDescriptor IsNot Nothing Then Exit Sub
                ' With no manager, an empty ACTField means there is nothing to bind, so it returns
                ' quietly. A non-empty ACTField raises an exception, which the Catch below logs.
                If EntityManager Is Nothing Then
                    If (ACTField = String.Empty) Then Exit Sub
                    Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                End If


                ' If this lookup fails the descriptor stays Nothing, so the next call to RefreshUI
                ' tries again.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                If ACTFieldDescriptor IsNot Nothing Then


                    ' The list is filled only when both the lookup field and the lookup table are
                    ' set. Otherwise the items stay empty, but attributes are still applied below.
                    If (ACTLookupField <> String.Empty) And (ACTLookupTable <> String.Empty) Then
                        ' Product mode: a blank entry goes first, so the user can choose no
                        ' product.
                        If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then
                            Me.DisplayMember = "value"
                            Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(String.Empty, String.Empty))
                            For Each ac As Product In DirectCast(HostFramework.Products.GetProducts(Nothing), Act.Shared.Collections.DataList)
                                ' When the lookup field is "Product Name" or "Name" in any case,
                                ' each item's ID and text are both the product name. For any other
                                ' field, the ID is the item number and the text is still the name.
                                If ACTLookupField.ToUpper = "Product Name".ToUpper Or ACTLookupField.ToUpper = "Name".ToUpper Then
                                    Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ac.Name.ToString, ac.Name.ToString))
                                Else
                                    Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(ac.ItemNumber.ToString, ac.Name.ToString))
                                End If

                            Next
                        Else
                            ' The lookup manager is created from the table name only when none was
                            ' assigned earlier.
                            If EntityManagerLookup Is Nothing Then EntityManagerLookup = CustomSubEntity.GetEntityManager(HostFramework, ACTLookupTable)
                            If EntityManagerLookup IsNot Nothing Then
                                Dim cfLookupField = CustomSubEntity.GetFieldDescriptorByANYString(ACTLookupField, EntityManagerLookup)
                                If cfLookupField IsNot Nothing Then
                                    Dim Entitytable = SQL.GetViewNameCustomTable(EntityManagerLookup, ACTParentEntityMode.ACT, EntityDataMode.ACT)
                                    Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(String.Empty, String.Empty))
                                    Dim ds As DataSet = Nothing
                                    ' Closing brackets are doubled so the names stay inside the [
                                    ' ] quoting of the SQL text below.
                                    Dim safeLookupField As String = ACTLookupField.Replace("]", "]]")
                                    Dim safeLookupTable As String = ACTLookupTable.Replace("]", "]]")
                                    ' The query selects distinct pairs of field value and record
                                    ' ID, so equal texts with different IDs each appear once. For
                                    ' table Orders and field Status it reads SELECT DISTINCT
                                    ' [Status], [OrdersID] as ID FROM the resolved view ORDER BY
                                    ' [Status] DESC.
                                    ds = SQL.getSQLDataSet(HostFramework, EntityDataMode.ACT, "SELECT DISTINCT [" & safeLookupField & "], [" & safeLookupTable & "ID] as ID FROM " & Entitytable & " ORDER BY [" & safeLookupField & "] DESC")
                                    If ds.Tables(0) IsNot Nothing Then

                                        For Each dr As System.Data.DataRow In ds.Tables(0).Rows
                                            ' Rows whose lookup field is NULL are skipped. Each
                                            ' remaining row becomes an item with the record ID as
                                            ' its value and the field text as its name.
                                            If Not dr.IsNull(ACTLookupField) Then Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(dr("ID"), CStr(dr.Item(ACTLookupField))))
                                        Next
                                        Me.DisplayMember = "Name"
                                    End If
                                End If
                            End If

                        End If

                    End If
                    ' Applied to every resolved field, whether or not a lookup list was loaded.
                    SetAttributes.ck(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)

                    SetVisibleControls()
                Else
                    ' When the field cannot be resolved, the control is hidden and disabled.
                    ' Fields whose names start with "ACTIVITY " or "TBL_ACTIVITY " are left as
                    ' they are.
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Enabled = False
                        Visible = False
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "DropDownGallanex:RefreshUI")
            End Try
        End Sub

        ''' <summary>
        ''' Runs on each current-record change of the binding source, but it only has an effect
        ''' until the field has been resolved once.
        ''' </summary>
        Private Sub EntityChanged(sender As Object, e As System.EventArgs)
            RefreshUI(sender)
        End Sub


#End Region

    End Class

End Namespace
