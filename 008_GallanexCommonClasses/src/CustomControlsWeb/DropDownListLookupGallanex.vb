' Implements a web drop-down list bound to a field of a custom sub-entity, with string-based Size,
' Location and Font properties that write inline CSS style entries. Assigning EntityManager runs
' RefreshUI, and so does a CurrentItemChanged event from the source given to EntityBindingSource.
' RefreshUI resolves the ACTField alias to a field descriptor, then either applies attributes
' through SetAttributes.bp or hides and disables the control. ACTField must therefore be in place
' when EntityManager is assigned, and a cached descriptor short-circuits later refreshes. Text
' changes call UpdateTabControlPage when TabControlName is set, and Value maps onto Text.
Option Explicit On
Option Strict On

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.Windows.Forms
Imports System.Web.UI.WebControls
Imports Act.Framework.Database
Imports System.ComponentModel
Namespace CustomControlsWeb
<ToolboxBitmap(GetType(ComboBox))> _
Public Class DropDownListLookupGallanex
    Inherits DropDownList

    Private _value As String = String.Empty
#Region "Attributes"
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    ''' <summary>
    ''' Only the EntityBindingSource setter assigns this field, and it moves the CurrentItemChanged
    ''' subscription from the old source to the new one.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
#End Region

#Region "Entity Properties and Methods"
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
    Private _HostFramework As Act.Framework.ActFramework
#End Region

#Region "ACT! Property Binding"

    Private _ACTLookupField As String = String.Empty
    Private _ACTLookupTable As String = String.Empty
    Private _ACTLookupChangesParent As Boolean = False
    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' Stays Memo until ACTFieldType is assigned; nothing else in this class changes it.
    ''' </summary>
    Private _ACTFieldType As FieldDataType = FieldDataType.Memo
    ''' <summary>
    ''' Holds the cached result of resolving ACTField. Once it is non-null, RefreshUI returns at
    ''' once, and FieldDescriptor reads this same field.
    ''' </summary>
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    Private _ACTLinkedFields As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty
#End Region

    Private imgNotEnabled As Bitmap = Nothing
    Private imgNotVisible As Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True

    Private _tooltip As String = String.Empty

    ''' <summary>
    ''' Names a tab control whose selected page follows this list's value. While it is empty,
    ''' Me_Changed skips the tab logic.
    ''' </summary>
    Private _tabcontrolname As String = String.Empty
    ''' <summary>
    ''' Stored as a Boolean but exposed through TabControlShowTabs as the string "True" or "False".
    ''' </summary>
    Private _tabcontrolshowtabs As Boolean = True

#Region "Sizing Properties"
    <Browsable(False)> _
  Public Property Size() As String
        Get
            ' Returns the raw style values, e.g. "200px, 24px". The setter strips "px" before
            ' adding it back, so this string can be assigned back unchanged.
            Return Me.Style.Item("Width") + ", " + Me.Style.Item("Height")
  End Get
        Set(ByVal Value As String)

            ' The input is "width, height", with or without px: "200, 24" sets Width to 200px and
            ' Height to 24px. A value with no comma throws ArgumentOutOfRangeException from
            ' Substring(0, -1).
            Me.Style.Item("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") + "px"
            Me.Style.Item("Width") = Value.Substring(0, Value.IndexOf(",")).Trim.Replace("px", "") + "px"

        End Set
  End Property

    <Browsable(False)> _
  Public Property Location() As String
        Get
            ' Reads back as "left, top", e.g. "10px, 30px", in the same form Size uses.
            Return Me.Style.Item("Left") + ", " + Me.Style.Item("Top")
        End Get
        Set(ByVal Value As String)

            ' Uses the same "x, y" parsing as Size: "10, 30" sets Left to 10px and Top to 30px,
            ' and a value without a comma throws from Substring.
            Me.Style.Item("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim.Replace("px", "") + "px"
            Me.Style.Item("Left") = Value.Substring(0, Value.IndexOf(",")).Trim.Replace("px", "") + "px"

        End Set
  End Property

    ''' <summary>
    ''' The getter reads back the font-family and font-size style keys that the setter writes.
    ''' </summary>
    <Browsable(False)> _
  Public Property Font() As String
        Get
            Return Me.Style.Item("font-family") + ", " + Me.Style.Item("font-size")
        End Get
        Set(ByVal Value As String)
            Dim tc As System.ComponentModel.TypeConverter
            Dim newfont As System.Drawing.Font

            tc = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            ' The converter reads the string by the current UI culture's rules, so a value such as
            ' "Arial, 9pt, style=Bold" must follow that culture's format. Text it cannot parse
            ' makes the converter throw.
            newfont = CType(tc.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, Value), System.Drawing.Font)
            Me.Style.Item("font-family") = newfont.Name
            ' The size keeps the converter's unit and is emitted in points with the invariant
            ' culture, so "Arial, 9pt" becomes font-size 9pt.
            Me.Style.Item("font-size") = newfont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) + "pt"

            ' Plain styles remove their entry, so nothing set by an earlier call remains.
            If newfont.Bold Then
                ' 700 is the numeric CSS weight equal to bold.
                Me.Style.Item("font-weight") = "700"
            Else
                Me.Style.Remove("font-weight")
            End If
            If newfont.Italic Then
                Me.Style.Item("font-style") = "italic"
            Else
                Me.Style.Remove("font-style")
            End If
            If newfont.Underline Then
                Me.Style.Item("text-decoration") = "underline"
            Else
                Me.Style.Remove("text-decoration")
            End If
            If newfont.Strikeout Then
                ' This is added after underline, so a font with both styles renders both.
                Me.Style.Item("text-decoration") = (Me.Style.Item("text-decoration") + " line-through").Trim
            End If
            ' The font object is needed only for its properties and is disposed to release its
            ' GDI+ resources.
            newfont.Dispose()

        End Set
  End Property
#End Region

    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            ' Names the Value property below as the one that carries this control's data.
            Return "Value"
        End Get
    End Property
    Sub New()
        If Not DesignMode AndAlso Not EntityBindingSource Is Nothing Then _
        AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

        ' Every new instance starts 200 pixels wide.
        Me.Width = Unit.Pixel(200)
    End Sub
    Private Sub SetVisibleControls()

    End Sub

#Region "Myself"
    ''' <summary>
    ''' Maps onto the list control's Text, which selects the item whose value matches. Assigning
    ''' Nothing is ignored and keeps the current selection, while an empty string is passed through.
    ''' </summary>
    Property Value() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            If Not Value Is Nothing Then
                Me.Text = Value
            End If
        End Set
    End Property
#End Region

#Region "Entity Properties and Methods"
    <Browsable(False)> _
Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)

            _HostFramework = value
            ' Clearing the framework detaches EntityChanged, so later current-item changes stop
            ' calling RefreshUI; the binding source itself stays assigned.
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        End Set
    End Property

    <Browsable(True), TypeConverterAttribute(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity)), System.ComponentModel.Category("ACT!")> _
Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    <Browsable(True)> _
Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property

    <Browsable(False)> _
Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
		End Get
		Set(ByVal value As BindingSource)
			' Detaching before attaching keeps exactly one subscription. Reassigning the same
			' source removes and re-adds the handler, and assigning Nothing only detaches the old
			' one.
			If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
			_EntityBindingSource = value
			' At design time the new source is stored but not subscribed.
			If Not DesignMode AndAlso Not value Is Nothing Then AddHandler value.CurrentItemChanged, AddressOf EntityChanged
		End Set
	End Property

    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return Me._EntityManager
        End Get
        Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = Value
            ' Assigning a manager immediately runs RefreshUI, so the field is resolved against
            ' that manager; assigning Nothing only clears the reference.
            If (Not Value Is Nothing) Then Me.RefreshUI(Nothing)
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
    <Browsable(False)> _
Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Requires EntityDescriptor to be set; with none assigned, this getter throws
            ' NullReferenceException.
            Return Me.EntityDescriptor.DisplayName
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

#End Region

    <Browsable(True), System.ComponentModel.Description("Set the ACT! field to bind to"), System.ComponentModel.Category("ACT!"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <Browsable(True), System.ComponentModel.Description("Set the ACT! field to link to"), System.ComponentModel.Category("ACT!"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTLinkedFields() As String
        Get
            Return _ACTLinkedFields
        End Get
        Set(ByVal value As String)
            _ACTLinkedFields = value
        End Set
    End Property


    <Browsable(True), System.ComponentModel.Description("Set the lookup field to display in the dropdown"), System.ComponentModel.Category("ACT!"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldListParent))> _
Public Property ACTLookupField() As String
        Get
            Return _ACTLookupField
        End Get
        Set(ByVal value As String)
            _ACTLookupField = value
        End Set
    End Property

    <Browsable(True), System.ComponentModel.Description("Set the lookup table to pull the field from"), System.ComponentModel.Category("ACT!"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableList))> _
Public Property ACTLookupTable() As String
        Get
            Return _ACTLookupTable
        End Get
        Set(ByVal value As String)
            _ACTLookupTable = value
        End Set
    End Property

    <Browsable(True), _
    System.ComponentModel.Description("Change the parent record when selecting a value from this dropdown."), _
    System.ComponentModel.Category("ACT!")> _
Public Property ACTLookupChangesParent() As Boolean
        Get
            Return _ACTLookupChangesParent
        End Get
        Set(ByVal value As Boolean)
            _ACTLookupChangesParent = value
        End Set
    End Property

    <Browsable(True), System.ComponentModel.Description("The users and/or teams which have privileges to this feild"), System.ComponentModel.Category("ACT!"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property


    <Browsable(False)> _
Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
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
Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            ' Returns the same cached descriptor as ACTFieldDescriptor. The setter discards its
            ' value, so only ACTFieldDescriptor and RefreshUI change what this returns.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        End Set
    End Property


    <Browsable(False), System.ComponentModel.Description("Is this control bindable to an ACT! field "), System.ComponentModel.Category("ACT!")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    <Browsable(False), System.ComponentModel.DefaultValue(True), System.ComponentModel.Category("ACT!"), System.ComponentModel.Description("Can the end-user remove this control from the form."), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return CStr(_ACTisRemovable)
        End Get
        Set(ByVal value As String)
            ' CBool accepts "True" or "False" in any case, as well as numeric strings, and throws
            ' InvalidCastException on other text.
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    <Browsable(False)> Public Property IsEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Enabling forces a white background; disabling changes only the flag, not the base
            ' Enabled property.
            If value = True Then
                MyBase.BackColor = Color.White
            End If
        End Set
    End Property

    <Browsable(False)> Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Only the flag changes; the base Visible property is left alone.
            _isVisible = value
        End Set
    End Property

    <Browsable(True), System.ComponentModel.Description("The name of the tab page to change from the value of the dropdown"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.GetTabControlsTypeConverter))> _
    Public Property TabControlName() As String
        Get
            Return _tabcontrolname
        End Get
        Set(ByVal value As String)
            _tabcontrolname = value
        End Set
    End Property
    <Browsable(True), System.ComponentModel.Description("Are the tab at the top of the tab control visible"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
    Public Property TabControlShowTabs() As String
        Get
            Return CStr(_tabcontrolshowtabs)
        End Get
        Set(ByVal value As String)
            ' Parsed with CBool. UpdateTabControlPage later compares the string form with "FALSE",
            ' ignoring case, so False hides the tabs and any other value shows them.
            _tabcontrolshowtabs = CBool(value)
        End Set
    End Property

    Private Sub Me_Changed() Handles Me.TextChanged
        Try
            ' Text changes reach the tab logic only once a tab control name has been set.
            If Not TabControlName = String.Empty Then
                UpdateTabControlPage()
            End If
        Catch ex As Exception
            ' Exceptions from the tab update are rethrown to whoever raised the event.
            Throw ex

        End Try

    End Sub

    Private Sub UpdateTabControlPage()
        Try
            Dim td As Gallanex.Common.Classes.CustomControls.TabControlGallanex = Nothing

            If Not td Is Nothing Then
                ' String.Compare with ignoreCase True returns 0 for "False", "FALSE" or "false",
                ' which turns the tabs off; any other value turns them on.
                If String.Compare(TabControlShowTabs, "FALSE", True) = 0 Then
                    td.ShowTabs = False
                Else
                    td.ShowTabs = True
                End If

                ' An empty value leaves the current page selected.
                If Not Value.ToString = String.Empty Then
                    Dim tp As TabPage
                    For Each tp In td.TabPages
                        ' Matching is a case-insensitive substring test that stops at the first
                        ' hit in TabPages order. For example, "Sales" selects a page named
                        ' "tpSalesInfo" even if "tpSalesHistory" comes later.
                        If tp.Name.ToUpper.Contains(Value.ToString.ToUpper) Then
                            td.SelectedTab = tp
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
    ''' Resolves ACTField into a field descriptor the first time a manager is available and applies
    ''' it to this control. It is called by the EntityManager setter and by EntityChanged, and any
    ''' exception is written to the log instead of propagating.
    ''' </summary>
    Friend Overridable Sub RefreshUI(ByVal sender As System.Object)
        Try

            ' A cached descriptor means setup is already done, so repeated current-item changes do
            ' no further work.
            If Me.ACTFieldDescriptor IsNot Nothing Then
                'Nothing to do
                Exit Sub
            End If
            If EntityManager Is Nothing Then
                ' With no manager, an empty field name is a silent no-op. A field name that is set
                ' raises an exception, which the Catch below writes to the log.
                If Me.ACTField = String.Empty Then
                    'nothing set yet

                Else

                    Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                End If
            Else
                ' The field name is treated as an alias and looked up against the current manager.
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)

                If Me.ACTFieldDescriptor IsNot Nothing Then
                    ' Attributes are applied only once per control, because the descriptor just
                    ' cached makes every later call exit at the top.
                    Gallanex.Common.Classes.CustomControls.SetAttributes.bp(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)

                    SetVisibleControls()


                Else
                    ' An unresolved alias hides and disables the control, unless it begins with
                    ' "ACTIVITY " or "TBL_ACTIVITY ", trailing space included; exempt names leave
                    ' the control as it was. Either way the descriptor stays Nothing, so the next
                    ' refresh repeats the lookup.
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        'make disabled invisable
                        Me.Enabled = False

                        Me.Visible = False

                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception

            Gallanex.Common.Utilities.LogError.Write(ex, "DropDownGallanex:RefreshUI")
        End Try
    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Adapts the CurrentItemChanged signature and passes the sender on to RefreshUI.
        RefreshUI(sender)
    End Sub

End Class
End Namespace
