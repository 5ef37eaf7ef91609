' Makes a designer-placed text box, built on usrTextBoxLinked, that edits one field of a custom
' sub-entity chosen by its ACTField alias. Assigning EntityManager, or a CurrentItemChanged event
' on the assigned EntityBindingSource, runs RefreshUI. RefreshUI resolves ACTField to
' ACTFieldDescriptor once, then either passes it to SetAttributes.ck or hides and disables the
' control. Value converts between the box text and Nothing. SetErrorProvider flags a blank field
' that may not be empty, using the one error provider built in the constructor, and is called from
' Value and on focus loss.
Imports Gallanex.Common.Utilities
Imports System.ComponentModel.Design
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports DevExpress.XtraSpellChecker
Imports Act.Framework.Database

Namespace CustomControls
    <ToolboxBitmap(GetType(TextBox))>
    Public Class TextBoxLinkedGallanex
        Inherits usrTextBoxLinked

        ''' <summary>
        ''' Database-level descriptor for the bound field, looked up on the first SetErrorProvider
        ''' call that finds one and reused afterwards; a later change to ACTFieldDescriptor does not
        ''' refresh it.
        ''' </summary>
        Dim _CustomFieldDescriptor As Database.FieldDescriptor

        Dim _ErrorProvider As System.Windows.Forms.ErrorProvider

        ''' <summary>
        ''' Kept so the EntityChanged handler can be detached when the source is replaced or
        ''' HostFramework is cleared.
        ''' </summary>
        Private _EntityBindingSource As System.Windows.Forms.BindingSource
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _HostFramework As ActFramework
        Private _ACTisRemovable As Boolean = True
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

#Region "Properties"

        ''' <summary>
        ''' Names Text as the property holding this control's bound value; the numeric box reports
        ''' Value instead.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property ACTPropertyName As String

            Get
                Return "Text"
            End Get

        End Property


        ''' <summary>
        ''' Setting Nothing clears the box; any other value is stored through ToString, so the
        ''' number 42 reads back as the string "42".
        ''' </summary>
        Public Property Value
            Get
                ' An empty box gives Nothing rather than an empty text.
                If Me.Text <> String.Empty Then
                    Return Me.Text
                Else
                    Return Nothing
                End If

            End Get
            Set(newValue)
                Me.Text = If(newValue Is Nothing, String.Empty, newValue.ToString())

                ' The required-field lookup needs the host, the entity descriptor and the field
                ' descriptor, so until all three are set only the text changes.
                If Not Me.HostFramework Is Nothing And Not Me.EntityDescriptor Is Nothing And Not Me.ACTFieldDescriptor Is Nothing Then
                    SetErrorProvider()
                End If

            End Set
        End Property

        ''' <summary>
        ''' The required-field warning is refreshed only when the control sits on a
        ''' frmSubEntityItemEditGallanex form.
        ''' </summary>
        Private Sub TextBoxLinkedGallanex_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
            Try

                If TypeOf Me.FindForm Is frmSubEntityItemEditGallanex Then
                    SetErrorProvider()

                End If

            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds the warning from scratch: clearing it first lets a field that became non-blank
        ''' lose its icon, and the message is set again only when the field disallows empties and
        ''' the trimmed text is blank ("   " counts as blank). A failed lookup is logged and leaves
        ''' the warning cleared.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try

                Me._ErrorProvider.SetError(Me, String.Empty)

                ' If this lookup returns Nothing, no warning is shown and the lookup is tried
                ' again on the next call.
                If Me._CustomFieldDescriptor Is Nothing Then
                    Me._CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If

                If Not Me._CustomFieldDescriptor Is Nothing Then
                    If Me._CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim() = "" Then
                        Me._ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If


            Catch ex As Exception
                LogError.Write(ex, "TextBoxLinkedGallanex_SetErrorProvider")
            End Try
        End Sub
#End Region
        Private Sub SetVisibleControls()

        End Sub


        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(value As ActFramework)
                ' Clearing the host detaches EntityChanged but keeps the binding source; assigning
                ' a new host does not reattach the handler.
                _HostFramework = value
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property

        <Browsable(True), Category("ACT!")> <TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Property EntityName As String = String.Empty

        <Browsable(True)>
        Public Property EntityDescriptor As CustomEntities.CustomEntityDescriptor


        ''' <summary>
        ''' A non-null manager runs RefreshUI at once, so ACTField should already hold the alias;
        ''' once resolved, the field is never looked up again.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
            Get
                Return _EntityManager
            End Get
        End Property

        ''' <summary>
        ''' Moves the EntityChanged subscription from the old source to the new one; removing before
        ''' adding keeps a single subscription even when the same source is assigned twice.
        ''' </summary>
        <Browsable(False)>
        Public Property EntityBindingSource As System.Windows.Forms.BindingSource
            Set(value As System.Windows.Forms.BindingSource)
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = value
                If Not value Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If

            End Set
            Get
                Return _EntityBindingSource
            End Get


        End Property
        <Browsable(False)>
        Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)

        ''' <summary>
        ''' EntityDescriptor must be set before this is read.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property EntityDisplayName As String
            Get
                Return Me.EntityDescriptor.DisplayName

            End Get

        End Property

        <Browsable(False)>
        Public Property EntityIcon As Icon


        <Browsable(False)>
        Public Property EntityBitMap As Bitmap


        <Browsable(True), Category("ACT!"), Description("Set the ACT! field to bind to")> <TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField As String = String.Empty

        <Browsable(True), Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity As String = String.Empty

        <Browsable(False)>
        Public Property ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        <Browsable(False)>
        Public Property ACTFieldType As FieldDataType = FieldDataType.Memo

        <Category("Custom"), Browsable(True), DefaultValue(SpellCheckMode.AsYouType)>
        Public Property SpellCheckMode As SpellCheckMode = SpellCheckMode.AsYouType

        <Browsable(False), Description("Is this control bindable to an ACT! field ")> Public Property ACTBindable As Boolean = True

        ''' <summary>
        ''' Stored as a Boolean but exposed as a string: the getter gives "True" or "False" through
        ''' CStr, and CBool in the setter throws InvalidCastException for text that is not a Boolean
        ''' or a number.
        ''' </summary>
        <Browsable(False), Category("ACT!"), DefaultValue(True), Description("Can the end-user remove this control from the form."), TypeConverter(GetType(DesignerTypeConverter))>
        Public Property ACTisRemovable As String
            Get
                Return CStr(_ACTisRemovable)
            End Get
            Set(value As String)
                _ACTisRemovable = CBool(value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the backing field of ACTFieldDescriptor, so both properties read the same
        ''' descriptor; values assigned here are not stored.
        ''' </summary>
        <Browsable(False)>
        Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)
            End Set
        End Property

        Private imgNotEnabled As System.Drawing.Bitmap = Nothing
        Private imgNotVisible As System.Drawing.Bitmap = Nothing

        ''' <summary>
        ''' Only the colour changes: False copies the parent's background, which needs a parent
        ''' control, and True restores white; the Enabled property is left as it is.
        ''' </summary>
        <Browsable(False)>
        Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(value As Boolean)
                _isEnabled = value
                If Not value Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)>
        Public Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property
        <Category("Custom"), Browsable(True)>
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The error icon sits to the right of the box and, while a message is set, blinks
        ''' continuously with a 1000 ms rate.
        ''' </summary>
        Sub New()

            LinkType = LinkTypes.Email

            _ErrorProvider = New System.Windows.Forms.ErrorProvider()
            _ErrorProvider.SetIconAlignment(Me, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = Windows.Forms.ErrorBlinkStyle.AlwaysBlink
        End Sub


        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As System.Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Once a descriptor is stored, every later call returns at once, so item changes on the
        ''' binding source do not re-resolve the field. With no manager, an empty ACTField is simply
        ''' skipped, but a filled one raises an exception that the catch logs with the field name.
        ''' </summary>
        Private Sub RefreshUI(sender As Object)
            Try

                If Not ACTFieldDescriptor Is Nothing Then
                    Exit Sub

                End If

                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Exit Sub
                    End If
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If


                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                If Not ACTFieldDescriptor Is Nothing Then
                    SetAttributes.ck(Me.HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)

                    SetVisibleControls()

                Else
                    ' An unresolved field hides and disables the control unless its alias starts,
                    ' case-sensitively, with "ACTIVITY " or "TBL_ACTIVITY ": "ACTIVITY NOTES"
                    ' stays shown, while "NOTES" or "activity notes" is hidden.
                    If Not ACTField.StartsWith("ACTIVITY ") And Not ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False

                    End If

                End If

            Catch ex As Exception
                LogError.Write(ex, "RefreshUI: ACTFIELD:" + Me.ACTField)
            End Try
        End Sub

        Private Sub EntityChanged(sender As Object, e As System.EventArgs)

            RefreshUI(sender)

        End Sub

    End Class
End Namespace
