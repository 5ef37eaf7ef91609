' Turns the inherited rich text editor into a form control that can be bound to a field. It
' exposes the inner RichTextBox1 as plain text or RTF, and offers selection, font, paste, find,
' save and print helpers. The binding path starts when EntityManager is assigned or the bound
' BindingSource raises CurrentItemChanged. Both lead to RefreshUI, which resolves ACTField to a
' field descriptor once and then either applies its attributes or hides the control. When
' SelectFields is on, a mouse click selects the bracketed field token under the pointer. In design
' mode a white placeholder panel covers the editor once a field is chosen.
Imports Act.Shared.Collections
Imports System.Reflection
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.IO
Imports System.Text
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Gallanex.UI.Designer
Imports Act.UI.Core


Namespace CustomControls

    ''' <summary>
    ''' All text, colour and selection members below work on the inherited RichTextBox1 rather than
    ''' on the user control's own surface.
    ''' </summary>
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.RichTextBox))> _
    Public Class RichTextBoxGallanex : Inherits usrRTFEditor


#Region " Properties "

#Region " Standard Properties "

        <Browsable(False)> _
        Public ReadOnly Property ACTPropertyName() As String
            Get
                ' Names TextRTF as the property that carries this control's value, so callers
                ' using this name read and write rich text, not the plain TextASC.
                Return "TextRTF"
            End Get
        End Property

        Public Property IsReadOnly() As Boolean
            Get
                Return RichTextBox1.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                RichTextBox1.ReadOnly = value
            End Set
        End Property

        <Browsable(True)> _
        Public Property TextASC() As String
            Get
                Return RichTextBox1.Text
            End Get
            Set(ByVal value As String)
                ' In VB, comparing a String to Nothing with = is also true for an empty string, so
                ' assigning either Nothing or "" leaves the current text unchanged; clearing has
                ' to go through TextRTF.
                If Not value = Nothing Then
                    RichTextBox1.Text = value
                End If
            End Set
        End Property

        <Browsable(True)> _
        Public Property TextRTF() As String
            Get
                Return RichTextBox1.Rtf
            End Get
            Set(ByVal value As String)
                ' The same comparison means both Nothing and "" clear the box to empty plain text.
                If value = Nothing Then
                    RichTextBox1.Text = String.Empty
                Else
                    ' Only strings at least five characters long that begin with the RTF header
                    ' are parsed as RTF. For example, "{\rtf1\ansi Hi}" goes to Rtf, while "Hi"
                    ' (length 2) or "plain text" is stored as literal characters.
                    If value.Length >= 5 Then
                        If value.Substring(0, 5) = "{\rtf" Then
                            RichTextBox1.Rtf = value
                        Else
                            RichTextBox1.Text = value
                        End If
                    Else
                        RichTextBox1.Text = value
                    End If
                End If
            End Set
        End Property

        <Browsable(False)> _
        Public Property SelectedRtf() As String
            Get
                Return RichTextBox1.SelectedRtf
            End Get
            Set(ByVal value As String)
                RichTextBox1.SelectedRtf = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property SelectionStart() As Integer
            Get
                Return RichTextBox1.SelectionStart
            End Get
            Set(ByVal value As Integer)
                RichTextBox1.SelectionStart = value
                ' Scrolls so the moved caret stays in view; setting start and then length through
                ' these properties scrolls twice.
                RichTextBox1.ScrollToCaret()
            End Set
        End Property

        <Browsable(False)> _
        Public Property SelectionLength() As Integer
            Get
                Return RichTextBox1.SelectionLength
            End Get
            Set(ByVal value As Integer)
                RichTextBox1.SelectionLength = value
                RichTextBox1.ScrollToCaret()
            End Set
        End Property


#Region " Selection Functions "
        'gi 16637

        ''' <summary>
        ''' Selects the text of the RichTextBox from the starting position to the length specified.
        ''' </summary>
        ''' <param name="SelectionStart">The zero-based character index of the first character to be selected. (-1, no change is made to the current selection start)</param>
        ''' <param name="SelectionLength">The number of characters to be selected. (-1, no change is made to the current selection length)</param>
        ''' <param name="SelectedText">The text to insert.</param>
        ''' <returns>Boolean value indicating whether pasting was successful or not.</returns>
        ''' <remarks>This method allows the programmer to highlight a selected portion of text and replace that text with other entered text.</remarks>
        Public Function TextPaste(ByVal SelectionStart As Integer, ByVal SelectionLength As Integer, ByVal SelectedText As String) As Boolean

            ' A value of -1 keeps the current start or length. So (-1, -1, "x") replaces whatever
            ' is selected, and (10, 0, "x") inserts at index 10 without removing text. Any
            ' exception is rethrown, so True is the only value returned.
            Try


                If SelectionStart = -1 Then
                Else
                    RichTextBox1.SelectionStart = SelectionStart
                End If

                If SelectionLength = -1 Then
                Else
                    RichTextBox1.SelectionLength = SelectionLength
                End If

                ' Assigning SelectedText replaces the selected range, or inserts at the caret when
                ' the length is 0.
                RichTextBox1.SelectedText = SelectedText

                Return True
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Locates the first occurrence of the specified String within the Text property value of the RichTextBox.
        ''' </summary>
        ''' <param name="textToFind">The text to locate within the RichTextBox.</param>
        ''' <remarks>This method allows the programmer to locate a particular word or string within the text of the RichTextBox.</remarks>
        Public Function FindText(ByVal textToFind As String)

            ' RichTextBox.Find selects the first match when there is one. Its returned index is
            ' not passed on, so callers see the result only through the selection.
            RichTextBox1.Find(textToFind)

        End Function

#End Region
        'gi 16831

        ''' <summary>
        ''' Adds a control to the RichTextBox's ControlCollection.
        ''' </summary>
        ''' <param name="value">The Control to add to the RichTextBox's ControlCollection. </param>
        ''' <remarks>This method allows the end user to add a control to a RichTextBox on a form.</remarks>
        Public Sub AddControl(ByVal value As Control)

            ' The child control is added to the inner RichTextBox, not to this user control, so it
            ' is laid out within the text area.
            RichTextBox1.Controls.Add(value)

        End Sub
        'gi 16833

        Public Function TextSelected() As String

            Try

                Return RichTextBox1.SelectedText

            Catch ex As Exception

                Throw ex

            End Try

        End Function

#End Region


        ''' <summary>
        ''' When True, clicks in the text select the whole delimited field token around the click
        ''' (see RichTextBox1_MouseDown).
        ''' </summary>
        Private _SelectFields As Boolean = False

        Public Property SelectFields() As Boolean
            Get
                Return _SelectFields
            End Get
            Set(ByVal value As Boolean)
                _SelectFields = value
            End Set
        End Property


        ''' <summary>
        ''' These are the opening and closing delimiters of a field token. They may be longer than
        ''' one character, because the click handler uses their lengths.
        ''' </summary>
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

        ''' <summary>
        ''' The colour lives on the inner RichTextBox, so reading it here reflects that box and not
        ''' the user control.
        ''' </summary>
        Public Overrides Property BackColor() As System.Drawing.Color
            Get
                Return MyBase.RichTextBox1.BackColor
            End Get
            Set(ByVal value As System.Drawing.Color)
                MyBase.RichTextBox1.BackColor = value
            End Set
        End Property

        <Category("Custom")> _
        <Browsable(True)> _
        Public Property BackGroundTransparent() As Boolean
            Get
                ' Reports True only while the inner box colour equals Color.Transparent exactly;
                ' any other colour, including one set through BackColor, reads as False.
                If MyBase.RichTextBox1.BackColor = Color.Transparent Then
                    Return True
                Else
                    Return False
                End If
            End Get
            Set(ByVal value As Boolean)
                If value = True Then
                    MyBase.RichTextBox1.BackColor = Color.Transparent
                    Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
                Else
                    ' Turning transparency off always resets to White, not to the colour in use
                    ' before transparency was switched on.
                    MyBase.RichTextBox1.BackColor = Color.White
                    Me.SetStyle(ControlStyles.SupportsTransparentBackColor, False)
                End If
            End Set
        End Property

#End Region

#Region " Methods "


        Public Sub New()

            MyBase.New()

            ' In the design-time branch, two embedded marker bitmaps are loaded and their Fuchsia
            ' pixels made transparent. The control then switches to user painting through MyPaint.
            If Me.DesignMode Then

                Me.imgNotEnabled = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
                Me.imgNotVisible = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
                imgNotEnabled.MakeTransparent(System.Drawing.Color.Fuchsia)
                imgNotVisible.MakeTransparent(System.Drawing.Color.Fuchsia)

                Me.SetStyle(ControlStyles.UserPaint, True)
                AddHandler Me.Paint, AddressOf MyPaint
            Else

                Try

                Catch ex As Exception


                End Try
            End If
        End Sub

        Private Sub SetVisibleControls()

        End Sub


#Region " Shared Functions "

        Public Sub Save()

            Dim Sfd As New System.Windows.Forms.SaveFileDialog
            Sfd.DefaultExt = "*.rtf"
            Sfd.Filter = "RTF Files|*.rtf"
            ' Saves only when the dialog returns OK with a non-empty file name, always in RichText
            ' format regardless of the extension typed.
            If Sfd.ShowDialog = System.Windows.Forms.DialogResult.OK And Sfd.FileName.Length > (0) Then
                RichTextBox1.SaveFile(Sfd.FileName, RichTextBoxStreamType.RichText)
            End If

        End Sub

        'gi 16702

        ''' <summary>
        ''' Saves the rich text box content to a file in Unicode or ASCII text format.
        ''' </summary>
        ''' <param name="FileName">A String representing the file name and path to save the contents to.</param>
        ''' <param name="filetype">A System.Windows.Forms.RichTextBoxStreamType specifying how the content of the file should be saved.</param>
        ''' <returns>Boolean value indicating whether saving text to file was successful or not.</returns>
        Public Function Save(ByVal FileName As String, ByVal filetype As System.Windows.Forms.RichTextBoxStreamType) As Boolean

            Try

                ' An existing file triggers an OK/Cancel prompt with Cancel as the default button.
                ' Cancel returns Nothing, which a Boolean function yields as False.
                If IO.File.Exists(FileName) Then
                    'if the file exists, we have to ask to replace it or cancel the operation
                    If System.Windows.Forms.MessageBox.Show("The file already exists. Do you want to replace the exists file?", "File Save", System.Windows.Forms.MessageBoxButtons.OKCancel, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                        'if the user still clicks Cancel, exit save with False
                        Return Nothing
                    End If
                End If

                ' The old file is deleted before writing, so after the prompt the write replaces
                ' it completely.
                If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
                Me.RichTextBox1.SaveFile(FileName, filetype)

                ' Any failure from the delete or the write is rethrown, so a normal return is
                ' always True.
                Return True

            Catch ex As Exception

                Throw ex

            End Try


        End Function

        ''' <summary>
        ''' Stored here and passed to SetAttributes.bi when RefreshUI resolves a field descriptor.
        ''' </summary>
        Private _HostFramework As ActFramework

        ''' <summary>
        ''' Framework Instance, can be used to track database activity
        ''' </summary>
        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
            End Set
        End Property

#End Region

#Region " Bindable Properties "


        Private _EntityName As String = String.Empty
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTTableTypeConverterWithEntity))> _
        <Browsable(True)> _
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
                ' Assigning a manager runs the descriptor lookup at once. RefreshUI reads ACTField
                ' and HostFramework at that moment, so they need values before the manager is
                ' assigned to take part in the first lookup.
                If Not value Is Nothing Then

                    RefreshUI(Nothing)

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
                ' Detaches from the previous source first, so a replaced BindingSource stops
                ' calling EntityChanged.
                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                _EntityBindingSource = value

                If Not value Is Nothing Then
                    ' Removing before adding keeps exactly one subscription, even when the same
                    ' source is assigned twice.
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                    AddHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                Else
                    If Not _EntityBindingSource Is Nothing Then
                        RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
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
        <Browsable(False)> _
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Requires EntityDescriptor to be set; otherwise reading this property throws a
                ' NullReferenceException.
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property
        Private _EntityIcon As Drawing.Icon
        <Browsable(False)> _
        Public Property EntityIcon() As Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property
        Private _EntityBitMap As Bitmap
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

#Region " Singular Code for Bindable Control "

        Private _ACTField As String = String.Empty
        <Browsable(True)> _
        <Category("ACT!")> _
        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Description("Set the ACT! field to bind to")> _
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
                ' Design-time placeholder: hides the editor and overlays a white panel named "Pnl"
                ' that fills the control. Controls.Find searches all children, so repeated
                ' assignments add the panel only once.
                If Me.DesignMode Then
                    If Not Me.Controls.Find("Pnl", True).Length > 0 Then
                        RichTextBox1.Visible = False
                        Dim pnl As New Panel
                        pnl.BackColor = Color.White
                        pnl.Name = "Pnl"
                        pnl.Dock = DockStyle.Fill
                        Me.Controls.Add(pnl)
                        pnl.Visible = True
                        pnl.BringToFront()
                    End If
                End If
            End Set
        End Property

        Private _ACTSecurity As String = String.Empty
        <Browsable(True)> _
        <Category("ACT!")> _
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

        Private _ACTFieldDescriptor As CustomEntityFieldDescriptor
        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property

        Private _ACTFieldType As FieldDataType = CType(5, FieldDataType)
        <Browsable(False)> _
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                _ACTFieldType = value
            End Set
        End Property

        Private _ACTBindable As Boolean = True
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

        Private _ACTisRemovable As Boolean = True
        <Category("ACT!")> _
        <TypeConverter(GetType(DesignerTypeConverter))> _
        <Description("Can the end-user remove this control from the form.")> _
        <DefaultValue(True), Browsable(False)> _
        Public Property ACTisRemovable() As String
            Get
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property


        ''' <summary>
        ''' These marker images are loaded only by the design-mode branch of the constructor and
        ''' stay Nothing otherwise.
        ''' </summary>
        Private imgNotEnabled As Bitmap = Nothing
        Private imgNotVisible As Bitmap = Nothing
        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True


#Region " Static Properties "

        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                ' Acts as a read-only view of ACTFieldDescriptor; values assigned to this property
                ' are discarded.
                Return Me._ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property
        <Browsable(False)> _
        Public Property isEnabled() As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
            End Set
        End Property


        Private _AcceptsTab As Boolean = True
        <Browsable(True)> _
        <Category("Custom")> _
        Public Property AcceptsTab() As Boolean
            Get
                Return _AcceptsTab
            End Get
            Set(ByVal value As Boolean)
                _AcceptsTab = value
                ' Keeps the backing field and the inner box in step. The getter returns the field,
                ' so changing RichTextBox1.AcceptsTab directly is not reflected here.
                MyBase.RichTextBox1.AcceptsTab = value
            End Set
        End Property

        Private _ShowToolbar As Boolean = True
        <Browsable(True)> _
        <Category("Custom")> _
        Public Property ShowToolbar() As Boolean
            Get
                Return _ShowToolbar
            End Get
            Set(ByVal value As Boolean)
                _ShowToolbar = value
                ' Shows or hides the inherited toolbar rebar above the text.
                MyBase.TopRebar1.Visible = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property isVisible() As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                ' Invalidate requests a repaint, so painting can reflect the new flag.
                Me.Invalidate()
            End Set
        End Property

        Private _tooltip As String = String.Empty
        <Browsable(True), Category("Custom")> _
        Public Property Tooltip() As String
            Get
                Return _tooltip
            End Get
            Set(ByVal Value As String)
                _tooltip = Value
                Me.Invalidate()
            End Set
        End Property

#End Region

        Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)

        End Sub

        Private Sub Me_Changed() Handles Me.TextChanged
            Try
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Resolves ACTField to a descriptor only until one is found. After that, every call,
        ''' including each CurrentItemChanged, returns at once because the descriptor is cached.
        ''' </summary>
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                If Not Me.ACTFieldDescriptor Is Nothing Then
                    Return
                End If


                ' This is thrown inside the Try, so it ends up in the error log rather than
                ' reaching the caller.
                If Me.EntityManager Is Nothing Then
                    Throw New System.Exception("Entity Manager name can not be blank: RefreshUI")
                End If
                ' Looks up the field by its alias within the manager's entity. A Nothing result
                ' leaves ACTFieldDescriptor empty, so the next call tries again.
                Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                If Not Me.ACTFieldDescriptor Is Nothing Then

                    SetAttributes.bi(HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)

                    SetVisibleControls()
                Else

                    ' An unresolved field whose alias starts with "ACTIVITY " or "TBL_ACTIVITY "
                    ' stays visible and enabled; any other unresolved alias hides and disables the
                    ' control. For example, "ACTIVITY Regarding" stays while "Phone" is hidden.
                    If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If

                End If

            Catch ex As Exception
                ' Errors are logged with the field alias and swallowed, so a failed lookup never
                ' propagates from the setter or event that called RefreshUI.
                Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField) 'don't throw, it could effect another control.
            End Try
        End Sub

        Private Sub EntityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

            ' Runs on every CurrentItemChanged of the bound source, but after the first successful
            ' resolution RefreshUI returns immediately.
            Me.RefreshUI(sender)

        End Sub

#Region " Font Methods "
        'gi 16658

        ''' <summary>
        ''' Sets the font for the current selection on the RichTextBox to the desired font.
        ''' </summary>
        ''' <param name="font">The desired font </param>
        ''' <remarks>This method allows the user to set the displayed font for the current selection.</remarks>
        Public Sub SetFont(ByVal font As Font)

            ' With no selection, the font applies to text typed next at the caret.
            RichTextBox1.SelectionFont = font

        End Sub
        'gi 16660, 16661, 16843, 16844

        Public Property SelectedFont() As Drawing.Font
            Get
                ' RichTextBox returns Nothing here when the selection spans more than one font, so
                ' callers must handle a missing font.
                Return RichTextBox1.SelectionFont
            End Get
            Set(ByVal value As Drawing.Font)
                RichTextBox1.SelectionFont = value
            End Set
        End Property
#End Region


#End Region

#End Region

        Public Sub Print()
            ' Margins are in hundredths of an inch: a quarter inch top and left, half an inch
            ' right and bottom. They are reapplied on every call, which overrides changes made in
            ' the previous dialog.
            Me.PageSetupDialog1.PageSettings.Margins.Top = 25
            Me.PageSetupDialog1.PageSettings.Margins.Left = 25
            Me.PageSetupDialog1.PageSettings.Margins.Right = 50
            Me.PageSetupDialog1.PageSettings.Margins.Bottom = 50
            If Me.PageSetupDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Printing happens only when the page setup dialog returns OK; Cancel returns
                ' without printing.
                Me.PrintDocument1.Print()
            End If
        End Sub

        Private Sub RichTextBox1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles RichTextBox1.MouseDown

            If Me.SelectFields Then

                ' Character index nearest the click point, used as the anchor for searching in
                ' both directions.
                Dim intcurrentPosition As Integer = Me.RichTextBox1.GetCharIndexFromPosition(New Point(e.X, e.Y))
                Dim tempPosition As Integer = intcurrentPosition
                ' The forward search includes the clicked character, so a click on the closing
                ' delimiter itself still finds it. The end is then moved past the delimiter so the
                ' selection includes it.
                Dim intEndPosition As Integer = Me.RichTextBox1.Text.IndexOf(Me.SelectFieldBracketRight, intcurrentPosition)
                If intEndPosition <> -1 Then intEndPosition += Me.SelectFieldBracketRight.Length
                ' The backward search finds the nearest opening delimiter at or before the click.
                Dim intStartPos As Integer = Me.RichTextBox1.Text.LastIndexOf(Me.SelectFieldBracketLeft, intcurrentPosition)

                ' If either delimiter is missing, or the opening one lies after the closing one,
                ' the click leaves the selection as the mouse set it.
                If intEndPosition = -1 Or intStartPos = -1 Or intStartPos > intEndPosition Then
                    Return
                End If
                intcurrentPosition -= intStartPos

                ' Example: in "Hi <Name>!" a click on "a" (index 5) gives end = IndexOf(">", 5) =
                ' 8, plus 1 = 9, and start = LastIndexOf("<", 5) = 3. That selects length 6,
                ' "<Name>".
                Me.RichTextBox1.Select(intStartPos, intEndPosition - intStartPos)

                Dim intIndex As Integer = 0
                Dim intCount As Integer = -1
                Dim intLastpos As Integer = -1
                Dim FieldL As String = Me.SelectFieldBracketLeft
                Dim temp As Integer

                Do While intIndex <> -1

                    ' Counts opening delimiters in the selection. intCount starts at -1 and the
                    ' final failing IndexOf also increments it, so it ends equal to the number of
                    ' occurrences; "<Name>" gives 1.
                    temp = Me.RichTextBox1.SelectedText.IndexOf(FieldL, intLastpos + 1)

                    intCount += 1
                    intLastpos = temp
                    intIndex = temp
                Loop

                ' Two or more opening delimiters mean the click fell between tokens. For example,
                ' clicking "x" in "<A> x <B>" spans "<A> x <B>", so the selection collapses to a
                ' caret at the click point.
                If intCount > 1 Then
                    Me.RichTextBox1.Select(tempPosition, 0)
                End If

            End If

        End Sub

    End Class

End Namespace
