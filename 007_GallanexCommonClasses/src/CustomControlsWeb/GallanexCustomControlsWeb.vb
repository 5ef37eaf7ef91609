' Provides two ASP.NET controls, a check box and a check box list, that tie themselves to one
' field of a custom sub-entity and expose layout and font as plain strings written into the inline
' CSS style collection. Binding depends on the order of assignment. HostFramework and ACTField are
' set first, then assigning EntityManager calls RefreshUI. RefreshUI resolves the field descriptor
' by alias, passes it with the host and manager to SetAttributes.bi and then SetVisibleControls,
' or hides and disables the control when the alias cannot be resolved. A BindingSource's
' CurrentItemChanged event reaches the same RefreshUI through EntityChanged, and once a descriptor
' is cached those later calls return at once. Every exception inside RefreshUI is caught and
' logged through LogError, while the list control also reacts to its own text changes when
' TabControlName is set.
Imports Gallanex.Common.Classes.CustomControls.CustomControlWeb
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.ComponentModel
Imports Act.Shared
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.CustomControls
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Utilities
Imports Janus.Windows.Schedule
Imports Janus.Windows
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Tab


Namespace CustomControlsWeb

    ''' <summary>
    ''' A web check box bound to one field of a custom sub-entity through iACTComponentInterface.
    ''' The toolbox bitmap is taken from the Windows Forms CheckBox.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.CheckBox))>
    Public Class CheckBoxGallanex : Inherits System.Web.UI.WebControls.CheckBox : Implements iACTComponentInterface

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Stays Nothing until RefreshUI resolves ACTField; once it holds a descriptor, RefreshUI
        ''' returns at its first check, and both ACTFieldDescriptor and FieldDescriptor read this
        ''' same field.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTFieldType As FieldDataType
        Private _ACTBindable As Boolean = True
        ''' <summary>
        ''' Held as a Boolean but surfaced through the String-typed ACTisRemovable property, so
        ''' every read and write goes through Visual Basic's implicit Boolean and String conversion.
        ''' </summary>
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty
        Private _HostFramework As ActFramework

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

#Region "Interface Implemetation"
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

        Private _IsReadOnly As Boolean = False
#End Region

        <Browsable(False)>
        Public Property Size As String
            Get
                ' Reads back the style entries the setter writes, with the px suffix stripped, so
                ' a Width of "140px" and a Height of "20px" give "140, 20", the same shape the
                ' setter accepts.
                Return Replace(Me.Style.Item("Width"), "px", "") & ", " & Replace(Me.Style.Item("Height"), "px", "")
            End Get
            Set(value As String)
                ' The text after the comma becomes the height and the text before it becomes the
                ' width. For example, "140, 20" gives Width "140px" and Height "20px". Only the
                ' height part is trimmed. Without a comma, Height receives the whole string and
                ' the Width line then throws ArgumentOutOfRangeException.
                Me.Style.Item("Height") = value.Substring(value.IndexOf(",") + 1).Trim + "px"
                Me.Style.Item("Width") = value.Substring(0, value.IndexOf(",")) & "px"
            End Set
        End Property
        <Browsable(False)>
        Public Property Location As String
            Get
                ' Unlike Size, the px suffix is kept, so Left "10px" and Top "25px" read back as
                ' "10px, 25px".
                Return Me.Style.Item("Left") & ", " & Me.Style.Item("Top")
            End Get
            Set(value As String)
                ' Same split as Size. For example, "10, 25" gives Left "10px" and Top "25px".
                ' Without a comma, Top is set before the Left line throws.
                Me.Style.Item("Top") = value.Substring(value.IndexOf(",") + 1).Trim + "px"
                Me.Style.Item("Left") = value.Substring(0, value.IndexOf(",")) & "px"
            End Set
        End Property
        ''' <summary>
        ''' Visual Basic matches names without regard to case, so this String property hides the
        ''' base WebControl.Font; callers using this type write inline style entries instead of the
        ''' control's FontInfo, and the getter returns the last accepted string from ViewState
        ''' rather than rebuilding it from the style.
        ''' </summary>
        <Browsable(False)>
        Public Property Font As String
            Get
                Return CStr(Me.ViewState("Font"))
            End Get
            Set(value As String)
                Dim objSize As System.Drawing.Font

                ' TypeDescriptor supplies the Font converter here; if a malformed string makes the
                ' conversion throw, the exception leaves the setter before any style entry or
                ' ViewState value has been changed.
                Dim cnvFont As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' The string is parsed with the Font converter under the current UI culture, so
                ' separators follow that culture. A typical value is "Arial, 9pt, style=Bold".
                objSize = cnvFont.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value)

                Me.Style.Item("font-family") = objSize.Name
                ' For a 9-point font this gives "9pt".
                Me.Style.Item("font-size") = objSize.Size.ToString & "pt"
                ' Style entries the font lacks are removed here. Applying a regular font after a
                ' bold one clears font-weight.
                If objSize.Bold Then : Me.Style.Item("font-weight") = "700" : Else : Me.Style.Remove("font-weight") : End If
                If objSize.Italic Then : Me.Style.Item("font-style") = "italic" : Else : Me.Style.Remove("font-style") : End If
                If objSize.Underline Then : Me.Style.Item("text-decoration") = "underline" : Else : Me.Style.Remove("text-decoration") : End If
                ' Underline and strikeout both write text-decoration. When a font has both, the
                ' later line wins and only line-through is kept.
                If objSize.Strikeout Then : Me.Style.Item("text-decoration") = "line-through" : End If
                ' Saved in ViewState so the text survives postbacks and the getter returns the
                ' caller's own wording, not a normalized form of the font.
                Me.ViewState("Font") = value
                ' The Font object is only read for its properties; disposing it releases its GDI
                ' resources once the style entries have been copied.
                objSize.Dispose()
            End Set
        End Property
        ''' <summary>
        ''' Names the member that holds the bound value for this control.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName As String Implements iACTComponentInterface.ACTPropertyName
            Get
                Return "Checked"
            End Get
        End Property


        Public Sub New()
            MyBase.New()
            ' Default width is 140, and the background is transparent.
            Me.Width = 140
            Me.BackColor = Drawing.Color.Transparent
        End Sub

        ''' <summary>
        ''' Called by RefreshUI right after SetAttributes.bi; with an empty body the check box does
        ''' nothing further at that point.
        ''' </summary>
        Private Sub SetVisibleControls()

        End Sub

#Region "ACT! Properties"
        ''' <summary>
        ''' Stored only; the field lookup in RefreshUI goes through EntityManager and never reads
        ''' this name.
        ''' </summary>
        <TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))>
        <Category("ACT!")>
        <Browsable(True)>
        Public Property EntityName As String Implements iACTComponentInterface.EntityName
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property
        ''' <summary>
        ''' Read by EntityDisplayName; nothing else in this class uses it.
        ''' </summary>
        <Browsable(True)>
        Public Property EntityDescriptor As CustomEntityDescriptor Implements iACTComponentInterface.EntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) Implements iACTComponentInterface.EntityManager
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Setting a non-null manager runs RefreshUI at once, so ACTField and HostFramework
                ' must already be set when EntityManager is assigned, or the field lookup runs
                ' against empty values.
                If value IsNot Nothing Then RefreshUI(Nothing)
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityBindingSource As BindingSource Implements iACTComponentInterface.EntityBindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                ' The old source is unsubscribed first so that a replaced source no longer
                ' triggers RefreshUI on this control.
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                End If
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Removing before adding keeps exactly one handler when the same source is
                    ' assigned more than once.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                End If
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex) Implements iACTComponentInterface.EntityList
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        ''' <summary>
        ''' Throws NullReferenceException when EntityDescriptor has not been set.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String Implements iACTComponentInterface.EntityDisplayName
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)>
        Public Property EntityIcon As Icon Implements iACTComponentInterface.EntityIcon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Icon)
                _EntityIcon = value
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityBitMap As Bitmap Implements iACTComponentInterface.EntityBitMap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        <Browsable(False)>
        Public Property HostFramework As ActFramework Implements iACTComponentInterface.HostFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        ''' <summary>
        ''' The alias handed to CustomSubEntity.GetFieldDescriptorByAlias. Changing it after a
        ''' descriptor has been resolved has no effect, because RefreshUI exits while
        ''' ACTFieldDescriptor is set; assigning Nothing to ACTFieldDescriptor first lets the next
        ''' RefreshUI resolve the new alias.
        ''' </summary>
        <TypeConverterAttribute(GetType(ACTCustomTableFieldList))>
        <Description("Set the ACT! field to bind to")>
        <Category("ACT!")>
        <Browsable(True)>
        Public Property ACTField As String Implements iACTComponentInterface.ACTField
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property
        <Description("The users and/or teams which have privileges to this feild")>
        <Category("ACT!")>
        <Browsable(True)>
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        ''' <summary>
        ''' Setting a descriptor here before EntityManager is assigned makes RefreshUI return at its
        ''' first check, so the alias lookup, SetAttributes.bi and SetVisibleControls are all
        ''' skipped.
        ''' </summary>
        <Browsable(False)>
        Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor Implements iACTComponentInterface.ACTFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property
        ''' <summary>
        ''' Stored only; RefreshUI neither reads nor sets it.
        ''' </summary>
        <Browsable(False)>
        Public Property ACTFieldType As Act.Framework.Database.FieldDataType Implements iACTComponentInterface.ACTFieldType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property
        <Description("Is this control bindable to an ACT! field ")>
        <Browsable(False)>
        <Category("ACT!")>
        Public Property ACTBindable As Boolean Implements iACTComponentInterface.ACTBindable
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property
        ''' <summary>
        ''' The getter turns the Boolean field into "True" or "False"; the setter accepts text such
        ''' as "True", "false" or a number ("0" is False, any other number True), and other text
        ''' such as "Yes" throws InvalidCastException.
        ''' </summary>
        <Description("Can the end-user remove this control from the form.")>
        <Browsable(False)>
        <Category("ACT!")>
        <TypeConverterAttribute(GetType(DesignerTypeConverter))>
        <DefaultValueAttribute(True)>
        Public Property ACTisRemovable As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property
        ''' <summary>
        ''' Reads the same backing field as ACTFieldDescriptor; its setter has an empty body, so
        ''' assignments through this property are discarded and the descriptor changes only through
        ''' ACTFieldDescriptor or RefreshUI.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor As CustomEntityFieldDescriptor Implements iACTComponentInterface.FieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)

            End Set
        End Property
#End Region

        <Description("Is this control read-Only")>
        <Browsable(True)>
        <Category("ACT!")>
        Public Property IsReadOnly() As Boolean
            Get
                Return _IsReadOnly
            End Get
            Set(ByVal value As Boolean)
                _IsReadOnly = value
                ' Read-only is shown by disabling the control. Setting Enabled elsewhere therefore
                ' changes what the user can edit, independent of _IsReadOnly.
                Me.Enabled = Not value
            End Set
        End Property

#Region "Public Properties"
        ''' <summary>
        ''' A separate flag from the base Visible property: setting it does not hide the control,
        ''' and RefreshUI hides an unresolved control through Visible without touching this flag.
        ''' </summary>
        <Browsable(False)>
        Public Property isVisible As Boolean Implements iACTComponentInterface.isVisible
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
            End Set
        End Property
        ''' <summary>
        ''' Visual Basic matches names without regard to case, so this property hides the base
        ''' WebControl.ToolTip; a value set through it stays in _tooltip and does not reach the base
        ''' property that renders the title attribute.
        ''' </summary>
        <Category("ACT!")>
        <Browsable(True)>
        Public Property Tooltip As String Implements iACTComponentInterface.Tooltip
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

#End Region

        Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
            If Me.Enabled = False Then
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            If Me.isVisible = False Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

#Region "Update UI"
        ''' <summary>
        ''' Looks up the field descriptor for ACTField in the entity manager. When it is found, the
        ''' descriptor is applied through SetAttributes.bi.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' The field is resolved only once. After a descriptor is found, later calls,
                ' including those from CurrentItemChanged, return here and do nothing.
                If Not ACTFieldDescriptor Is Nothing Then Exit Sub
                If EntityManager Is Nothing Then
                    ' This throw is caught below and only logged together with ACTField, so a
                    ' missing manager never reaches the caller.
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If

                ' The result is stored before it is tested, so when the alias is unknown the cache
                ' stays Nothing and the next RefreshUI, for example from a current-item change,
                ' tries the lookup again.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)
                If Not Me.ACTFieldDescriptor Is Nothing Then
                    ' If SetAttributes.bi throws, the descriptor is already cached, so the catch
                    ' logs it and every later RefreshUI exits early without applying the
                    ' attributes again.
                    SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, EntityManager)
                    SetVisibleControls()
                Else
                    ' A field that cannot be resolved hides and disables the control, except when
                    ' the alias starts with "ACTIVITY " or "TBL_ACTIVITY ", trailing space
                    ' included. Those controls stay as they are.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        ' For example, "ACTIVITY Regarding" keeps the control as it is, while
                        ' "ACTIVITYTYPE" or "activity Regarding" hides it, because StartsWith is
                        ' case-sensitive. With Visible set to False, ASP.NET does not render the
                        ' control at all.
                        Me.Enabled = False : Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                ' The log text carries the alias, for example "RefreshUI: ACTFIELD:Status", which
                ' ties a failed binding to its control.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' The sender is passed along but RefreshUI ignores it; once a descriptor is cached, each
        ''' current-item change returns without work.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub
    End Class


    ''' <summary>
    ''' A CheckBoxList presented as a drop-down. It carries the same binding members as
    ''' CheckBoxGallanex without implementing iACTComponentInterface, and it can switch a tab page
    ''' from its value.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.ComboBox))>
    Public Class ComboBoxGallanex : Inherits System.Web.UI.WebControls.CheckBoxList

        Private _value As String = String.Empty
        ''' <summary>
        ''' Unlike CheckBoxGallanex, IsReadOnly here only stores this flag and leaves Enabled
        ''' unchanged.
        ''' </summary>
        Private _IsReadOnly As Boolean = False

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        Private _HostFramework As ActFramework

        Private _ACTField As String = String.Empty
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Starts as FieldDataType.String; RefreshUI neither reads nor changes it.
        ''' </summary>
        Private _ACTFieldType As FieldDataType = FieldDataType.String
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing


#Region "Interface Implemetation"
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
#End Region

        ''' <summary>
        ''' Same parsing as the CheckBoxGallanex Size: "200, 120" sets Width "200px" and Height
        ''' "120px", and a string without a comma throws after Height has been written.
        ''' </summary>
        <Browsable(False)>
        Public Property Size As String
            Get
                Return Replace(Me.Style.Item("Width"), "px", "") & ", " & Replace(Me.Style.Item("Height"), "px", "")
            End Get
            Set(value As String)
                Me.Style.Item("Height") = value.Substring(value.IndexOf(",") + 1).Trim + "px"
                Me.Style.Item("Width") = value.Substring(0, value.IndexOf(",")) & "px"
            End Set
        End Property
        <Browsable(False)>
        Public Property Location As String
            Get
                Return Me.Style.Item("Left") & ", " & Me.Style.Item("Top")
            End Get
            Set(value As String)
                Me.Style.Item("Top") = value.Substring(value.IndexOf(",") + 1).Trim + "px"
                Me.Style.Item("Left") = value.Substring(0, value.IndexOf(",")) & "px"
            End Set
        End Property
        ''' <summary>
        ''' Hides the base WebControl.Font in the same way as on CheckBoxGallanex, with the same
        ''' order of parsing, then writing the styles, then saving the text to ViewState.
        ''' </summary>
        <Browsable(False)>
        Public Property Font As String
            Get
                Return CStr(Me.ViewState("Font"))
            End Get
            Set(value As String)
                Dim objSize As System.Drawing.Font

                Dim cnvFont As System.ComponentModel.TypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                objSize = cnvFont.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value)

                Me.Style.Item("font-family") = objSize.Name
                Me.Style.Item("font-size") = objSize.Size.ToString & "pt"
                If objSize.Bold Then : Me.Style.Item("font-weight") = "700" : Else : Me.Style.Remove("font-weight") : End If
                If objSize.Italic Then : Me.Style.Item("font-style") = "italic" : Else : Me.Style.Remove("font-style") : End If
                If objSize.Underline Then : Me.Style.Item("text-decoration") = "underline" : Else : Me.Style.Remove("text-decoration") : End If
                If objSize.Strikeout Then : Me.Style.Item("text-decoration") = "line-through" : End If
                Me.ViewState("Font") = value
                objSize.Dispose()
            End Set
        End Property
        ''' <summary>
        ''' Typed Object here, unlike the String on CheckBoxGallanex. The bound member is Value.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName As Object
            Get
                Return "Value"
            End Get
        End Property

        <Category("ACT!")>
        <Description("Is this control read-Only")>
        <Browsable(True)>
        Public Property IsReadOnly() As Boolean
            Get
                Return _IsReadOnly
            End Get
            Set(ByVal value As Boolean)
                _IsReadOnly = value
            End Set
        End Property

        Public Sub New()

            If Not Me.DesignMode Then
                If Not EntityBindingSource Is Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
            ' Default width is 200.
            Me.Width = 200
        End Sub

        Private Sub SetVisibleControls()

            Try
                Dim fd As Database.FieldDescriptor = Nothing
                Dim m_PickListAttribute As Act.Framework.Database.PickListAttribute

                ' Reached only after RefreshUI has cached the descriptor, which FieldDescriptor
                ' returns. With HostFramework unset this line throws NullReferenceException, which
                ' the catch below logs.
                If Not HostFramework.PickLists.GetPickLists()(Me.FieldDescriptor) Is Nothing Then
                    ' A Database.FieldDescriptor is derived from the custom descriptor only when
                    ' the pick-list lookup returns something, and its PickListAttribute entry is
                    ' then cast to the concrete type; an entry of another type throws
                    ' InvalidCastException into the catch.
                    fd = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, Me.FieldDescriptor)
                    If Not fd Is Nothing Then
                        m_PickListAttribute = CType(fd.Attributes(Act.Framework.Database.FieldProperty.PickListAttribute), Act.Framework.Database.PickListAttribute)
                    End If
                End If
            Catch ex As Exception
                ' Lookup failures are logged and not passed on.
                LogError.Write(ex, "ComboBoxGallanex:SetVisibleControls")
            End Try
        End Sub

        ''' <summary>
        ''' The value is the list control's Text.
        ''' </summary>
        Public Property Value As String
            Get
                Return Me.Text
            End Get
            Set(ByVal value As String)
                ' Nothing is ignored, so the current text stays as it is.
                If Not value Is Nothing Then
                    Me.Text = value
                End If
            End Set
        End Property

#Region "ACT! Properties"

        ''' <summary>
        ''' Used by SetVisibleControls for the pick-list lookup and passed to SetAttributes.bi
        ''' during RefreshUI.
        ''' </summary>
        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property
        ''' <summary>
        ''' Stored only; RefreshUI resolves the field through EntityManager and never reads this
        ''' name.
        ''' </summary>
        <Browsable(True)>
        <TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))>
        <Category("ACT!")>
        Public Property EntityName As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property
        <Browsable(True)>
        Public Property EntityDescriptor As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityBindingSource As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = value
                ' Unlike CheckBoxGallanex, the handler is added without a prior removal, so
                ' assigning the same source twice subscribes twice and each current-item change
                ' calls RefreshUI twice.
                If Not value Is Nothing Then
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Same ordering rule as CheckBoxGallanex: ACTField and HostFramework must be set
                ' before the manager, because assigning it resolves the field immediately.
                If value IsNot Nothing Then RefreshUI(Nothing)
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        ''' <summary>
        ''' Throws NullReferenceException when EntityDescriptor has not been set.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)>
        Public Property EntityIcon As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Icon)
                _EntityIcon = value
            End Set
        End Property
        <Browsable(False)>
        Public Property EntityBitMap As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        <Description("Set the ACT! field to bind to")>
        <TypeConverterAttribute(GetType(ACTCustomTableFieldList))>
        <Category("ACT!")>
        <Browsable(True)>
        Public Property ACTField As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        <Category("ACT!")>
        <Browsable(True)>
        <Description("The users and/or teams which have privileges to this feild")>
        Public Property ACTSecurity As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        <Browsable(False)>
        Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property
        <Browsable(False)>
        Public Property ACTFieldType As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property
        ''' <summary>
        ''' Reads the same backing field as ACTFieldDescriptor, and SetVisibleControls uses it as
        ''' the key for the pick-list lookup; its empty setter discards assignments.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)

            End Set
        End Property
        <Category("ACT!")>
        <Description("Is this control bindable to an ACT! field ")>
        <Browsable(False)>
        Public Property ACTBindable As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property
        ''' <summary>
        ''' Same conversion as on CheckBoxGallanex: reads give "True" or "False", and setter text
        ''' that is neither a Boolean word nor a number throws InvalidCastException.
        ''' </summary>
        <DefaultValueAttribute(True)>
        <Browsable(False)>
        <Description("Can the end-user remove this control from the form.")>
        <Category("ACT!")>
        <TypeConverterAttribute(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

#End Region

#Region "Interface properties"

        ''' <summary>
        ''' Only a flag: it never changes the base Enabled property, which RefreshUI sets directly
        ''' when the alias cannot be resolved.
        ''' </summary>
        <Browsable(False)>
        Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Only enabling sets the white background. Disabling leaves the current color.
                If Not value Then Return
                Me.BackColor = Color.White
            End Set
        End Property
        ''' <summary>
        ''' Independent of the base Visible property; setting it neither shows nor hides the
        ''' control.
        ''' </summary>
        <Browsable(False)>
        Public Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Hides the base WebControl.ToolTip as on CheckBoxGallanex, so text set here is kept in
        ''' _tooltip and is not rendered as the title attribute.
        ''' </summary>
        <Browsable(True)>
        <Category("ACT!")>
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

#End Region

#Region "TabControl Specific Properties and Methods"

        ''' <summary>
        ''' Empty by default, which makes Me_Changed return before UpdateTabControlPage is called.
        ''' </summary>
        Private _tabcontrolname As String = String.Empty
        <Browsable(True)>
        <TypeConverterAttribute(GetType(GetTabControlsTypeConverter))>
        <Description("The name of the tab page to change from the value of the dropdown")>
        Public Property TabControlName As String
            Get
                Return _tabcontrolname
            End Get
            Set(value As String)
                _tabcontrolname = value
            End Set
        End Property
        ''' <summary>
        ''' Stored as a Boolean and exposed as text, so the getter yields "True" or "False", and
        ''' setter text that is neither a Boolean word nor a number throws InvalidCastException.
        ''' </summary>
        Private _tabcontrolshowtabs As Boolean = True
        <Description("Are the tab at the top of the tab control visible")>
        <Browsable(True)>
        <TypeConverterAttribute(GetType(DesignerTypeConverter))>
        Public Property TabControlShowTabs As String
            Get
                Return _tabcontrolshowtabs
            End Get
            Set(value As String)
                _tabcontrolshowtabs = value
            End Set
        End Property

#End Region


        Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
            If Me.Enabled = False Then
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            If Me.isVisible = False Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If
        End Sub

        ''' <summary>
        ''' Runs on every text change. It does nothing unless TabControlName is set, and exceptions
        ''' propagate to the caller.
        ''' </summary>
        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                If Me.TabControlName = String.Empty Then Return
                UpdateTabControlPage()
            Catch ex As Exception
                ' Rethrowing the variable starts a new stack trace at this line, so the trace
                ' shows Me_Changed as the origin rather than the frame where the exception arose.
                Dim exject As Exception = ex
                Throw exject
            End Try
        End Sub

        Private Sub UpdateTabControlPage()
            Try

                Dim tcd As TabControlGallanex = Nothing

                If Not tcd Is Nothing Then

                    ' The comparison is against "FALSE" in upper case, which matches the
                    ' Boolean-to-String result "False". Any other text shows the tabs.
                    If TabControlShowTabs.ToUpper = "FALSE" Then : tcd.ShowTabs = False : Else : tcd.ShowTabs = True : End If

                    ' An empty value leaves the selected tab unchanged.
                    If Not Me.Value.ToString = String.Empty Then

                        For Each tp As UITabPage In tcd.TabPages
                            ' Matching is a case-insensitive substring test on the page name, and
                            ' the first match wins. For example, the value "Sales" selects a page
                            ' named "tpSalesInfo".
                            If tp.Name.ToUpper.Contains(Me.Value.ToString.ToUpper) Then
                                tcd.SelectedTab = tp
                                Exit For
                            End If
                        Next
                    End If
                End If

            Catch ex As Exception
                ' As in Me_Changed, Throw ex resets the stack trace to this method.
                Throw ex
            End Try
        End Sub
        Private Sub RefreshUI(ByVal sender As Object)
            Try

                ' Resolves the field once, as in CheckBoxGallanex. Later calls return here.
                If Not ACTFieldDescriptor Is Nothing Then
                    Exit Sub
                End If


                If Me.EntityManager Is Nothing Then
                    ' Caught below and logged, so it never leaves RefreshUI.
                    Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                End If

                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)
                If Not Me.ACTFieldDescriptor Is Nothing Then
                    SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, EntityManager)
                    ' SetVisibleControls reads FieldDescriptor, which returns the descriptor
                    ' cached two lines above, so this call must stay after that assignment.
                    SetVisibleControls()
                Else
                    ' Same rule as CheckBoxGallanex: an unresolved alias hides and disables the
                    ' control unless it starts with "ACTIVITY " or "TBL_ACTIVITY ".
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False : Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                ' Unlike the check box, the log entry is the fixed text
                ' "ComboBoxGallanex:RefreshUI" without the alias, so the entry alone does not show
                ' which field failed.
                LogError.Write(ex, "ComboBoxGallanex:RefreshUI")
            End Try
        End Sub

        ''' <summary>
        ''' RefreshUI ignores the sender; after a descriptor is cached, each current-item change
        ''' returns at its first check.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub

    End Class

End Namespace
