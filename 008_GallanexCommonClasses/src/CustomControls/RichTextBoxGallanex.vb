' Wraps the inherited rich edit editor richEditControl1 as a form control whose properties expose
' its plain text, RTF text, selection, caret position and read-only state, and whose Save methods
' write the document to disk as RTF or plain text. Field binding is set up through ACTField,
' EntityManager and EntityBindingSource. Assigning a manager, or any current-item change on the
' binding source, runs RefreshUI, which resolves ACTFieldDescriptor from the field alias once and
' then hands it to SetAttributes.bp or hides the control. On losing focus inside
' frmSubEntityItemEditGallanex, an empty value in a field that disallows empty shows an
' ErrorProvider icon.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.CustomControls
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.UI.Core
Imports Act.UI.PropertyEditors
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.Designer
Imports System.Drawing.Design
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraEditors.Repository
Imports System.Web
Imports Gallanex.Common.Toolkit
Namespace CustomControls
<ToolboxBitmap(GetType(RichTextBox))> _
Partial Public Class RichTextBoxGallanex
    Inherits usrRTFEditor

    ''' <summary>
    ''' Returns the name of the TextRTF property below, so the field value is read and written as
    ''' RTF markup.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As String
        Get
            Return "TextRTF"
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the editor's own ReadOnly flag; when the editor has not been created the
    ''' getter falls through and returns False.
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            If Not Me.richEditControl1 Is Nothing Then
                Return Me.richEditControl1.ReadOnly
            End If
        End Get
        Set(ByVal value As Boolean)
            If Not Me.richEditControl1 Is Nothing Then
                Me.richEditControl1.ReadOnly = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain text without formatting; the getter returns Nothing if the editor does not exist yet.
    ''' </summary>
    <Browsable(True)> _
    Public Property TextASC() As String
        Get
            If Not Me.richEditControl1 Is Nothing Then
                Return Me.richEditControl1.Text
            End If
        End Get
        Set(ByVal value As String)
            ' In VB a string compared with Nothing matches both Nothing and "", so assigning
            ' either leaves the current text unchanged.
            If value = Nothing Then
                Exit Property
            End If

            If Not Me.richEditControl1 Is Nothing Then
                Me.richEditControl1.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' RTF view of the document, and the value named by ACTPropertyName.
    ''' </summary>
    <Browsable(True)> _
    Public Property TextRTF() As String
        Get
            If Not Me.richEditControl1 Is Nothing Then
                Return Me.richEditControl1.RtfText
            End If
        End Get
        Set(ByVal value As String)
            If Not Me.richEditControl1 Is Nothing Then
                ' Nothing and "" both clear the editor here, unlike TextASC, which ignores them.
                If value = Nothing Then
                    Me.richEditControl1.Text = String.Empty
                ElseIf value.Length >= 5 Then
                    If value.StartsWith("{\rtf") Then
                        Me.richEditControl1.RtfText = value
                    Else
                        Me.richEditControl1.Text = value
                    End If
                Else
                    Me.richEditControl1.Text = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' RTF markup of the current selection only; on any exception the error is logged and the
    ''' getter returns Nothing.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property SelectedRtf() As String
        Get
            Try
                Return Me.richEditControl1.Document.GetRtfText(Me.richEditControl1.Document.Selection)
            Catch ex As Exception
                LogError.Write(ex, "RichtextBoxGallanex:SelectedRtf")
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Caret offset in the document, not the start of a selection range. It is 0 in the designer,
    ''' and also 0 after a logged exception, since an Integer function that falls through returns
    ''' its default.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property SelectionStart() As Integer
        Get
            Try
                If Me.DesignMode = True Then
                    Return 0
                End If

                Return Me.richEditControl1.Document.CaretPosition.ToInt()
            Catch ex As Exception
                LogError.Write(ex, "RichtextBoxGallanex:SelectionStart")
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Inserts SelectedText at the caret and returns True, returns True without doing anything in
    ''' the designer, and returns False only when the insert throws.
    ''' </summary>
    Public Function TextPaste(ByVal SelectionStart As Integer, ByVal SelectionLength As Integer, ByVal SelectedText As String) As Boolean

        Try
            If Me.DesignMode = True Then
                Return True
            End If

            ' The text goes in at the current caret, whatever position SelectionStart holds.
            Me.richEditControl1.Document.InsertText(Me.richEditControl1.Document.CaretPosition, SelectedText)

            Return True

        Catch ex As Exception
            LogError.Write(ex, "RichtextBoxGallanex:TextPaste")
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Opens the editor's search form for the user and always returns 0, whatever textToFind holds.
    ''' </summary>
    Public Function FindText(ByVal textToFind As String) As Integer

        Me.richEditControl1.ShowSearchForm()
        Return 0

    End Function

    ''' <summary>
    ''' Plain text of the current selection; if reading it throws, the inner handler logs the error
    ''' and the function returns String.Empty.
    ''' </summary>
    Public Function TextSelected() As String

        Try
            Try
                Return Me.richEditControl1.Document.GetText(Me.richEditControl1.Document.Selection)
            Catch ex As Exception
                LogError.Write(ex, "RichtextBoxGallanex:TextSelected")
            End Try
        Catch ex As Exception
            Throw ex
        End Try

        Return String.Empty

    End Function

    ''' <summary>
    ''' SelectFields and the two bracket strings are stored options with defaults False, "&lt;" and
    ''' "&gt;"; this class only holds them.
    ''' </summary>
    Private _SelectFields As Boolean = False
    Property SelectFields() As Boolean
        Get
            Return _SelectFields
        End Get
        Set(ByVal value As Boolean)
            _SelectFields = value
        End Set
    End Property

    Private _SelectFieldBracketLeft As String = "<"
    Property SelectFieldBracketLeft() As String
        Get
            Return _SelectFieldBracketLeft
        End Get
        Set(ByVal value As String)
            _SelectFieldBracketLeft = value
        End Set
    End Property

    Private _SelectFieldBracketRight As String = ">"
    Property SelectFieldBracketRight() As String
        Get
            Return _SelectFieldBracketRight
        End Get
        Set(ByVal value As String)
            _SelectFieldBracketRight = value
        End Set
    End Property


#Region "ACT DESIGNER STUFF"

    ''' <summary>
    ''' Cached on the first LostFocus that can resolve it, so later focus losses reuse it and do not
    ''' look it up again.
    ''' </summary>
    Private _CustomFieldDescriptor As Act.Framework.Database.FieldDescriptor

    Private _ErrorProvider As ErrorProvider
    Private _EntityName As String = String.Empty
    Private _EntityDescriptor As CustomEntityDescriptor
    Private _EntityBindingSource As BindingSource
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private _EntityIcon As System.Drawing.Icon
    Private _EntityBitMap As System.Drawing.Bitmap
    Private _HostFramework As ActFramework
    Private _ACTField As String = String.Empty
    Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
    ''' <summary>
    ''' Default field data type, stored as is; the class never changes it on its own.
    ''' </summary>
    Private _ACTFieldType As FieldDataType = CType(5, FieldDataType)
    Private _ACTBindable As Boolean = True
    Private _ACTisRemovable As Boolean = True
    Private _ACTSecurity As String = String.Empty

    ''' <summary>
    ''' The ErrorProvider is created with the control, shows its icon at the middle right of this
    ''' control and blinks every 1000 ms for as long as an error is set.
    ''' </summary>
    Public Sub New()
        _ErrorProvider = New ErrorProvider()
        _ErrorProvider.SetIconAlignment(Me, ErrorIconAlignment.MiddleRight)
        _ErrorProvider.BlinkRate = 1000
        _ErrorProvider.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
    End Sub

    ''' <summary>
    ''' While painting in the designer, passes False to the inherited ToolbarState on every repaint.
    ''' </summary>
    Public Sub Me_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            If Me.DesignMode = True Then
                ToolbarState(False)
            End If
        Catch ex As Exception
            LogError.Write(ex, "Me_Paint")
        End Try
    End Sub

    ''' <summary>
    ''' Hooked to the inner editor's LostFocus, not to this control's, so it runs when the typing
    ''' area itself loses focus.
    ''' </summary>
    Private Sub RichTextBoxGallanex_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles richEditControl1.LostFocus

        Try

            ' Required-field checking runs only when the control sits on
            ' frmSubEntityItemEditGallanex. On any other form no error icon is shown.
            If TypeOf (Me.FindForm) Is frmSubEntityItemEditGallanex Then

                ' Any earlier message is cleared first, so a field that was filled in since the
                ' last check loses its icon.
                _ErrorProvider.SetError(Me, String.Empty)

                ' The field descriptor is derived from the host framework, the entity descriptor
                ' and ACTFieldDescriptor. The nested check is needed because VB's And evaluates
                ' both sides, so nothing here stops at the first false test.
                If _CustomFieldDescriptor Is Nothing And Not (Me.ACTFieldDescriptor Is Nothing) Then
                    _CustomFieldDescriptor = Act.Framework.CustomEntities.CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(Me.HostFramework, Me.EntityDescriptor, Me.ACTFieldDescriptor)
                End If

                If Not (_CustomFieldDescriptor Is Nothing) Then
                    ' Trim makes text of only spaces count as empty, so "   " in a field that
                    ' disallows empty still raises the error.
                    If Not _CustomFieldDescriptor.AllowEmpty And Me.richEditControl1.Text.Trim = "" Then
                        _ErrorProvider.SetError(Me, "Field can not be empty.")
                    End If
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "DropDownListGallanex_LostFocus")
        End Try

    End Sub

    Private Sub SetVisibleControls()


    End Sub

    ''' <summary>
    ''' Interactive save: the user picks a file name and the whole document is written as RTF. A
    ''' cancelled dialog or an empty name writes nothing, and errors are logged, not thrown.
    ''' </summary>
    Public Sub Save()

        Try
            Dim savedialog As New SaveFileDialog
            savedialog.DefaultExt = "*.rtf"
            savedialog.Filter = "RTF Files|*.rtf"

            If savedialog.ShowDialog() = DialogResult.OK And savedialog.FileName.Length > 0 Then
                richEditControl1.SaveDocument(savedialog.FileName, DocumentFormat.Rtf)

            End If
        Catch ex As Exception
            LogError.Write(ex, "RichtextBoxGallanex:Save")
        End Try

    End Sub

    ''' <summary>
    ''' Saves to a given path. It returns False if the user declines to overwrite or an exception is
    ''' logged, and True after a successful write.
    ''' </summary>
    Public Function Save(ByVal FileName As String, ByVal filetype As System.Windows.Forms.RichTextBoxStreamType) As Boolean

        Try
            If System.IO.File.Exists(FileName) = True Then
                If MessageBox.Show("The file already exists. Do you want to replace the file?", _
                    "File Save", _
                    MessageBoxButtons.OKCancel, _
                    MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then

                    Return False
                End If
            End If

            ' The existing file is deleted before writing once the user has agreed to replace it,
            ' or when the earlier check found no file.
            If System.IO.File.Exists(FileName) Then
                System.IO.File.Delete(FileName)
            End If

            ' The plain-text stream types map to plain text; any other value, such as RichText or
            ' RichNoOleObjs, is saved as RTF.
            Dim saveFormat As DocumentFormat = DocumentFormat.Rtf
            If filetype = RichTextBoxStreamType.PlainText OrElse filetype = RichTextBoxStreamType.UnicodePlainText OrElse filetype = RichTextBoxStreamType.TextTextOleObjs Then
                saveFormat = DocumentFormat.PlainText
            End If

            Me.richEditControl1.SaveDocument(FileName, saveFormat)
            Return True

        Catch ex As Exception
            LogError.Write(ex, "RichtextBoxGallanex:Save:FileName")
        End Try

        Return False

    End Function


#Region "Properties"


    ''' <summary>
    ''' Setting this to Nothing also detaches EntityChanged from the binding source, so refreshes
    ''' stop once the host is cleared.
    ''' </summary>
    <Browsable(False)> _
    Public Property HostFramework() As ActFramework
        Get
            Return _HostFramework
        End Get
        Set(ByVal value As ActFramework)
            _HostFramework = value

            Try
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then

                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

                End If
            Catch ex As Exception
                LogError.Write(ex, "RichtextBoxGallanex:HostFramework:Set")
            End Try


        End Set
    End Property

    <Browsable(True)> _
    <Category("ACT!")> _
    <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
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
    ''' Assigning a non-null manager triggers RefreshUI at once, so the field descriptor is looked
    ''' up as soon as a manager is available.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value

            Try

                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            Catch ex As Exception
                LogError.Write(ex, "RichtextBoxGallanex:EntityManager:Set")
            End Try


        End Set
    End Property


    ''' <summary>
    ''' The handler is detached from the old source before the swap. On the new source Remove then
    ''' Add keeps exactly one subscription even if the same source is assigned twice, because
    ''' removing a handler that is not attached does nothing.
    ''' </summary>
    <Browsable(False)> _
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            _EntityBindingSource = value

            Try

                If Not value Is Nothing Then

                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                ElseIf Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            Catch ex As Exception
                LogError.Write(ex, "RichtextBoxGallanex:EntityBindingSource:Set")
            End Try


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
    ''' Falls through and returns Nothing while EntityDescriptor is unset.
    ''' </summary>
    <Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get

            If Not (Me.EntityDescriptor Is Nothing) Then
                Return Me.EntityDescriptor.DisplayName
            End If

        End Get

    End Property


    <Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property

    <Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property

    ''''''' ''''''' ''''''' ''''''' '''''''
    '''''FIELD
    ''''''' ''''''' ''''''' ''''''' '''''''
    <Category("ACT!")> _
    <Browsable(True)> _
    <TypeConverter(GetType(ACTCustomTableFieldList))> _
    <Description("Set the ACT! field to bind to")> _
    Public Property ACTField() As String
        Get
            Return _ACTField
        End Get
        Set(ByVal value As String)
            ' The value is stored before the design or runtime branch runs, so both branches see
            ' the new field name.
            _ACTField = value

            Try

                If Me.DesignMode = True Then

                    ' The search also looks through child controls, so the placeholder panel named
                    ' "Pnl" is added only once however often ACTField is set in the designer.
                    Dim pnls As Control() = Me.Controls.Find("Pnl", True)

                    If pnls.Length = 0 Then

                        ' In the designer the editor is hidden behind a white panel that fills the
                        ' control.
                        Me.richEditControl1.Visible = False

                        Dim pnl As New System.Windows.Forms.Panel
                        pnl.BackColor = Color.White
                        pnl.Name = "Pnl"
                        pnl.Dock = DockStyle.Fill
                        Me.Controls.Add(pnl)
                        pnl.Visible = True
                        pnl.BringToFront()

                    End If

                Else

                    ' Outside the designer every assignment calls CustomizedInitializeComponent.
                    CustomizedInitializeComponent()

                End If

            Catch ex As Exception
                LogError.Write(ex, "RichtextBoxGallanex:ACTField:Set")
            End Try


        End Set
    End Property



    <Category("ACT!")> _
    <Browsable(True)> _
        <Description("The users and/or teams which have privileges to this feild")> _
    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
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
        Set(ByVal value As CustomEntityFieldDescriptor)
            _ACTFieldDescriptor = value
        End Set
    End Property

    'Node: This is not read only.
    <Browsable(False)> _
    Public Property ACTFieldType() As FieldDataType
        Get
            Return _ACTFieldType
        End Get
        Set(ByVal value As FieldDataType)
            _ACTFieldType = value
        End Set
    End Property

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


    ''' <summary>
    ''' The Boolean backing field is read and written through a String property, so values pass
    ''' through VB's conversion between Boolean and String.
    ''' </summary>
    <Browsable(False)> _
    <Category("ACT!")> _
    <DefaultValue(True)> _
    <Description("Can the end-user remove this control from the form.")> _
    <TypeConverter(GetType(DesignerTypeConverter))> _
    Public Property ACTisRemovable() As String
        Get
            Return _ACTisRemovable
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = value
        End Set
    End Property


    ''' <summary>
    ''' Reads the same backing field as ACTFieldDescriptor, and assignments to it are discarded, so
    ''' the descriptor can only be changed through ACTFieldDescriptor or RefreshUI.
    ''' </summary>
    <Browsable(False)> _
    Public Property FieldDescriptor() As CustomEntityFieldDescriptor
        Get

            Return _ACTFieldDescriptor
        End Get
        Set(ByVal value As CustomEntityFieldDescriptor)

        End Set
    End Property


#End Region

    Private Sub Me_Changed() Handles Me.TextChanged


        Try


        Catch ex As Exception
            Throw ex
        End Try

    End Sub


#Region "Sub Routines"

    ''' <summary>
    ''' Resolves the bound field once: after ACTFieldDescriptor is set, every later call, including
    ''' each CurrentItemChanged, exits at the first test.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try

            If (Not (Me.ACTFieldDescriptor Is Nothing)) Then
                Exit Sub
            End If

            If (Me.EntityManager Is Nothing) Then

                ' A field name with no manager throws, and the catch below logs it with the field
                ' name, so the caller never sees the exception.
                If Me.ACTField <> String.Empty Then
                    Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                End If

            Else

                ' The descriptor is looked up by the field alias in ACTField within the current
                ' manager.
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                If Not Me.ACTFieldDescriptor Is Nothing Then


                    ' Receives the host framework, this control, the resolved descriptor, the
                    ' manager and the entity descriptor.
                    Act.Framework.CustomControls.SetAttributes.bp(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)


                    Me.SetVisibleControls()
                Else
                    ' An unresolved field hides and disables the control unless its name starts
                    ' with "ACTIVITY " or "TBL_ACTIVITY ". For example, "TBL_ACTIVITY REGARDING"
                    ' stays visible and enabled, while "NOTES" is hidden.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And _
                       Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
        End Try

    End Sub


    ''' <summary>
    ''' Subscribed to the binding source's CurrentItemChanged, so each move to another record asks
    ''' RefreshUI to resolve the field.
    ''' </summary>
    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)

        RefreshUI(sender)

    End Sub


    Public Sub SetFont(ByVal font As Font)

    End Sub

    Public Property SelectedFont() As Font
        Get

            Return Nothing

        End Get
        Set(ByVal value As Font)

        End Set
    End Property


#End Region


#End Region


#Region "DOT NET BAR!"
    ''' <summary>
    ''' Colour goes to the editor's simple view, not to this container, so reading it needs the
    ''' editor to exist.
    ''' </summary>
    Public Overrides Property BackColor() As Color
        Get
            Return Me.richEditControl1.Views.SimpleView.BackColor
        End Get
        Set(ByVal value As Color)
            Me.richEditControl1.Views.SimpleView.BackColor = value

        End Set
    End Property

    ''' <summary>
    ''' True only when the simple view's back colour equals Color.Transparent; the setter ignores
    ''' its value, and a logged error makes the getter return False.
    ''' </summary>
    <Browsable(True)> _
    <Category("Custom")> _
    <DefaultValue(False)> _
    <Obsolete("Back ground transparent not supported.")> _
    Public Property BackGroundTransparent() As Boolean
        Get
            Try
                If Me.richEditControl1.Views.SimpleView.BackColor = Color.Transparent Then
                    Return True
                End If

                Return False

            Catch ex As Exception
                LogError.Write(ex, "RichtextBoxGallanex:BackGroundTransparent:Get")
            End Try

            Return False
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

#End Region

End Class
End Namespace
