' A text box control, derived from usrTextBoxLinked with its link type set to File, adds a "..."
' button that opens a file dialog and writes the chosen path into Text. Binding to a custom-entity
' field starts in the EntityManager setter and in the CurrentItemChanged event of
' EntityBindingSource. Both run RefreshUI, which looks up the field named by ACTField once and
' then applies its settings through SetAttributes, or hides the control when no field matches.
' When focus leaves the control on a frmSubEntityItemEditGallanex form, the field's empty rule is
' checked and an error icon is flagged. EntityName, ACTField, HostFramework and EntityDescriptor
' should be set before EntityManager, because that setter starts the lookup.
Imports Gallanex.Common.Utilities

Namespace CustomControls

<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class FilePickerGallanex
    Inherits Gallanex.Common.Classes.CustomControls.usrTextBoxLinked


#Region "Variables and Properties"
    ''' <summary>
    ''' Holds the descriptor that RefreshUI resolves from ACTField. Once it is non-Nothing it also
    ''' acts as a done flag, so every later RefreshUI call exits at its first check. The lost-focus
    ''' validation passes it to the database descriptor lookup.
    ''' </summary>
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap
    Private _HostFramework As Act.Framework.ActFramework
    Private _ACTField As String = String.Empty
    Private _ACTBindable As Boolean = True
    Private _isEnabled As Boolean = True
    Private _isVisible As Boolean = True
    ''' <summary>
    ''' Set by the attach prompt in the button handler: True when the user chooses to attach only a
    ''' shortcut, False for the whole file. It is left unchanged when ACTAskToLink is False.
    ''' </summary>
    Private _isLinked As Boolean = False
    Private _isNew As Boolean = False
    ''' <summary>
    ''' When True, each successful file pick asks whether to attach a shortcut or the whole file
    ''' before the path is stored.
    ''' </summary>
    Private _ACTAskToLink As Boolean = False
    Private _tooltip As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _ACTSecurity As String = String.Empty
    Private _CodeSnippet As String = String.Empty
    ''' <summary>
    ''' Starting folder for the file dialog, used only while the box is empty.
    ''' </summary>
    Private _defaultPath As String = String.Empty

    ''' <summary>
    ''' The "..." button placed inside the text box; its Click handler opens the file dialog.
    ''' </summary>
    Friend WithEvents btn As New System.Windows.Forms.Button


#Region "Properties"
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return _ACTFieldDescriptor
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = Value
        End Set
    End Property


    ''' <summary>
    ''' Override the main host framework.
    ''' </summary>
    ''' <value>The act framework.</value>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property HostFramework() As Act.Framework.ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
            ' Clearing the framework also detaches the CurrentItemChanged handler, so an entity
            ' change can no longer trigger RefreshUI without a framework. The binding source
            ' itself stays assigned.
            If value Is Nothing And _EntityBindingSource Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
        End Set
    End Property

    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal Value As String)
            _EntityName = Value
        End Set
    End Property


    ''' <summary>
    ''' Entity Descriptor
    ''' </summary>
    ''' <value>The entity descriptor.</value>
    <System.ComponentModel.Browsable(True)> _
    Public Overloads Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityDescriptor)
            _EntityDescriptor = Value
        End Set
    End Property
    ''' <summary>
    ''' Entity Manager
    ''' </summary>
    ''' <value>The entity manager.</value>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = Value
            ' Setting the manager triggers the field lookup. For EntityName "CONTACT", RefreshUI
            ' runs even when Value is Nothing: with ACTField empty that does nothing, otherwise
            ' RefreshUI raises and logs its blank-manager error. For any other entity, a Nothing
            ' manager skips the refresh.
            Select Case EntityName
                Case "CONTACT"
                    Me.RefreshUI(Nothing)
                Case Else
                    If Value Is Nothing = False Then
                        Me.RefreshUI(Nothing)
                    End If
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Entity info for this tab.
    ''' </summary>
    ''' <value>The entity binding source.</value>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal Value As BindingSource)
            ' The old source is unhooked before the switch so it can no longer refresh this
            ' control.
            If _EntityBindingSource Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = Value
            If Value Is Nothing = False Then
                ' Removing before adding keeps a single subscription even if the same source is
                ' assigned twice, so one item change causes one RefreshUI call.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            Else
                If _EntityBindingSource Is Nothing = False Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Sub entities hana in a entity list
    ''' </summary>
    ''' <value>The entity list.</value>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal Value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Reads straight through to EntityDescriptor, so that property must be set before this
            ' one is read.
            Return EntityDescriptor.DisplayName
        End Get
    End Property


    ''' <summary>
    ''' Icon for this elment
    ''' </summary>
    ''' <value>The entity icon.</value>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal Value As System.Drawing.Icon)
            _EntityIcon = Value
        End Set
    End Property

    ''' <summary>
    ''' Bitmap image for this control/item
    ''' </summary>
    ''' <value>The entity bit map.</value>
    <System.ComponentModel.Browsable(False)> _
    Public Overloads Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal Value As System.Drawing.Bitmap)
            _EntityBitMap = Value
        End Set
    End Property

    ''' <summary>
    ''' This type of control.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            ' Always returns the enum value 1 cast to FieldDataType; there is no setter.
            Return CType(1, Act.Framework.Database.FieldDataType)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.DefaultValue(True)> _
    <System.ComponentModel.Description("Can the end-user remove this control from the form.")> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            Me._ACTisRemovable = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Description("Set the ACT! field ")> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            Me._ACTField = value
        End Set
    End Property

    <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")> _
    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("ACT!")> _
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)
            Me._ACTSecurity = value
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Description("Open the code editor.")> _
    <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
    <System.ComponentModel.Browsable(True)> _
    Public Property CodeSnippet() As String
        Get
            Return Me._CodeSnippet
        End Get
        Set(ByVal value As String)
            Me._CodeSnippet = value
        End Set
    End Property


#Region "Gallanex"

    <System.ComponentModel.Description("Is this Bindable ")> _
    <System.ComponentModel.Browsable(False)> _
    Public Property ACTBindable() As Boolean
        Get
            Return _ACTBindable
        End Get
        Set(ByVal Value As Boolean)
            _ACTBindable = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName()
        Get
            ' Fixed name "Text"; the picked path is kept in the Text property.
            Return "Text"
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return _isEnabled
        End Get
        Set(ByVal value As Boolean)
            _isEnabled = value
            ' Disabling copies the parent's back colour, so the control must have a Parent by then
            ' or the setter throws; enabling paints it white. Only the colour and the flag change
            ' here, not the Enabled property.
            If value = False Then
                Me.BackColor = Me.Parent.BackColor
            Else
                Me.BackColor = Color.White
            End If
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property isLinked() As Boolean
        Get
            Return _isLinked
        End Get
        Set(ByVal value As Boolean)
            _isLinked = value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property isNew() As Boolean
        Get
            Return _isNew
        End Get
        Set(ByVal value As Boolean)
            _isNew = value
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.DefaultValue(False)> _
    <System.ComponentModel.Browsable(True)> _
    Public Property ACTAskToLink() As Boolean
        Get
            Return _ACTAskToLink
        End Get
        Set(ByVal value As Boolean)
            _ACTAskToLink = value
        End Set
    End Property

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value

            Me.Invalidate()
        End Set
    End Property

    Private imgNotEnabled As System.Drawing.Bitmap = Nothing
    Private imgNotVisible As System.Drawing.Bitmap = Nothing

    <System.ComponentModel.Category("Custom")> _
    <System.ComponentModel.Browsable(True)> _
    Public Property DefaultPath() As String
        Get
            Return _defaultPath
        End Get
        Set(ByVal value As String)
            _defaultPath = value

        End Set
    End Property


#End Region

#End Region

#End Region

#Region "New"
    Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
    Private _ErrorProvider As ErrorProvider

    Public Sub New()
        ' Tells the usrTextBoxLinked base that this control's value is a file path.
        MyBase.LinkType = usrTextBoxLinked.LinkTypes.File
        'Setting button properites.
        btn.Text = "..."
        ' The button is sized from the control's height at construction, so a height of 20 gives
        ' an 18 by 18 button. Later resizes move it but never resize it.
        btn.Size = New System.Drawing.Size(Me.Height - 2, Me.Height - 2)
        Me.Controls.Add(btn)
        ' Pins the button 3 pixels in from the right edge and one pixel above the top;
        ' MyBase_Resize repeats this calculation.
        btn.Location = New Point(Me.Width - btn.Width - 3, -1)
        btn.Visible = True

        btn.BringToFront()

        If Me.DesignMode Then

        Else
            AddHandler btn.Click, AddressOf TextBoxFilePicker_ButtonClick
        End If

        ' The icon sits at the middle right of the control and blinks once per second for as long
        ' as an error message is set. The lost-focus handler sets and clears that message.
        _ErrorProvider = New ErrorProvider
        _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        _ErrorProvider.BlinkRate = 1000
        _ErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
    End Sub
    ''' <summary>
    ''' Opens a file dialog and copies the chosen path into Text. Cancelling leaves Text as it was.
    ''' Any exception thrown while preparing or showing the dialog is written to the log instead of
    ''' reaching the caller.
    ''' </summary>
    Private Sub TextBoxFilePicker_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim FilePick As New System.Windows.Forms.OpenFileDialog
            ' An empty box starts the dialog in DefaultPath; otherwise it starts from the folder of
            ' the current value.
            If Me.Text = String.Empty Then
                FilePick.InitialDirectory = Me.DefaultPath
            Else
                FilePick.InitialDirectory = System.IO.Path.GetDirectoryName(Me.Text)
            End If
            If FilePick.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The prompt only sets isLinked; the path is stored the same way for both answers.
                ' Yes marks a shortcut (isLinked True), and any other answer marks the whole file.
                If Me.ACTAskToLink = True Then
                    Dim IntResult As Integer
                    Dim strCaption As String
                    Dim strMsg As String
                    strMsg = "Do you want to attach the shortcut?" & vbCr
                    strMsg = strMsg & vbCr
                    strMsg = strMsg & "YES = Attaches the shortcut of the file." & Chr(13)
                    strMsg = strMsg & "NO = Attaches the entire file."
                    strCaption = "Attach"
                    IntResult = System.Windows.Forms.MessageBox.Show(strMsg, strCaption, _
                      System.Windows.Forms.MessageBoxButtons.YesNo, _
                      System.Windows.Forms.MessageBoxIcon.Question, _
                      System.Windows.Forms.MessageBoxDefaultButton.Button1)

                    If IntResult = DialogResult.Yes Then
                        Me.isLinked = True
                    Else
                        Me.isLinked = False
                    End If
                End If
                ' A path longer than MaxLength is rejected, not cut: with MaxLength 50, a
                ' 60-character path shows the message and Text keeps its previous value.
                If FilePick.FileName.Length > Me.MaxLength Then
                    System.Windows.Forms.MessageBox.Show("This field does not support more then " & Me.MaxLength.ToString & " characters. Please make the field length larger.", "File Picker", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Me.Text = FilePick.FileName
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "TextBoxFilePicker_ButtonClick")
        End Try
    End Sub

    ''' <summary>
    ''' Runs its check only when the control sits on a frmSubEntityItemEditGallanex form; elsewhere
    ''' losing focus does nothing.
    ''' </summary>
    Private Sub FilePickerGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Try
            If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanex Then

                ' The old message is cleared first, so a value that now passes shows no icon.
                _ErrorProvider.SetError(Me, String.Empty)

                ' The database field descriptor is looked up once and cached for later focus
                ' changes. If the lookup returns Nothing, no check is done and it is tried again
                ' on the next focus loss.
                If _CustomFieldDescriptor Is Nothing Then
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If

                If _CustomFieldDescriptor Is Nothing = False Then
                    ' Whitespace counts as empty: a Text of "   " trims to "" and, when the field
                    ' disallows empty values, sets the message.
                    If _CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim = "" Then
                        _ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "DropDownListGallanex_LostFocus")
        End Try
    End Sub
#End Region

#Region "Events"
    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Custom Functions"

    Public Sub MyBase_Resize() Handles Me.Resize
        ' Keeps the button pinned right as the width changes: with Width 200 and an 18-pixel
        ' button it sits at x = 179.
        btn.Location = New Point(Me.Width - btn.Width - 3, -1)
    End Sub


    Private Sub SetVisibleControls()

    End Sub

#End Region

#Region "Refresh UI"

    ''' <summary>
    ''' When the data changes then refresh it.
    ''' </summary>
    ''' <param name="sender">The sender.</param>
    ''' <param name="e">The <see cref="System.EventArgs" /> instance containing the event data.</param>
    Private Sub EntityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Invoked by the binding source's CurrentItemChanged and forwards that source as sender.
        Me.RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' Resolves ACTField to a field descriptor through EntityManager, at most once successfully,
    ''' then configures or hides the control from the result. All errors, including the
    ''' blank-manager one raised here, are caught and logged together with the ACTField value.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As System.Object)
        Try
            'We have run this already
            If Not Me.ACTFieldDescriptor Is Nothing Then
                Exit Sub
            End If

            ' With no manager, an empty ACTField means the picker is unbound and nothing happens.
            ' A non-empty ACTField raises an error that the Catch below logs.
            If Me.EntityManager Is Nothing Then    'when execution reaches this portion fieldname is always code so, we need to get the entity ready to find field.
                If Me.ACTField = String.Empty Then 'don't throw an error if File Picker is not used.
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            Else
                ' A successful lookup is stored, so later calls stop at the check above. A failed
                ' lookup leaves it Nothing, so the next refresh tries again.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                If Not ACTFieldDescriptor Is Nothing Then
                    ' Applies the field's settings to this control through SetAttributes, together
                    ' with the framework, manager and entity descriptor.
                    SetAttributes.ByFieldDescriptor(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, Me.EntityDescriptor)

                    'Setting Controls Icons
                    SetVisibleControls()
                Else
                    'hides the activity screen on activity form, when spellchecker is upgraded 
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        'hide the unwanted
                        Me.Enabled = False
                        ' Field names beginning "ACTIVITY " or "TBL_ACTIVITY " stay visible and
                        ' enabled even when no descriptor is found. Any other unmatched field
                        ' hides and disables the control.
                        Me.Visible = False
                    End If

                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try
    End Sub

#End Region


End Class

End Namespace
