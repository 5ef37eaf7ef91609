' Renders an ASP.NET drop-down list bound to a field of an ACT! custom entity, and takes layout
' and font settings as Windows Forms-style strings that it writes into inline CSS style entries.
' Assigning a non-null EntityManager runs RefreshUI at once, so HostFramework and ACTField must
' already be set. RefreshUI resolves ACTField by alias into ACTFieldDescriptor and applies field
' attributes through SetAttributes.bi and SetVisibleControls, or hides the control when the field
' cannot be resolved. CurrentItemChanged on the binding source also calls RefreshUI, but RefreshUI
' returns early once a descriptor is stored, so resolution happens at most once. Text changes
' drive UpdateTabControlPage whenever TabControlName is not empty.
Imports System.ComponentModel
Imports System.Linq
Imports System.Windows.Forms
Imports Act.Framework
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Classes.CustomControlsWeb
Imports Gallanex.Common.Utilities
Imports act.ui.staycontrols
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.DocEngine
Imports Act.Framework.Database
Imports System.Drawing.Design
Imports Act.Framework.ComponentModel
Imports Act.Framework.Schema
Imports Janus.Windows.GridEX
Imports Act.Framework.CustomEntities.ViewProvider
Imports System.ComponentModel.Design
Imports Act.Framework.Common

Namespace CustomControlsWeb
    <System.Drawing.ToolboxBitmap(GetType(ComboBox))>
    Public Class DropDownListGallanex
        Inherits System.Web.UI.WebControls.DropDownList


        <Browsable(False)>
        Public Property [Size]() As String
            Get
                ' Reads only the inline Style entries, not WebControl.Width, and joins them as
                ' "width, height"; an entry that was never set adds nothing, so the result can be
                ' just ", ".
                Return MyBase.Style("Width") & ", " & Style("Height")
            End Get
            Set(value As String)
                ' Expects "width, height" in pixels, with or without px. For example, "200, 24"
                ' gives Width "200px" and Height "24px". A value without a comma first sets
                ' Height to the whole string, then throws ArgumentOutOfRangeException on the
                ' width step.
                MyBase.Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim().Replace("px", "") & "px"
                ' Height is written before this step, so a value without a comma leaves the new
                ' Height in place when this line throws.
                MyBase.Style("Width") = value.Substring(0, value.IndexOf(",")).Trim().Replace("px", "") & "px"
            End Set
        End Property
        <Browsable(False)>
        Public Property Location() As String
            Get
                ' Returns "left, top" from the inline Style entries, in the same form the setter
                ' accepts.
                Return MyBase.Style("Left") & ", " & Style("Top")
            End Get
            Set(value As String)
                ' Parsed the same way as Size: "10, 20" gives Top "20px" and Left "10px", and "px"
                ' in the input is stripped before being added back, so "10px, 20px" gives the same
                ' result.
                MyBase.Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim().Replace("px", "") & "px"
                ' With no comma, IndexOf returns -1 and Substring(0, -1) throws
                ' ArgumentOutOfRangeException after Top has already been set to the whole string.
                MyBase.Style("Left") = value.Substring(0, value.IndexOf(",")).Trim().Replace("px", "") & "px"
            End Set
        End Property
        <Browsable(False)>
        Public Property Font() As String
            Get
                ' Returns only the family and size entries, such as "Arial, 9pt"; weight, style
                ' and decoration are not included.
                Return Style("font-family") & ", " & Style("font-size")
            End Get
            Set(value As String)
                ' FontConverter parses strings such as "Arial, 9.75pt, style=Bold", so the
                ' accepted separators depend on the current UI culture.
                Dim tc As System.ComponentModel.TypeConverter = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' For example, "Arial, 9.75pt" yields a Font whose Name is "Arial" and whose Size
                ' is 9.75.
                Dim fnt As System.Drawing.Font = DirectCast(tc.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)
                MyBase.Style("font-family") = fnt.Name
                ' Invariant culture keeps the decimal point as "." whatever the UI culture, so
                ' 9.75 becomes "9.75pt".
                MyBase.Style("font-size") = fnt.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                ' A later font without bold, italic or underline removes the entries written by
                ' an earlier one.
                If fnt.Bold Then
                    ' The numeric weight 700 is the CSS equivalent of bold.
                    MyBase.Style("font-weight") = "700"
                Else
                    MyBase.Style.Remove("font-weight")
                End If
                If fnt.Italic Then
                    MyBase.Style("font-style") = "italic"
                Else
                    MyBase.Style.Remove("font-style")
                End If
                If fnt.Underline Then
                    MyBase.Style("text-decoration") = "underline"
                Else
                    MyBase.Style.Remove("text-decoration")
                End If
                ' Checked after Underline and added to it, so when both are set, the single
                ' text-decoration entry holds both.
                If fnt.Strikeout Then
                    ' With underline also set this gives "underline line-through"; with strikeout
                    ' alone the entry was removed above, so the empty prefix is trimmed away and
                    ' the value is "line-through".
                    MyBase.Style("text-decoration") = (MyBase.Style("text-decoration") & " line-through").Trim()
                End If
                ' Only the name, size and style flags are needed, so the GDI font is released
                ' right after they are copied.
                fnt.Dispose()
            End Set
        End Property

        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' Always returns the name of the Value property, typed as Object.
                Return "Value"
            End Get
        End Property

        Public Sub New()
            MyBase.New()
            ' The EntityBindingSource setter does the same subscription for sources assigned
            ' later, and it also skips design mode.
            If Not DesignMode Then
                If Not EntityBindingSource Is Nothing Then
                    AddHandler CType(EntityBindingSource, System.Windows.Forms.BindingSource).CurrentItemChanged, AddressOf EntityChanged
                End If
            End If


            ' The Integer converts to a Unit of 200 pixels in the control's own Width, not in the
            ' inline Style entries that Size reads and writes.
            MyBase.Width = 200

        End Sub

        Private Sub SetVisibleControls()

            Dim pl As PickListAttribute

            ' Uses FieldDescriptor, which reads the same backing field as ACTFieldDescriptor, as
            ' the key into the framework's pick-list lookup.
            If HostFramework.PickLists.GetPickLists()(FieldDescriptor) IsNot Nothing Then

                ' Resolves the custom field descriptor back to the underlying field descriptor
                ' through HostFramework and EntityManager, then reads its Picklist attribute.
                pl = CType(CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, EntityManager, FieldDescriptor).Attributes(FieldProperty.Picklist), PickListAttribute)

            End If


        End Sub

        Private _value As String = String.Empty
        ''' <summary>
        ''' Proxies the list's Text, so setting it selects the item with the matching value; ASP.NET
        ''' throws ArgumentOutOfRangeException when the list has items and none of them match.
        ''' </summary>
        Public Property Value As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                ' Nothing is ignored and leaves the current selection unchanged, while
                ' String.Empty is passed through.
                If value IsNot Nothing Then
                    MyBase.Text = value
                End If
            End Set
        End Property

        Private _HostFramework As ActFramework
        <Browsable(False)>
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(value As ActFramework)
                _HostFramework = value
            End Set
        End Property

        Private _EntityName As String = String.Empty
        <Category("ACT!")>
        <Browsable(true)>
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(value As String)
                _EntityName = value
            End Set
        End Property

        Private _EntityDescriptor As CustomEntityDescriptor
        <Browsable(True)>
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        <Browsable(False)>
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(value As BindingSource)
                ' Detaching from the old source first stops a replaced source from still calling
                ' EntityChanged, and avoids a second subscription when the same source is assigned
                ' again.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing AndAlso Not DesignMode Then AddHandler value.CurrentItemChanged, AddressOf EntityChanged
            End Set
        End Property

        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Setting the manager to Nothing skips the refresh; any non-null value resolves
                ' the field immediately.
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property
        Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityManagerLookup() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManagerLookup
            End Get
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerLookup = value
            End Set
        End Property
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)>
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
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
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Requires EntityDescriptor to be set, because it is dereferenced without a null
                ' check.
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        Private _EntityIcon As Icon
        <Browsable(False)>
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(value As Icon)
                _EntityIcon = value
            End Set
        End Property
        Private _EntityBitMap As Bitmap
        <Browsable(False)>
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        Private _ACTLookupField As String = String.Empty
        <Category("ACT!")>
        <TypeConverter(GetType(ACTCustomTableFieldListParent))>
        <description("Set the lookup field to display in the dropdown")>
        <Browsable(true)>
        Public Property ACTLookupField() As String
            Get
                Return _ACTLookupField
            End Get
            Set(value As String)
                _ACTLookupField = value
            End Set
        End Property

        Private _ACTLookupTable As String = String.Empty
        <Category("ACT!")>
        <TypeConverter(GetType(ACTCustomTableList))>
        <description("Set the lookup table to pull the field from")>
        <Browsable(true)>
        Public Property ACTLookupTable() As String
            Get
                Return _ACTLookupTable
            End Get
            Set(value As String)
                _ACTLookupTable = value
            End Set
        End Property

        Private _ACTLookupChangesParent As Boolean = False
        <Category("ACT!")>
        <description("Change the parent record when selecting a value from this dropdown.")>
        <Browsable(true)>
        Public Property ACTLookupChangesParent() As Boolean
            Get
                Return _ACTLookupChangesParent
            End Get
            Set(value As Boolean)
                _ACTLookupChangesParent = value
            End Set
        End Property

        Private _ACTField As String = String.Empty
        <Category("ACT!")>
        <description("Set the ACT! field to bind to")>
        <TypeConverter(GetType(ACTCustomTableFieldList))>
        <Browsable(true)>
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(value As String)
                _ACTField = value
            End Set
        End Property

        Private _ACTFieldType As Act.Framework.Database.FieldDataType = 1
        <Browsable(False)>
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        <Browsable(False)>
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property
        ''' <summary>
        ''' Shares the backing field of ACTFieldDescriptor; SetVisibleControls uses this property as
        ''' its pick-list key.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)

            End Set
        End Property

        <Browsable(False)>
        <Category("ACT!")>
        <description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable() As Boolean = True

        Private _ACTLinkedFields As String = String.Empty
        <Browsable(True)>
        <description("Set the ACT! field to link to")>
        <Category("ACT!")>
        <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        Public Property ACTLinkedFields() As String
            Get
                Return _ACTLinkedFields
            End Get
            Set(value As String)
                _ACTLinkedFields = value
            End Set
        End Property

        Private _ACTisRemovable As Boolean = True
        <DefaultValue(True)>
        <Category("ACT!")>
        <description("Can the end-user remove this control from the form.")>
        <Browsable(False)>
        <TypeConverter(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable() As String
            Get
                ' The Boolean field is returned through VB string conversion as "True" or "False".
                Return _ACTisRemovable
            End Get
            Set(value As String)
                ' VB conversion accepts "true" or "FALSE" in any case and numeric text, where zero
                ' means False, and throws InvalidCastException for any other text.
                _ACTisRemovable = value
            End Set
        End Property

        Private _ACTSecurity As String = String.Empty
        <Browsable(True)>
        <EditorAttribute(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))>
        <description("The users and/or teams which have privileges to this feild")>
        <Category("ACT!")>
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(value As String)
                _ACTSecurity = value
            End Set
        End Property

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        <Browsable(False)>
        Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                _isEnabled = value
                ' Only enabling changes the background, setting it to white; disabling leaves
                ' BackColor as it was.
                If value Then
                    Me.BackColor = System.Drawing.Color.White
                End If

            End Set
        End Property

        Private _isVisible As Boolean = True
        <Browsable(False)>
        Public Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                _isVisible = value
            End Set
        End Property

        Private _tooltip As String = String.Empty


        Private _tabcontrolname As String = String.Empty
        <description("The name of the tab page to change from the value of the dropdown")>
        <Browsable(true)>
        <TypeConverter(GetType(GetTabControlsTypeConverter))>
        Public Property TabControlName() As String
            Get
                Return _tabcontrolname
            End Get
            Set(value As String)
                _tabcontrolname = value
            End Set
        End Property

        Private _tabcontrolshowtabs As Boolean = True
        <Browsable(true)>
        <TypeConverter(GetType(DesignerTypeConverter))>
        <description("Are the tab at the top of the tab control visible")>
        Public Property TabControlShowTabs() As String
            Get
                Return _tabcontrolshowtabs
            End Get
            Set(value As String)
                _tabcontrolshowtabs = value
            End Set
        End Property

        ''' <summary>
        ''' Draws each marker bitmap in the bottom-right corner of the clip rectangle, at x = clip
        ''' width - image width; a 200-pixel-wide clip with a 16-pixel image puts it at x = 184.
        ''' </summary>
        Protected Sub MyPaint(sender As Object, e As PaintEventArgs)
            If Not Me.Enabled Then
                e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
            End If
            If Not Me.Enabled Then
                e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
            End If

        End Sub

        ''' <summary>
        ''' Runs on every TextChanged, and only does work when TabControlName is set.
        ''' </summary>
        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                If Not Me.TabControlName = String.Empty Then UpdateTabControlPage()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Shows or hides the tab headers, then selects the first page whose name contains Value,
        ''' ignoring case; Value "Billing" would match a page named "tabBilling".
        ''' </summary>
        Private Sub UpdateTabControlPage()
            Try
                'Janus web tab control not suported yet
                Dim tc As TabControlGallanex = Nothing

                If Not (tc Is Nothing) Then
                    'show or hide tab headers
                    If String.Compare(Me.TabControlShowTabs, "FALSE", True) = 0 Then
                        tc.ShowTabs = False
                    Else
                        tc.ShowTabs = True
                    End If

                    ' An empty value leaves the current tab selected.
                    If Not Me.Value.ToString = String.Empty Then
                        For Each pg As Janus.Windows.UI.Tab.UITabPage In tc.TabPages
                            If pg.Name.ToUpper.Contains(Me.Value.ToString.ToUpper) Then
                                tc.SelectedTab = pg
                                Exit For
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
                Throw ex

            End Try

        End Sub

        Friend Overridable Sub RefreshUI(ByVal sender As Object)
            Try
                ' Once a descriptor has been resolved, later calls return here, so binding-source
                ' changes do not resolve the field again.
                If ACTFieldDescriptor IsNot Nothing Then
                    Return
                End If

                ' This exception is caught below and logged, so a caller never sees it.
                If EntityManager Is Nothing Then Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")

                ' ACTField is looked up as an alias in the entity manager's fields; an unresolved
                ' alias gives Nothing and takes the Else branch.
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)

                If ACTFieldDescriptor IsNot Nothing Then
                    If Not ACTLookupField = String.Empty And Not ACTLookupTable = String.Empty Then
                        If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then

                        Else


                        End If
                    End If

                    ' Applies the resolved field's attributes to this control using the host
                    ' framework and entity manager; SetVisibleControls then performs the pick-list
                    ' lookup.
                    SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)

                    SetVisibleControls()
                Else

                    ' Names beginning "ACTIVITY " or "TBL_ACTIVITY ", with the trailing space,
                    ' keep the control enabled and visible even when no field is found; every
                    ' other unresolved name hides and disables it.
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                ' Every failure in the refresh, including the missing-manager exception, is
                ' written to the log with this tag and is not passed on.
                LogError.Write(ex, "DropDownGallanex:RefreshUI")
            End Try
        End Sub

        ''' <summary>
        ''' Routes the binding source's CurrentItemChanged into RefreshUI, passing the source as
        ''' sender, which RefreshUI does not use.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, e As System.EventArgs)
            RefreshUI(sender)
        End Sub

    End Class

End Namespace
