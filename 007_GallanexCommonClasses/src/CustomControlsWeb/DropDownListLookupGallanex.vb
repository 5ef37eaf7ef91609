' A web drop-down whose value is tied to one field of an ACT! custom sub-entity. Assigning
' EntityManager runs RefreshUI, and so does each CurrentItemChanged from the attached
' BindingSource. RefreshUI resolves ACTField to a field descriptor once, formats the control
' through SetAttributes and looks up the field's pick list. If the field cannot be resolved, the
' control is hidden and disabled unless it is an activity field. Text changes feed
' UpdateTabControlPage when TabControlName is set, so the selected value can choose a tab page.
' Size, Location and Font translate between comma-separated strings and inline CSS.
Imports Gallanex.Common.Utilities

Namespace CustomControlsWeb
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))> _
Public Class DropDownListLookupGallanex
    Inherits System.Web.UI.WebControls.DropDownList

    Private _value As String = String.Empty

    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As Icon
    Private _EntityBitMap As Bitmap
    Private _EntityManagerLookup As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityListLookup As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' RefreshUI passes this framework to SetAttributes and to SetVisibleControls, so it should be
    ''' assigned before EntityManager.
    ''' </summary>
    Private _HostFramework As Act.Framework.ActFramework

    Private _ACTLookupField As String = String.Empty
    Private _ACTLookupTable As String = String.Empty
    Private _ACTLookupChangesParent As Boolean = False

    Private _ACTField As String = String.Empty
    Private _ACTFieldType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.String
    ''' <summary>
    ''' Stays Nothing until RefreshUI resolves ACTField. Once it is set, RefreshUI returns at once,
    ''' so formatting happens only once per control unless this is cleared.
    ''' </summary>
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Private _ACTLinkedFields As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    ''' <summary>
    ''' Overlay images drawn by MyPaint. Both start as Nothing.
    ''' </summary>
    Dim imgNotEnabled As Bitmap = Nothing
    Dim imgNotVisible As Bitmap = Nothing
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    Private _tooltip As String = String.Empty

    ''' <summary>
    ''' Names the tab control whose page follows this control's value. An empty name turns that
    ''' behaviour off.
    ''' </summary>
    Private _tabcontrolname As String = String.Empty
    Private _tabcontrolshowtabs As Boolean = True

    <System.ComponentModel.Browsable(False)> _
    Public Property Size() As String
        Get
            ' Returns "Width, Height", the same order the setter reads.
            Return Me.Style("Width") + ", " + Me.Style("Height")
        End Get
        Set(ByVal value As String)
            ' Input is "width, height", with or without px. For example, "200, 30" gives Width
            ' "200px" and Height "30px". The value must contain a comma: without one, Height
            ' takes the whole string and the next line throws.
            Me.Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") + "px"
            Me.Style("Width") = value.Substring(0, value.IndexOf(",")).Trim.Replace("px", "") + "px"
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Location() As String
        Get
            ' Returns "left, top", the same order the setter reads.
            Return Me.Style("Left") + ", " + Me.Style("Top")
        End Get
        Set(ByVal value As String)
            ' Input is "left, top", with or without px. For example, "10, 20px" gives Left "10px"
            ' and Top "20px". A string with no comma gives Top the whole text, and the next line
            ' then throws.
            Me.Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") + "px"
            Me.Style("Left") = value.Substring(0, value.IndexOf(",")).Trim.Replace("px", "") + "px"
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Shadows Property Font() As String
        Get
            ' Returns what the setter wrote, such as "Arial, 10pt" after assigning "Arial, 10pt".
            ' Weight, style and decoration are not part of the result.
            Return Me.Style("font-family") + ", " + Me.Style("font-size")
        End Get
        Set(ByVal value As String)
            Dim fontDes As System.Drawing.Font
            Dim fontConverter As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            ' FontConverter parses the text with the current UI culture, so the separator between
            ' name, size and style follows that culture.
            fontDes = CType(fontConverter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)

            Me.Style("font-family") = fontDes.Name
            ' Formatted with the invariant culture, so the decimal mark is always a period.
            Me.Style("font-size") = fontDes.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
            ' Each style key is set or removed on every assignment, so no earlier value is kept.
            If fontDes.Bold Then Me.Style("font-weight") = "700" Else Me.Style.Remove("font-weight")
            If fontDes.Italic Then Me.Style("font-style") = "italic" Else Me.Style.Remove("font-style")
            Dim decoration As String = String.Empty
            If fontDes.Underline Then decoration = "underline"
            ' Shares the text-decoration key with underline, so both flags are combined.
            If fontDes.Strikeout Then decoration = (decoration & " line-through").Trim()
            If decoration <> String.Empty Then Me.Style("text-decoration") = decoration Else Me.Style.Remove("text-decoration")
            ' The Font is only needed to read its values. The style keeps plain strings, so
            ' disposing here releases the font's GDI handle.
            fontDes.Dispose()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            ' Names the property that carries the bound value, which is Value below.
            Return "Value"
        End Get
    End Property

    Public Sub New()
        MyBase.New()

        If Not Me.DesignMode Then
            ' On a new instance _EntityBindingSource is still Nothing, so this test is false. The
            ' handler is attached by the EntityBindingSource setter instead.
            If Not (EntityBindingSource Is Nothing) Then
                AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End If
        ' Default width of 200 pixels.
        Me.Width = 200
    End Sub

    ''' <summary>
    ''' Runs after formatting in RefreshUI and relies on HostFramework, EntityManager and a resolved
    ''' FieldDescriptor.
    ''' </summary>
    Private Sub SetVisibleControls()
        ' Indexes the framework's pick-list table by this control's field descriptor. The field's
        ' PickListType attribute is fetched through CustomSubEntity only when an entry exists.
        If Not (HostFramework.PickLists.GetPickLists()(FieldDescriptor)) Is Nothing Then
            Dim pickListAttribute As Act.Framework.Database.PickListAttribute = CType(CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor).Attributes(Act.Framework.Database.FieldProperty.PickListType), Act.Framework.Database.PickListAttribute)
        End If
    End Sub

    Public Property Value() As String
        Get
            ' For a list control, Text is the value of the selected item.
            Return Text
        End Get
        Set(ByVal value As String)
            ' Nothing is ignored, so the current selection stays. An empty string is passed
            ' through to Text.
            If Not (value Is Nothing) Then
                Text = value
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
        End Set
    End Property


    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTTableTypeConverterWithEntity))> _
    <System.ComponentModel.Browsable(True)> _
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
            ' The old source is unhooked before the new one is stored. This way the control never
            ' listens to two sources, and reassigning the same source does not attach the handler
            ' twice.
            If Not (_EntityBindingSource Is Nothing) Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value
            ' Outside design mode, each CurrentItemChanged on the new source calls EntityChanged
            ' and so RefreshUI. Assigning Nothing detaches without attaching anything.
            If Not Me.DesignMode AndAlso Not (value Is Nothing) Then
                AddHandler value.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' A non-null manager triggers RefreshUI at once, which reads ACTField and
            ' HostFramework at that moment. Assigning Nothing refreshes nothing.
            If Not (value Is Nothing) Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManagerLookup() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManagerLookup
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerLookup = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityListLookup() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityListLookup
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityListLookup = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws NullReferenceException while EntityDescriptor is Nothing.
            Return EntityDescriptor.DisplayName
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As Icon)
            _EntityIcon = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property


    <System.ComponentModel.Description("Set the ACT! field to bind to")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    <System.ComponentModel.Description("Set the ACT! field to link to")> _
   <System.ComponentModel.Browsable(True)> _
   <System.ComponentModel.Category("ACT!")> _
   <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
   Public Property ACTLinkedFields() As String
        Get
            Return _ACTLinkedFields
        End Get
        Set(ByVal value As String)
            _ACTLinkedFields = value
        End Set
    End Property
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTCustomTableFieldListParent))> _
    <System.ComponentModel.Description("Set the lookup field to display in the dropdown")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ACTLookupField() As String
        Get
            Return _ACTLookupField
        End Get
        Set(ByVal value As String)
            _ACTLookupField = value
        End Set
    End Property


    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(CustomControls.ACTCustomTableList))> _
    <System.ComponentModel.Description("Set the lookup table to pull the field from")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ACTLookupTable() As String
        Get
            Return _ACTLookupTable
        End Get
        Set(ByVal value As String)
            _ACTLookupTable = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Description("Change the parent record when selecting a value from this dropdown.")> _
    Public Property ACTLookupChangesParent() As Boolean
        Get
            Return _ACTLookupChangesParent
        End Get
        Set(ByVal value As Boolean)
            _ACTLookupChangesParent = value
        End Set
    End Property
    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
      <System.ComponentModel.Category("ACT!")> _
      <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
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
    <System.ComponentModel.Browsable(False)> _
        Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            ' Shares the backing field of ACTFieldDescriptor. The setter discards its value, so
            ' assigning here changes nothing.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)

        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
        <System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
        <System.ComponentModel.Category("ACT!")> _
        Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverterAttribute(GetType(CustomControls.DesignerTypeConverter))> _
    <System.ComponentModel.DefaultValue(True)> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            ' Text is converted to Boolean. "True" or "False" in any case, or a number, is
            ' accepted. Other text throws InvalidCastException.
            _ACTisRemovable = CType(value, Boolean)
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Only True resets the background to white. False changes no colour and does not touch
            ' the base Enabled.
            If value = True Then
                Me.BackColor = Color.White
            End If
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property


    <System.ComponentModel.Description("The name of the tab page to change from the value of the dropdown")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.TypeConverter(GetType(CustomControls.GetTabControlsTypeConverter))> _
    Public Property TabControlName() As String
        Get
            Return _tabcontrolname
        End Get
        Set(ByVal value As String)
            _tabcontrolname = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("Are the tab at the top of the tab control visible")> _
        <System.ComponentModel.TypeConverter(GetType(CustomControls.DesignerTypeConverter))> _
    Public Property TabControlShowTabs() As String
        Get
            ' Reads give "True" or "False", and UpdateTabControlPage compares that text with
            ' "FALSE" ignoring case.
            Return _tabcontrolshowtabs
        End Get
        Set(ByVal value As String)
            ' Stored as a Boolean, so "false" or "0" hides the tabs. Text that is neither a
            ' Boolean word nor a number throws InvalidCastException.
            _tabcontrolshowtabs = value
        End Set
    End Property


    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        If Not Me.Enabled Then
            ' Each overlay sits in the bottom-right corner of the clip rectangle. For example, a
            ' 16 by 16 image in a 200 by 30 clip is drawn at (184, 14). Both draws depend on
            ' Enabled being False.
            e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
        End If

        If Not Me.Enabled Then
            e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
        End If
    End Sub

    Private Sub Me_Changed() Handles Me.TextChanged
        Try
            ' Only controls with a TabControlName update a tab page. All others ignore text
            ' changes.
            If TabControlName <> String.Empty Then
                UpdateTabControlPage()
            End If
        Catch ex As System.Exception
            ' Passes the exception to whoever raised TextChanged. Throw ex restarts the stack
            ' trace at this method.
            Throw ex
        End Try

    End Sub

    Private Sub UpdateTabControlPage()
        Dim actTabControl As CustomControls.TabControlGallanex = Nothing
        Try
            If Not (actTabControl Is Nothing) Then
                ' Tabs are hidden only when TabControlShowTabs reads "False" in any case. Any
                ' other text shows them.
                If String.Compare(TabControlShowTabs, "FALSE", True) = 0 Then
                    actTabControl.ShowTabs = False
                Else
                    actTabControl.ShowTabs = True
                End If

                ' An empty value leaves the selected page as it is.
                If Me.Value.ToString <> String.Empty Then
                    Dim page As Janus.Windows.UI.Tab.UITabPage
                    For Each page In actTabControl.TabPages
                        ' Picks the first page whose name contains the value, ignoring case. For
                        ' example, value "Home" selects a page named "tabHOMEPage", and later
                        ' pages are not checked.
                        If page.Name.ToUpper.Contains(Me.Value.ToString.ToUpper) Then
                            actTabControl.SelectedTab = page
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As System.Exception
            Throw ex
        End Try

    End Sub


    Friend Overridable Sub RefreshUI(ByVal sender As Object)
        Try

            ' The descriptor is resolved once. Later calls, including every CurrentItemChanged,
            ' return here without formatting again.
            If Not (ACTFieldDescriptor Is Nothing) Then
                Exit Sub
            End If

            ' Raised inside the Try, so this ends up in the log below rather than with the caller.
            If EntityManager Is Nothing Then Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")

            ' Resolves the field by the alias in ACTField within the current manager. A failed
            ' lookup leaves Nothing and takes the Else branch, so the next RefreshUI tries again.
            Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

            If Not (Me.ACTFieldDescriptor Is Nothing) Then

                If Not Me.ACTLookupField = String.Empty And Not Me.ACTLookupTable = String.Empty Then
                    ' The table name is compared without regard to case by upper-casing both
                    ' strings.
                    If Me.ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then

                    Else

                    End If
                End If

                ' Formatting runs first, then SetVisibleControls reads the descriptor resolved
                ' above.
                Gallanex.Common.Classes.CustomControls.SetAttributes.FormatFieldButWebControl(HostFramework, Me, Me.ACTFieldDescriptor, EntityManager)
                SetVisibleControls()
            Else
                ' Both prefixes are matched case-sensitively and include the trailing space. So
                ' "ACTIVITY TYPE" stays shown, while "ActivityType" or "activity type" is hidden.
                If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                    ' Don't wipe out activity items
                    ' they are handled different
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If

        Catch ex As Exception
            ' Every exception, including a missing manager, is logged here and not passed on. As a
            ' result, setters that call RefreshUI never throw from it.
            LogError.Write(ex, "DropDownGallanex:RefreshUI")
        End Try


    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Adapts the BindingSource event to RefreshUI. The sender is handed along, but RefreshUI
        ' does not read it.
        RefreshUI(sender)
    End Sub


End Class
End Namespace
