' A web drop-down list that stands in for an Act! custom-table field on a page, binding to one
' field of a custom sub-entity and copying that field's settings onto itself. The string
' properties Size, Location and Font accept the comma-separated and font-string forms used by
' desktop controls and turn them into CSS style entries. Setting a non-null EntityManager, or a
' CurrentItemChanged event from the bound EntityBindingSource, runs RefreshUI. RefreshUI resolves
' ACTField to a field descriptor once, then applies that field's attributes, or hides the control
' if the field cannot be found. ACTField and HostFramework must therefore be set before
' EntityManager.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports System.ComponentModel
Imports System.Globalization
Imports Act.Framework.Extensions
Imports System.Windows.Forms
Imports System.Drawing
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports System.Web.UI

Namespace CustomControlsWeb
<ToolboxBitmap(GetType(ComboBox))> _
Public Class DropDownListTabGallanex
Inherits System.Web.UI.WebControls.DropDownList

    Private _value As String = String.Empty

    'This control does not use all the properties from the Act! Windows Version, this is because
    'of the differences required in this provider model. The following code is included to allow
    'the questions to work in this model.
#Region " Emulated Act Properties "

    <Browsable(False)> _
    Public Property Size() As String
        Get
            ' Strips the px suffix that the setter adds, so after Size = "200, 25" this returns
            ' "200, 25" again.
            Return Replace(Style.Item("Width"), "px", "") & ", " + Replace(Style.Item("Height"), "px", "")
        End Get
        Set(ByVal value As String)
            ' The value must contain a comma. The trimmed text after it becomes the height and the
            ' text before it becomes the width, so "200, 25" gives Height 25px and Width 200px.
            ' Without a comma, IndexOf returns -1 and Substring(0, -1) below throws
            ' ArgumentOutOfRangeException, after Height has already been written.
            Me.Style.Item("Height") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
            Me.Style.Item("Width") = value.Substring(0, value.IndexOf(",")) & "px"
        End Set
    End Property

    <Browsable(False)> _
    Public Property Location() As String
        Get
            ' Unlike Size, this keeps the px suffix, so after Location = "10, 20" it returns
            ' "10px, 20px".
            Return Me.Style.Item("Left") & ", " + Me.Style.Item("Top")
        End Get
        Set(ByVal value As String)
            ' Same comma rule as Size: Top comes from the trimmed text after the comma and Left
            ' from the text before it.
            Me.Style.Item("Top") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
            Me.Style.Item("Left") = value.Substring(0, value.IndexOf(",")) & "px"
        End Set
    End Property

    <Browsable(False)> _
    Public Property [Font]() As String
        Get
            ' Returns the exact string last assigned, kept in ViewState so it survives postbacks,
            ' rather than a value rebuilt from the style entries.
            Return CStr(Me.ViewState("Font"))
        End Get
        Set(ByVal value As String)
            'Converts the font style from a string to a font.
            Dim fnt As System.Drawing.Font
            Dim fntCnv As System.ComponentModel.TypeConverter
            ' The Font type converter parses the string with the current UI culture. Any exception
            ' thrown here leaves the style entries and ViewState as they were.
            fntCnv = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            fnt = fntCnv.ConvertFromString(Nothing, Globalization.CultureInfo.CurrentUICulture, value)
            'Applys the font properties
            Style.Item("font-family") = fnt.Name
            ' The size is written with a pt unit, so a 10-point font gives font-size 10pt.
            Style.Item("font-size") = fnt.Size.ToString & "pt"
            ' Each entry is set from its flag, so a regular font clears any weight, style or
            ' decoration left by an earlier assignment.
            If fnt.Bold Then
                Style.Item("font-weight") = "700"
            Else
                Style.Remove("font-weight")
            End If
            If fnt.Italic Then
                Style.Item("font-style") = "italic"
            Else
                Style.Remove("font-style")
            End If
            Style.Remove("text-decoration")
            If fnt.Underline Then
                Style.Item("text-decoration") = "underline"
            End If
            ' Added to Underline, so a font with both styles renders both lines.
            If fnt.Strikeout Then
                Style.Item("text-decoration") = (Style.Item("text-decoration") & " line-through").Trim
            End If
            ' ViewState is written last, so a string that fails to convert is never stored.
            Me.ViewState("Font") = value
        End Set
    End Property

    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName()
        Get
            ' Constant name of the property, Value below, through which the field's data is read
            ' and written.
            Return "Value"
        End Get
    End Property

    Private _EntityName As String = String.Empty
    Public Property Value() As String
        Get
            ' In a DropDownList, Text is the selected item's value, so Value is a thin alias of
            ' it.
            Return Me.Text
        End Get
        Set(ByVal value As String)
            ' A Nothing assignment is ignored, and the current selection stays as it was.
            If value IsNot Nothing Then
                Me.Text = value
            End If
        End Set
    End Property

#End Region


    Public Sub New()
        MyBase.New()

        ' Same design-mode guard as the EntityBindingSource setter, so a designer never gets a
        ' record-change handler.
        If Not Me.DesignMode Then
            If Not EntityBindingSource Is Nothing Then
                AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End If

        ' The Integer converts to a pixel Unit, so the list starts 200px wide.
        Me.Width = 200


    End Sub


    ''' <summary>
    ''' Called by RefreshUI after the attributes are applied. It resolves the entity-level
    ''' descriptor and reads its pick-list attribute only when the host framework's pick-list
    ''' collection has an entry for this field's descriptor. HostFramework must be set; if it is
    ''' Nothing, this throws and RefreshUI's handler logs the error.
    ''' </summary>
    Private Sub SetVisibleControls()
        Dim pickListAttribute As PickListAttribute

        'Check if this control has a pick list associated with it
        Dim pl = HostFramework.PickLists.GetPickLists().Item(FieldDescriptor)
        If Not pl Is Nothing Then
            Dim entityFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor)
            pickListAttribute = CType(entityFieldDescriptor.Attributes(CType(7, FieldProperty)), PickListAttribute)
        End If
    End Sub

#Region " ACT Properties "
    <Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value
        End Set
    End Property

    Private _HostFramework As ActFramework
    <CategoryAttribute("ACT!")> _
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    <Browsable(True)> Public Property EntityName() As String
        Get
            Return Me._EntityName
        End Get
        Set(ByVal value As String)

            Me._EntityName = value
        End Set
    End Property

    Private _EntityDescriptor As CustomEntityDescriptor
    <Browsable(True)> Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return Me._EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)

            Me._EntityDescriptor = value
        End Set
    End Property

    Private _EntityBindingSource As BindingSource
    <Browsable(False)> Public Property EntityBindingSource() As BindingSource
        Get
            Return Me._EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' Detaches from the old source before replacing it, so switching sources never leaves
            ' the control refreshing from both, or subscribed twice to one.
            If Me._EntityBindingSource IsNot Nothing Then RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Me._EntityBindingSource = value
            ' No handler is added in design mode, so the designer never runs RefreshUI on record
            ' changes.
            If value IsNot Nothing AndAlso Not DesignMode Then AddHandler value.CurrentItemChanged, AddressOf EntityChanged
        End Set
    End Property

    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)> Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = value
            ' Assigning a manager is what first triggers RefreshUI, so ACTField, HostFramework and
            ' the lookup properties must already be set. Assigning Nothing does not refresh.
            If Not value Is Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property

    Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)> Public Property EntityManagerLookup() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManagerLookup
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))

            Me._EntityManagerLookup = value
        End Set
    End Property

    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    <Browsable(False)> Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))

            Me._EntityList = value
        End Set
    End Property

    Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
    <Browsable(False)> Public Property EntityListLookup() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityListLookup
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))

            Me._EntityListLookup = value
        End Set
    End Property


    <Browsable(False)> Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Needs EntityDescriptor to be set; with Nothing this throws NullReferenceException.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property

    Private _EntityIcon As Icon
    <Browsable(False)> Public Property EntityIcon() As Icon
        Get
            Return Me._EntityIcon
        End Get
        Set(ByVal value As Icon)

            Me._EntityIcon = value
        End Set
    End Property

    Private _EntityBitMap As Bitmap
    <Browsable(False)> Public Property EntityBitMap() As Bitmap
        Get
            Return Me._EntityBitMap
        End Get
        Set(ByVal value As Bitmap)

            Me._EntityBitMap = value
        End Set
    End Property

    Private _ACTLookupField As String = String.Empty
    <CategoryAttribute("ACT!")> _
    <Browsable(True)> <Description("Set the ACT! field to bind to")> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> Public Property ACTField() As String
        Get
            Return _ACTField

        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    <CategoryAttribute("ACT!")> _
    <Description("Set the ACT! field to link to")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <Browsable(True)> _
    Public Property ACTLinkedFields() As String
        Get
            Return _ACTLinkedFields

        End Get
        Set(ByVal value As String)
            _ACTLinkedFields = value
        End Set
    End Property

    <Browsable(True)> _
    <CategoryAttribute("ACT!")> _
    <TypeConverter(GetType(ACTCustomTableFieldListParent))> _
    <Description("Set the lookup field to display in the dropdown")> _
    Public Property ACTLookupField() As String
        Get
            Return _ACTLookupField

        End Get
        Set(ByVal value As String)
            _ACTLookupField = value
        End Set

    End Property


    Private _ACTLookupTable As String = String.Empty
    <CategoryAttribute("ACT!")> _
    <TypeConverter(GetType(ACTCustomTableList))> _
    <Description("Set the lookup table to pull the field from")> _
    <Browsable(True)> _
   Public Property ACTLookupTable() As String
        Get
            Return _ACTLookupTable

        End Get
        Set(ByVal value As String)
            _ACTLookupTable = value
        End Set

    End Property


    Private _ACTLookupChangesParent As Boolean = False
    <CategoryAttribute("ACT!")> _
    <Description("Change the parent record when selecting a value from this dropdown.")> _
      <Browsable(True)> _
      Public Property ACTLookupChangesParent() As Boolean
        Get
            Return _ACTLookupChangesParent

        End Get
        Set(ByVal value As Boolean)
            _ACTLookupChangesParent = value
        End Set

    End Property


    Private _ACTField As String = String.Empty
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = 1
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    Private _ACTLinkedFields As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
    <Browsable(True)> _
    <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <CategoryAttribute("ACT!")> _
    Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)
            Me._ACTSecurity = value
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

    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get
            ' Reads through to ACTFieldDescriptor, so SetVisibleControls sees the descriptor that
            ' RefreshUI resolved.
            Return Me.ACTFieldDescriptor
        End Get
        Set(ByVal Value As CustomEntityFieldDescriptor)

        End Set
    End Property

    <Browsable(False)> _
    <CategoryAttribute("ACT!")> _
    <Description("Is this control bindable to an ACT! field ")> Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    <CategoryAttribute("ACT!"), _
 DefaultValue(True)> _
    <Description("Can the end-user remove this control from the form."), _
   TypeConverter(GetType(DesignerTypeConverter)), _
    Browsable(False)> _
    Public Property ACTisRemovable() As String
        Get
            ' Stored as a Boolean but exposed as text. The getter gives "True" or "False". The
            ' setter accepts whatever CBool does, so "False" clears the flag and text such as
            ' "maybe" throws InvalidCastException.
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    Private _isEnabled As Boolean = True

    Private _isVisible As Boolean = True
    <Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property

    Private _tooltip As String = String.Empty


    <Browsable(True)> _
    <Description("The name of the tab page to change")> _
    Public Property TabControlName() As String
        Get
            Return Me._tabcontrolname
        End Get
        Set(ByVal value As String)

            Me._tabcontrolname = value
        End Set
    End Property
    Private _tabcontrolname As String = String.Empty
#End Region

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing

    ''' <summary>
    ''' Windows Forms paint handler that stamps a badge in the bottom-right corner of the clip
    ''' rectangle. For a 100 by 20 area and a 16 by 16 image, the badge is drawn at (84, 4).
    ''' </summary>
    Protected Sub MyPaint(ByVal sender As Object, ByVal e As Windows.Forms.PaintEventArgs)

        'Decorates the not enabled image 
        If Not Enabled Then
            ' This badge follows the web control's own Enabled property, while the next one
            ' follows the stored isVisible flag rather than Visible.
            e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
        End If

        If Not isVisible Then
            e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
        End If

    End Sub

    ''' <summary>
    ''' Resolves the field descriptor at most once. After a descriptor is stored, every later call,
    ''' including those from record changes, returns at once without reapplying attributes. All
    ''' exceptions, including the missing-manager one thrown below, are logged and swallowed, so
    ''' callers such as the EntityManager setter never see a failure.
    ''' </summary>
    Friend Overridable Sub RefreshUI(ByVal sender As Object)

        Try
            If Not Me.ACTFieldDescriptor Is Nothing Then
                Exit Try
            End If
            If Me.EntityManager Is Nothing Then

                Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
            End If
            ' Looks up the field by its alias in the entity manager. The result decides between
            ' configuring the control and hiding it.
            Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

            If Not Me.ACTFieldDescriptor Is Nothing Then


                'Is this a lookup dropdown
                If Not Me.ACTLookupField = String.Empty And Not Me.ACTLookupTable = String.Empty Then
                    If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then
                    Else

                    End If

                End If

                'Gets the field descriptor for the CustomSubEntity or set custom properties on the control that 
                'give it similar features to an ACT! field.

                SetAttributes.ApplyFieldAttributes(HostFramework, Me, Me.ACTFieldDescriptor, EntityManager)
                ' Runs after the attributes are applied and uses the descriptor just stored.
                SetVisibleControls()
            Else
                ' An unresolved field hides and disables the control unless its name starts with
                ' "ACTIVITY " or "TBL_ACTIVITY ". The test is case-sensitive, so "Activity Date"
                ' is hidden while "ACTIVITY Date" stays visible.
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
    ''' Relays CurrentItemChanged to RefreshUI. Because of RefreshUI's early exit, this has an
    ''' effect only while no descriptor has been resolved yet.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)

        RefreshUI(sender)
    End Sub

End Class
End Namespace
