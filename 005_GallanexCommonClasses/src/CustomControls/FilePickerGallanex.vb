' A text box for a file path with a "..." button, bound to one field of an ACT! custom sub-entity.
' Clicking the button opens a file dialog and writes the chosen path into Text. When ACTAskToLink
' is on, it first stores the file as an attachment, either as a shortcut or as a full copy, and
' records it on a new history linked to the current binding-source item. The field descriptor is
' resolved through RefreshUI, which runs when EntityManager is assigned and whenever the binding
' source's current item changes. Losing focus on an item-edit form shows an error icon if a
' required field is blank.
Imports System.ComponentModel.Design
Imports Act.Framework
Imports Act.Framework.Attachments
Imports Act.Framework.Contacts
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Groups
Imports Act.Framework.Histories
Imports Act.Framework.Opportunities
Imports Act.Framework.SupplementalFiles
Imports Act.Shared.Collections

Imports DevComponents.DotNetBar
Imports Gallanex.Common.UI
Imports Gallanex.Common.UI.ImpactControls
Imports Gallanex.Common.Utilities


Imports System.ComponentModel
Imports System.Design
Imports System.Drawing
Imports System.Windows.Forms
Imports Gallanex.Design


Namespace CustomControls


    ''' <summary>
    ''' The button is a child control kept at the right edge; its click handler is the only code in
    ''' this class that writes Text.
    ''' </summary>
    <ToolboxBitmap(GetType(TextBox))> _
    Public Class FilePickerGallanex
        Inherits usrTextBoxLinked

#Region " Basic Properties "

        ''' <summary>
        ''' Once this is non-null, RefreshUI returns at its first line, so later entity changes no
        ''' longer re-resolve the field or reapply its attributes.
        ''' </summary>
        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor

        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property


        Private _HostFramework As ActFramework
        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                ' Clearing the framework also unhooks the binding-source event, so RefreshUI no
                ' longer runs when the current item changes.
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set

        End Property
        ''' <summary>
        ''' Compared case-sensitively against "CONTACT" in the EntityManager setter.
        ''' </summary>
        Private _EntityName As String = String.Empty
        <Browsable(True), _
         Category("ACT!"), _
         TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        Public Property EntityName() As String
            Get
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

                _EntityManager = value
                ' For "CONTACT" RefreshUI runs even when the new manager is Nothing; for other
                ' entities it runs only for a non-null manager. Assign ACTField before this
                ' property, or RefreshUI finds an empty field and returns without resolving
                ' anything.
                Select Case EntityName
                    Case "CONTACT"
                        RefreshUI()
                        Return
                    Case Else

                End Select

                If value IsNot Nothing Then
                    RefreshUI()
                End If
            End Set
        End Property
        Private _EntityBindingSource As BindingSource
        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As BindingSource)
                ' Detaching from the old source first keeps a replaced source from still driving
                ' this control.
                If Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
                _EntityBindingSource = value

                If Not value Is Nothing Then
                    ' Removing before adding keeps a single subscription when the same source is
                    ' assigned twice.
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    End If
                End If
            End Set
        End Property
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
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
        ''' Reads EntityDescriptor directly, so EntityDescriptor must be set before this is read.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                Return EntityDescriptor.DisplayName
            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property

        Private _EntityIcon As Drawing.Icon
        Private _EntityBitMap As Drawing.Bitmap

        <Browsable(False)> _
        Public Property EntityBitMap() As Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property

        Friend WithEvents btn As New iButton

        Private _ACTFieldType As FieldDataType

        <Browsable(False)> _
        Public ReadOnly Property ACTFieldType As FieldDataType
            Get
                Return FieldDataType.File
            End Get
        End Property

        Private _ACTisRemovable As Boolean = True
        ''' <summary>
        ''' Backed by a Boolean but exposed as String, so every get and set goes through VB's
        ''' implicit Boolean/String conversion ("True" and "False" round-trip).
        ''' </summary>
        <Browsable(False), _
       Category("ACT!"), _
       TypeConverter(GetType(DesignerTypeConverter)), _
       DefaultValue(True), _
       Description("Can the end-user remove this control from the form.")> _
       Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        Private _ACTField As String = String.Empty
        <Category("ACT!"), _
          Browsable(True), _
          Description("Set the ACT! field "), _
          TypeConverter(GetType(ACTCustomTableFieldList))> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value

            End Set
        End Property


        Private _ACTSecurity As String = String.Empty
        <Category("ACT!"), _
         Browsable(True), _
         Description("The users and/or teams which have privileges to this feild"), _
         Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
        GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property ACTSecurity() As String
            Get
                Return _ACTSecurity
            End Get
            Set(ByVal value As String)
                _ACTSecurity = value
            End Set
        End Property


        Private _CodeSnippet As String = String.Empty
        <Category("Custom"), _
        Browsable(True), _
        Description("Open the code editor."), _
        Editor(GetType(_ComponentEditors.myFormPropertyEditor), _
        GetType(System.Drawing.Design.UITypeEditor))> _
        Public Property CodeSnippet() As String
            Get
                Return _CodeSnippet
            End Get
            Set(ByVal value As String)
                _CodeSnippet = value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
        <Browsable(False), _
         Description("Is this Bindable ")> _
        Public Property ACTBindable() As Boolean
            Get
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean)
                _ACTBindable = value
            End Set
        End Property

        ''' <summary>
        ''' Names the control property that carries the bound value.
        ''' </summary>
        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                Return "Text"
            End Get
        End Property

        ''' <summary>
        ''' Only changes the back colour and repaints; the control's own Enabled state is left
        ''' alone.
        ''' </summary>
        Private _isEnabled As Boolean = True
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Disabling takes the parent's back color, or the inherited default when the control
                ' is not yet on a parent.
                If value = True Then
                    Me.BackColor = Color.White
                Else
                    If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
                End If
                Me.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Only stores the flag and repaints; the control's Visible property is not changed.
        ''' </summary>
        Private _isVisible As Boolean = True
        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Set by the button click: True when a shortcut was attached, False when the whole file
        ''' was attached.
        ''' </summary>
        Private _isLinked As Boolean = False

        <Browsable(False)> _
        Public Property isLinked() As Boolean
            Get
                Return _isLinked
            End Get
            Set(ByVal value As Boolean)
                _isLinked = value
            End Set
        End Property

        Private _isNew As Boolean = False
        <Browsable(False)> _
        Public Property isNew() As Boolean
            Get
                Return _isNew
            End Get
            Set(ByVal value As Boolean)
                _isNew = value
            End Set
        End Property
        ''' <summary>
        ''' When False, picking a file only sets Text; no attachment or history is created.
        ''' </summary>
        Private _ACTAskToLink As Boolean = False
        <Browsable(True), _
        Category("Custom"), _
        DefaultValue(False)> _
        Public Property ACTAskToLink() As Boolean
            Get
                Return _ACTAskToLink
            End Get
            Set(ByVal value As Boolean)
                _ACTAskToLink = value
            End Set
        End Property

        Private _tooltip As String = String.Empty
        <Category("Custom"), _
        Browsable(True)> _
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
        ''' Used as the dialog's starting folder only while Text is empty.
        ''' </summary>
        Private _defaultPath As String = String.Empty

        <Category("Custom"), _
       Browsable(True)> _
        Public Property DefaultPath() As String
            Get
                Return _defaultPath
            End Get
            Set(ByVal value As String)
                _defaultPath = value
            End Set
        End Property

#End Region
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing

        Public Sub New()
            MyBase.New()


            ' Marks the inherited linked text box as holding a file link.
            LinkType = LinkTypes.File
            btn.Text = "..."
            ' The button is square and two pixels shorter than the box, set 3 pixels in from the
            ' right edge at y = -1. MyBase_Resize reapplies the same position.
            btn.Size = New System.Drawing.Size(Height - 2, Height - 2)
            Me.Controls.Add(btn)
            btn.Location = New Point(Me.Width - btn.Width - 3, -1)
            btn.Visible = True
            btn.BringToFront()

            ' The click handler is attached only when DesignMode is False at construction time.
            If Not DesignMode Then
                AddHandler btn.Click, AddressOf TextBoxFilePicker_ButtonClick
            End If


            ' One ErrorProvider per control, shared by LostFocus. The icon sits middle-right and
            ' blinks every 1000 ms whenever an error text is set.
            _ErrorProvider = New ErrorProvider()
            _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
            _ErrorProvider.BlinkRate = 1000
            _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
        End Sub

        Dim _CustomFieldDescriptor As Database.FieldDescriptor
        Private _ErrorProvider As ErrorProvider

        ''' <summary>
        ''' The order is: choose a file, optionally attach it and write a history, then check the
        ''' path length and set Text. Any exception is logged and leaves Text unchanged.
        ''' </summary>
        Private Sub TextBoxFilePicker_ButtonClick(sender As Object, e As EventArgs)
            Try

                Dim openFileDialog1 As New OpenFileDialog()
                ' An empty field starts the dialog in DefaultPath; otherwise the folder of the
                ' current path is used as the starting folder.
                If Me.Text = String.Empty Then
                    openFileDialog1.InitialDirectory = DefaultPath
                Else
                    ' For example, Text "C:\Docs\report.pdf" opens the dialog in "C:\Docs".
                    openFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(Me.Text)
                End If

                ' Cancelling the dialog leaves everything as it was.
                If openFileDialog1.ShowDialog() = DialogResult.OK Then

                    If ACTAskToLink Then
                        Dim msg As String = "Do you want to attach the shortcut?" & ControlChars.Cr & ControlChars.Cr & "YES = Attaches the shortcut of the file." & ControlChars.Cr & "NO = Attaches the entire file."
                        Dim custSubEnt As CustomSubEntityGallanex
                        ' Yes creates a shortcut attachment; No, the only other button, falls to
                        ' Case Else and attaches the whole file.
                        Select Case MessageBox.Show(msg, "Attach", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                            Case System.Windows.Forms.DialogResult.Yes
                                Me.isLinked = True

                                Dim attachment As Act.Framework.SupplementalFiles.Attachment

                                ' The attachment name is the file name without its extension, e.g.
                                ' "report" for "C:\Docs\report.pdf".
                                attachment = HostFramework.SupplementalFileManager.CreateShortcutAttachment(SupplementalFiles.AttachmentMate.File, _
                                            openFileDialog1.FileName, _
                                           System.IO.Path.GetFileNameWithoutExtension(openFileDialog1.FileName), _
                                            False)

                                ' The history type is built from SystemHistoryType.All, and start
                                ' and end are both the current time.
                                Dim historytypeGallanex As New HistoryType(SystemHistoryType.All)
                                Dim hist As Act.Framework.Histories.History
                                hist = HostFramework.Histories.CreateHistory()

                                ' The binding source's current item must be a non-null
                                ' CustomSubEntityGallanex; otherwise the exception is caught below
                                ' and no history is written.
                                custSubEnt = EntityBindingSource.Current
                                ' A lookup that returns Nothing leaves that list on the new
                                ' history untouched. Each lookup is called twice, once to test and
                                ' once to assign.
                                If custSubEnt.GetOpportunities(Nothing) IsNot Nothing Then
                                    hist.OpportunityList = custSubEnt.GetOpportunities(Nothing)
                                End If

                                If custSubEnt.GetContacts(Nothing) IsNot Nothing Then
                                    hist.ContactList = custSubEnt.GetContacts(Nothing)
                                End If

                                If custSubEnt.GetCompanies(Nothing) IsNot Nothing Then
                                    hist.CompanyList = custSubEnt.GetCompanies(Nothing)
                                End If
                                If custSubEnt.GetGroups(Nothing) IsNot Nothing Then
                                    hist.GroupList = custSubEnt.GetGroups(Nothing)
                                End If

                                hist.ActivityClearedId = Nothing
                                hist.HistoryType = historytypeGallanex
                                hist.StartTime = DateTime.Now()
                                hist.EndTime = DateTime.Now()
                                hist.Regarding = System.IO.Path.GetFileNameWithoutExtension(openFileDialog1.FileName)
                                hist.Details = openFileDialog1.FileName
                                ' The history holds the attachment; Update saves both before Text
                                ' is changed below.
                                hist.Attachment = attachment
                                hist.Update()


                            ' The "No" answer: the full file is attached, with the same history
                            ' fields as the shortcut case.
                            Case Else 'Set the text box = filename

                                Me.isLinked = False
                                Dim attachment As Act.Framework.SupplementalFiles.Attachment
                                ' Same arguments as the shortcut case, but through
                                ' CreateAttachment, so the file itself is attached rather than a
                                ' link to it.
                                attachment = HostFramework.SupplementalFileManager.CreateAttachment(SupplementalFiles.AttachmentMate.File, _
                                    openFileDialog1.FileName, _
                                   System.IO.Path.GetFileNameWithoutExtension(openFileDialog1.FileName), _
                                    False)

                                Dim HistType As New HistoryType(SystemHistoryType.All)
                                Dim Hist As Act.Framework.Histories.History
                                Hist = HostFramework.Histories.CreateHistory()

                                ' As in the Yes branch, the current item must be a non-null
                                ' CustomSubEntityGallanex, or the exception is logged and no
                                ' history is saved.
                                custSubEnt = EntityBindingSource.Current
                                If custSubEnt.GetOpportunities(Nothing) IsNot Nothing Then Hist.OpportunityList = custSubEnt.GetOpportunities(Nothing)

                                If custSubEnt.GetContacts(Nothing) IsNot Nothing Then Hist.ContactList = custSubEnt.GetContacts(Nothing)

                                If custSubEnt.GetCompanies(Nothing) IsNot Nothing Then
                                    Hist.CompanyList = custSubEnt.GetCompanies(Nothing)
                                End If
                                If custSubEnt.GetGroups(Nothing) IsNot Nothing Then
                                    Hist.GroupList = custSubEnt.GetGroups(Nothing)
                                End If

                                Hist.ActivityClearedId = Nothing
                                Hist.HistoryType = HistType
                                Hist.StartTime = DateTime.Now()
                                Hist.EndTime = DateTime.Now()
                                Hist.Regarding = System.IO.Path.GetFileNameWithoutExtension(openFileDialog1.FileName)
                                Hist.Details = openFileDialog1.FileName
                                Hist.Attachment = attachment
                                Hist.Update()
                        End Select
                    End If


                    ' This check runs after any attachment and history are saved. A 60-character
                    ' path with MaxLength 50 shows the message and returns, so those records exist
                    ' while Text keeps its old value.
                    If openFileDialog1.FileName.Length > Me.MaxLength Then
                        MessageBox.Show("This field does not support more then " + Me.MaxLength.ToString + " characters. Please make the field length larger.", "File Picker", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                        Return
                    End If
                    ' Setting Text raises TextChanged and updates the bound "Text" property.
                    Me.Text = openFileDialog1.FileName
                End If


            Catch ex As Exception
                ' Catches failures from the dialog, the framework calls and the binding-source
                ' cast alike; the user sees nothing and the error is only logged.
                LogError.Write(ex, "TextBoxFilePicker_ButtonClick")
            End Try
        End Sub

        ''' <summary>
        ''' Required-field checking happens only on frmSubEntityItemEditGallanex forms; on other
        ''' forms losing focus does nothing.
        ''' </summary>
        Private Sub FilePickerGallanex_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
            Try
                ' FindForm returns Nothing when the control is not on a form, and the TypeOf test
                ' is then False.
                Dim mP As Form = Me.FindForm
                If TypeOf mP Is frmSubEntityItemEditGallanex Then
                    ' Clearing first removes an old error once the field has been filled.
                    _ErrorProvider.SetError(Me, String.Empty)
                    ' Resolved once and cached in _CustomFieldDescriptor; later focus losses reuse
                    ' it even if the entity settings change.
                    If _CustomFieldDescriptor Is Nothing Then
                        _CustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                    End If
                    If _CustomFieldDescriptor IsNot Nothing Then
                        ' Trim makes whitespace-only text count as empty, e.g. "   " is flagged
                        ' when the field does not allow empties.
                        If _CustomFieldDescriptor.AllowEmpty = False And Me.Text.Trim = "" Then
                            _ErrorProvider.SetError(Me, "Field can not be empty.")
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "DropDownListGallanex_LostFocus")
            End Try

        End Sub


        Private Sub Me_Changed() Handles Me.TextChanged
            Try

            Catch ex As System.Exception
                Throw ex


            End Try

        End Sub

        ''' <summary>
        ''' Keeps the button pinned to the right edge: for a box 200 wide and a button 18 wide, x =
        ''' 200 - 18 - 3 = 179.
        ''' </summary>
        Public Sub MyBase_Resize() Handles Me.Resize
            btn.Location = New Point(Me.Width - btn.Width - 3, -1)


        End Sub


        Private Sub SetVisibleControls()

        End Sub

        ''' <summary>
        ''' Handler for the binding source's CurrentItemChanged, attached in the EntityBindingSource
        ''' setter.
        ''' </summary>
        Private Sub EntityChanged(sender As Object, e As EventArgs)
            RefreshUI(sender)
        End Sub

        ''' <summary>
        ''' Resolves ACTFieldDescriptor from ACTField through EntityManager and then applies the
        ''' field's settings. Callers are the EntityManager setter and EntityChanged; errors are
        ''' logged, not raised.
        ''' </summary>
        Private Sub RefreshUI(Optional sender As Object = Nothing)
            Try
                ' An already-resolved field is never looked up again, so later calls end here.
                If ACTFieldDescriptor IsNot Nothing Then Return
                ' With no manager, an unset ACTField is a silent no-op, while a set ACTField
                ' throws, and the throw is logged just below.
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Return
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                End If
                ' ACTField is matched as an alias within the manager's entity.
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                If ACTFieldDescriptor Is Nothing Then
                    ' An unresolved field hides and disables the control unless its name starts
                    ' with "ACTIVITY " or "TBL_ACTIVITY ". For example, "ACTIVITY Regarding" stays
                    ' visible.
                    If ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                Else
                    ' SetAttributes.ck receives the framework, this control, the resolved field,
                    ' the manager and the entity descriptor, so HostFramework and EntityDescriptor
                    ' should be set before the manager.
                    SetAttributes.ck(HostFramework, Me, ACTFieldDescriptor, EntityManager, EntityDescriptor)
                    SetVisibleControls()
                End If
            Catch ex As Exception
                ' The log entry includes the field alias to show which control failed.
                LogError.Write(ex, "RefreshUI: ACTFIELD:" & ACTField)
            End Try
        End Sub

    End Class
End Namespace
