' A web drop-down list that carries ACT! binding settings and lays itself out from designer-style
' strings. Size, Location and Font take comma-separated text and turn it into inline CSS on Style.
' Font also keeps its source text in ViewState. Two things run RefreshUI: assigning a non-Nothing
' EntityManager, and a CurrentItemChanged event that EntityChanged receives from the attached
' BindingSource. RefreshUI resolves ACTField to a field descriptor once and hands the result to
' SetAttributes.bp. Because assigning the manager is what first triggers that lookup, ACTField
' needs to be in place before EntityManager is set.
Imports System.ComponentModel
Imports Act.Framework.Actions
Imports Act.Framework.Database
Imports Act.Framework.Extensions
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Shared.SharedLibDataSet
Imports System.Windows.Forms
Imports System.Web.UI.WebControls
Imports System.Drawing
Imports Gallanex.Common.Enums
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControlsWeb
Imports System.Web


Namespace CustomControlsWeb
    ''' <summary>
    ''' Uses the Windows Forms ComboBox image as the toolbox icon.
    ''' </summary>
    <ToolboxBitmap(GetType(ComboBox))> _
Public Class DropDownListTabGallanex
        Inherits DropDownList


#Region " Properties "

        Private _value As String = String.Empty


        <Browsable(False)> _
        Public Property Size() As String
            Get
                ' Strips the px units so the result reads like a designer size: Width "200px" and
                ' Height "24px" give "200, 24".
                Return Replace(Style("Width"), "px", "") & ", " & Replace(Style("Height"), "px", "")
            End Get
            Set(ByVal Value As String)
                ' Value must hold a comma. For example, "200, 24" gives Height "24px" from the
                ' trimmed text after the comma and Width "200px" from the text before it. Without
                ' a comma, IndexOf returns -1, so Height takes the whole text and then
                ' Substring(0, -1) throws ArgumentOutOfRangeException.
                Style("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim + "px"
                Style("Width") = Value.Substring(0, Value.IndexOf(",")) + "px"
            End Set
        End Property


        <Browsable(False)> _
        Public Property Location() As String
            Get
                ' Unlike Size, the stored values come back with their px units, for example "10px,
                ' 40px".
                Return Style("Left") & ", " & Style("Top")

            End Get
            Set(ByVal Value As String)
                ' Same split as Size: "10, 40" sets Top to "40px" and Left to "10px", and a
                ' missing comma throws after Top has been written.
                Style("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim + "px"
                Style("Left") = Value.Substring(0, Value.IndexOf(",")) + "px"
            End Set
        End Property

        <Browsable(False)> _
        Public Property Font() As String
            Get
                ' Returns the exact string last given to the setter, kept in ViewState so it
                ' survives postbacks; CStr of the missing entry gives Nothing until the setter has
                ' run.
                Return CStr(ViewState("Font"))

            End Get
            Set(ByVal Value As String)
                Dim newFont As Font
                ' The System.Drawing font converter parses designer text such as "Arial, 9pt,
                ' style=Bold" using the current UI culture; text it cannot parse throws out of the
                ' setter before any style is touched.
                Dim converter As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
                newFont = converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, Value)
                Style("font-family") = newFont.Name
                ' The invariant culture keeps a dot in the CSS size on any server culture, so 8.25
                ' becomes "8.25pt" and never "8,25pt".
                Style("font-size") = newFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                ' Each style flag is written or removed, so a later plain font drops the weight,
                ' italics or decoration of an earlier one.
                If newFont.Bold = True Then
                    Style("font-weight") = "700"
                Else
                    Style.Remove("font-weight")
                End If
                If newFont.Italic = True Then
                    Style("font-style") = "italic"
                Else
                    Style.Remove("font-style")
                End If
                Style.Remove("text-decoration")
                If newFont.Underline = True Then
                    Style("text-decoration") = "underline"
                End If
                ' Underline and strikeout share text-decoration. When both are set, it holds both
                ' lines.
                If newFont.Strikeout = True Then
                    ' Strikeout alone starts from the entry removed above, so the concatenation
                    ' gives " line-through" and Trim leaves "line-through".
                    Style("text-decoration") = (Style("text-decoration") & " line-through").Trim
                End If
                ' Stored only after every style is applied, so a failed parse leaves the previous
                ' Font string in place.
                ViewState("Font") = Value
                ' The Font object is needed only to read its attributes; disposing it releases its
                ' GDI handle at once.
                newFont.Dispose()

            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' A constant name; the Value property it names reads and writes Text.
                Return "Value"
            End Get
        End Property

        Private _EntityName As String = String.Empty

        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor

        ''' <summary>
        ''' The binding source whose CurrentItemChanged event is wired to EntityChanged; its
        ''' property setter keeps at most one source attached.
        ''' </summary>
        Private _EntityBindingSource As BindingSource

        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        ' Icons
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap

        'Entity Manager for Use in ACT! Lookup Fields
        Private _EntityManagerLookup As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityListLookup As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)


        Private _HostFramework As ActFramework


        Private _ACTLookupField As String = String.Empty

        Private _ACTLookupTable As String = String.Empty

        Private _ACTLookupChangesParent As Boolean = False
        Private _ACTField As String = String.Empty
        Private _ACTFieldType As FieldDataType = FieldDataType.CharacterString
        ''' <summary>
        ''' Once this holds a descriptor, RefreshUI returns immediately, so a resolved field is
        ''' never looked up again.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTLinkedFields As String = String.Empty
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty
        Private _tabcontrolname As String = String.Empty


#End Region


#Region " Methods "
        Private Sub SetVisibleControls()

        End Sub
        Public Sub New()
            MyBase.New()

            If Not DesignMode Then
                If EntityBindingSource IsNot Nothing Then
                    AddHandler EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
            ' Starts the list at 200 pixels wide; markup or designer settings applied after
            ' construction can still change it.
            Me.Width = 200
        End Sub
        Public Property Value() As String
            Get
                ' Text on a list control is the selected item's value, so Value reports the
                ' current selection rather than free text.
                Return Me.Text
            End Get
            Set(ByVal Value As String)
                ' Nothing is ignored and keeps the current selection; any other string goes to
                ' Text, which selects the item with that value.
                If Value IsNot Nothing Then
                    Me.Text = Value
                End If

            End Set
        End Property

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal Value As ActFramework)
                _HostFramework = Value
                ' Clearing the framework detaches EntityChanged, so binding-source changes no
                ' longer reach RefreshUI; assigning a framework later does not attach the handler
                ' again.
                If (Value Is Nothing) And (_EntityBindingSource IsNot Nothing) Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        <Browsable(True)> _
        <TypeConverterAttribute(GetType(CustomControls.ACTTableTypeConverterWithEntity))> _
        <Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal Value As String)
                _EntityName = Value

            End Set
        End Property
        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal Value As CustomEntityDescriptor)
                _EntityDescriptor = Value

            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal Value As BindingSource)
                ' The old source is detached before the swap, so the handler is never left on a
                ' replaced source or added twice; the new source is wired only outside design
                ' mode.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = Value
                If Value IsNot Nothing AndAlso Not DesignMode Then AddHandler Value.CurrentItemChanged, AddressOf EntityChanged
            End Set
        End Property


        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = Value
                ' Assigning a manager runs the field lookup at once. If ACTField yields no
                ' descriptor at that moment, RefreshUI disables and hides the control.
                If Value IsNot Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property


        <Browsable(False)> _
        Public Property EntityManagerLookup() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManagerLookup
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManagerLookup = Value
            End Set
        End Property


        <Browsable(False)> _
        Public Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = Value
            End Set
        End Property


        <Browsable(False)> _
        Public Property EntityListLookup() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityListLookup
            End Get
            Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityListLookup = Value
            End Set
        End Property


        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Reads through EntityDescriptor with no check, so it throws
                ' NullReferenceException until that descriptor has been set.
                Return EntityDescriptor.DisplayName
            End Get
        End Property


        <Browsable(False)> _
        Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal Value As Icon)
                _EntityIcon = Value
            End Set
        End Property


        <Browsable(False)> _
        Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal Value As Bitmap)
                _EntityBitMap = Value
            End Set
        End Property
        <Category("ACT!")> _
        <TypeConverterAttribute(GetType(CustomControls.ACTCustomTableFieldList))> _
        <Description("Set the ACT! field to bind to")> _
        <Browsable(True)> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal Value As String)
                _ACTField = Value
            End Set
        End Property
        <Description("Set the ACT! field to link to")> _
        <Browsable(True)> _
        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTLinkedFields() As String
            Get
                Return _ACTLinkedFields
            End Get
            Set(ByVal Value As String)
                _ACTLinkedFields = Value
            End Set
        End Property


        <Category("ACT!")> _
        <Description("Set the lookup field to display in the dropdown")> _
        <Browsable(True)> _
        <TypeConverterAttribute(GetType(CustomControls.ACTCustomTableFieldListParent))> _
        Public Property ACTLookupField() As String
            Get
                Return _ACTLookupField
            End Get
            Set(ByVal Value As String)
                _ACTLookupField = Value
            End Set
        End Property
        <TypeConverterAttribute(GetType(CustomControls.ACTCustomTableList))> _
       <Browsable(True)> _
       <Description("Set the lookup table to pull the field from")> _
       <Category("ACT!")> _
        Public Property ACTLookupTable() As String
            Get
                Return _ACTLookupTable
            End Get
            Set(ByVal Value As String)
                _ACTLookupTable = Value
            End Set
        End Property


        <Category("ACT!")> _
        <Description("Change the parent record when selecting a value from this dropdown.")> _
        <Browsable(True)> _
        Public Property ACTLookupChangesParent() As Boolean
            Get
                Return _ACTLookupChangesParent
            End Get
            Set(ByVal Value As Boolean)
                _ACTLookupChangesParent = Value
            End Set
        End Property
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <Category("ACT!")> _
       <Browsable(True)> _
        <Description("The users and/or teams which have privileges to this feild")> _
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
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal Value As FieldDataType)
                _ACTFieldType = Value
            End Set
        End Property

        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                ' Returns the same descriptor that ACTFieldDescriptor holds, the one RefreshUI
                ' resolves.
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
            End Set
        End Property


        <Category("ACT!")> _
        <Description("Is this control bindable to an ACT! field ")> _
       <Browsable(False)> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        <TypeConverterAttribute(GetType(CustomControls.DesignerTypeConverter))> _
        <Category("ACT!")> _
        <Description("Can the end-user remove this control from the form.")> _
        <DefaultValue(True)> _
         <Browsable(False)> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property


        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal Value As Boolean)
                _isVisible = Value
            End Set
        End Property
        <Browsable(True)> _
        <Description("The name of the tab page to change")> _
       Public Property TabControlName() As String
            Get
                Return _tabcontrolname
            End Get
            Set(ByVal Value As String)
                _tabcontrolname = Value
            End Set
        End Property

#End Region
        ''' <summary>
        ''' Resolves ACTField against EntityManager and configures the control from the result; the
        ''' sender argument is not used. Every exception is logged under
        ''' "DropDownGallanex:RefreshUI" and swallowed, so callers such as the EntityManager setter
        ''' and EntityChanged never see a failure.
        ''' </summary>
        Friend Overridable Sub RefreshUI(ByVal sender As Object)

            Try

                ' A descriptor from an earlier call ends the work here, so later
                ' CurrentItemChanged events do not repeat the lookup.
                If ACTFieldDescriptor IsNot Nothing Then
                    Return
                End If

                ' Without a manager, a control with no field returns quietly. A control whose
                ' ACTField is set throws instead, and the Catch below only logs that exception.
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Return
                    Else
                        Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                    End If
                End If


                ' Looks the field up by its alias within the entity the manager serves.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)


                ' Only a resolved descriptor is passed on to SetAttributes.bp, together with the
                ' host framework, manager and entity descriptor.
                If ACTFieldDescriptor IsNot Nothing Then
                    If (Not ACTLookupField = String.Empty) And (Not ACTLookupTable = String.Empty) Then
                        If ACTLookupTable.ToUpper = "ACT! Product List".ToUpper Then
                        End If
                    End If
                    SetAttributes.bp(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' An unresolved field is disabled and hidden unless its alias begins with
                    ' "ACTIVITY " or "TBL_ACTIVITY ". For example, "ACTIVITY Regarding" stays as
                    ' it is while "Company" disappears. The descriptor stays Nothing, so the next
                    ' call tries the lookup again.
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If

                End If
            Catch ex As Exception
                ' Logs the failure under a fixed tag and lets the page carry on with the control
                ' in whatever state it reached.
                LogError.Write(ex, "DropDownGallanex:RefreshUI")
            End Try

        End Sub

        ''' <summary>
        ''' CurrentItemChanged handler for the binding source; it passes the sender straight to
        ''' RefreshUI.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub
    End Class
End Namespace
