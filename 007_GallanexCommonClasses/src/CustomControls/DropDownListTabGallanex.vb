' A drop-down-list combo box that shows and edits one field of an ACT! custom sub-entity and fills
' its items from a lookup source. Assigning a non-null EntityManager, or a current-item change on
' the attached BindingSource, runs RefreshUI. RefreshUI resolves ACTField to a field descriptor
' once, then loads either the host framework's product list or the distinct values of a lookup
' table's view, and applies the field attributes. When ACTLookupChangesParent is set, closing the
' drop-down writes the selection into the current record's parent fields and then resets the
' bindings. Value reads and writes the control's Text.
#Region " Imports "

Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls

Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Gallanex.Common.Classes.Objects

#End Region

Namespace CustomControls

''' <summary>
''' The ComboBox control displays a combo control. This combo also can be used to handle ACTVIITIES table fields.
''' </summary>
''' <remarks></remarks>
<System.Drawing.ToolboxBitmap(GetType(ComboBox))> _
Public Class DropDownListTabGallanex
    Inherits ComboBox

#Region "Member Variables"

    Private _value As String = String.Empty
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource

    ''' <summary>
    ''' Manager of the bound sub-entity; RefreshUI resolves ACTField against it and throws (then
    ''' logs) when it is Nothing.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap

    ''' <summary>
    ''' Lookup-table manager, resolved by RefreshUI from ACTLookupTable only while it is Nothing and
    ''' kept afterwards, so a later change to ACTLookupTable does not replace an already resolved
    ''' manager.
    ''' </summary>
    Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)


    Private _HostFramework As Act.Framework.ActFramework

    Private _ACTLookupField As String = String.Empty
    Private _ACTLookupTable As String = String.Empty
    Private _ACTLookupChangesParent As Boolean = False
    Private _ACTField As String = String.Empty
    Private _ACTFieldType As FieldDataType = CType(1, FieldDataType)
    ''' <summary>
    ''' Descriptor resolved from ACTField by RefreshUI. Once it is set, every later RefreshUI call
    ''' returns at once, so the item list is loaded a single time per control. FieldDescriptor reads
    ''' this same field.
    ''' </summary>
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    Private _ACTLinkedFields As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' Overlay images drawn by MyPaint in the bottom-right corner; both start as Nothing and must
    ''' be assigned before a paint in which their flag applies.
    ''' </summary>
    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing

    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True

    Private _tooltip As String = String.Empty
    Private _tabcontrolname As String = String.Empty
#End Region

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            ' Names the property that carries the control's data for binding; Value maps straight
            ' to Text.
            Return "Value"
        End Get
    End Property

#Region "CONSTRUCTOR"
    Public Sub New()


        ' Auto-complete draws only on the loaded items, which matches the DropDownList style set
        ' below, where the user can pick but not type a free value.
        Me.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Me.AutoCompleteSource = AutoCompleteSource.ListItems

        If Not Me.DesignMode Then
            ' At construction no binding source has been assigned yet; the EntityBindingSource
            ' setter is where the CurrentItemChanged handler is normally attached.
            If (Not Me.EntityBindingSource Is Nothing) Then
                AddHandler Me.EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End If
        Me.DropDownStyle = ComboBoxStyle.DropDownList

        Me.Width = 200

    End Sub
#End Region

    Private Sub SetVisibleControls()

        ' Returns early when the host framework reports no pick lists for the resolved field;
        ' otherwise the pick-list attribute is read from the framework's descriptor for that
        ' field.
        If HostFramework.PickLists.GetPickLists(FieldDescriptor) Is Nothing Then Exit Sub
        Dim myPL As PickListAttribute = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor( _
                        HostFramework, EntityManager, FieldDescriptor).Attributes(CType(7, FieldProperty))

    End Sub
#Region "INTERFACE"

    Public Property Value() As String
        Get

            ' The getter returns whatever text is shown, so with the DropDownList style it
            ' reflects the current selection.
            Return Me.Text

        End Get
        Set(ByVal Value As String)

            ' Nothing leaves the current text unchanged; longer strings are cut to MaxLength
            ' characters when it is set (0 means no limit).
            If Not Value Is Nothing Then
                ' For example, with MaxLength 3, setting "abcdef" stores "abc"; with MaxLength 0
                ' the whole string is stored.
                If Me.MaxLength > 0 AndAlso Value.Length > Me.MaxLength Then
                    Me.Text = Value.Substring(0, Me.MaxLength)
                Else
                    Me.Text = Value
                End If
            End If
        End Set
    End Property

    Public Sub sss() Handles Me.Click

    End Sub


#End Region

    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework

        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property

    <System.ComponentModel.CategoryAttribute("ACT!"), System.ComponentModel.BrowsableAttribute(True)> _
     <System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
  Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal Value As CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            ' Detaching from the old source first keeps a replaced BindingSource from still
            ' calling EntityChanged on this control.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = Value
            ' The handler is not attached in design mode, so the designer never triggers a data
            ' load.
            If Value IsNot Nothing AndAlso Not DesignMode Then AddHandler Value.CurrentItemChanged, AddressOf EntityChanged
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value

            ' RefreshUI reads ACTField, the lookup settings and HostFramework at this moment, so
            ' those are expected to be set before the manager is assigned. Setting Nothing stores
            ' it without refreshing.
            If Not Value Is Nothing Then
                RefreshUI(Nothing)
            End If

        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    Public Property EntityManagerLookup() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManagerLookup
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerLookup = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    Public Property EntityListLookup() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityListLookup
        End Get
        Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityListLookup = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
        Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Needs EntityDescriptor to be set; with Nothing the property access raises a
            ' NullReferenceException.
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
       Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As Icon)
            _EntityIcon = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
       Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As Bitmap)
            _EntityBitMap = Value
        End Set
    End Property


    <System.ComponentModel.CategoryAttribute("ACT!"), System.ComponentModel.BrowsableAttribute(True)> _
    <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList)), _
    Description("Set the ACT! field to bind to")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal Value As String)
            _ACTField = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Custom"), _
        Description("Set the ACT! field to link to"), _
        System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTLinkedFields() As String
        Get
            Return _ACTLinkedFields
        End Get
        Set(ByVal Value As String)
            _ACTLinkedFields = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Custom"), _
    System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldListParent)), _
    Description("Set the lookup field to display in the dropdown")> _
    Public Property ACTLookupField() As String
        Get
            Return _ACTLookupField
        End Get
        Set(ByVal Value As String)
            _ACTLookupField = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Custom"), _
        Description("Set the lookup table to pull the field from")> _
    <System.ComponentModel.TypeConverter(GetType(ACTCustomTableList))> _
    Public Property ACTLookupTable() As String
        Get
            Return _ACTLookupTable
        End Get
        Set(ByVal Value As String)
            _ACTLookupTable = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Custom"), _
        Description("Change the parent record when selecting a value from this dropdown.")> _
    Public Property ACTLookupChangesParent() As Boolean
        Get
            Return _ACTLookupChangesParent
        End Get
        Set(ByVal Value As Boolean)
            _ACTLookupChangesParent = Value
        End Set
    End Property
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("ACT!"), _
        Description("The users and/or teams which have privileges to this feild"), _
        System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal Value As String)
            _ACTSecurity = Value
        End Set
    End Property


    <System.ComponentModel.BrowsableAttribute(False)> _
    Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    Public Property ACTFieldType() As FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal Value As FieldDataType)
            _ACTFieldType = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            ' Read-only alias of ACTFieldDescriptor: the getter shares its backing field and the
            ' setter ignores the value.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)
            'NA
        End Set
    End Property

    ''' <summary>
    ''' This property determines if the property is bindable to a ACT! field
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <System.ComponentModel.BrowsableAttribute(False), _
    System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property

    ''' <summary>
    ''' This property determines if the user can remove this control from the form.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <System.ComponentModel.BrowsableAttribute(False), _
    System.ComponentModel.CategoryAttribute("ACT!"), _
    System.ComponentModel.Description("Can the end-user remove this control from the form."), _
    System.ComponentModel.DefaultValue(True), _
    System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
   Public Property ACTisRemovable() As String
        Get
            ' Declared as String over a Boolean field, so VB converts both ways: the getter yields
            ' "True" or "False", and the setter accepts strings that convert to Boolean and throws
            ' InvalidCastException for others.
            Return _ACTisRemovable
        End Get
        Set(ByVal Value As String)
            _ACTisRemovable = Value
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    Public Property isEnabled() As Boolean
        Get

            Return _isEnabled

        End Get
        Set(ByVal Value As Boolean)
            _isEnabled = Value
            ' Only the colours change here, not Enabled: disabled takes the parent's background
            ' (so Parent must be non-null) and enabled goes back to white. Invalidate repaints the
            ' control with the new look.
            If Value = False Then
                BackColor = Parent.BackColor
            Else
                BackColor = Color.White
            End If
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(False)> _
    Public Property isVisible() As Boolean
        Get

            Return _isVisible

        End Get
        Set(ByVal Value As Boolean)
            ' Stores the flag and repaints; the real Visible property is not changed, and MyPaint
            ' uses the flag to draw the not-visible overlay.
            _isVisible = Value
            Invalidate()
        End Set
    End Property

    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
            Invalidate()
        End Set
    End Property
    <System.ComponentModel.BrowsableAttribute(True), System.ComponentModel.CategoryAttribute("Custom"), _
    Description("The name of the tab page to change")> _
        Public Property TabControlName() As String
        Get
            Return _tabcontrolname
        End Get
        Set(ByVal value As String)
            _tabcontrolname = value
            Invalidate()
        End Set
    End Property

    Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
        ' Images are anchored to the bottom-right of the clip rectangle: with a 200 by 21 clip and
        ' a 16 by 16 image, the image is drawn at (184, 5).
        If Not Enabled Then e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
        If Not isVisible Then e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
    End Sub

    ''' <summary>
    ''' Our dropdown has been closed - set values.
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub me_DropDownClosed() Handles Me.DropDownClosed

        Dim myTabName As String = String.Empty
        If TabControlName <> String.Empty Then myTabName = "DD"


        If Me.ACTLookupChangesParent Then
            Try
                ' Reads the text member of the selected item by late binding; with no selection
                ' this throws, and the Catch below logs it, leaving both parent fields unchanged.
                Dim linkParentName As String = Me.SelectedItem.text

                Dim linkParentID As String
                linkParentID = Me.ACTLookupTable

                ' Picking the blank first item gives empty text, which clears the ID too, so both
                ' parent fields are emptied together.
                If linkParentName = String.Empty Then linkParentID = String.Empty
                If Not linkParentName Is Nothing Then
                    ' The selected text goes to the field with alias "ParentEntityID" and the
                    ' lookup table name to the field with alias "ParentEntityName". For example,
                    ' selecting "Acme" with lookup table "Companies" writes "Acme" and "Companies"
                    ' into the current record.
                    Dim colParentNameDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager)
                    If Not colParentNameDescriptor Is Nothing Then
                        colParentNameDescriptor.SetValue(Me.EntityBindingSource.Current, linkParentName)
                    End If
                End If

                If Not Me.ACTLookupTable Is Nothing Then
                    Dim colParentIDDescritor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager)
                    If Not colParentIDDescritor Is Nothing Then
                        colParentIDDescritor.SetValue(Me.EntityBindingSource.Current, linkParentID)
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "DropDownClosed:SetValue:ParentEntityID")
            End Try
        End If

        ' Bindings are reset after the parent link is written, so the bound controls show it.
        EntityBindingSource.ResetBindings(True)
    End Sub

    Friend Overridable Sub RefreshUI(ByVal sender As Object)
        Try

            ' An already resolved descriptor makes this call a no-op, so current-item changes
            ' after the first successful load do not reload or duplicate the items.
            If Not Me.ACTFieldDescriptor Is Nothing Then Exit Sub
            ' The exception is caught by the Catch below and only logged, so a missing manager
            ' leaves the control empty rather than failing the form.
            If EntityManager Is Nothing Then Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")

            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)

            If Not ACTFieldDescriptor Is Nothing Then

                ' Items are loaded only when both lookup field and lookup table are set; otherwise
                ' only attributes and pick-list checks are applied.
                If (Me.ACTLookupField <> String.Empty And Me.ACTLookupTable <> String.Empty) Then

                    ' Case-insensitive match on the product-list name switches the source to the
                    ' host framework's products instead of a custom table.
                    If Me.ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then
                        Me.DisplayMember = "value"
                        ' The blank first item lets the user choose no value; the same is added in
                        ' the table branch.
                        Me.Items.Add(New ObjectNamed(String.Empty, String.Empty))
                        For Each p As Act.Framework.Opportunities.Product In _
                               HostFramework.Products.GetProducts(Nothing)

                            ' When the lookup field is "Product Name" (any case) both arguments
                            ' are the product name; otherwise the item number is passed first with
                            ' the name second.
                            If Me.ACTLookupField.ToUpper = "Product Name".ToUpper Then
                                Me.Items.Add(New ObjectNamed(p.Name.ToString, p.Name.ToString))
                            Else
                                Me.Items.Add(New ObjectNamed(p.ItemNumber.ToString, p.Name.ToString))
                            End If

                        Next

                    Else
                        If EntityManagerLookup Is Nothing Then EntityManagerLookup = _
                        CustomSubEntity.GetEntityManager(Me.HostFramework, Me.ACTLookupTable)

                        ' If no manager can be found for the lookup table, nothing besides
                        ' attributes is applied and the list stays empty.
                        If Not EntityManagerLookup Is Nothing Then
                            Dim tempFieldDesc As CustomEntityFieldDescriptor = _
                            CustomSubEntity.GetFieldDescriptorByANYString(Me.ACTLookupField, EntityManagerLookup)

                            If Not tempFieldDesc Is Nothing Then
                                ' The lookup field must exist in the lookup table, matched by any
                                ' of its names, before its view is queried.
                                Dim lookupViewName As String = Gallanex.Common.Data.SQL.GetViewNameCustomTable(EntityManagerLookup, _
                                    CType(0, GallanexEnumorators.ACTParentEntityMode), CType(2, GallanexEnumorators.EntityDataMode))

                                Me.Items.Add(New ObjectNamed(String.Empty, String.Empty))
                                Dim dataset As DataSet = Nothing

                                ' Doubling "]" keeps names valid inside SQL bracket quoting: a
                                ' field "A]B" becomes [A]]B].
                                Dim lookupFieldName As String = Me.ACTLookupField.Replace("]", "]]")
                                Dim lookupTableName As String = Me.ACTLookupTable.Replace("]", "]]")

                                ' The ID column is the table name plus "ID", so lookup table
                                ' "Projects" reads column [ProjectsID] as ID. DESC puts the values
                                ' after the blank item in descending order.
                                dataset = Gallanex.Common.Data.SQL.getSQLDataSet(Me.HostFramework, CType(2, GallanexEnumorators.EntityDataMode), "SELECT DISTINCT [" & lookupFieldName & "], [" & lookupTableName & "ID] as ID" & _
                                              " FROM " & lookupViewName & " ORDER BY [" & lookupFieldName & "] DESC")

                                If Not dataset.Tables(0) Is Nothing Then
                                    For Each row As DataRow In dataset.Tables(0).Rows
                                        ' Rows are read by the unescaped field name, which is the
                                        ' column name the query returns; rows whose lookup value
                                        ' is null are skipped.
                                        If Not row.IsNull(Me.ACTLookupField) Then Me.Items.Add(New ObjectNamed(row.Item("ID"), CStr(row.Item(Me.ACTLookupField))))
                                    Next
                                    Me.DisplayMember = "Name"
                                End If
                            End If
                        End If

                    End If
                End If
                ' Attributes and pick-list checks run for every resolved field, whether or not
                ' lookup items were loaded.
                SetAttributes.bi(HostFramework, Me, ACTFieldDescriptor, EntityManager)
                SetVisibleControls()

            Else
                ' An unresolved field hides and disables the control, except names starting with
                ' "ACTIVITY " or "TBL_ACTIVITY " (case-sensitive, trailing space included), which
                ' stay as they are; for example "ACTIVITY Regarding" stays visible while "Notes"
                ' is hidden.
                If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If
        Catch ex As Exception
            ' Every failure in the load, including a null dataset, is logged and swallowed, so the
            ' list may be left partly filled.
            LogError.Write(ex, "DropDownGallanex:RefreshUI")
        End Try

    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Each current-item change retries the load; after the descriptor resolves, RefreshUI
        ' returns at once.
        RefreshUI(sender)
    End Sub

End Class
End Namespace
