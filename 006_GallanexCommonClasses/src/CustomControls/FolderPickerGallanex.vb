' A folder-path text box: its "..." button opens a folder browser and writes the chosen path into
' Text. Assigning EntityManager, or a CurrentItemChanged event on the attached BindingSource, runs
' RefreshUI. RefreshUI resolves ACTField as an alias through the entity manager, but only while no
' field descriptor is held. It then passes the result to SetAttributes.ei, or hides and disables
' the control when the alias is unknown. Because assigning EntityManager triggers the lookup at
' once, EntityName and ACTField need to be set before it. On the sub-entity edit form, losing
' focus checks whether a required field has been left empty.
Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework.CustomEntities

Namespace CustomControls
    <ToolboxBitmap(GetType(TextBox))> _
    Public Class FolderPickerGallanex
        Inherits usrTextBoxLinked
        ''' <summary>
        ''' Once this is non-null, RefreshUI returns at its first line, so the alias lookup happens
        ''' at most once. Setting it back to Nothing allows a fresh lookup on the next refresh.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        Private _EntityName As String
        Private _EntityDescriptor As CustomEntityDescriptor
        Private _EntityBindingSource As BindingSource
        ''' <summary>
        ''' RefreshUI uses this manager to resolve ACTField into ACTFieldDescriptor, and passes it
        ''' on to SetAttributes.ei.
        ''' </summary>
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Private _EntityIcon As Icon
        Private _EntityBitMap As Bitmap
        Private _HostFramework As Act.Framework.ActFramework

        Private _ACTField As String
        Private _ACTBindable As Boolean
        Private _isEnabled As Boolean
        Private _isVisible As Boolean
        Private _tooltip As String
        Private _defaultPath As String
        Private _ACTisRemovable As Boolean
        Private _ACTFieldType As Act.Framework.Database.FieldDataType
        Private _ACTSecurity As String
        Friend WithEvents btn As New Gallanex.Common.UI.ImpactControls.iButton
        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing

        ''' <summary>
        ''' Filled lazily on the first LostFocus that resolves it, and reused after that. Nothing
        ''' here resets it when the entity or field changes.
        ''' </summary>
        Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor
        Private _ErrorProvider As ErrorProvider

        <Browsable(False)> Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property
        <Browsable(False)> Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                _HostFramework = value
                ' Clearing the framework only detaches the item-changed handler. The binding
                ' source stays assigned, so refreshes stop until EntityBindingSource is assigned
                ' again.
                If value Is Nothing And _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            End Set
        End Property
        <Browsable(True), Category("ACT!"), TypeConverter(GetType(ACTTableTypeConverterWithEntity))> Public Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property
        <Browsable(True)> Public Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property
        <Browsable(False)> Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value

                ' For "CONTACT", RefreshUI runs even when the new manager is Nothing. For example,
                ' with a Nothing manager and ACTField "X", RefreshUI throws its blank-manager
                ' exception, catches it and logs it, and the control stays as it was.
                Select Case EntityName
                    Case "CONTACT"
                        RefreshUI(Nothing)
                        Exit Property
                    Case Else
                End Select

                ' For every other entity, a Nothing manager is stored without any refresh.
                If value IsNot Nothing Then RefreshUI(Nothing) Else Exit Property

            End Set
        End Property
        <Browsable(False)> Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Detach from the previous source first, so its item changes no longer drive
                ' RefreshUI once it is replaced.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value
                If value IsNot Nothing Then
                    ' Removing a handler that is not attached does nothing, so removing before
                    ' adding keeps exactly one subscription on the new source.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        <Browsable(False)> Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        <Browsable(False)> Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Requires EntityDescriptor to be set. Reading this while it is Nothing raises
                ' NullReferenceException.
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property
        <Browsable(False)> Public Property EntityIcon() As Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Icon)
                _EntityIcon = value
            End Set
        End Property
        <Browsable(False)> Public Property EntityBitMap() As Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        <Browsable(False)> Public ReadOnly Property ACTFieldType() As Act.Framework.Database.FieldDataType
            Get
                ' Reports Text for every field, whatever ACTField names.
                Return Act.Framework.Database.FieldDataType.Text
            End Get
        End Property
        <Category("ACT!"), Browsable(True), Description("Set the ACT! field "), TypeConverter(GetType(ACTCustomTableFieldList))> Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property
        <Category("ACT!"), Browsable(True), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property
        <Browsable(False), Description("Is this Bindable ")> Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property
        <Browsable(False)> Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' The value of this control is carried by its Text property.
                Return ("Text")
            End Get
        End Property
        <Browsable(False)> Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Disabling copies the parent's back colour, so the control needs a Parent before
                ' this is set to False. Enabling always restores white.
                If value = False Then Me.BackColor = Me.Parent.BackColor Else Me.BackColor = Color.White
                Me.Invalidate()
            End Set
        End Property
        <Browsable(False)> Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property
        <Browsable(True), Category("Custom")> Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property
        <Browsable(True), Category("Custom")> Public Property DefaultPath() As String
            Get
                Return _defaultPath
            End Get
            Set(ByVal value As String)
                _defaultPath = value
            End Set
        End Property

        ''' <summary>
        ''' Sets the defaults and makes the linked text box treat its contents as a folder.
        ''' </summary>
        Public Sub New()
            _EntityName = String.Empty
            _ACTField = String.Empty
            _ACTBindable = True
            _isEnabled = True
            _isVisible = True
            _tooltip = String.Empty
            _defaultPath = String.Empty
            _ACTisRemovable = True
            _ACTSecurity = String.Empty
            LinkType = usrTextBoxLinked.LinkTypes.Folder

            'Button
            btn.Text = "..."
            ' The button is sized once, from the height at construction. For Height 20 it is
            ' 18×18, placed at x = Width − 21 and y = −1. Resize later moves it but never resizes
            ' it.
            btn.Size = New Size(Me.Height - 2, Me.Height - 2)
            Me.Controls.Add(btn)
            btn.Location = New Point(Me.Width - btn.Width - 3, -1)
            btn.Visible = True
            btn.BringToFront()
            If Not Me.DesignMode Then AddHandler btn.Click, AddressOf TextBoxFOlderPicker_ButtonClick

            ' Each control owns its own ErrorProvider, which puts the icon at the middle right and
            ' blinks it continuously once a second.
            Me._ErrorProvider = New ErrorProvider
            With Me._ErrorProvider
                .SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
                .BlinkRate = 1000
                .BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End With
        End Sub

        Private Sub TextBoxFOlderPicker_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
            Try
                Using FBD As New FolderBrowserDialog
                ' The dialog opens at the current path, or at DefaultPath when the box is empty.
                ' Cancelling leaves Text untouched.
                If Me.Text = String.Empty Then FBD.SelectedPath = DefaultPath Else FBD.SelectedPath = Me.Text
                If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Me.Text = FBD.SelectedPath
                End If
                End Using
            Catch ex As Exception
                ' Dialog failures are logged and not raised to the caller.
                LogError.Write(ex, "TextBoxFolderPicker_ButtonClick")
            End Try
        End Sub
        ''' <summary>
        ''' Runs only on frmSubEntityItemEditGallanex. The error is cleared first, so the icon goes
        ''' away once the field is filled.
        ''' </summary>
        Private Sub FolderPickerGallanex_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LostFocus
            Try
                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                    Me._ErrorProvider.SetError(Me, String.Empty)
                    ' Resolved from the framework, the entity descriptor and the field descriptor
                    ' on the first focus loss, then cached. If it stays Nothing, no required-field
                    ' check runs.
                    If Me._CustomFieldDescriptor Is Nothing Then Me._CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework,
                        Me.EntityDescriptor, Me.ACTFieldDescriptor)

                    If Me._CustomFieldDescriptor IsNot Nothing Then
                        ' Whitespace counts as empty: "   " trims to "" and is flagged when the
                        ' field does not allow empty values.
                        If Me._CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim = "" Then
                            Me._ErrorProvider.SetError(Me, "Field can not be empty.")
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try

        End Sub
        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        Public Sub MyBase_Resize() Handles Me.Resize
            ' Keeps the button 3 px from the right edge after every resize.
            btn.Location = New Point(Me.Width - btn.Width - 3, -1)
        End Sub
        Private Sub SetVisibleControls()

        End Sub

        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            RefreshUI(sender)
        End Sub
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' An already resolved descriptor means later item changes do no further work here.
                If Me.ACTFieldDescriptor IsNot Nothing Then Exit Sub
                If Me.EntityManager Is Nothing Then
                    ' An unbound control (blank ACTField) with no manager is left alone. A named
                    ' field with no manager throws, and the catch below logs the exception instead
                    ' of raising it.
                    If Me.ACTField = String.Empty Then Exit Sub Else Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
                If Me.ACTFieldDescriptor IsNot Nothing Then
                    SetAttributes.ei(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                    Me.SetVisibleControls()

                Else
                    ' An alias that cannot be resolved hides and disables the control. Names that
                    ' begin with "ACTIVITY " or "TBL_ACTIVITY " (trailing space included) are the
                    ' exception: "ACTIVITY Regarding", for example, stays visible and enabled.
                    If Me.ACTField.StartsWith("ACTIVITY ") = False And
                            Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub
    End Class
End Namespace
