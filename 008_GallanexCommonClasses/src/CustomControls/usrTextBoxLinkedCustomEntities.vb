' Provides a text box bound to one field of an ACT! custom sub-entity, plus four lookup text boxes
' that are each preset to a table. The linked box resolves its field descriptor lazily: assigning
' EntityManager, or a CurrentItemChanged event from the assigned EntityBindingSource, calls
' RefreshUI. RefreshUI looks up ACTField by alias and then either applies the descriptor's
' attributes or hides and disables the box. Once a descriptor is stored, later refreshes return at
' once. Empty-value validation against the field's AllowEmpty flag runs when Value is assigned and
' on focus loss, and it reports through a blinking ErrorProvider owned by the control.
Imports Act.Framework.Manager
Imports Act.Shared
Imports Act.Framework.Layout
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities
Imports System.ComponentModel

Imports bcs = bcParser.NET

Imports Gallanex.Common.DocEngine
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpellChecker
Namespace CustomControls

    <ToolboxBitmap(GetType(TextBox))> _
    Public Class TextBoxLinkedGallanex
        Inherits usrTextBoxLinked

        ''' <summary>
        ''' Cached field definition used only by SetErrorProvider; it is filled on first validation
        ''' and never cleared here, so later changes to ACTFieldDescriptor or EntityDescriptor do
        ''' not change which AllowEmpty flag is checked.
        ''' </summary>
        Private _CustomFieldDescriptor As FieldDescriptor

        ''' <summary>
        ''' Created in the constructor and owned by this control; its message is cleared at the
        ''' start of every validation pass.
        ''' </summary>
        Private _ErrorProvider As ErrorProvider

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Exposes the text as an integer, so it assumes the box holds digits; non-numeric text
        ''' makes Convert.ToInt32 throw a FormatException.
        ''' </summary>
        Public Property Value() As Integer
            Get
                ' Empty text reads as zero, e.g. Text "" gives 0 while Text "42" gives 42.
                If Me.Text <> String.Empty Then
                    Return Convert.ToInt32(Me.Text)
                Else
                    Return 0
                End If
            End Get
            Set(ByVal newValue As Integer)
                Me.Text = newValue.ToString()
                ' Validation needs all three objects because the cached definition is looked up
                ' from the framework, the entity and the field descriptor; until binding is
                ' complete, assigning Value only sets the text.
                If Not Me.HostFramework Is Nothing And Not Me.EntityDescriptor Is Nothing And Not Me.ACTFieldDescriptor Is Nothing Then
                    SetErrorProvider()
                End If
            End Set
        End Property

        Sub New()
            ' The link type is fixed in the constructor, so every instance starts as an email link
            ' regardless of the bound field.
            LinkType = LinkTypes.Email

            _ErrorProvider = New ErrorProvider()
            ' The error icon sits to the right of the box and blinks once per second (1000 ms) for
            ' as long as an error is set.
            Me._ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            Me._ErrorProvider.BlinkRate = 1000
            Me._ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink

        End Sub

        Private Sub SetVisibleControls()

        End Sub

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return Me._HostFramework
            End Get

            Set(ByVal Value As ActFramework)
                Me._HostFramework = Value

                ' Clearing the framework also detaches the binding-source handler, so a
                ' disconnected control stops reacting to record changes; setting a non-null
                ' framework does not reattach it.
                If Value Is Nothing And Not Me._EntityBindingSource Is Nothing Then
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If

            End Set

        End Property

        Private _EntityName As String = String.Empty
        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
                ' Only a designer-facing name; nothing in this class reads it when resolving the
                ' field.
                Return _EntityName

            End Get
            Set(ByVal value As String)
                _EntityName = value
            End Set
        End Property

        Private _EntityDescriptor As CustomEntityDescriptor
        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor
            Get

                Return _EntityDescriptor
            End Get
            Set(ByVal value As CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property


        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
                ' Assigning a manager triggers the first field lookup immediately; assigning
                ' Nothing leaves any existing descriptor in place.
                _EntityManager = value
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set

        End Property
        Private _EntityBindingSource As BindingSource
        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return Me._EntityBindingSource
            End Get

            Set(ByVal Value As BindingSource)
                ' The handler is detached from the old source before the swap so that a replaced
                ' source no longer drives RefreshUI.
                If Not Me._EntityBindingSource Is Nothing Then
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                Me._EntityBindingSource = Value

                If Not Value Is Nothing Then
                    ' Removing before adding keeps exactly one subscription even when the same
                    ' source is assigned twice.
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not Me._EntityBindingSource Is Nothing Then
                        RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If

            End Set

        End Property

        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityList
            End Get

            Set(ByVal Value As CustomEntityList(Of CustomSubEntityGallanex))
                Me._EntityList = Value

            End Set

        End Property

        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Requires EntityDescriptor to be set; otherwise reading this property throws a
                ' NullReferenceException.
                Return EntityDescriptor.DisplayName
            End Get

        End Property

        Private _EntityIcon As Icon

        <Browsable(False)> _
        Public Property EntityIcon() As Icon
            Get
                Return Me._EntityIcon
            End Get

            Set(ByVal Value As Icon)
                Me._EntityIcon = Value
            End Set

        End Property

        Private _EntityBitMap As Bitmap

        <Browsable(False)> _
        Public Property EntityBitMap() As Bitmap
            Get

                Return _EntityBitMap
            End Get

            Set(ByVal Value As Bitmap)
                Me._EntityBitMap = Value

            End Set
        End Property

        Private _HostFramework As ActFramework
        Private _ACTField As String = String.Empty

        ''' <summary>
        ''' Set by RefreshUI from the ACTField alias, and its presence is what makes RefreshUI skip
        ''' further lookups.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor

        <Browsable(True)> _
        <Category("ACT!")> _
        <Description("Set the ACT! field to bind to")> _
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)

                _ACTField = value

            End Set

        End Property
        Private _ACTFieldType As FieldDataType = FieldDataType.Text
        Private _ACTBindable As Boolean = True

        Private _ACTisRemovable As Boolean = True
        Private _ACTSecurity As String = String.Empty

        <Description("The users and/or teams which have privileges to this feild")> _
        <Browsable(True)> _
        <Category("ACT!")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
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

        <Category("Custom")> _
        <DefaultValue(SpellCheckMode.AsYouType)> _
        <Browsable(True)> _
        Public Property SpellCheckMode() As SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType


        <Browsable(False)> _
        <Description("Is this control bindable to an ACT! field ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal Value As Boolean)
                _ACTBindable = Value
            End Set
        End Property

        Dim imgNotEnabled As Bitmap = Nothing
        Dim imgNotVisible As Bitmap = Nothing

        ''' <summary>
        ''' The Boolean backing field is exposed as a String, so the getter returns "True" or
        ''' "False" and the setter relies on Visual Basic's string-to-Boolean conversion.
        ''' </summary>
        <Browsable(False)> <DefaultValue(True)> <TypeConverter(GetType(DesignerTypeConverter))> <Description("Can the end-user remove this control from the form.")> <Category("ACT!")> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal Value As String)
                _ACTisRemovable = Value
            End Set
        End Property


        ''' <summary>
        ''' Reads the same backing field as ACTFieldDescriptor; the setter discards its value, so
        ''' assignments must go through ACTFieldDescriptor.
        ''' </summary>
        <Browsable(False)> Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor

            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property

        Dim _isEnabled As Boolean = True

        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                Me._isEnabled = value

                If value = False Then
                    ' Needs the control to have a parent, otherwise this line throws; a disabled
                    ' look is shown by blending into the parent's background.
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                ' Invalidate forces a repaint so the new state, visibility or tooltip is drawn at
                ' once.
                Me.Invalidate()
            End Set

        End Property

        Dim _isVisible As Boolean = True
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)

                Me._isVisible = value
                Me.Invalidate()

            End Set

        End Property
        Dim _tooltip As String = String.Empty
        <Category("Custom")> _
        <Browsable(True)> _
        Public Property Tooltip() As String
            Get
                Return _tooltip

            End Get
            Set(ByVal value As String)

                _tooltip = value
                Me.Invalidate()
            End Set

        End Property

        ''' <summary>
        ''' Empty-field validation runs only when the control sits on frmSubEntityItemEditGallanex.
        ''' On any other form, losing focus does nothing.
        ''' </summary>
        Private Sub TextBoxLinkedGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.LostFocus


            Try

                ' FindForm walks up to the hosting form, which may be Nothing if the control is
                ' not yet placed on one; the TypeOf test then fails and the method returns.
                Dim f As Form = Me.FindForm()

                If TypeOf f Is frmSubEntityItemEditGallanex Then

                    SetErrorProvider()

                Else
                    Return
                End If


            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")

            End Try

        End Sub


        ''' <summary>
        ''' Validates the current text against the field definition; any failure is logged and
        ''' swallowed, so validation never interrupts the UI.
        ''' </summary>
        Private Sub SetErrorProvider()
            Try
                ' Clearing first means a previously shown error disappears once the field is
                ' filled or turns out to allow empties.
                Me._ErrorProvider.SetError(Me, String.Empty)
                If (_CustomFieldDescriptor Is Nothing) Then
                    _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If

                If Not _CustomFieldDescriptor Is Nothing Then
                    ' Whitespace counts as empty because of Trim, e.g. "   " on a required field
                    ' raises the error, while "0" does not.
                    If Not (_CustomFieldDescriptor.AllowEmpty) And _
                        Me.Text.Trim() = "" Then
                        Me._ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "TextBoxLinkedGallanex_SetErrorProvider")

            End Try


        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As Exception
                Throw ex
            End Try
        End Sub
        ''' <summary>
        ''' Resolves and applies the bound field's definition once; the sender is not used, which
        ''' lets both the EntityManager setter and the binding-source handler share it.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try

                ' An already-resolved descriptor stops the refresh, so record changes on the
                ' binding source cost nothing after the first successful lookup.
                If Not Me.ACTFieldDescriptor Is Nothing Then
                    Return
                End If

                If EntityManager Is Nothing Then

                    ' With no manager, an unbound control (empty ACTField) is silently left alone,
                    ' while a bound one raises an exception that the Catch below turns into a log
                    ' entry.
                    If Me.ACTField = String.Empty Then
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If

                Else

                    Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, EntityManager)
                    If Not Me.ACTFieldDescriptor Is Nothing Then

                        ' Runs only after a successful alias lookup, passing the framework, this
                        ' control, the descriptor, the manager and the entity descriptor.
                        SetAttributes.bp(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)

                        SetVisibleControls()
                    Else
                        ' Fields prefixed "ACTIVITY " or "TBL_ACTIVITY " are exempt from hiding
                        ' when not found, so such a box stays enabled and visible; any other
                        ' unknown alias is hidden and disabled.
                        If Not (Me.ACTField.StartsWith("ACTIVITY ") Or Me.ACTField.StartsWith("TBL_ACTIVITY ")) Then


                            Me.Enabled = False
                            Me.Visible = False

                        End If
                    End If


                End If
            Catch ex As Exception
                ' The field alias is included in the log text so a failed lookup can be traced to
                ' the control that caused it.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" + Me.ACTField)
            End Try

        End Sub

        ''' <summary>
        ''' Bridges the binding source's CurrentItemChanged event to RefreshUI.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)

            Me.RefreshUI(sender)
        End Sub

    End Class

    ''' <summary>
    ''' Each lookup class below calls the base constructor first and then assigns its table name, so
    ''' the preset is in place once construction finishes.
    ''' </summary>
    <ToolboxBitmap(GetType(TextBox))> _
    Public Class TextBoxLookupContactGallanex
        Inherits TextBoxLookupGallanex
        Public Sub New()
            MyBase.New()
            ' The four lookup classes differ only in this string: Contact, Company, Group or
            ' Opportunity.
            ACTTable = "Contact"
        End Sub

    End Class
    <ToolboxBitmap(GetType(TextBox))> _
    Public Class TextBoxLookupCompanyGallanex
        Inherits TextBoxLookupGallanex
        Public Sub New()
            MyBase.New()
            ACTTable = "Company"
        End Sub

    End Class
    <ToolboxBitmap(GetType(TextBox))> _
    Public Class TextBoxLookupGroupGallanex
        Inherits TextBoxLookupGallanex
        Public Sub New()
            MyBase.New()
            ACTTable = "Group"
        End Sub

    End Class
    <ToolboxBitmap(GetType(TextBox))> _
    Public Class TextBoxLookupOpportunityGallanex
        Inherits TextBoxLookupGallanex
        Public Sub New()
            MyBase.New()
            ACTTable = "Opportunity"
        End Sub
    End Class


End Namespace
