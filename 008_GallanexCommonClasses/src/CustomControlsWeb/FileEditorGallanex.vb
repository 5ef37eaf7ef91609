' Two web server controls, PictureBoxGallanex (a Panel) and RichTextBoxGallanex (built on
' usrRTFEditorWeb), hold ACT! entity and field binding settings and turn Windows Forms style Size,
' Location and Font strings into inline CSS. The binding settings live in private fields behind
' plain properties. The active path starts when EntityManager gets a non-null value or when the
' assigned BindingSource raises CurrentItemChanged; both call RefreshUI. RefreshUI resolves the
' ACTField alias to a field descriptor through CustomSubEntity.GetFieldDescriptorByAlias and
' passes HostFramework, the control, the descriptor, EntityManager and EntityDescriptor to
' SetAttributes.bp, or disables and hides the control when no descriptor is found. The lookup runs
' only while ACTFieldDescriptor is Nothing, so ACTField, HostFramework and EntityDescriptor should
' be set before EntityManager, and failures inside RefreshUI are logged rather than passed to the
' caller.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Act.Framework.Database
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing.Design

Namespace CustomControlsWeb

    ''' <summary>
    ''' Panel-based web control that carries binding settings for an image field. Its Size, Location
    ''' and Font properties write inline CSS, and the clear, copy and paste actions each ask for
    ''' confirmation through a Windows Forms MessageBox before going further.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.PictureBox))> _
    Public Class PictureBoxGallanex
        Inherits System.Web.UI.WebControls.Panel
        Dim btnCut As New System.Web.UI.WebControls.Button
        Dim btnCopy As New System.Web.UI.WebControls.Button
        Dim btnPaste As New System.Web.UI.WebControls.Button
        Dim btnAquire As New System.Web.UI.WebControls.Button
        ''' <summary>
        ''' Filled by InitializeComponent from the serialized resource stream with five images,
        ''' keyed in order from "Cut.bmp" to "OpenParent.bmp" at indexes 0 to 4. Magenta pixels are
        ''' treated as transparent.
        ''' </summary>
        Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

        ''' <summary>
        ''' Owns ImageList1, which InitializeComponent creates with this container as its owner.
        ''' </summary>
        Private components As System.ComponentModel.IContainer

        Dim btnFullSize As New System.Web.UI.WebControls.Button

#Region "ACT!"

        ''' <summary>
        ''' Stored and returned only by EntityName. RefreshUI resolves the field from ACTField and
        ''' EntityManager, not from this name.
        ''' </summary>
        Private _EntityName As String = String.Empty

        Private _EntityDescriptor As CustomEntityDescriptor
        ''' <summary>
        ''' Source whose CurrentItemChanged event drives RefreshUI through EntityChanged. The
        ''' EntityBindingSource setter attaches the handler, and both that setter and HostFramework
        ''' detach it.
        ''' </summary>
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        Private _HostFramework As ActFramework
#Region "properties"
        ''' <summary>
        ''' Size is exposed as the string "Width, Height", read back from the inline style. Before
        ''' any size is set both style entries are missing, and VB concatenation treats them as
        ''' empty, so the getter returns ", ".
        ''' </summary>
        <Browsable(False)> _
        Public Property Size() As String
            Get
                Return Me.Style("Width") & ", " & Me.Style("Height")
            End Get
            Set(ByVal Value As String)
                ' Value must contain a comma. "300px, 80px" gives Height "80px" (the text after
                ' the comma, trimmed, with "px" removed and added back) and Width "300px". With no
                ' comma IndexOf returns -1, so Height takes the whole string plus "px" and the
                ' Width line then throws from Substring(0, -1).
                Me.Style("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim().Replace("px", "") + "px"
                Me.Style("Width") = Value.Substring(0, Value.IndexOf(",")).Trim().Replace("px", "") + "px"
            End Set
        End Property
        <Browsable(False)> _
        Public Property Location() As String
            Get
                ' Returns "Left, Top" from the inline style, for example "10px, 20px" after "10,
                ' 20" was set.
                Return Me.Style("Left") & ", " & Me.Style("Top")
            End Get
            Set(ByVal Value As String)
                ' Unlike Size, neither part has "px" removed before "px" is appended, so Value is
                ' taken as bare numbers: "10, 20" gives Top "20px" and Left "10px". A value
                ' without a comma throws on the Left line after Top has been written.
                Me.Style("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim() + "px"
                Me.Style("Left") = Value.Substring(0, Value.IndexOf(",")) + "px"
            End Set
        End Property
        <Browsable(False)> _
        Public Property Font() As String
            Get
                ' Returns the spec string stored by the setter, not the CSS derived from it, so
                ' reading gives back exactly what was assigned. It is Nothing until a font is set.
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal FontSpec As String)
                Dim fontConv As TypeConverter = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' The spec is parsed by the font TypeConverter under the current UI culture, for
                ' example "Arial, 9.75pt, style=Bold". A spec that can't be parsed throws here,
                ' before ViewState or any style entry changes, so the previous font stays intact.
                Dim DrawingFont As System.Drawing.Font = DirectCast(fontConv.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, FontSpec), System.Drawing.Font)
                ViewState("Font") = FontSpec

                Me.Style("font-family") = DrawingFont.Name
                ' The size is written with the invariant culture, so the CSS always uses a dot:
                ' 9.75 becomes "9.75pt" even where the UI culture writes "9,75".
                Me.Style("font-size") = DrawingFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) + "pt"
                ' Entries the new font lacks are removed. Assigning a non-bold font after a bold
                ' one clears font-weight, and the same holds for italic and the text
                ' decorations.
                If DrawingFont.Bold = True Then
                    Me.Style("font-weight") = "700"
                Else
                    Me.Style.Remove("font-weight")
                End If

                If (DrawingFont.Italic = True) Then
                    Me.Style("font-style") = "italic"
                Else
                    Me.Style.Remove("font-style")
                End If
                If (DrawingFont.Underline = True) Then
                    Me.Style("text-decoration") = "underline"
                Else
                    Me.Style.Remove("text-decoration")
                End If
                ' Underline and strikeout share one CSS key. When both are set, it keeps both.
                If (DrawingFont.Strikeout = True) Then
                    Me.Style("text-decoration") = If(DrawingFont.Underline, "underline line-through", "line-through")
                End If
            End Set
        End Property

#End Region


        ''' <summary>
        ''' Returns the name of this class's ACTImage property as fixed text. RichTextBoxGallanex
        ''' returns "TextRTF" the same way.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "ACTImage"
            End Get
        End Property

#Region "File Image"

        Public Property ACTImage() As Object
            Get
                Return Nothing
            End Get
            Set(ByVal Value As Object)
            End Set

        End Property

#End Region

        ''' <summary>
        ''' Builds only ImageList1 and its container. Binding starts later, when EntityManager or
        ''' EntityBindingSource is assigned.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
        End Sub

#Region "buttons"

        ''' <summary>
        ''' These take no sender or event arguments. Each forwards to the matching image method,
        ''' which asks for confirmation first; btnCut_click maps to ClearImage.
        ''' </summary>
        Public Sub btnCut_click()

            ClearImage()
        End Sub

        Public Sub btnCopy_click()
            CopyImage()
        End Sub
        Public Sub btnPaste_click()
            PasteImage()
        End Sub
#End Region

        ''' <summary>
        ''' Called by RefreshUI right after SetAttributes.bp has run for a resolved field
        ''' descriptor.
        ''' </summary>
        Private Sub SetVisibleControls()
        End Sub

        ''' <summary>
        ''' Setting Nothing detaches EntityChanged from the current binding source, so later record
        ''' changes no longer reach RefreshUI. Setting a non-null framework does not reattach it;
        ''' assigning EntityBindingSource again does.
        ''' </summary>
        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property


        <Browsable(True), TypeConverter(GetType(ACTTableTypeConverterWithEntity)), System.ComponentModel.Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        ''' <summary>
        ''' Passed to SetAttributes.bp by RefreshUI and read by EntityDisplayName. Set it before
        ''' EntityManager so the first refresh sees it.
        ''' </summary>
        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning a non-null manager runs RefreshUI at once. If ACTField is still empty then,
        ''' the lookup runs with an empty alias; if that returns Nothing, the control is disabled
        ''' and hidden, because an empty alias has neither activity prefix. Assigning Nothing only
        ''' clears the field.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property
        <Browsable(False)> _
        Public Property EntityBindingSource() As Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As Windows.Forms.BindingSource)
                ' The old source loses its handler before the field is replaced; the handler
                ' calls below act on the new source.
                If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Removing before adding keeps a single EntityChanged subscription even when
                    ' the same source is assigned twice. RemoveHandler does nothing for a delegate
                    ' that isn't attached.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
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
        ''' <summary>
        ''' Reads EntityDescriptor directly, so it throws a NullReferenceException until
        ''' EntityDescriptor is set.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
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

        Dim _ACTField As String = String.Empty
        Dim _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Default field type, given as a numeric value cast to FieldDataType. RichTextBoxGallanex
        ''' casts a different number.
        ''' </summary>
        Dim _ACTFieldType As FieldDataType = CType(14, FieldDataType)
        Dim _ACTBindable As Boolean = True
        Dim _ACTisRemovable As Boolean = True
        Dim _ACTSecurity As String = String.Empty

        ''' <summary>
        ''' Alias resolved by RefreshUI. It is read only while ACTFieldDescriptor is Nothing, so
        ''' changing it after a descriptor has been found has no effect until ACTFieldDescriptor is
        ''' cleared and a refresh runs.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("Set the ACT! field to bind to")> _
        <TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
        <System.ComponentModel.Category("ACT!")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property


        <Browsable(True), _
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor)), _
        System.ComponentModel.Category("ACT!"), _
        System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        ''' <summary>
        ''' Cache filled by RefreshUI from the ACTField lookup. Any non-null value, whether found by
        ''' the lookup or assigned here, makes later RefreshUI calls do nothing.
        ''' </summary>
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
        <Browsable(False), System.ComponentModel.Description("Is this control bindable to an ACT! field "), _
        System.ComponentModel.Category("ACT!")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property
        ''' <summary>
        ''' The property is String while its backing field is Boolean, so VB converts on each
        ''' access. The getter returns "True" or "False"; the setter accepts text such as "true" or
        ''' "1" but throws InvalidCastException for text that is neither a Boolean word nor a
        ''' number.
        ''' </summary>
        <Browsable(False), _
        System.ComponentModel.Description("Can the end-user remove this control from the form."), _
        System.ComponentModel.Category("ACT!"), _
        System.ComponentModel.DefaultValue(True), _
        TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property
        ''' <summary>
        ''' Returns the same field as ACTFieldDescriptor, but its setter stores nothing, so
        ''' assignments must go through ACTFieldDescriptor.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor

            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)

            End Set
        End Property


        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Dim _isEnabled As Boolean = True
        Dim _isVisible As Boolean = True
        ''' <summary>
        ''' Only the stored flag changes here; the WebControl Enabled property that RefreshUI sets
        ''' is separate. Setting True also paints the background white, while setting False leaves
        ''' BackColor as it was.
        ''' </summary>
        <Browsable(False)> _
        Public Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)

                _isEnabled = value
                If value Then
                    Me.BackColor = Color.White
                End If

            End Set
        End Property
        ''' <summary>
        ''' Stored flag only, separate from the Visible property that RefreshUI sets to False.
        ''' </summary>
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
            End Set
        End Property

#End Region
        Dim _tooltip As String = String.Empty

        ''' <summary>
        ''' Kept in a plain field rather than in ViewState, so a value set during one request is not
        ''' carried to the next postback unless it is set again.
        ''' </summary>
        <System.ComponentModel.Category("ACT!"), Browsable(True)> _
        Public Overrides Property ToolTip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
            End Set
        End Property

        Public Sub ClearImage()
            ' The second button, No, is the default, so pressing Enter declines.
            If MessageBox.Show("Remove this image?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            End If
        End Sub

        Public Sub PasteImage()
            ' Same confirmation as ClearImage. The clipboard is read and checked for bitmap data
            ' only after the user answers Yes.
            If MessageBox.Show("Paste image from clipboard?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim objDataObject As System.Windows.Forms.IDataObject
                objDataObject = System.Windows.Forms.Clipboard.GetDataObject()
                If objDataObject.GetDataPresent(DataFormats.Bitmap) Then
                End If
            End If
        End Sub

        Public Sub CopyImage()
            If MessageBox.Show("Copy image to clipboard?", "Image", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            End If
        End Sub

        ''' <summary>
        ''' Resolution runs through four cases. A descriptor that is already present ends the call
        ''' at once. With no EntityManager, an empty ACTField is left alone, while a non-empty one
        ''' raises an error that is caught and logged below. With a manager the alias is looked up:
        ''' a hit goes to SetAttributes.bp and SetVisibleControls, and a miss disables and hides the
        ''' control except for activity fields.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                If Me.ACTFieldDescriptor Is Nothing Then
                    If Me.EntityManager Is Nothing Then
                        If ACTField = String.Empty Then
                        Else
                            ' Thrown only to reach the Catch below, so the caller never sees it.
                            ' The log entry records a field alias that was set while no manager
                            ' was available.
                            Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                        End If
                    Else
                        ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, Me.EntityManager)
                        If ACTFieldDescriptor IsNot Nothing Then
                            SetAttributes.bp(Me.HostFramework, Me, ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                            SetVisibleControls()
                        Else
                            ' Both prefixes include the trailing space, and StartsWith compares
                            ' case-sensitively. A missing "ACTIVITY Regarding" is left as it is,
                            ' while "Activity Regarding" or "ACTIVITY_Regarding" is hidden. The
                            ' lookup is tried again on the next refresh, because
                            ' ACTFieldDescriptor is still Nothing.
                            If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then 'Do not show errors for these fields...They allways get populated on fly
                                Me.Enabled = False
                                Me.Visible = False
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Every failure in this method, including any from the lookup or SetAttributes.bp,
                ' ends here. It is logged with the field alias and not rethrown, so the control
                ' stays in whatever state it had reached.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' Handler for the binding source's CurrentItemChanged. The sender is passed on to
        ''' RefreshUI.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub


        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PictureBoxGallanex))
            Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
            If TypeOf Me Is System.ComponentModel.ISupportInitialize Then CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
            '
            'ImageList1
            '
            Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
            Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
            Me.ImageList1.Images.SetKeyName(0, "Cut.bmp")
            Me.ImageList1.Images.SetKeyName(1, "Copy.bmp")
            Me.ImageList1.Images.SetKeyName(2, "Paste.bmp")
            Me.ImageList1.Images.SetKeyName(3, "Aquire.bmp")
            Me.ImageList1.Images.SetKeyName(4, "OpenParent.bmp")
            If TypeOf Me Is System.ComponentModel.ISupportInitialize Then CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

        End Sub

    End Class

    ''' <summary>
    ''' Rich-text editor bound to a CRM record field. Size, Location and Font behave as in
    ''' PictureBoxGallanex, and BackColor is routed to the inner RichTextBox1.
    ''' </summary>
    <ToolboxBitmap(GetType(System.Windows.Forms.RichTextBox))> _
    Public Class RichTextBoxGallanex
        Inherits usrRTFEditorWeb

#Region "ACT!"

        ''' <summary>
        ''' Template field selection settings, exposed through SelectFields and the two bracket
        ''' properties. The brackets default to "&lt;" and "&gt;".
        ''' </summary>
        Private _SelectFields As Boolean = False
        Private _SelectFieldBracketLeft As String = "<"
        Private _SelectFieldBracketRight As String = ">"

        ''' <summary>
        ''' Stored and returned only by EntityName. RefreshUI uses ACTField and EntityManager
        ''' instead.
        ''' </summary>
        Private _EntityName As String = String.Empty


        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        Private _HostFramework As ActFramework

#Region "properties"

        <System.ComponentModel.Browsable(False)> _
        Public Property Size() As String

            Get
                ' Returns "Width, Height" from the inline style, or ", " before any size has been
                ' set.
                Return Me.Style("Width") & ", " & Me.Style("Height")
            End Get
            Set(ByVal Value As String)

                ' Value is "width, height": "300, 80" or "300px, 80px" gives Width "300px" and
                ' Height "80px". It needs a comma, or the Width line throws after Height has
                ' already changed.
                Me.Style("Height") = Value.Substring(Value.IndexOf(",") + 1).Trim().Replace("px", "") + "px"
                Me.Style("Width") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") + "px"
            End Set
        End Property
        <Browsable(False)> _
        Public Property Location() As String

            Get
                ' Returns "Left, Top" from the inline style, for example "10px, 20px".
                Return Me.Style("Left") & ", " & Me.Style("Top")
            End Get
            Set(ByVal Value As String)
                ' Value is "left, top": "10, 20" or "10px, 20px" gives Left "10px" and Top "20px".
                Me.Style("Top") = Value.Substring(Value.IndexOf(",") + 1).Trim().Replace("px", "") + "px"
                Me.Style("Left") = Value.Substring(0, Value.IndexOf(",")).Replace("px", "") + "px"
            End Set
        End Property

        <Browsable(False)> _
        Public Property Font() As String

            Get
                ' Returns the spec text last assigned, not the derived CSS. It is Nothing until a
                ' font is set.
                Return CStr(ViewState("Font"))
            End Get
            Set(ByVal FontSpec As String)
                Dim fontConv As TypeConverter = TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
                ' Parsed with the current UI culture, as in PictureBoxGallanex.Font.
                Dim DrawingFont As System.Drawing.Font = DirectCast(fontConv.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, FontSpec), System.Drawing.Font)
                ViewState("Font") = FontSpec
                Me.Style("font-family") = DrawingFont.Name
                ' The invariant culture keeps a dot in the CSS size, for example "9.75pt",
                ' whatever the UI culture.
                Me.Style("font-size") = DrawingFont.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) + "pt"
                ' Entries the new font lacks are removed, so a later plain font undoes bold,
                ' italic and decoration.
                If DrawingFont.Bold = True Then
                    Me.Style("font-weight") = "700"
                Else
                    Me.Style.Remove("font-weight")
                End If

                If (DrawingFont.Italic = True) Then
                    Me.Style("font-style") = "italic"
                Else
                    Me.Style.Remove("font-style")
                End If
                If (DrawingFont.Underline = True) Then
                    Me.Style("text-decoration") = "underline"
                Else
                    Me.Style.Remove("text-decoration")
                End If
                ' A font with both underline and strikeout keeps both in text-decoration.
                If (DrawingFont.Strikeout = True) Then
                    Me.Style("text-decoration") = If(DrawingFont.Underline, "underline line-through", "line-through")
                End If
                ' Every value needed has already been copied into style strings, so the GDI+ font
                ' object can be released here.
                DrawingFont.Dispose()
            End Set
        End Property


#End Region
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                ' Fixed name of this class's TextRTF property. PictureBoxGallanex returns
                ' "ACTImage" the same way.
                Return "TextRTF"
            End Get
        End Property

#Region "Text"
        Public Property IsReadOnly() As Boolean
            Get
                ' Passes straight through to RichTextBox1.ReadOnly; nothing is stored on this
                ' control itself.
                Return Me.RichTextBox1.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                Me.RichTextBox1.ReadOnly = value
            End Set
        End Property

        <Browsable(True)> _
        Public Property TextASC() As String
            Get
                ' Returns RichTextBox1.Text, whereas TextRTF returns Me.Rtf.
                Return Me.RichTextBox1.Text
            End Get
            Set(ByVal Value As String)
                ' Assigning Nothing leaves the current text in place; assigning "" clears it.
                If Value Is Nothing Then Exit Property
                Me.RichTextBox1.Text = Value  ' (Load in the components of a TextASC (ASCII) from a (string). 
            End Set
        End Property

        ''' <summary>
        ''' Sets text based on RTF string 
        ''' </summary>
        <Browsable(True)> _
        Public Property TextRTF() As String

            Get
                ' Returns Me.Rtf, while the setter sends non-RTF input to RichTextBox1.Text
                ' instead.
                Return Me.Rtf
            End Get

            Set(ByVal Value As String)
                ' In VB, Value = Nothing is True for both Nothing and "", so either one clears the
                ' text. Otherwise only a value of at least five characters that starts with
                ' "{\rtf" goes to Rtf. "{\rtf1\ansi Hi}" loads as RTF, while "Hello" or "{\RTF1}"
                ' becomes plain text, because the check is case-sensitive. Shorter strings can't
                ' start with the five-character marker, so they also become plain text.
                If Value = Nothing Then
                    Me.RichTextBox1.Text = String.Empty
                ElseIf Value.Length >= 5 Then
                    If Value.StartsWith("{\rtf") Then
                        Me.Rtf = Value
                    Else
                        Me.RichTextBox1.Text = Value  ' (Load in the components of a ascii (string).
                    End If
                Else
                    Me.RichTextBox1.Text = Value
                End If

            End Set
        End Property

        Public Function TextPaste(ByVal SelectionStart As Integer, ByVal SelectionLength As Integer, ByVal SelectedText As String) As Boolean
            Try
                If SelectionStart = -1 Then 'Am I at the start of a doc uument.

                End If
                If SelectionLength = -1 Then 'Do I have a range selected.  
                End If
                Return True
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Function TextSelected() As String
            Try

            Catch ex As Exception
                Throw ex
            End Try
            Return String.Empty
        End Function

#End Region

#Region "floating Editor"

        ''' <summary>
        '''   Enables the user to pick fields they wnat to insert from ACT! (Templates)
        ''' </summary>
        Public Property SelectFields() As Boolean
            Get
                Return _SelectFields
            End Get
            Set(ByVal value As Boolean)
                _SelectFields = value
            End Set

        End Property
        Public Property SelectFieldBracketLeft() As String
            Get

                Return _SelectFieldBracketLeft
            End Get
            Set(ByVal value As String)
                _SelectFieldBracketLeft = value
            End Set
        End Property

        Public Property SelectFieldBracketRight() As String
            Get
                Return (_SelectFieldBracketRight)
            End Get
            Set(ByVal value As String)
                _SelectFieldBracketRight = value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' The inner RichTextBox1 holds the color, so BackColor and BackGroundTransparent read and
        ''' write the same value.
        ''' </summary>
        Public Overrides Property BackColor() As Color
            Get
                Return RichTextBox1.BackColor
            End Get
            Set(ByVal value As Color)
                RichTextBox1.BackColor = value
            End Set
        End Property

        ''' <summary>
        ''' True only when RichTextBox1.BackColor equals Color.Transparent. Color equality also
        ''' compares the named-color state, so a transparent color built with Color.FromArgb(0, 255,
        ''' 255, 255) reads False. Setting False always resets the color to White, dropping any
        ''' other color assigned through BackColor.
        ''' </summary>
        <Browsable(True)> _
        Public Property BackGroundTransparent() As Boolean
            Get
                If RichTextBox1.BackColor = Color.Transparent Then
                    Return True
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    RichTextBox1.BackColor = Color.Transparent
                Else
                    RichTextBox1.BackColor = Color.White
                End If
            End Set
        End Property

#End Region
        ''' <summary>
        ''' Called by RefreshUI after SetAttributes.bp has run for a resolved descriptor.
        ''' </summary>
        Private Sub SetVisibleControls()

        End Sub

        Dim _ACTField As String = String.Empty
        Dim _ACTFieldDescriptor As CustomEntityFieldDescriptor
        ''' <summary>
        ''' Default field type, given as a numeric value cast to FieldDataType. PictureBoxGallanex
        ''' casts a different number.
        ''' </summary>
        Dim _ACTFieldType As FieldDataType = CType(5, FieldDataType)
        Dim _ACTBindable As Boolean = True
        Dim _ACTisRemovable As Boolean = True
        Dim _ACTSecurity As String = String.Empty
        ''' <summary>
        ''' Setting Nothing detaches EntityChanged from the binding source. Setting a framework
        ''' again does not reattach it.
        ''' </summary>
        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity)), Browsable(True), System.ComponentModel.Category("ACT!")> _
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

        ''' <summary>
        ''' A non-null manager triggers RefreshUI at once, so ACTField, HostFramework and
        ''' EntityDescriptor should already be set.
        ''' </summary>
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityBindingSource() As Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As Windows.Forms.BindingSource)
                ' The previous source is detached before the field is replaced, so a swapped-out
                ' source stops driving refreshes.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    ' Removing and then adding leaves one subscription even when the same source
                    ' is assigned again.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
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
                ' Throws a NullReferenceException while EntityDescriptor is Nothing.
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

        ''' <summary>
        ''' Alias used by RefreshUI's lookup. It has no effect once ACTFieldDescriptor is non-null.
        ''' </summary>
        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.Description("Set the ACT! field to bind to")> _
        <TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
        <System.ComponentModel.Category("ACT!")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property
        <System.ComponentModel.Category("ACT!")> _
        <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
        <Browsable(True), _
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        ''' <summary>
        ''' Filled by RefreshUI. Any non-null value stops further lookups.
        ''' </summary>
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
        <System.ComponentModel.Category("ACT!")> _
        <Browsable(False), System.ComponentModel.Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property
        ''' <summary>
        ''' String property over a Boolean field. Reads give "True" or "False", and assigned text
        ''' goes through VB's Boolean conversion, which throws InvalidCastException for text it
        ''' can't convert.
        ''' </summary>
        <System.ComponentModel.Category("ACT!")> _
        <Browsable(False), _
        System.ComponentModel.DefaultValue(True), _
        System.ComponentModel.Description("Can the end-user remove this control from the form."), _
        TypeConverterAttribute(GetType(DesignerTypeConverter))> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property
        ''' <summary>
        ''' Reads the same field as ACTFieldDescriptor, but its setter stores nothing.
        ''' </summary>
        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property

        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        Dim _isEnabled As Boolean = True
        Dim _isVisible As Boolean = True


        ''' <summary>
        ''' Unlike PictureBoxGallanex.IsEnabled, only the flag changes here. The background and the
        ''' WebControl Enabled property are left alone.
        ''' </summary>
        <Browsable(False)> _
        Public Property IsEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
            End Set
        End Property
        ''' <summary>
        ''' Stored flag only, separate from the Visible property that RefreshUI sets.
        ''' </summary>
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
            End Set
        End Property

        ''' <summary>
        ''' Backed by _AcceptsTab, which is declared below with the default True. Field initializers
        ''' run before the constructor body wherever they appear in the class.
        ''' </summary>
        <Browsable(True)> _
        Public Property AcceptsTab() As Boolean
            Get
                Return _AcceptsTab
            End Get
            Set(ByVal value As Boolean)
                _AcceptsTab = value
            End Set
        End Property

        Dim _AcceptsTab As Boolean = True
        Dim _tooltip As String = String.Empty
        ''' <summary>
        ''' Held in a plain field, not in ViewState, so it must be set again on each request.
        ''' </summary>
        <Browsable(True), System.ComponentModel.Category("ACT!")> _
        Public Overrides Property ToolTip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)

                _tooltip = value

            End Set
        End Property

        ''' <summary>
        ''' Defaults to True; it is read and written only through ShowToolbar.
        ''' </summary>
        Private _ShowToolbar As Boolean = True
        <Browsable(True)> _
        Public Property ShowToolbar() As Boolean
            Get
                Return _ShowToolbar
            End Get
            Set(ByVal value As Boolean)
                _ShowToolbar = value
            End Set
        End Property

        ''' <summary>
        ''' Same resolution rules as PictureBoxGallanex.RefreshUI. The lookup runs only until a
        ''' descriptor is found, and a field that is not found hides the control unless it has an
        ''' activity prefix.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                If Me.ACTFieldDescriptor Is Nothing Then
                    If Me.EntityManager Is Nothing Then
                        If ACTField = String.Empty Then
                        Else
                            ' As in PictureBoxGallanex, this is caught below and logged, so it
                            ' never reaches the caller.
                            Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                        End If
                    Else
                        ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, Me.EntityManager)

                        If ACTFieldDescriptor IsNot Nothing Then
                            SetAttributes.bp(Me.HostFramework, Me, ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                            SetVisibleControls()
                        Else
                            ' The prefixes are matched case-sensitively, trailing space included.
                            ' A missing field without either prefix is hidden, and the lookup
                            ' repeats on the next refresh because no descriptor was cached.
                            If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then 'Do not show errors for these fields...They allways get populated on fly
                                Me.Enabled = False
                                Me.Visible = False
                            End If

                        End If
                    End If
                End If
            Catch ex As Exception
                ' Every failure here, including one from SetAttributes.bp, is logged with the
                ' alias and not rethrown.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub

        ''' <summary>
        ''' CurrentItemChanged handler attached by EntityBindingSource. Each record change reruns
        ''' RefreshUI, which does nothing once a descriptor is cached.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
            RefreshUI(sender)
        End Sub

        Public Sub SetFont(ByVal font As System.Drawing.Font)

        End Sub

        Public Sub Print()

        End Sub

    End Class

End Namespace
