' A Janus numeric edit box that binds its number to a field of an Act framework custom sub-entity,
' turning designer-style Size, Location and Font strings into inline CSS. The constructor sets the
' format mask. Binding starts when a non-null EntityManager is assigned, which calls RefreshUI at
' once, and each CurrentItemChanged from the attached BindingSource calls it again through
' EntityChanged. RefreshUI resolves ACTField to a field descriptor through the manager, passes
' that descriptor to SetAttributes.SetText, and disables and hides the control when a non-activity
' field cannot be found. Because the first resolved descriptor is cached, ACTField, HostFramework
' and EntityDescriptor should be set before EntityManager.
#Region " Imports "

Imports System.Web.UI.WebControls
Imports System.Windows.Forms
Imports System.Web.UI

Imports System.Drawing
Imports System.Drawing.Design
Imports Janus.Web.GridEX
Imports Janus.Web.GridEX.EditControls
Imports Act.Framework.Database

Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

Imports System.ComponentModel

Imports Act.Framework.CustomEntities
Imports Act.Framework


#End Region

Namespace CustomControlsWeb

    ''' <summary>
    ''' Keeps binding metadata and styling only; no member of this class reads or parses the edited
    ''' number.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
    Public Class TextBoxCurrencyGallanex
        Inherits NumericEditBox



#Region " Properties "

        Private _EntityName As String = String.Empty
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap

        Private _HostFramework As ActFramework

        Private _ACTField As String = String.Empty
        ''' <summary>
        ''' Once non-null, this makes RefreshUI return at once, so it marks the binding as resolved.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _ACTFieldType As FieldDataType = CType(8, FieldDataType)
        Private _ACTBindable As Boolean = True
        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        ''' <summary>
        ''' Backs the ToolTip override below.
        ''' </summary>
        Private _tooltip As String = String.Empty

#End Region

#Region " Designer Properties "

        <Browsable(False)> _
        Public Property Size() As String
            Get
                ' Returns width first, then height, each with the unit already stored, for example
                ' "100px, 20px".
                Return Me.Style("Width") & ", " & Me.Style("Height")
            End Get
            Set(ByVal value As String)
                ' Input is "width, height", with or without px: "100, 20" gives Width "100px" and
                ' Height "20px". With no comma, IndexOf gives -1, so Height takes the whole string
                ' and Substring(0, -1) throws.
                Me.Style("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Me.Style("Width") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        <Browsable(False)> _
        Public Property Location() As String
            Get
                Return Me.Style("Left") & ", " & Me.Style("Top")
            End Get
            Set(ByVal value As String)
                ' Same "x, y" parsing as Size: "10, 30" sets Top to "30px" and then Left to
                ' "10px". Top is written first, so text without a comma changes Top before the
                ' Left line throws.
                Me.Style("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
                Me.Style("Left") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
            End Set
        End Property

        ''' <summary>
        ''' The font text lives only in this field, not in ViewState, so it is lost with the
        ''' instance unless it is set again.
        ''' </summary>
        Private _Font As String
        <Browsable(False)> _
        Public Property Font() As String
            Get
                ' The text last set, as the setter took it.
                Return _Font
            End Get
            Set(ByVal value As String)
                Dim fnt As System.Drawing.Font
                Dim converter As TypeConverter = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' Parsed with the current UI culture. _Font and Style are written only after this
                ' line, so a converter exception leaves both unchanged.
                fnt = CType(converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)
                _Font = value
                Me.Style("font-family") = fnt.Name
                ' The invariant culture keeps a decimal point, so 9.75 becomes "9.75pt" under any
                ' culture.
                Me.Style("font-size") = fnt.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"
                ' A weight, style or decoration the font lacks is removed.
                If fnt.Bold Then Me.Style("font-weight") = "700" Else Me.Style.Remove("font-weight")
                If fnt.Italic Then Me.Style("font-style") = "italic" Else Me.Style.Remove("font-style")
                If fnt.Underline Then Me.Style("text-decoration") = "underline" Else Me.Style.Remove("text-decoration")
                ' Strikeout writes the same key as Underline after it, so a font with both keeps
                ' both values.
                If fnt.Strikeout Then Me.Style("text-decoration") = If(fnt.Underline, "underline line-through", "line-through")
                ' Only the name, the size and the style flags are carried into Style, so the
                ' drawing font is released here.
                fnt.Dispose()
            End Set
        End Property

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                ' A constant that reports "Value" whatever the binding state.
                Return "Value"
            End Get
        End Property

#End Region

        Public Sub New()
            ' Runs on every construction, so each instance starts with this mask before any markup
            ' or designer value is applied.
            FormatMask = CType(1, NumericEditFormatMask)
        End Sub


#Region " Private Methods "

        Private Sub SetVisibleControls()
            Exit Sub

        End Sub

#End Region


#Region " Custom Table "

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                ' Clearing the host detaches EntityChanged but keeps _EntityBindingSource. Setting
                ' a host again does not reattach the handler; only a new assignment to
                ' EntityBindingSource does.
                If (value Is Nothing) And (Not _EntityBindingSource Is Nothing) Then RemoveHandler _EntityBindingSource.CurrentItemChanged, _
                    AddressOf EntityChanged
            End Set
        End Property

        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        <Category("ACT!")> _
        <Browsable(True)> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value

                ' Assigning Nothing skips RefreshUI and keeps any descriptor that was already
                ' resolved.
                If Not value Is Nothing Then RefreshUI(Nothing)
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Detaches from the old source first, so a replaced source no longer drives
                ' RefreshUI.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then

                    ' Removing before adding keeps a single subscription when the same source is
                    ' assigned twice, because removing a delegate that is not attached does
                    ' nothing.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, _
                        AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, _
                        AddressOf EntityChanged

                Else
                    If Not _EntityBindingSource Is Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, _
                            AddressOf EntityChanged
                    End If
                End If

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
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Throws NullReferenceException while EntityDescriptor is Nothing.
                Return EntityDescriptor.DisplayName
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

#Region " ACT! Properties "

        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Description("Set the ACT! field to bind to")> _
        <Browsable(True)> _
        <Category("ACT!")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        <Description("The users and/or teams which have privileges to this feild")> _
        <Browsable(True)> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
        <Category("ACT!")> _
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
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As Act.Framework.Database.FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        <Category("ACT!")> _
        <Browsable(False)> _
        <Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get

            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        <Category("ACT!")> _
        <Browsable(False)> _
        <Description("Can the end-user remove this control from the form.")> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        <DefaultValue(True)> _
        Public Property ACTisRemovable() As String
            Get
                ' Reads as "True" or "False". Setting converts the text to Boolean, so "true" and
                ' "0" work, but text such as "yes" throws InvalidCastException.
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                ' A read-only view of _ACTFieldDescriptor; the resolved descriptor changes only
                ' through ACTFieldDescriptor.
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)
            End Set
        End Property

        <Browsable(False)> _
        Public Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Only True changes appearance, by setting BackColor to white. False records the
                ' flag and leaves BackColor and Enabled as they were.
                If value Then
                    Me.BackColor = Color.White
                End If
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


#End Region

#Region " Custom Methods and properties "

        <Browsable(True)> _
        <Category("ACT!")> _
        Public Overrides Property ToolTip() As String
            Get
                ' The value is kept in _tooltip alone; this override does not pass it to the base
                ' property.
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
            End Set
        End Property

#End Region


#Region " Bind Control "

        ' ******************************************************************
        ' The main function for a bound control - when the selected record 
        ' in the MAIN GRID changes then so should the Sub ITME GRID
        ' ******************************************************************

        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' A resolved descriptor ends every later call here, so a new ACTField takes effect
                ' only after ACTFieldDescriptor is set back to Nothing.
                If Not ACTFieldDescriptor Is Nothing Then
                    ' ********************************************
                    ' We've already set the Field to bind to, 
                    ' exit sub
                    ' ********************************************
                    Exit Sub
                End If

                ' With no manager, an empty ACTField is a quiet no-op. A set ACTField throws into
                ' the Catch below, where the error is only logged.
                If EntityManager Is Nothing Then

                    If ACTField = String.Empty Then
                        ' *********************************
                        ' DO NOTHING IF NO FIELD SELECTED
                        ' *********************************
                        Exit Sub
                    Else
                        Throw (New Exception("Entity Manager name can not be blank: RefreshUI"))
                    End If
                End If

                ' ***********************************************
                ' Set the ACT! field to bind to using the
                ' Entity Manager
                ' ***********************************************

                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                ' A found descriptor stays cached and is handed to SetText together with the host,
                ' this control, the manager and the entity descriptor.
                If Not ACTFieldDescriptor Is Nothing Then

                    Gallanex.Common.Classes.CustomControls.SetAttributes.SetText(HostFramework, Me, ACTFieldDescriptor, _
                                           EntityManager, EntityDescriptor)


                    SetVisibleControls()

                Else
                    ' The lookup failed. Aliases starting with "ACTIVITY " or "TBL_ACTIVITY "
                    ' (trailing space, case-sensitive) are left alone; others are disabled and
                    ' hidden, so "ACTIVITY X" stays visible while "Company" is hidden. The
                    ' descriptor stays Nothing, so later events retry the lookup, but nothing here
                    ' shows the control again.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If

            Catch ex As Exception
                ' Errors are logged with the field alias and swallowed, so the EntityManager
                ' setter and EntityChanged never see them.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try

        End Sub


#Region "  Bind Event Handler Function to Entity Binding Source  "

        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Every CurrentItemChanged arrives here, and after the first successful lookup
            ' RefreshUI returns without doing any work.
            RefreshUI(sender)
        End Sub
#End Region

#End Region

    End Class

End Namespace
