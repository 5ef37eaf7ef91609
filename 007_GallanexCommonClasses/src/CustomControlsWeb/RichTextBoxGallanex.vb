' A web rich-text editor built on usrRTFEditorWeb, with the same entity-field binding as the
' picture box: setting EntityManager, or a CurrentItemChanged event from EntityBindingSource, runs
' RefreshUI, which resolves ACTField to a cached descriptor or hides the control. Size, Location
' and Font turn Windows-style strings into inline CSS; this version accepts values with or without
' "px" and disposes the parsed font. Text reaches the inner RichTextBox1 through TextRTF, which
' sends input beginning with "{\rtf" to the base Rtf property and any other input to plain Text.
' BackColor and BackGroundTransparent both read and write RichTextBox1.BackColor.
Imports System.ComponentModel
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities

Namespace CustomControlsWeb
<ToolboxBitmap(GetType(RichTextBox))> _
Partial Public Class RichTextBoxGallanex
    Inherits usrRTFEditorWeb

    ''' <summary>
    ''' Size as used in web classes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property Size() As String
        Get
            ' Returns the CSS entries as stored, units included. An unset entry contributes an
            ' empty part, so only a Height of "150px" reads as ", 150px".
            Return Style.Item("Width") & ", " & Style.Item("Height")
        End Get
        Set(ByVal value As String)
            ' Input is "width, height": "300, 150" or "300px, 150px" gives Width 300px and Height
            ' 150px, so the getter's text can be written back. Only the height part is trimmed. A
            ' missing comma throws ArgumentOutOfRangeException after Height is already written,
            ' and Nothing throws NullReferenceException.
            Style.Item("Height") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
            ' Leading spaces before the width survive, because only the height part is trimmed.
            Style.Item("Width") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
        End Set
    End Property
    ''' <summary>
    ''' Set location as used in web classes
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property Location() As String
        Get
            ' Like the Size getter, this returns the stored text with units, which the setter
            ' below accepts again.
            Return Style.Item("Left") & ", " & Style.Item("Top")
        End Get
        Set(ByVal value As String)
            ' Input is "left, top": "8, 64" or "8px, 64px" gives Left 8px and Top 64px. A comma is
            ' required, as in Size.
            Style.Item("Top") = value.Substring(value.IndexOf(",") + 1).Trim.Replace("px", "") & "px"
            ' Left is written after Top, so when the comma is missing Top has already changed
            ' before the exception.
            Style.Item("Left") = value.Substring(0, value.IndexOf(",")).Replace("px", "") & "px"
        End Set
    End Property
    ''' <summary>
    ''' Set font as used in web classes, math should be done to the numbers
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property Font() As String
        Get
            ' Returns the exact string last given to the setter, kept in ViewState across
            ' postbacks; Nothing until a font has been set.
            Return CStr(ViewState("Font"))
        End Get
        Set(ByVal value As String)
            Dim f As System.Drawing.Font
            Dim converter As System.ComponentModel.TypeConverter
            converter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(System.Drawing.Font))
            ' Parsed with the current UI culture, for example "Arial, 9pt, style=Bold". A parse
            ' failure throws before ViewState or any style entry changes.
            f = CType(converter.ConvertFromString(Nothing, System.Globalization.CultureInfo.CurrentUICulture, value), System.Drawing.Font)
            ' Saved as soon as parsing succeeds, before the CSS entries are written.
            ViewState("Font") = value

            Style.Item("font-family") = f.Name
            ' InvariantCulture keeps the decimal point, so 8.25 always becomes "8.25pt".
            Style.Item("font-size") = f.Size.ToString(System.Globalization.CultureInfo.InvariantCulture) & "pt"

            ' Entries the new font lacks are removed, so a later font without bold, italic or a
            ' line style drops the earlier CSS value.
            If f.Bold Then Style.Item("font-weight") = "700" Else Style.Remove("font-weight")

            If f.Italic Then Style.Item("font-style") = "italic" Else Style.Remove("font-style")
            ' Underline sets text-decoration outright, so a leftover line style from an earlier
            ' font is either replaced or removed.
            If f.Underline Then Style.Item("text-decoration") = "underline" Else Style.Remove("text-decoration")
            ' A font that is both underlined and struck out keeps both line styles.
            If f.Strikeout Then Style.Item("text-decoration") = If(f.Underline, "underline line-through", "line-through")
            ' Only the font's properties are needed, so the Font object is disposed instead of
            ' kept.
            f.Dispose()
        End Set
    End Property
#Region "SelectFields"
    Private _SelectFields As Boolean = False
    Public Property SelectFields() As Boolean
        Get
            Return _SelectFields
        End Get
        Set(ByVal value As Boolean)
            _SelectFields = value
        End Set
    End Property
    Private _SelectFieldBracketLeft As String = "<"
    Public Property SelectFieldBracketLeft() As String
        Get
            Return _SelectFieldBracketLeft
        End Get
        Set(ByVal value As String)
            _SelectFieldBracketLeft = value
        End Set
    End Property
    Private _SelectFieldBracketRight As String = ">"
    Public Property SelectFieldBracketRight() As String
        Get
            Return _SelectFieldBracketRight
        End Get
        Set(ByVal value As String)
            _SelectFieldBracketRight = value
        End Set
    End Property
#End Region
#Region "Background Transparent"

    Public Overloads Overrides Property BackColor() As System.Drawing.Color
        Get
            ' The override passes straight through to the inner RichTextBox1, so the container's
            ' own background never changes.
            Return Me.RichTextBox1.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)

            Me.RichTextBox1.BackColor = value

        End Set
    End Property
    <System.ComponentModel.Browsable(True)> _
    Public Property BackGroundTransparent() As Boolean
        Get
            ' True only when the inner color equals Color.Transparent itself.
            Return If(Me.RichTextBox1.BackColor = System.Drawing.Color.Transparent, True, False)

        End Get
        Set(ByVal value As Boolean)
            If value Then
                Me.RichTextBox1.BackColor = System.Drawing.Color.Transparent
            Else
                ' Turning transparency off always gives white, not the color that was set before,
                ' so True then False loses a custom BackColor.
                Me.RichTextBox1.BackColor = System.Drawing.Color.White
            End If

        End Set
    End Property
#End Region

#Region "declarations"


    Private _EntityName As String = String.Empty
    Private imgNotEnabled As System.Drawing.Bitmap = Nothing
    Private imgNotVisible As System.Drawing.Bitmap = Nothing

#End Region

#Region "VisableControls"
    Private Sub SetVisibleControls()

    End Sub
#End Region

#Region "ACT! Specific Code"
    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Global.Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Global.Act.Framework.ActFramework)
            _HostFramework = value
        End Set
    End Property
    Private _HostFramework As Global.Act.Framework.ActFramework
    <System.ComponentModel.Browsable(True), typeconverter(GetType(ACTTableTypeConverterWithEntity)), Category("ACT!")> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As Global.Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As Global.Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    Private _EntityDescriptor As Global.Act.Framework.CustomEntities.CustomEntityDescriptor
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As Global.Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As Global.Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' Assigning a manager resolves the field immediately, so ACTField must be set first;
            ' assigning Nothing only clears the reference.
            If value IsNot Nothing Then RefreshUI(Nothing)
        End Set
    End Property
    Private _EntityManager As Global.Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource() As System.Windows.Forms.BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As System.Windows.Forms.BindingSource)
            If _EntityBindingSource IsNot Nothing Then
                ' Detaching the old source stops it from calling EntityChanged after it is
                ' replaced.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = value

            If value IsNot Nothing Then
                ' Removing before adding keeps exactly one subscription when the same source is
                ' assigned again.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            ElseIf _EntityBindingSource IsNot Nothing Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property
    Private _EntityBindingSource As System.Windows.Forms.BindingSource
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList() As Global.Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As Global.Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    Private _EntityList As Global.Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws NullReferenceException while EntityDescriptor is unset.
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
    Private _EntityIcon As System.Drawing.Icon
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property
    Private _EntityBitMap As System.Drawing.Bitmap
    Private _ACTField As String = String.Empty
    <System.ComponentModel.Description("Set the ACT! field to bind to"), _
    System.ComponentModel.Browsable(True), _
    Category("ACT!"), _
    typeconverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            _ACTField = value
        End Set
    End Property
    Private _ACTFieldDescriptor As Global.Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Private _ACTFieldType As Global.Act.Framework.Database.FieldDataType = CType(5, Global.Act.Framework.Database.FieldDataType)
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True

    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
    GetType(System.Drawing.Design.UITypeEditor)), _
    Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild")> _
    Public Property ACTSecurity() As String
        Get
            Return _ACTSecurity
        End Get
        Set(ByVal value As String)
            _ACTSecurity = value
        End Set
    End Property
    Private _ACTSecurity As String = String.Empty
    ''' <summary>
    ''' Set the field constraints of the underlying ACT! field.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As Global.Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Global.Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Global.Act.Framework.Database.FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As Global.Act.Framework.Database.FieldDataType)
            _ACTFieldType = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False), Category("ACT!"), Description("Is this control bindable to an ACT! field ")> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal value As Boolean)
            _ACTBindable = value
        End Set
    End Property

    ''' <summary>
    ''' Can the end-user delete this code from the form. 
    ''' i.e. False = Mandatory code like the contact name, can not be deleted.
    '''  True = Warning message about this being part of the ACT! default contact screen.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.DefaultValue(True)> _
    <Category("ACT!"), Description("Can the end-user remove this control from the form."), typeconverter(GetType(DesignerTypeConverter))> _
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTisRemovable() As String
        Get
            ' The Boolean field crosses a String property by implicit conversion: it reads as
            ' "True" or "False", and any other text given to the setter throws
            ' InvalidCastException.
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property
    ''' <summary>
    ''' The Entity Designer property already uses this to filter the list of field descriptors.
    ''' This property is included for compatability
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As Global.Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            ' Shares the cached descriptor behind ACTFieldDescriptor; values assigned here are
            ' ignored.
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As Global.Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            'Proc not needed
        End Set
    End Property
#End Region

#Region "ACT Bound Properites"
    <System.ComponentModel.Browsable(False)> _
   Public ReadOnly Property ACTPropertyName() As String
        Get
            ' Returns the fixed text "TextRTF", the name of the RTF property below.
            Return "TextRTF"
        End Get

    End Property
    Public Property IsReadOnly() As Boolean
        Get
            ' Read-only state lives only on the inner RichTextBox1.
            Return Me.RichTextBox1.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            Me.RichTextBox1.ReadOnly = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    Public Property TextASC() As String
        Get
            ' Returns the inner box's plain text without formatting codes.
            Return Me.RichTextBox1.Text
        End Get
        Set(ByVal value As String)
            ' Nothing leaves the current text untouched; an empty string clears the box.
            If value Is Nothing Then
            Else
                Me.RichTextBox1.Text = value
            End If
        End Set
    End Property
    <System.ComponentModel.Browsable(True)> _
    Public Property TextRTF() As String
        Get
            ' Reads the base control's Rtf, so text written as plain text by the setter comes back
            ' in RTF form.
            Return Me.Rtf
        End Get
        Set(ByVal value As String)
            ' In VB, = Nothing on a String is true both for Nothing and for "", so either one
            ' clears the box.
            If value = Nothing Then
                Me.RichTextBox1.Text = String.Empty
            Else
                'Test for RTF AND Or Rich Text
                If value.Length >= 5 Then
                    If Not value.Substring(0, 5) = "{\rtf" Then
                        Me.RichTextBox1.Text = value
                        Exit Property
                    End If
                Else
                    Me.RichTextBox1.Text = value 'to small to be RTF
                    Exit Property
                End If
                ' Only input that passed the prefix check reaches the RTF path.
                Me.Rtf = value

            End If

        End Set
    End Property


#Region "Paste"
    ''' <summary>
    ''' If the target is a rich text format box you must call this method instead.
    ''' Return boolean in the event of success
    ''' </summary>
    ''' <param name="SelectionStart">
    ''' Was a special behaviour decided upon for selection start= -1 ?
    ''' </param>
    ''' <param name="SelectionLength">
    ''' Was a special behaviour decided upon for selection length = -1 ?
    ''' </param>
    ''' <param name="SelectedText">only allowed to apply attributes to the end of the selection.
    ''' Should we provide support if Not(application.selectiontext.equals(The selectiontext))then during paste
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TextPaste(ByVal SelectionStart As Integer, ByVal SelectionLength As Integer, ByVal SelectedText As String) As Boolean

        ' The selection arguments do not affect the result: the call returns True unless an
        ' exception occurs, and any exception is rethrown to the caller.
        Try
            If SelectionStart = -1 Then

            Else

            End If
            If SelectionLength = -1 Then

            Else

            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Replace the current selection
    ''' </summary>
    ''' <remarks></remarks>
    Public Function TextSelected() As String

        Try


        Catch ex As Exception
            Throw ex
        End Try
        ' Always returns an empty string.
        Return String.Empty
    End Function
#End Region

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Only the flag is stored; unlike the picture box, no color, Enabled or Visible state
            ' changes here.
            _isEnabled = value

        End Set
    End Property
    Private _isEnabled As Boolean = True

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Stored only; the real Visible property is set separately, by RefreshUI.
            _isVisible = value

        End Set
    End Property
    Private _isVisible As Boolean = True
    Private _AcceptsTab As Boolean = True
    <System.ComponentModel.Browsable(True)> _
   Public Property AcceptsTab() As Boolean
        Get
            Return _AcceptsTab
        End Get
        Set(ByVal value As Boolean)
            _AcceptsTab = value

        End Set
    End Property
    Private _ShowToolbar As Boolean = True
    <System.ComponentModel.Browsable(True)> _
Public Property ShowToolbar() As Boolean
        Get
            Return _ShowToolbar
        End Get
        Set(ByVal value As Boolean)
            _ShowToolbar = value
        End Set
    End Property
    Private _tooltip As String = String.Empty
    <System.ComponentModel.Browsable(True), Category("ACT!")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value
        End Set
    End Property

#End Region

#Region "MyEventHandlers" 'use of xml contact object e.g. formating
    Protected Sub MyPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

#Region "Global Entity Changed"
    ''' <summary>
    ''' The same resolve-once logic as the picture box: after a descriptor is cached, later calls
    ''' from EntityChanged return at once.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try


            If ACTFieldDescriptor IsNot Nothing Then
                Exit Sub
            End If
            ' Caught by the handler below, so an unset manager is only logged.
            If EntityManager Is Nothing Then Throw New Exception("Entity Manager name can not be blank: RefreshUI")
            ' The descriptor comes from CustomSubEntity.GetFieldDescriptorByAlias, given ACTField
            ' and the manager.
            ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)

            If Me.ACTFieldDescriptor IsNot Nothing Then
                ' A resolved field passes the framework, this control, the descriptor and the
                ' manager to SetAttributes.bi.
                SetAttributes.bi(HostFramework, Me, ACTFieldDescriptor, EntityManager)
                SetVisibleControls()

            ElseIf Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                Me.Enabled = False 'Security or field is unbindable => can not see content
                Me.Visible = False
            End If

        Catch Ex As Exception

            ' Every failure is logged with the field name and never reaches the caller.
            LogError.Write(Ex, "RefreshUI: ACTFIELD:" & ACTField)
        End Try
    End Sub
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Forwards each CurrentItemChanged from the binding source; it has an effect only while no
        ' descriptor is cached.
        RefreshUI(sender)

    End Sub
#End Region
#End Region
#Region "Same as Windows control"
    Public Sub SetFont(ByVal font As System.Drawing.Font)

    End Sub
    Public Sub Print()

    End Sub
#End Region

End Class
End Namespace
