' Wraps the inherited editor's RichTextBox1 in a control that reads and writes its content as
' plain text or RTF, edits the current selection, saves to a file and binds to a field of a custom
' sub-entity. Each text member works through RichTextBox1 and treats a missing box as empty
' content. Many members catch exceptions, write them to the shared error log and return a fallback
' value instead of throwing. Binding follows a set order: ACTField names the field. Then either
' assigning a non-null EntityManager or a CurrentItemChanged event on EntityBindingSource runs
' RefreshUI, which resolves the field descriptor and either applies it through SetAttributes.ei or
' hides the control. In design mode, setting ACTField adds placeholder panels so the designer
' shows something in place of the live editor.
Imports System.Windows.Forms
Imports System.ComponentModel

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database

Imports DevExpress.XtraEditors

Namespace CustomControls

    <ToolboxBitmapAttribute(GetType(RichTextBox))>
    Public Class RichTextBoxGallanex
        Inherits usrRTFEditor

        ''' <summary>
        ''' Field-selection settings are only stored and returned by their properties here. The
        ''' brackets default to "&lt;" and "&gt;" until they are reassigned.
        ''' </summary>
        Private _SelectFields As Boolean = False
        Private _SelectFieldBracketLeft As String = "<"
        Private _SelectFieldBracketRight As String = ">"

        Private _FontDefault As Drawing.Font = New Drawing.Font("Tahoma", 10, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))


        Public Sub New()
            MyBase.New()
            Me.RunDesignerWizard = False


        End Sub


#Region " Public Props "

        Private _EntityName As String = String.Empty


#End Region


#Region "Public Props - Not Visible in PE"

        ''' <summary>
        ''' The property name is a string literal, so renaming TextRTF also requires updating this
        ''' value.
        ''' </summary>
        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property ACTPropertyName As String
            Get
                Return "TextRTF"
            End Get
        End Property


        ''' <summary>
        ''' Every text and selection member reads RichTextBox1, so assigning a different box here
        ''' redirects all of them. Assigning Nothing makes the getters return empty values and the
        ''' setters do nothing.
        ''' </summary>
        <System.ComponentModel.Browsable(True)>
        Public Property RichTextEditor As RichTextBox
            Get
                Return Me.RichTextBox1
            End Get
            Set(ByVal value As RichTextBox)
                RichTextBox1 = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        Public Property TextASC As String
            Get
                If RichTextBox1 IsNot Nothing Then
                    Return RichTextBox1.Text
                Else
                    Return String.Empty
                End If

            End Get
            Set(ByVal value As String)
                ' In Visual Basic, comparing a string to Nothing is also true for "". So assigning
                ' either Nothing or an empty string leaves the current text unchanged instead of
                ' clearing it.
                If value = Nothing Then Return
                If RichTextBox1 IsNot Nothing Then
                    RichTextBox1.Text = value
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        Public Property TextRTF As String
            Get

                If Me.RichTextBox1 IsNot Nothing Then Return Me.RichTextBox1.Rtf
                Return String.Empty

            End Get
            Set(ByVal value As String)

                If Me.RichTextBox1 Is Nothing Then Return
                ' Here the Visual Basic comparison matches both Nothing and "", and either value
                ' clears the box.
                If value = Nothing Then RichTextBox1.Text = String.Empty : Return

                ' Five characters is the length of the "{\rtf" prefix, so shorter input is stored
                ' as plain text. For example, "abc" is set as Text, "{\rtf1\ansi ...}" is loaded
                ' as formatted RTF, "<!DOCTYPE html>..." is converted to plain text, and any other
                ' string containing "</span>" goes through the span converter.
                If value.Length >= 5 Then
                    If value.StartsWith("{\rtf") Then
                        RichTextBox1.Rtf = value

                    ElseIf value.StartsWith("<!DOCTYPE html") Then
                        RichTextBox1.Text = VCS.TextLibrary.RTF.ConvertHTMLtoTXT(value)
                    ElseIf value.ToString.Contains("</span>") Then
                        RichTextBox1.Text = VCS.TextLibrary.RTF.ConvertSpantoTXT(value)
                    Else
                        RichTextBox1.Text = value
                    End If
                Else
                    RichTextBox1.Text = value
                End If
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property SelectedRtf As String
            Get
                ' If RichTextBox1 is Nothing, the resulting exception is caught and logged, and
                ' the property returns "".
                Try
                    Return RichTextBox1.SelectedRtf
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:SelectedRtf")
                End Try
                Return ""

            End Get
        End Property

        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property SelectionStart As Integer
            Get
                Try
                    ' Three values can come back: 0 in the designer or after a logged exception,
                    ' -1 when there is no inner box, and the live caret position otherwise.
                    If Me.DesignMode Then Return 0
                    If RichTextBox1 IsNot Nothing Then
                        Return RichTextBox1.SelectionStart
                    Else
                        Return -1
                    End If
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:SelectionStart")
                End Try
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' A value of -1 for either SelectionStart or SelectionLength keeps the box's current
        ''' value. A Nothing text pastes from the clipboard; any other text replaces the selection.
        ''' For example, TextPaste(3, 0, Nothing) pastes at offset 3, and TextPaste(-1, -1, "x")
        ''' overwrites the current selection with "x". The result is False only when an exception is
        ''' logged, so design mode and a missing box both report True.
        ''' </summary>
        Public Function TextPaste(SelectionStart As Integer, SelectionLength As Integer, SelectedText As String) As Boolean
            Try
                If Me.DesignMode Then Return True

                If RichTextBox1 IsNot Nothing Then
                    If SelectionStart <> -1 Then RichTextBox1.SelectionStart = SelectionStart
                    If SelectionLength <> -1 Then RichTextBox1.SelectionLength = SelectionLength
                    If SelectedText Is Nothing Then
                        RichTextBox1.Paste()
                    Else
                        RichTextBox1.SelectedText = SelectedText
                    End If
                    Return True
                Else
                    Return True
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:TextPaste")
            End Try

            Return False


        End Function

        Public Function FindText(textToFind As String) As Integer

        End Function

        ''' <summary>
        ''' Returns the selected plain text. An exception from the box is logged, and the method
        ''' then falls through to return an empty string.
        ''' </summary>
        Public Function TextSelected() As String
            Try
                Try
                    Return RichTextBox1.SelectedText
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:TextSelected")
                End Try
            Catch ex As Exception
                Throw ex
            End Try
            Return String.Empty
        End Function

        Public Property SelectFields As Boolean
            Get
                Return _SelectFields
            End Get
            Set(ByVal value As Boolean)
                _SelectFields = value
            End Set
        End Property

        Public Property SelectFieldBracketLeft As String
            Get
                Return _SelectFieldBracketLeft
            End Get
            Set(ByVal value As String)
                _SelectFieldBracketLeft = value
            End Set
        End Property

        Public Property SelectFieldBracketRight As String
            Get
                Return _SelectFieldBracketRight
            End Get
            Set(ByVal value As String)
                _SelectFieldBracketRight = value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns False whatever was assigned, and the setter discards its value.
        ''' </summary>
        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.DefaultValue(False)>
        <System.ComponentModel.Browsable(True)>
        <Obsolete("Back ground transparent not supported.")>
        Public Property BackGroundTransparent As Boolean
            Get
                Try
                    Return False
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:BackGroundTransparent:Get")
                End Try
                Return False
            End Get
            Set(ByVal value As Boolean)
                Try
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:BackGroundTransparent:Set")
                End Try
            End Set
        End Property

        Private Sub SetVisibleControls()


        End Sub

#End Region

        ''' <summary>
        ''' Shows a save dialog limited to .rtf files and writes the content as RichText. Cancelling
        ''' the dialog, or having no inner box, writes nothing.
        ''' </summary>
        Public Sub Save()
            Try

                Dim saveFile As New SaveFileDialog()
                saveFile.DefaultExt = "*.rtf"
                saveFile.Filter = "RTF Files|*.rtf"
                If saveFile.ShowDialog() = DialogResult.OK And saveFile.FileName.Length > 0 Then
                    If RichTextBox1 IsNot Nothing Then RichTextBox1.SaveFile(saveFile.FileName, RichTextBoxStreamType.RichText)
                End If
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:Save")
            End Try

        End Sub


        ''' <summary>
        ''' Asks for confirmation before overwriting an existing file and returns False if the user
        ''' cancels. Because the default button is Button2 (Cancel), pressing Enter keeps the
        ''' existing file.
        ''' </summary>
        Public Function Save(FileName As String, filetype As RichTextBoxStreamType) As Boolean

            Try

                If IO.File.Exists(FileName) Then
                    If MessageBox.Show("The file already exists. Do you want to replace the file?", "File Save", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then
                        Return False
                    End If
                End If
                ' An existing file is deleted before SaveFile writes the new content. Any I/O
                ' exception is logged and the method returns False.
                If IO.File.Exists(FileName) Then
                    IO.File.Delete(FileName)
                End If
                If RichTextBox1 IsNot Nothing Then RichTextBox1.SaveFile(FileName, filetype)
                Return True

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:Save:FileName")
            End Try
            Return False

        End Function

#Region " ACT! Stuff "

        Private _HostFramework As ActFramework


        <Browsable(False)>
        Public Property HostFramework As ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As ActFramework)
                _HostFramework = value
                Try
                    If value Is Nothing And _EntityBindingSource IsNot Nothing Then

                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged

                    End If
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:HostFramework:Set")
                End Try
            End Set
        End Property


        <Browsable(True)>
        <ComponentModel.Category("ACT!")>
        <ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Overloads Property EntityName As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)

                _EntityName = value

            End Set
        End Property




        <Browsable(True)>
        Public Property EntityDescriptor As CustomEntityDescriptor


        <Browsable(False)>
        Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

            Get
                Return _EntityManager
            End Get

            Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))

                _EntityManager = value
                Try
                    If value IsNot Nothing Then RefreshUI(Nothing)
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:EntityManager:Set")
                End Try
            End Set
        End Property
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

        <Browsable(False)>
        Public Overloads Property EntityBindingSource As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As System.Windows.Forms.BindingSource)

                If _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                _EntityBindingSource = value
                Try
                    If value IsNot Nothing Then
                        RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                        AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                    Else
                        If _EntityBindingSource IsNot Nothing Then
                            RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                        End If
                    End If
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:EntityBindingSource:Set")
                End Try
            End Set
        End Property
        Private _EntityBindingSource As BindingSource

        <Browsable(False)>
        Public Overloads Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

        <Browsable(False)>
        Public Overloads ReadOnly Property EntityDisplayName As String
            Get
                ' Returns "" when no entity descriptor has been assigned.
                If EntityDescriptor IsNot Nothing Then Return EntityDescriptor.DisplayName
                Return ""
            End Get
        End Property


        <Browsable(False)>
        Public Property EntityIcon As Icon
            Get
                Return Me._EntityIcon
            End Get
            Set(value As Icon)
                _EntityIcon = value
            End Set
        End Property
        Private _EntityIcon As Icon

        <Browsable(False)>
        Public Property EntityBitMap As Bitmap
            Get
                Return Me._EntityBitMap
            End Get
            Set(value As Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        Private _EntityBitMap As Bitmap


        Private _ACTField As String = String.Empty
        <Browsable(True)>
        <ComponentModel.Category("ACT!")>
        <ComponentModel.Description("Set the ACT! field to bind to")>
        <ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
                Try

                    If Me.DesignMode Then
                        ' Controls.Find searches child controls recursively by name, so the
                        ' placeholder panels are added only the first time the field is set in the
                        ' designer.
                        If Me.Controls.Find("Pnl", True).Length = 0 Then

                            Dim pnl As New Panel()
                            pnl.BackColor = Color.White

                            pnl.Name = "Pnl"
                            pnl.Dock = DockStyle.Fill
                            Me.Controls.Add(pnl)
                            pnl.Visible = True
                            pnl.BringToFront()
                            '
                            'pnlDesignerToolbar
                            '
                            Me.pnlDesignerToolbar = New System.Windows.Forms.Panel()
                            Me.pnlDesignerToolbar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
                            Me.pnlDesignerToolbar.BackColor = System.Drawing.Color.White

                            ' The toolbar image is read from the base editor's resources, so it
                            ' must exist under the key "pnlDesignerToolbar.BackgroundImage" in
                            ' usrRTFEditor's resource file.
                            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(usrRTFEditor))
                            Me.pnlDesignerToolbar.BackgroundImage = CType(resources.GetObject("pnlDesignerToolbar.BackgroundImage"), System.Drawing.Image)
                            Me.pnlDesignerToolbar.Location = New System.Drawing.Point(0, 0)
                            Me.pnlDesignerToolbar.Name = "pnlDesignerToolbar"
                            Me.pnlDesignerToolbar.Size = New System.Drawing.Size(614, 31)
                            Me.pnlDesignerToolbar.TabIndex = 6
                            Me.Controls.Add(Me.pnlDesignerToolbar)
                            Me.pnlDesignerToolbar.Visible = True
                            Me.pnlDesignerToolbar.BringToFront()

                        End If
                    Else

                    End If
                Catch ex As Exception
                    Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:ACTField:Set")
                End Try

            End Set
        End Property

        <Browsable(True)>
        <ComponentModel.Category("ACT!")>
        <ComponentModel.Description("The users and/or teams which have privileges to this feild")>
        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity As String = ""

        <ComponentModel.Browsable(False)>
        Public Property ACTFieldDescriptor As CustomEntityFieldDescriptor


        <Browsable(False)>
        Public Overloads Property ACTFieldType As FieldDataType = CType(5, FieldDataType)


        <ComponentModel.Browsable(False)>
        <ComponentModel.Description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable As Boolean = True

        Private _ACTisRemovable As Boolean = True


        ''' <summary>
        ''' The getter returns ACTFieldDescriptor, and the setter discards its value. To change the
        ''' descriptor, assign ACTFieldDescriptor directly.
        ''' </summary>
        <Browsable(False)>
        Public Overloads Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                Return ACTFieldDescriptor
            End Get
            Set(ByVal value As CustomEntityFieldDescriptor)
            End Set
        End Property

        Private Sub Me_Changed() Handles Me.TextChanged
            Try
                Dim t As String = ""
            Catch ex As Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' Once ACTFieldDescriptor is set, every later call returns immediately. The lookup and the
        ''' attribute setup therefore happen at most once, even though each binding-source item
        ''' change calls this method.
        ''' </summary>
        Private Sub RefreshUI(sender As Object)

            Try

                If ACTFieldDescriptor IsNot Nothing Then Return
                ' With no manager, a blank field is a silent no-op. A named field raises an
                ' exception that the handler below logs together with the field name, and the
                ' control keeps its current state.
                If EntityManager Is Nothing Then
                    If ACTField = String.Empty Then
                        Return
                    Else
                        Throw New Exception("Entity Manager name can not be blank: RefreshUI")
                    End If
                End If


                ' Looks up the descriptor by matching ACTField as an alias through the entity
                ' manager. On success, the descriptor is handed to SetAttributes.ei together with
                ' the host framework and the entity descriptor.
                ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, EntityManager)
                If ACTFieldDescriptor IsNot Nothing Then
                    SetAttributes.ei(Me.HostFramework, Me, ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                    SetVisibleControls()
                Else
                    ' An unresolved field disables and hides the control, except for names with an
                    ' activity prefix. For example, "TBL_ACTIVITY NOTES" stays visible when not
                    ' found, while "NOTES" is hidden.
                    If ACTField.StartsWith("ACTIVITY ") = False And ACTField.StartsWith("TBL_ACTIVITY ") = False Then
                        Me.Enabled = False
                        Me.Visible = False
                    End If
                End If

            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "RefreshUI: ACTFIELD:" & Me.ACTField)
            End Try
        End Sub
        ''' <summary>
        ''' This handler is attached to CurrentItemChanged by the EntityBindingSource setter.
        ''' </summary>
        Private Sub EntityChanged(sender As Object, e As EventArgs)
            RefreshUI(sender)
        End Sub

#End Region

        Public Sub SetFont(font As Drawing.Font)
            Return
        End Sub

        Public Property SelectedFont As Drawing.Font
            Get
            End Get
            Set(value As Drawing.Font)

            End Set
        End Property

    End Class

End Namespace
