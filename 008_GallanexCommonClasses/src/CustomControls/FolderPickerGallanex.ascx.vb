' A text box control, derived from usrTextBoxLinked with its link type set to Folder, has a "..."
' button that opens a folder browser and writes the chosen folder path into Text. Binding runs
' through the EntityManager setter and the CurrentItemChanged event of EntityBindingSource, both
' of which call RefreshUI. RefreshUI looks up the field named by ACTField once and applies its
' attributes through SetAttributes, or hides the control when no field is found. When focus leaves
' the control on a frmSubEntityItemEditGallanex form, the field's empty rule is checked and an
' error icon may be shown. Because the EntityManager setter starts the lookup, EntityName,
' ACTField, HostFramework and EntityDescriptor need to be set first.
Imports Gallanex.Common.Utilities

Namespace CustomControls
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))> _
Public Class FolderPickerGallanex
    Inherits usrTextBoxLinked


#Region "Variables and Properties"
    ''' <summary>
    ''' Filled by RefreshUI on a successful lookup. While it holds a value, RefreshUI returns at
    ''' once, and the lost-focus check uses it to find the database field.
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
    Private _tooltip As String = String.Empty
    ''' <summary>
    ''' Folder the browser opens on when the box is empty.
    ''' </summary>
    Private _defaultPath As String = String.Empty
    Private _ACTisRemovable As Boolean = True
    Private _ACTFieldType As Act.Framework.Database.FieldDataType
    Private _ACTSecurity As String = String.Empty

    ''' <summary>
    ''' Button drawn inside the text box; clicking it runs the folder browser.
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
            ' A Nothing framework unhooks the binding source's change event, so no further
            ' RefreshUI calls come from it. The source reference is kept.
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
            ' Assigning the manager starts the field lookup. Under "CONTACT" the lookup runs even
            ' for Nothing: it ends silently when ACTField is empty and otherwise logs RefreshUI's
            ' blank-manager error. Other entities skip it when Value is Nothing.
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
            ' Detaching from the previous source first stops it from refreshing this control after
            ' it has been replaced.
            If _EntityBindingSource Is Nothing = False Then
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End If
            _EntityBindingSource = Value
            If Value Is Nothing = False Then
                ' The remove-then-add pair keeps a single handler even when the same source is
                ' assigned again, so each item change refreshes once.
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
            ' Dereferences EntityDescriptor directly, so that property must be assigned before
            ' this one is read.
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
            ' Always yields the enum value 1; there is no setter.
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
            If value = False Then
                ' Turning isEnabled off takes the parent's colour, which needs Parent to be set;
                ' turning it on paints white. Only the colour and the flag change, not Enabled.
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

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property Tooltip() As String
        Get
            Return _tooltip
        End Get
        Set(ByVal value As String)
            _tooltip = value

            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.Browsable(True)> _
    <System.ComponentModel.Category("Custom")> _
    Public Property DefaultPath() As String
        Get
            Return _defaultPath
        End Get
        Set(ByVal value As String)
            _defaultPath = value
        End Set
    End Property

    Private imgNotEnabled As System.Drawing.Bitmap = Nothing
    Private imgNotVisible As System.Drawing.Bitmap = Nothing

#End Region

#End Region

#Region "New"
    Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
    Private _ErrorProvider As ErrorProvider

    Public Sub New()
        'Setting link type to Folder, for usrTextBoxLinked
        MyBase.LinkType = usrTextBoxLinked.LinkTypes.Folder

        'Setting button properites.
        btn.Text = "..."
        ' The button size comes from the height at construction: a 24-pixel-high control gets a 22
        ' by 22 button, and it is not resized afterwards.
        btn.Size = New System.Drawing.Size(Me.Height - 2, Me.Height - 2)
        Me.Controls.Add(btn)
        ' Puts the button 3 pixels from the right edge and one pixel above the top; the Resize
        ' handler reapplies this.
        btn.Location = New Point(Me.Width - btn.Width - 3, -1)
        btn.Visible = True

        btn.BringToFront()

        If Me.DesignMode Then

        Else
            AddHandler btn.Click, AddressOf TextBoxFOlderPicker_ButtonClick
        End If

        ' The error icon is placed middle-right and blinks every 1000 milliseconds whenever the
        ' lost-focus check has set a message.
        _ErrorProvider = New ErrorProvider
        _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        _ErrorProvider.BlinkRate = 1000
        _ErrorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.AlwaysBlink
    End Sub

    ''' <summary>
    ''' Shows a folder browser and copies the chosen folder into Text. Cancel keeps Text, the Using
    ''' block disposes the dialog, and any exception is logged instead of propagated.
    ''' </summary>
    Private Sub TextBoxFOlderPicker_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Using FolderPick As New System.Windows.Forms.FolderBrowserDialog

            If Me.Text = String.Empty Then
                FolderPick.SelectedPath = Me.DefaultPath
            Else
                ' Unlike the file picker, the current Text is passed as the starting folder as it
                ' is, without taking a parent directory.
                FolderPick.SelectedPath = Me.Text
            End If
            If FolderPick.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Overlong selections are refused, not truncated: a 40-character folder against a
                ' MaxLength of 32 shows the message and leaves Text unchanged.
                If FolderPick.SelectedPath.Length > Me.MaxLength Then
                    System.Windows.Forms.MessageBox.Show("This field does not support more then " & Me.MaxLength.ToString & " characters. Please make the field length larger.", "Folder Picker", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Me.Text = FolderPick.SelectedPath
                End If
            End If
            End Using
        Catch ex As Exception
            LogError.Write(ex, "TextBoxFolderPicker_ButtonClick")
        End Try
    End Sub
    Private Sub FolderPickerGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Try
            ' Validation happens only on a frmSubEntityItemEditGallanex form; on other forms
            ' losing focus has no effect.
            If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanex Then

                ' Clearing first means a value that has become valid loses its icon.
                _ErrorProvider.SetError(Me, String.Empty)

                ' The database field descriptor is resolved on the first focus loss and reused
                ' after that. A Nothing result skips the check and is retried next time.
                If _CustomFieldDescriptor Is Nothing Then
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If

                If _CustomFieldDescriptor Is Nothing = False Then
                    ' Text made only of spaces is treated as empty, so "  " triggers the message
                    ' when the field does not allow empty values.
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
        ' Re-pins the button to the right edge on every resize: Width 150 with a 22-pixel button
        ' gives x = 125.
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
        ' Handler for CurrentItemChanged on the bound source; it forwards to RefreshUI.
        Me.RefreshUI(sender)
    End Sub

    ''' <summary>
    ''' Maps ACTField to a field descriptor through EntityManager until one lookup succeeds, then
    ''' configures the control from it or hides it. Every exception, including the one raised for a
    ''' missing manager, is logged with ACTField.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As System.Object)
        Try
            'We have run this already
            If Not Me.ACTFieldDescriptor Is Nothing Then
                Exit Sub
            End If

            ' No manager and no ACTField means an unbound picker and no work. A named field
            ' without a manager raises an error for the Catch to log.
            If Me.EntityManager Is Nothing Then    'when execution reaches this portion fieldname is always code so, we need to get the entity ready to find field.
                If Me.ACTField = String.Empty Then 'don't throw an error if Folder Picker is not used.
                Else
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
            Else
                ' A found descriptor is kept, so the guard above short-circuits later refreshes;
                ' Nothing leaves the lookup to be retried.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)

                If Not ACTFieldDescriptor Is Nothing Then
                    ' Pushes the field's settings onto this control through SetAttributes.
                    SetAttributes.ByFieldDescriptor(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, Me.EntityDescriptor)
                    SetVisibleControls()
                Else
                    'hides the activity screen on activity form, when spellchecker is upgraded 
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        'hide the unwanted
                        Me.Enabled = False
                        ' Unknown fields hide and disable the control, except names starting with
                        ' "ACTIVITY " or "TBL_ACTIVITY ", which stay as they are.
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
