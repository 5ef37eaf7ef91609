' Loads, saves, exports and inserts documents for a TX Text Control editor, and keeps an email
' subject line in sync between a text box and a named document target. The caller assigns
' TextControl and SubjectLineTextBox first, then calls FileOpen or FileOpenTemplate, which pick a
' load format from the file extension and record the file name, stream type and clean state that
' FileSave, FileSaveAs and Export read later. InXMLMode follows the recorded stream type and
' switches save, export and insert to the XML format sets. Before any save, SubjectLineSet writes
' the text box into the document target, and after any open SubjectLineLoad reads it back. Public
' operations log exceptions through LogError instead of throwing, except Insert.
#Region " Imports "

Imports TXTextControl
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.Framework
#End Region

Friend Class FileHandler

#Region " Constants "
    ''' <summary>
    ''' Stream formats as passed to the control's Load and Save calls; the names give the format
    ''' each value selects.
    ''' </summary>
    Private Const FormatTemplate As TXTextControl.StreamType = CType(2, TXTextControl.StreamType)
    Private Const FormatHtml As TXTextControl.StreamType = CType(4, TXTextControl.StreamType)
    Private Const FormatRtf As TXTextControl.StreamType = CType(8, TXTextControl.StreamType)
    Private Const FormatAnsiText As TXTextControl.StreamType = CType(16, TXTextControl.StreamType)
    Private Const FormatWord As TXTextControl.StreamType = CType(64, TXTextControl.StreamType)
    Private Const FormatXml As TXTextControl.StreamType = CType(128, TXTextControl.StreamType)
    Private Const FormatPdf As TXTextControl.StreamType = CType(512, TXTextControl.StreamType)
    Private Const FormatAutoDetect As TXTextControl.StreamType = CType(1023, TXTextControl.StreamType)

    ''' <summary>
    ''' Format sets passed to the Save and Load overloads that take no file name, where the control
    ''' asks the user for the file and offers only these formats.
    ''' </summary>
    Private Const DefaultExportTypes As TXTextControl.StreamType = CType(768, TXTextControl.StreamType)
    Private Const DefaultSaveTypes As TXTextControl.StreamType = CType(127, TXTextControl.StreamType)

    Private Const DefaultInsertTypes As TXTextControl.StreamType = CType(127, TXTextControl.StreamType)

    ''' <summary>
    ''' Used in place of the default sets whenever the current document was loaded or saved as XML,
    ''' so XML documents are not offered the non-XML save choices.
    ''' </summary>
    Private Const XMLModeSaveTypes As TXTextControl.StreamType = CType(128, TXTextControl.StreamType)
    Private Const XMLModeExportTypes As TXTextControl.StreamType = CType(895, TXTextControl.StreamType)
    Private Const XMLModeInsertTypes As TXTextControl.StreamType = CType(17, TXTextControl.StreamType)


#End Region

#Region " Class Variables "
    ''' <summary>
    ''' An empty name means no file is bound yet, which makes FileOpen show a file dialog and
    ''' FileSave ask for a template path.
    ''' </summary>
    Private m_DocumentFileName As String = ""
    ''' <summary>
    ''' Starts as the template format, so InXMLMode is False until a load or save records XML.
    ''' </summary>
    Private m_DocumentStreamType As TXTextControl.StreamType = FormatTemplate
    ''' <summary>
    ''' Set only through the write-only TextControl property; every method here uses it without a
    ''' null check, so it must be assigned before any call.
    ''' </summary>
    Private m_TextControl As TXTextControl.TextControl
    Private m_DocumentDirty As Boolean
    Private m_CSSFileName As String = ""
    Private m_CSSSaveMode As TXTextControl.CssSaveMode
    Private m_PDFMasterPassword As String = ""
    Private m_PDFUserPassword As String = ""
    ''' <summary>
    ''' Copied unchanged into the save settings of Export and ExporttoPDF together with both PDF
    ''' passwords.
    ''' </summary>
    Private m_PDFDocumentAccessPermissions As TXTextControl.DocumentAccessPermissions = CType(255, TXTextControl.DocumentAccessPermissions)
    ''' <summary>
    ''' Must be assigned before opening or saving, because the subject line methods read and write
    ''' its Text directly.
    ''' </summary>
    Private m_SubjectLineTextBox As System.Windows.Forms.TextBox
#End Region

#Region " Class Properites "

    Public Property SubjectLineTextBox() As System.Windows.Forms.TextBox
        Get
            Return Me.m_SubjectLineTextBox
        End Get
        Set(ByVal Value As System.Windows.Forms.TextBox)
            Me.m_SubjectLineTextBox = Value
        End Set
    End Property
    Public WriteOnly Property TextControl() As TXTextControl.TextControl
        Set(ByVal Value As TXTextControl.TextControl)
            m_TextControl = Value
        End Set
    End Property

    Public Property DocumentFileName() As String
        Get
            Return m_DocumentFileName
        End Get
        Set(ByVal Value As String)
            m_DocumentFileName = Value
        End Set
    End Property

    Public Property DocumentStreamType() As TXTextControl.StreamType
        Get
            Return m_DocumentStreamType
        End Get
        Set(ByVal Value As TXTextControl.StreamType)
            m_DocumentStreamType = Value
        End Set
    End Property

    ''' <summary>
    ''' True only when the recorded stream type equals the single XML format value, not when XML is
    ''' merely part of a larger set.
    ''' </summary>
    Public ReadOnly Property InXMLMode() As Boolean
        Get
            Return (m_DocumentStreamType = FormatXml)
        End Get
    End Property

    Public Property DocumentDirty() As Boolean
        Get
            Return m_DocumentDirty
        End Get
        Set(ByVal Value As Boolean)
            m_DocumentDirty = Value
        End Set
    End Property

    Public Property CSSFileName() As String
        Get
            Return m_CSSFileName
        End Get
        Set(ByVal Value As String)
            m_CSSFileName = Value
        End Set
    End Property

    Public Property CSSSaveMode() As TXTextControl.CssSaveMode
        Get
            Return m_CSSSaveMode
        End Get
        Set(ByVal Value As TXTextControl.CssSaveMode)
            m_CSSSaveMode = Value
        End Set
    End Property

    Public Property PDFMasterPassword() As String
        Get
            Return m_PDFMasterPassword
        End Get
        Set(ByVal Value As String)
            m_PDFMasterPassword = Value
        End Set
    End Property

    Public Property PDFUserPassword() As String
        Get
            Return m_PDFUserPassword
        End Get
        Set(ByVal Value As String)
            m_PDFUserPassword = Value
        End Set
    End Property

    Public Property PDFDocumentAccessPermissions() As TXTextControl.DocumentAccessPermissions
        Get
            Return m_PDFDocumentAccessPermissions
        End Get
        Set(ByVal Value As TXTextControl.DocumentAccessPermissions)
            m_PDFDocumentAccessPermissions = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns True only when the control reports a loaded file; on cancel, a missing file or an
    ''' exception it returns False, because the result is assigned only at the end of the Try.
    ''' </summary>
    Public Function FileOpenTemplate(ByVal TemplateLoadSettings As TXTextControl.LoadSettings) As Boolean

        Try
            Dim bOpened As Boolean = False

            ' An already set file name is used as is; only an empty name prompts the user.
            If DocumentFileName = "" Then
                Dim ofile As New System.Windows.Forms.OpenFileDialog
                ofile.InitialDirectory = System.Windows.Forms.Application.StartupPath

                ' The user's word processor preference only decides the default extension and
                ' filter of the dialog, .tpl for this editor and .adt otherwise; the load format
                ' is still chosen from the extension below.
                Dim strWP As String = ACTAPP.ActFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                If strWP = "ACT! Word Processor" Or strWP = "ACT" Then
                    With ofile
                        .DefaultExt = "tpl"
                        .Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
                    End With
                Else
                    With ofile
                        .DefaultExt = "adt"
                        .Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
                    End With
                End If

                If ofile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    DocumentFileName = ofile.FileName
                Else
                    ' Cancelling clears the name, so File.Exists fails below and nothing is
                    ' loaded.
                    DocumentFileName = ""
                End If
            End If

            ' Callers may pass Nothing; a fresh LoadSettings is then used so LoadedFile can still
            ' be checked.
            If TemplateLoadSettings Is Nothing Then
                TemplateLoadSettings = New TXTextControl.LoadSettings
            End If

            If System.IO.File.Exists(DocumentFileName) Then
                ' Extensions are compared in lower case, so "REPORT.DOC" loads as Word; .adt also
                ' loads as Word, .wpa and .tpl as templates, and anything unmatched uses
                ' auto-detect.
                If Me.m_DocumentFileName.ToLower.EndsWith(".doc") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatWord, TemplateLoadSettings)
                ElseIf Me.m_DocumentFileName.ToLower.EndsWith(".rtf") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatRtf, TemplateLoadSettings)
                ElseIf Me.m_DocumentFileName.ToLower.EndsWith(".wpa") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatTemplate, TemplateLoadSettings)
                ElseIf Me.m_DocumentFileName.ToLower.EndsWith(".tpl") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatTemplate, TemplateLoadSettings)
                ElseIf Me.m_DocumentFileName.ToLower.EndsWith(".adt") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatWord, TemplateLoadSettings)
                ElseIf Me.m_DocumentFileName.ToLower.EndsWith(".txt") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatAnsiText, TemplateLoadSettings)
                ElseIf (Me.m_DocumentFileName.ToLower.EndsWith(".htm") OrElse Me.m_DocumentFileName.EndsWith(".html")) Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatHtml, TemplateLoadSettings)
                Else
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatAutoDetect, TemplateLoadSettings)
                End If
            End If

            ' The control fills LoadedFile only on a successful load, so an empty value means
            ' nothing changed and the recorded state is left as it was.
            If TemplateLoadSettings.LoadedFile <> "" Then
                ' Unlike FileOpen, an existing file name is kept rather than replaced by the
                ' loaded path.
                If DocumentFileName = String.Empty Then DocumentFileName = TemplateLoadSettings.LoadedFile
                DocumentStreamType = TemplateLoadSettings.LoadedStreamType
                DocumentDirty = False
                m_TextControl.PageMargins = TemplateLoadSettings.PageMargins

                ' Applies the page setup to the control after the loaded margins are copied in.
                Dim ps As PageSetup = New PageSetup
                ps.SetPageSetup(m_TextControl)

                bOpened = True
            End If

            ' When creating a new txtextcontrol set a dirfault paspe margin
            If Me.m_TextControl.PageMargins.Bottom = 0 Or Me.m_TextControl.PageMargins.Bottom = 10 Then
                Me.m_TextControl.PageMargins.Bottom = 50
            End If
            If Me.m_TextControl.PageMargins.Top = 0 Or Me.m_TextControl.PageMargins.Top = 10 Then
                Me.m_TextControl.PageMargins.Top = 50
            End If
            If Me.m_TextControl.PageMargins.Left = 0 Or Me.m_TextControl.PageMargins.Left = 10 Then
                Me.m_TextControl.PageMargins.Left = 50
            End If
            If Me.m_TextControl.PageMargins.Right = 0 Or Me.m_TextControl.PageMargins.Right = 10 Then
                Me.m_TextControl.PageMargins.Right = 50
            End If
            Me.m_TextControl.Refresh()
            ' Copies an existing subject line target into the text box; this runs even when
            ' nothing was loaded.
            Me.SubjectLineLoad()

            FileOpenTemplate = bOpened
        Catch ex As Exception
            LogError.Write(ex, "Verb:FileHandler:FileOpenTemplate")
        End Try

    End Function

    ''' <summary>
    ''' Opens a regular document with fresh load settings and, on success, also takes the loaded
    ''' page size and CSS file name; returns False on cancel, failure or exception.
    ''' </summary>
    Public Function FileOpen() As Boolean

        Try
            Dim bOpened As Boolean = False
            Dim loadsettings As New TXTextControl.LoadSettings

            If DocumentFileName = "" Then

                Dim ofile As New System.Windows.Forms.OpenFileDialog
                ofile.InitialDirectory = System.Windows.Forms.Application.StartupPath

                Dim strWP As String = ACTAPP.ActFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                If strWP = "ACT! Word Processor" Or strWP = "ACT" Then
                    With ofile
                        .DefaultExt = "tpl"
                        .Filter = "ACT! Word Processor Template (*.tpl)|*.tpl|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
                    End With
                Else
                    With ofile
                        .DefaultExt = "adt"
                        .Filter = "Microsoft Word Template (*.adt)|*.adt|Rich Text Format (*.rtf)|*.rtf|Web Document (*.htm, *html)|*.htm|Word Document (*.doc)|*.doc|All Files| *.*"
                    End With
                End If


                If ofile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    DocumentFileName = ofile.FileName
                Else
                    DocumentFileName = ""
                End If

            End If

            If System.IO.File.Exists(DocumentFileName) Then
                If Me.m_DocumentFileName.ToLower.EndsWith(".doc") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatWord, loadsettings)
                ElseIf Me.m_DocumentFileName.ToLower.EndsWith(".rtf") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatRtf, loadsettings)
                ElseIf Me.m_DocumentFileName.ToLower.EndsWith(".wpa") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatTemplate, loadsettings)
                ElseIf Me.m_DocumentFileName.ToLower.EndsWith(".tpl") Then
                    ' A .tpl file that fails to load as a template is retried with auto-detect, so
                    ' templates in other formats still open; other extensions get no retry.
                    Try
                        Me.m_TextControl.Load(Me.DocumentFileName, FormatTemplate, loadsettings)
                    Catch ex As Exception
                        Me.m_TextControl.Load(Me.DocumentFileName, FormatAutoDetect, loadsettings)
                    End Try
                ElseIf Me.m_DocumentFileName.ToLower.EndsWith(".adt") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatWord, loadsettings)
                ElseIf Me.m_DocumentFileName.ToLower.EndsWith(".txt") Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatAnsiText, loadsettings)
                ElseIf (Me.m_DocumentFileName.ToLower.EndsWith(".htm") OrElse Me.m_DocumentFileName.EndsWith(".html")) Then
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatHtml, loadsettings)
                Else
                    Me.m_TextControl.Load(Me.DocumentFileName, FormatAutoDetect, loadsettings)
                End If

            End If

            If loadsettings.LoadedFile <> "" Then
                ' Always replaces the file name with the path the control reports, which may
                ' differ from the requested one.
                DocumentFileName = loadsettings.LoadedFile
                m_DocumentStreamType = loadsettings.LoadedStreamType
                m_DocumentDirty = False
                m_TextControl.PageMargins = loadsettings.PageMargins
                m_TextControl.PageSize = loadsettings.PageSize

                m_CSSFileName = loadsettings.CssFileName
                ' The CSS file name comes from the loaded document, but the save mode is reset to
                ' None until a caller changes CSSSaveMode.
                m_CSSSaveMode = TXTextControl.CssSaveMode.None
                bOpened = True
            End If
            Me.SubjectLineLoad()
            FileOpen = bOpened
        Catch ex As Exception
            LogError.Write(ex, "Verb:FileHandler:FileOpen")
        End Try

    End Function

    ''' <summary>
    ''' Writes the subject line into the document, then saves to the bound file in the recorded
    ''' format, or asks for a new path and saves it as a template when no file is bound.
    ''' </summary>
    Public Sub FileSave()

        Try
            'the email subj line
            Me.SubjectLineSet()
            Dim savesettings As New TXTextControl.SaveSettings

            ' the save options have to be stored for later saves
            savesettings.PageMargins = m_TextControl.PageMargins
            savesettings.PageSize = m_TextControl.PageSize
            savesettings.CssFileName = m_CSSFileName
            savesettings.CssSaveMode = m_CSSSaveMode

            If Not DocumentFileName Is Nothing AndAlso DocumentFileName <> "" Then
                ' If saving with settings throws, the same file is saved again without settings,
                ' so the page and CSS options are lost for that save.
                Try ' savesettings not supported with pdf stream
                    m_TextControl.Save(DocumentFileName, m_DocumentStreamType, savesettings)
                Catch ex As Exception
                    m_TextControl.Save(DocumentFileName, m_DocumentStreamType)
                End Try
            Else
                Dim SaveFile As New System.Windows.Forms.SaveFileDialog

                ' With no file bound, only the template format is offered and used.
                SaveFile.Filter = "ACT Template (*.TPL)|*.TPL"
                SaveFile.FilterIndex = 1
                SaveFile.RestoreDirectory = True

                If SaveFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    m_TextControl.Save(SaveFile.FileName, FormatTemplate, savesettings)
                End If
            End If
            ' Only a save that reports SavedFile updates the bound name, format and clean state; a
            ' cancelled dialog leaves them unchanged.
            If savesettings.SavedFile <> "" Then
                m_DocumentFileName = savesettings.SavedFile
                m_DocumentStreamType = savesettings.SavedStreamType
                m_DocumentDirty = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "Verb:FileHandler:FileSave")
        End Try


    End Sub

    ''' <summary>
    ''' When lTemplate is True the user picks a template or HTML file; otherwise the control's own
    ''' dialog offers the default or XML format set, depending on InXMLMode.
    ''' </summary>
    Public Sub FileSaveAs(ByVal lTemplate As Boolean)

        Try
            ' check for email subject line
            Me.SubjectLineSet() ' check the subj line 
            Dim SaveSettings As New TXTextControl.SaveSettings

            SaveSettings.PageMargins = m_TextControl.PageMargins
            SaveSettings.PageSize = m_TextControl.PageSize
            SaveSettings.CssFileName = m_CSSFileName
            SaveSettings.CssSaveMode = m_CSSSaveMode

            If lTemplate Then
                Dim SaveFile As New System.Windows.Forms.SaveFileDialog

                SaveFile.Filter = "ACT Template (*.TPL)|*.TPL|Web Template (*.HTM)|*.HTM"
                SaveFile.FilterIndex = 1
                SaveFile.RestoreDirectory = True

                If SaveFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' FilterIndex reflects the filter chosen in the dialog, so the second entry
                    ' saves as HTML whatever extension was typed.
                    If SaveFile.FilterIndex = 2 Then
                        m_TextControl.Save(SaveFile.FileName, FormatHtml, SaveSettings)
                    Else
                        m_TextControl.Save(SaveFile.FileName, FormatTemplate, SaveSettings)
                    End If
                End If
            ElseIf Me.InXMLMode Then
                m_TextControl.Save(XMLModeSaveTypes, SaveSettings)
            Else
                m_TextControl.Save(DefaultSaveTypes, SaveSettings)
            End If

            If SaveSettings.SavedFile <> "" Then
                ' When the format changes, the editor is cleared and the saved file reloaded, so
                ' it shows what the new format actually kept; for example a template saved as
                ' plain text is reloaded as plain text.
                If m_DocumentStreamType <> SaveSettings.SavedStreamType Then
                    m_TextControl.ResetContents()
                    m_TextControl.Load(SaveSettings.SavedFile, SaveSettings.SavedStreamType)
                End If

                m_DocumentFileName = SaveSettings.SavedFile
                m_DocumentStreamType = SaveSettings.SavedStreamType
                m_DocumentDirty = False
            End If
        Catch ex As Exception
            LogError.Write(ex, "Verb:FileHandler:FileSaveAs")
        End Try

    End Sub

    ''' <summary>
    ''' Saves a copy through the control's own dialog with the PDF passwords and permissions; the
    ''' bound file name, format and dirty flag are not changed, so later saves still go to the
    ''' original file.
    ''' </summary>
    Public Sub Export()
        Try
            Dim exportsettings As New TXTextControl.SaveSettings
            exportsettings.UserPassword = m_PDFUserPassword
            exportsettings.MasterPassword = m_PDFMasterPassword
            exportsettings.DocumentAccessPermissions = m_PDFDocumentAccessPermissions


            ' XML documents get the wider XML export set; others get the default export set.
            If Me.InXMLMode Then
                m_TextControl.Save(XMLModeExportTypes, exportsettings)
            Else
                m_TextControl.Save(DefaultExportTypes, exportsettings)
            End If

        Catch ex As Exception
            LogError.Write(ex, "Verb:FileHandler:Export")
        End Try

    End Sub
    ''' <summary>
    ''' Saves a PDF straight to the given path, with no dialog, using the stored passwords and
    ''' permissions; like Export, it leaves the bound document state unchanged.
    ''' </summary>
    Public Sub ExporttoPDF(ByVal FileNameAndPath As String)
        Try
            Dim exportsettings As New TXTextControl.SaveSettings
            exportsettings.UserPassword = m_PDFUserPassword
            exportsettings.MasterPassword = m_PDFMasterPassword
            exportsettings.DocumentAccessPermissions = m_PDFDocumentAccessPermissions


            If Me.InXMLMode Then
                m_TextControl.Save(FileNameAndPath, FormatPdf, exportsettings)
            Else
                m_TextControl.Save(FileNameAndPath, FormatPdf, exportsettings)
            End If

        Catch ex As Exception
            LogError.Write(ex, "Verb:FileHandler:ExportPDF")
        End Try

    End Sub

    ''' <summary>
    ''' Loads a file chosen by the user into the current selection; it has no Try, so load errors
    ''' reach the caller.
    ''' </summary>
    Public Sub Insert()

        Dim loadsettings As New TXTextControl.LoadSettings

        If Me.InXMLMode Then
            m_TextControl.Selection.Load(XMLModeInsertTypes, loadsettings)
        Else
            m_TextControl.Selection.Load(DefaultInsertTypes, loadsettings)
        End If

        ' Only a completed insert marks the document dirty; a cancelled dialog leaves LoadedFile
        ' empty and the flag unchanged.
        If loadsettings Is Nothing OrElse loadsettings.LoadedFile = "" Then
        Else
            m_DocumentDirty = True
        End If

    End Sub

    ''' <summary>
    ''' Copies the Name of the first target called ACTEmailSubjectLine into the text box; if none
    ''' exists the text box keeps its current text.
    ''' </summary>
    Private Sub SubjectLineLoad()
        Dim dt As TXTextControl.DocumentTarget
        For Each dt In m_TextControl.DocumentTargets
            If dt.TargetName = "ACTEmailSubjectLine" Then
                Me.SubjectLineTextBox.Text = dt.Name
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Stores the text box contents in the ACTEmailSubjectLine target so the subject line is saved
    ''' with the document, creating the target when the document has none.
    ''' </summary>
    Friend Sub SubjectLineSet()
        Dim bfound As Boolean = False
        Dim dt As TXTextControl.DocumentTarget
        For Each dt In m_TextControl.DocumentTargets
            If dt.TargetName = "ACTEmailSubjectLine" Then
                dt.Name = Me.SubjectLineTextBox.Text
                bfound = True
                Exit For
            End If
        Next
        If Not bfound Then
            ' A new target gets the text box text, or "Email Subject Line" when the box is empty.
            Dim dtx As New TXTextControl.DocumentTarget("ACTEmailSubjectLine")
            If Me.SubjectLineTextBox.Text = String.Empty Then
                dtx.Name = "Email Subject Line"
            Else
                dtx.Name = Me.SubjectLineTextBox.Text
            End If
            m_TextControl.InputPosition = New TXTextControl.InputPosition(1, 1, 0)
            m_TextControl.DocumentTargets.Add(dtx)
        ElseIf dt.Name <> Me.SubjectLineTextBox.Text Then
            MessageBox.Show("Could not save the subject line. Reason: ACTEmailSubjectLine was not a traget in the document. " & Me.SubjectLineTextBox.Text, "Subject Line", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

End Class
