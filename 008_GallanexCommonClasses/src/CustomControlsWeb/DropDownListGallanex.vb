' Renders a web drop-down list bound to one field of an Act.Framework custom entity, with extra
' settings for a lookup table, lookup field, linked fields and parent change. Assigning
' EntityManager, or a CurrentItemChanged event from the attached BindingSource outside design
' mode, runs RefreshUI. RefreshUI resolves ACTField by alias and hands the control to
' SetAttributes.SetControlProperties, or hides it when no field matches. RefreshUI is Friend
' Overridable, so a subclass in the same assembly can replace that step. Size, Location and Font
' convert designer strings to inline CSS, and the Font getter rebuilds its text from Style.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Web.UI.WebControls
Imports System.Drawing.Image
Imports Act.Framework
Imports Act.Framework.Interfaces
Imports Gallanex.Common.Classes.CustomControlsWeb
Imports Act.Framework.Database
Imports System.Web.UI


Namespace CustomControlsWeb
''' <summary>
''' Binds like ComboBoxGallanex and adds lookup table, lookup field, linked field and parent-change
''' settings. Apart from Text and Style, settings live in plain fields rather than view state, so a
''' page must set them again on each request.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class DropDownListGallanex
    Inherits System.Web.UI.WebControls.DropDownList

    Private _value As String = String.Empty
    Private _EntityName As String = String.Empty
#Region " Declarations "
    ' Enity variables
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    ''' <summary>
    ''' Source whose CurrentItemChanged runs EntityChanged. Its setter subscribes only outside
    ''' design mode, and clearing HostFramework unsubscribes.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap

    ''' <summary>
    ''' RefreshUI resolves against EntityManager only. This manager and the list below are held for
    ''' callers through EntityManagerLookup and EntityListLookup.
    ''' </summary>
    Private _EntityManagerLookup As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex)
    Private _EntityListLookup As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex)


    ' Form variables
    Private _HostFramework As Act.Framework.ActFramework

    ' LookupTable variables
    Private _ACTLookupField As String = String.Empty
    Private _ACTLookupTable As String = String.Empty
    Private _ACTLookupChangesParent As Boolean = False

    Private _ACTField As String = String.Empty
    Private _ACTFieldType As FieldDataType = CType(1, FieldDataType)
    ''' <summary>
    ''' Nothing until RefreshUI resolves _ACTField. While it is set, RefreshUI exits at its first
    ''' check, so a successful lookup happens at most once.
    ''' </summary>
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

    ''' <summary>
    ''' A free-text value edited through myFormPropertyEditor; this class stores it without parsing.
    ''' </summary>
    Private _ACTLinkedFields As String = String.Empty
    Private _ACTBindable As Boolean = True

    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    ' client fields
    Private imgNotEnabled As System.Drawing.Bitmap = Nothing
    Private imgNotVisible As System.Drawing.Bitmap = Nothing


#End Region 'Declarations
#Region "Style Properties"
    ''' <summary>
    ''' The setter expects "width, height" in pixels with no unit, so "200, 21" gives Width 200px
    ''' and Height 21px; px units are accepted too. Without a comma, IndexOf returns -1 and
    ''' Substring(0, -1) throws. The getter returns width first, units included.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property Size() As String
        Get
            ' Returns the Style text unchanged, for example "200px, 21px". This differs from
            ' ComboBoxGallanex, whose getter strips the units.
            Return Style("Width") & ", " & Style("Height")
        End Get
        Set(ByVal value As String)
            ' For "200px, 21px", the part after the comma trims to "21px", Replace drops the unit
            ' and it is added back, giving "21px". Replace removes every "px", not only a trailing
            ' one.
            Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
            ' Trimmed before the unit is handled, so " 200 , 21" stores Width "200px".
            Style("Width") = value.Substring(0, value.IndexOf(",")).Trim.Replace("px", "") & "px"
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property Location() As String
        Get
            Return Style("Left") & ", " & Style("Top")
        End Get
        Set(ByVal value As String)
            ' Parsed as in Size, so the getter's "10px, 20px" round-trips to Top 20px and Left
            ' 10px. A value without a comma makes Substring(0, -1) throw.
            Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
            Style("Left") = value.Substring(0, value.IndexOf(",")).Trim.Replace("px", "") & "px"
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property Font() As String
        Get
            ' Rebuilt from Style, for example "Arial, 9.75pt". Weight, style and decoration are
            ' left out, so passing this back to the setter removes bold, italic and underline.
            ' Before any font is set it reads ", ".
            Return Style("font-family") & ", " & Style("font-size")
        End Get
        Set(ByVal value As String)
            Dim oFont As Font
            Dim converter As TypeConverter
            converter = TypeDescriptor.GetConverter(GetType(Font))
            ' FontConverter reads text such as "Tahoma, 8.25pt, style=Bold, Italic" as Name
            ' Tahoma, Size 8.25 with Bold and Italic. Unparsable text throws here, before Style
            ' changes.
            oFont = CType(converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), Font)
            Style("font-family") = oFont.Name
            ' Points are formatted with the invariant culture, so 9.75 becomes "9.75pt".
            Style("font-size") = oFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
            ' A later font without bold or italic removes an earlier weight or style.
            If oFont.Bold Then Style("font-weight") = "700" Else Style.Remove("font-weight")
            If oFont.Italic Then Style("font-style") = "italic" Else Style.Remove("font-style")
            If oFont.Underline Then Style("text-decoration") = "underline" Else Style.Remove("text-decoration")
            ' This runs after the underline line and adds to it, so a font with both flags
            ' keeps both.
            If oFont.Strikeout Then Style("text-decoration") = (Style("text-decoration") & " line-through").Trim
            ' The Font object is only used to read its properties, so it is disposed after Style
            ' holds them.
            oFont.Dispose()
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName()
        Get
            ' A constant naming the Value property, the one that carries the selected item.
            Return "Value"
        End Get
    End Property
#End Region
#Region "Form Properties"

    Public Sub New()

        MyBase.New()
        If Me.DesignMode = False Then
            If Not EntityBindingSource Is Nothing Then AddHandler EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
        End If
        ' Each instance starts 200 pixels wide through the base Width property, which is kept
        ' apart from the Style("Width") entry that Size writes.
        Me.Width = System.Web.UI.WebControls.Unit.Pixel(200)
    End Sub
    Private Sub SetVisibleControls()

    End Sub
    ''' <summary>
    ''' Text of a ListControl is its selected value: reading returns the selection and writing
    ''' selects the matching item. A Nothing assignment is skipped so the selection is kept.
    ''' </summary>
    Public Property Value() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            If Value IsNot Nothing Then
                MyBase.Text = Value
            End If
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
            ' Setting the framework to Nothing also detaches EntityChanged from the binding
            ' source, which stays referenced. Later item changes then no longer refresh the
            ' control.
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
        End Set
    End Property
#End Region 'Form Properties
#Region "Entity Properties & Methods"
    ''' <summary>
    ''' Offered in the designer through ACTTableTypeConverterWithEntity. RefreshUI does not read it,
    ''' since resolution goes through EntityManager.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity)), Category("ACT!")> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
     Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            ' The old source is always detached first, so swapping or reassigning sources never
            ' stacks handlers.
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            _EntityBindingSource = value
            ' In design mode the new source is stored but not subscribed, so the designer never
            ' runs RefreshUI through item changes.
            If value IsNot Nothing AndAlso Not DesignMode Then AddHandler value.CurrentItemChanged, AddressOf Me.EntityChanged
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex))
            ' Stored before the null check, so Nothing clears the manager silently. A non-null
            ' manager runs RefreshUI at once, so _ACTField, HostFramework and EntityDescriptor
            ' need their values first.
            _EntityManager = value
            If value Is Nothing Then Exit Property
            RefreshUI(Nothing)
        End Set

    End Property
    <System.ComponentModel.Browsable(False)> _
Public Property EntityManagerLookup() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex)
        Get
            Return _EntityManagerLookup
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex))
            ' Unlike EntityManager, assigning the lookup manager runs no refresh.
            _EntityManagerLookup = value

        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
Public Property EntityListLookup() As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex)
        Get
            Return _EntityListLookup
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomControlsWeb.CustomSubEntityGallanex))
            _EntityListLookup = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Needs EntityDescriptor; when it is Nothing this throws NullReferenceException.
            Return EntityDescriptor.DisplayName
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
   Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property
#End Region 'Entity Properties & Methods
#Region "Lookup table"
    <System.ComponentModel.Browsable(True), _
    Category("ACT!"), Description("Set the ACT! field to bind to"), _
    TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            ' Once RefreshUI has stored a descriptor, changing the alias here does not rebind,
            ' since RefreshUI exits while ACTFieldDescriptor is set.
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), _
    Category("ACT!"), Description("Set the ACT! field to link to"), _
    Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTLinkedFields() As String
        Get
            Return _ACTLinkedFields
        End Get
        Set(ByVal Value As String)
            _ACTLinkedFields = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(True), Category("ACT!"), _
    Description("Set the lookup field to display in the dropdown"), _
    TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldListParent))> _
          Public Property ACTLookupField() As String
        Get
            Return _ACTLookupField
        End Get
        Set(ByVal value As String)
            _ACTLookupField = value
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("Set the lookup table to pull the field from")> _
    <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableList))> _
    Public Property ACTLookupTable() As String
        Get
            Return _ACTLookupTable
        End Get
        Set(ByVal value As String)
            _ACTLookupTable = value
        End Set
    End Property
    <Category("ACT!")> _
     <Browsable(True)> _
    <Description("Change the parent record when selecting a value from this dropdown.")> _
     Public Property ACTLookupChangesParent() As Boolean
        Get
            Return _ACTLookupChangesParent
        End Get
        Set(ByVal value As Boolean)
            _ACTLookupChangesParent = value
        End Set
    End Property

    <Browsable(True)> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <Category("ACT!")> _
    <Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            ' Edited through myFormPropertyEditor and stored as given; this class never parses it.
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
#End Region 'lookup table
#Region "ACT! Properties & Methods"
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    <Description("Is this control bindable to an ACT! field "), Category("ACT!")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), _
    Category("ACT!"), Description("Can the end-user remove this control from the form."), DefaultValue(True), _
    TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            ' Exposes the Boolean field as "True" or "False". Assignment uses Visual Basic
            ' conversion, so "False", "true" or numeric text work and any other text throws
            ' InvalidCastException.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property

#End Region 'ACT! Properties & Methods

#Region "Enabled, Visible & Icon Images"

    <System.ComponentModel.Browsable(False)> _
     Public Property IsEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Separate from the base Enabled that RefreshUI turns off. A True value resets
            ' BackColor to white, and False leaves the colour untouched.
            _isEnabled = value
            If value = False Then
            Else
                Me.BackColor = Color.White
            End If
        End Set
    End Property
    Dim _isEnabled As Boolean = True
    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Independent of the base Visible that RefreshUI sets; assigning it changes nothing on
            ' the page by itself.
            _isVisible = value
        End Set
    End Property
    Dim _isVisible As Boolean = True
#End Region 'Enabled, Visible & Icon Images

    Private _tooltip As String = String.Empty

#Region "tab changer"
    <Browsable(True), Description("The name of the tab page to change from the value of the dropdown"), _
        TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.GetTabControlsTypeConverter))> _
      Public Property TabControlName() As String
        Get
            Return _tabcontrolname
        End Get
        Set(ByVal Value As String)
            _tabcontrolname = Value
        End Set
    End Property
    Private _tabcontrolname As String = String.Empty

    <Browsable(True), Description("Are the tab at the top of the tab control visible"), _
   TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
   Public Property TabControlShowTabs() As String
        Get
            ' The Boolean field reads back as "True" or "False", the strings UpdateTabControlPage
            ' compares against "FALSE".
            Return _tabcontrolshowtabs
        End Get
        Set(ByVal Value As String)
            _tabcontrolshowtabs = Value
        End Set
    End Property
    Private _tabcontrolshowtabs As Boolean = True

    ''' <summary>
    ''' Runs on the base TextChanged event, raised by a ListControl on postback when its selected
    ''' value changed. It does nothing unless TabControlName is set.
    ''' </summary>
    Private Sub Me_Changed() Handles MyBase.TextChanged
        'if a tabcontrolname is assigned then loop through the tabpages in the tabcontrol until
        'one matches the value text. Then change the shown tabpage
        Try
            If TabControlName <> String.Empty Then
                UpdateTabControlPage()
            End If
        Catch ex As Exception
            Throw (ex)
        Finally
        End Try
    End Sub
    Private Sub UpdateTabControlPage()
        Try
            Dim pTabControl As Gallanex.Common.Classes.CustomControls.TabControlGallanex = Nothing
            Dim pTabPage As System.Windows.Forms.TabPage
            If Not pTabControl Is Nothing Then
                ' The ignore-case compare treats "False", "false" and "FALSE" alike; any other
                ' text, "True" included, shows the tabs.
                If String.Compare(TabControlShowTabs, "FALSE", True) = 0 Then pTabControl.ShowTabs = False Else pTabControl.ShowTabs = True

                ' An empty value is a substring of every name, so without this check Contains
                ' would match the first page.
                If Not Value.ToString = String.Empty Then
                    For Each pTabPage In pTabControl.TabPages
                        ' Case-blind substring match on the page name; for example, value "Notes"
                        ' matches "tabNOTESpage". The loop stops at the first match in TabPages
                        ' order.
                        If pTabPage.Name.ToUpper.Contains(Value.ToString.ToUpper) Then
                            pTabControl.SelectedTab = pTabPage
                            Exit For
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            Throw (ex)
        Finally
        End Try
    End Sub
#End Region 'Tab changer


#Region "Sub and Functions"

    ''' <summary>
    ''' Resolves and applies the bound field. The manager-missing Throw below lands in this method's
    ''' own Catch, so nothing propagates to the caller.
    ''' </summary>
    Friend Overridable Sub RefreshUI(ByVal sender As Object)
        Try

            ' A stored descriptor means the field is already resolved, so every later
            ' CurrentItemChanged returns here without work.
            If Not ACTFieldDescriptor Is Nothing Then Exit Sub
            If EntityManager Is Nothing Then
                ' No manager and no field means nothing to bind, so the control is left as it is;
                ' with a field set, the Throw runs. The EntityManager setter never calls this with
                ' a null manager, so that path comes through EntityChanged.
                If _ACTField = String.Empty Then Exit Sub
                Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
            Else
                ' Looks up _ACTField as an alias among the manager's fields; a Nothing result
                ' takes the Else branch.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(_ACTField, EntityManager)
                If Not (ACTFieldDescriptor Is Nothing) Then
                    If ACTLookupField <> String.Empty And ACTLookupTable <> String.Empty Then
                        If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then
                        End If
                    End If

                    ' The framework, this control, the descriptor, the manager and the entity
                    ' descriptor are passed as they stand now. Because of the early exit above,
                    ' values assigned after this call never reach the helper.
                    Gallanex.Common.Classes.CustomControls.SetAttributes.SetControlProperties(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' The prefix test is case-sensitive and includes the trailing space. So
                    ' "TBL_ACTIVITY Type" keeps the control shown without a descriptor, while
                    ' "tbl_activity Type" or an unknown name such as "Region" disables and hides
                    ' it.
                    If Not (Me.ACTField.StartsWith("ACTIVITY ") Or Me.ACTField.StartsWith("TBL_ACTIVITY ")) Then


                        ' With Visible False, ASP.NET writes no markup for the control.
                        Me.Enabled = False
                        Me.Visible = False

                    End If
                End If
            End If
        Catch ex As Exception
            ' Failures are logged under the tag DropDownGallanex, not the class name, and are not
            ' rethrown.
            Gallanex.Common.Utilities.LogError.Write(ex, "DropDownGallanex:RefreshUI")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the event source; RefreshUI ignores its argument and the EventArgs are dropped.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub
#End Region

End Class
End Namespace
