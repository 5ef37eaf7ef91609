' Renders a web drop-down list that binds to one field of an Act.Framework custom entity and can
' pick a tab page from its selected text. Assigning EntityManager, or a CurrentItemChanged event
' from the attached BindingSource, runs RefreshUI. RefreshUI looks up ACTField by alias in the
' manager and passes the control, HostFramework and EntityDescriptor to
' SetAttributes.SetControlProperties, or disables and hides the control when no field matches.
' Once a descriptor is stored, RefreshUI returns at its first check, so the field is resolved once
' per instance. Size, Location and Font turn designer-style strings into inline CSS entries in
' Style.
Imports System.ComponentModel
Imports System.Web.UI.WebControls
Imports Gallanex.Common.Classes.CustomControlsWeb
Imports System.Web.UI






Namespace CustomControlsWeb
''' <summary>
''' Shows the Windows Forms combo box icon in the designer toolbox. At run time the control renders
''' through DropDownList. Apart from Text, Style and Font, its settings live in plain fields rather than
''' view state, so a page must set them again on each request.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class ComboBoxGallanex
    Inherits System.Web.UI.WebControls.DropDownList


    Private _value As String = String.Empty
    Private _IsReadOnly As Boolean = False
    Private _EntityName As String = String.Empty
#Region " Declarations "
    ' Custom View variables
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    ''' <summary>
    ''' Source whose CurrentItemChanged event runs EntityChanged. The EntityBindingSource setter
    ''' moves the subscription between sources, and the HostFramework setter drops it when the
    ''' framework is cleared.
    ''' </summary>
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap


    ' Form variables
    Private _HostFramework As Act.Framework.ActFramework

    ' ACT! field variables
    Private _ACTField As String = String.Empty
    ''' <summary>
    ''' Stays Nothing until RefreshUI resolves ACTField. While it holds a value, RefreshUI exits
    ''' immediately, so setting it from outside also stops any further lookup.
    ''' </summary>
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = CType(1, Act.Framework.Database.FieldDataType)
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    ' client fields
    Private imgNotEnabled As System.Drawing.Bitmap = Nothing
    Private imgNotVisible As System.Drawing.Bitmap = Nothing
#End Region 'Declarations


#Region "Style Properties"
    ''' <summary>
    ''' The setter expects "width, height" in pixels with no unit. For example, "200, 21" gives
    ''' Width 200px and Height 21px. Without a comma, IndexOf returns -1 and Substring(0, -1)
    ''' throws. The getter returns width first, without units, in the form the setter takes.
    ''' </summary>
    <Browsable(False)> _
    Public Property Size() As String
        Get
            Return Replace(Style("Width"), "px", "") & ", " & Replace(Style("Height"), "px", "")
        End Get
        Set(ByVal value As String)
            ' Everything after the first comma, trimmed, becomes the height, so a second comma
            ' stays in it: "200, 21, 5" stores Height "21, 5px".
            Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
            ' The width part is taken untrimmed, so " 200, 21" stores Width " 200px" with the
            ' leading space.
            Style("Width") = value.Substring(0, value.IndexOf(",")) & "px"
        End Set
    End Property

    <Browsable(False)> _
    Public Property Location() As String
        Get
            ' Returns the Style entries as stored, left first and units included, so after the
            ' setter gets "10, 20" this reads "10px, 20px".
            Return Style("Left") & ", " & Style("Top")
        End Get
        Set(ByVal value As String)
            ' Parsed like Size: text after the first comma, trimmed, becomes Top, and text before
            ' it becomes Left, each with px appended. A value without a comma makes Substring(0,
            ' -1) throw.
            Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim & "px"
            Style("Left") = value.Substring(0, value.IndexOf(",")) & "px"
        End Set
    End Property

    <Browsable(False)> _
    Public Property Font() As String
        Get
            ' Returns the exact string the setter last accepted, not one rebuilt from Style. It
            ' returns Nothing before any font was set.
            Return CStr(ViewState("Font"))
        End Get
        Set(ByVal value As String)
            Dim oFont As Font
            Dim converter As TypeConverter
            converter = TypeDescriptor.GetConverter(GetType(Font))
            ' FontConverter reads text such as "Arial, 9.75pt, style=Bold" as Name Arial, Size
            ' 9.75 and Bold True. Text it cannot parse throws here, before any Style entry
            ' changes.
            oFont = CType(converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), Font)
            Style("font-family") = oFont.Name
            ' The size is written in points with the invariant culture, so 9.75 becomes "9.75pt".
            Style("font-size") = oFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
            ' A later font without bold or italic removes an earlier weight or style.
            If oFont.Bold Then Style("font-weight") = "700" Else Style.Remove("font-weight")
            If oFont.Italic Then Style("font-style") = "italic" Else Style.Remove("font-style")
            If oFont.Underline Then Style("text-decoration") = "underline" Else Style.Remove("text-decoration")
            ' Strikeout replaces the value written one line above, so a font with both underline
            ' and strikeout renders line-through only.
            If oFont.Strikeout Then Style("text-decoration") = "line-through"
            ' Saved only after parsing succeeded, so the getter never hands back a string the
            ' converter rejected.
            ViewState("Font") = value
            ' The Font object serves only to read its properties, so it is released once Style
            ' holds them.
            oFont.Dispose()
        End Set
    End Property
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName()
        Get
            ' A constant naming the Value property, which reads and writes the selected item
            ' through Text.
            Return "Value"
        End Get
    End Property
    <Description("Is this control read-Only"), Category("ACT!"), Browsable(True)> _
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal Value As Boolean)
            _IsReadOnly = Value
        End Set
    End Property
#End Region
#Region "Form Properties"

    Public Sub New()

        MyBase.New()
        If Me.DesignMode = False Then
            If Not EntityBindingSource Is Nothing Then AddHandler EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
        End If
        ' Each instance starts 200 pixels wide through the base Width property, which is separate
        ' from the Style("Width") entry that Size writes.
        Me.Width = System.Web.UI.WebControls.Unit.Pixel(200)
    End Sub
    Private Sub SetVisibleControls()


    End Sub
    ''' <summary>
    ''' Text on a ListControl is the selected item's value, so reading gives the current selection
    ''' and writing selects the item with that value. A Nothing assignment is ignored and the
    ''' selection stays.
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
    <Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
            ' Clearing the framework also detaches EntityChanged from the current binding source,
            ' so its later item changes no longer run RefreshUI. The source itself stays
            ' referenced.
            If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            End If
        End Set
    End Property
#End Region 'Form Properties

#Region "Custom View Properties & Methods"
    <TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTTableTypeConverterWithEntity)), Category("ACT!"), Browsable(True)> _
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
            ' Detaching from the old source before attaching the new one keeps a single
            ' subscription, even when the same source is assigned twice.
            If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
            _EntityBindingSource = value
            If Not value Is Nothing Then AddHandler value.CurrentItemChanged, AddressOf Me.EntityChanged
        End Set
    End Property
    <Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            ' Stored before the null check, so assigning Nothing clears the manager without a
            ' refresh. A non-null manager runs RefreshUI at once, so ACTField, HostFramework and
            ' EntityDescriptor should be set before it.
            _EntityManager = value
            If value Is Nothing Then Exit Property
            RefreshUI(Nothing)
        End Set

    End Property
    <Browsable(False)> _
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of Gallanex.Common.Classes.CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Needs EntityDescriptor to be set; when it is Nothing this throws
            ' NullReferenceException.
            Return EntityDescriptor.DisplayName
        End Get
    End Property
    <Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property
    <Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property
#End Region 'Custom View Properties & Methods

#Region "ACT! Properties & Methods"
    <Category("ACT!"), Browsable(True), Description("Set the ACT! field to bind to"), TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            ' Only the alias is stored. Once RefreshUI has found a descriptor, a new value here
            ' does not rebind the control, because RefreshUI exits while ACTFieldDescriptor is
            ' set.
            _ACTField = value
        End Set
    End Property

    <Category("ACT!")> _
    <Browsable(True)> _
    <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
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
    <Browsable(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        End Set
    End Property
    <Category("ACT!"), Browsable(False), _
    Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    <Category("ACT!"), Browsable(False), _
    Description("Can the end-user remove this control from the form."), DefaultValue(True), _
    TypeConverter(GetType(Gallanex.Common.Classes.CustomControls.DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            ' The Boolean field comes back as "True" or "False". The setter converts with Visual
            ' Basic rules, so "True", "False" or numeric text work and other text throws
            ' InvalidCastException.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
#End Region 'ACT! Properties & Methods

#Region "Enabled & Visible"
    <Browsable(False)> _
     Public Property IsEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Separate from the base Enabled that RefreshUI switches off. Only True changes the
            ' look, resetting BackColor to white, while False leaves the colour as it was.
            _isEnabled = value
            If value = False Then
            Else
                Me.BackColor = Color.White
            End If

        End Set
    End Property
    Dim _isEnabled As Boolean = True
    <Browsable(False)> _
     Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property
    Dim _isVisible As Boolean = True
#End Region 'Enabled & Visible

#Region "Tooltip"
    <Browsable(True), Category("ACT!")> _
    Public Overrides Property ToolTip() As String
        Get
            ' Overrides the base property so the text lives in _tooltip instead of the base
            ' control's storage.
            Return _tooltip
        End Get
        Set(ByVal Value As String)
            _tooltip = Value
        End Set
    End Property
    Private _tooltip As String = String.Empty
#End Region 'Tooltip

#Region "Tab changer"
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
            ' Reads the Boolean field as "True" or "False", the form UpdateTabControlPage compares
            ' against "FALSE" after ToUpper.
            Return _tabcontrolshowtabs
        End Get
        Set(ByVal Value As String)
            _tabcontrolshowtabs = Value
        End Set
    End Property
    Private _tabcontrolshowtabs As Boolean = True

    ''' <summary>
    ''' Handles the base TextChanged event, which a ListControl raises on postback when the selected
    ''' value changed. Without a TabControlName nothing happens.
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
                If TabControlShowTabs.ToUpper() = "FALSE" Then pTabControl.ShowTabs = False Else pTabControl.ShowTabs = True

                ' An empty value would match every page name through Contains, so it is ruled out
                ' before the loop.
                If Not Value.ToString = String.Empty Then
                    For Each pTabPage In pTabControl.TabPages
                        ' Matching is a case-blind substring test on the page name; for example,
                        ' value "Billing" matches "tabBILLINGInfo". The first match in TabPages
                        ' order is selected.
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
#End Region 'tab changer

#Region "Sub and Function"

    Private Sub RefreshUI(ByVal sender As Object)
        Try

            ' A stored descriptor means the field was already resolved, so every
            ' CurrentItemChanged after the first successful lookup returns here.
            If Not ACTFieldDescriptor Is Nothing Then Exit Sub
            If EntityManager Is Nothing Then
                ' With no manager, a control with no field set is left alone, while one with a
                ' field reaches the Throw, which the Catch below logs instead of passing on. The
                ' EntityManager setter never calls this with a null manager, so that path comes
                ' from EntityChanged.
                If ACTField = String.Empty Then Exit Sub
                Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
            Else
                ' Looks the field up by its alias among the manager's fields; a Nothing result
                ' sends control to the Else branch.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                If Not (ACTFieldDescriptor Is Nothing) Then
                    'get bind properties
                    Gallanex.Common.Classes.CustomControls.SetAttributes.SetControlProperties(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' StartsWith is case-sensitive and includes the trailing space. So "ACTIVITY
                    ' Regarding" keeps the control shown without a descriptor, while "Activity
                    ' Regarding" or an unknown name such as "Region" disables and hides it.
                    If Not (Me.ACTField.StartsWith("ACTIVITY ") Or Me.ACTField.StartsWith("TBL_ACTIVITY ")) Then


                        ' With Visible False, ASP.NET renders no markup for the control at all.
                        Me.Enabled = False
                        Me.Visible = False

                    End If
                End If
            End If
        Catch ex As Exception
            ' Logged with the tag ComboBoxGallanex:RefreshUI and swallowed, so a failed lookup
            ' never reaches the page.
            Gallanex.Common.Utilities.LogError.Write(ex, "ComboBoxGallanex:RefreshUI")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The sender is forwarded but RefreshUI does not read it, and the event arguments are dropped.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        RefreshUI(sender)
    End Sub

#End Region

End Class

End Namespace
