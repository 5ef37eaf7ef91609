''' <summary>
''' Runs a four-step wizard dialog that collects a solution name, folder, language, company and
''' description, then creates a plugin solution in the running Visual Studio instance through the
''' DTE object passed to the constructor. The four panels share one area, and SkipPanel shows only
''' the panel whose number matches _iCurrentPanel, so the Back and Next buttons step between them.
''' On the last step Next closes any open solution, asks for confirmation and calls
''' CreateACTSolution. That method adds a project template, passes each project to
''' UpdateProjectProperties and starts a rebuild. The caller can read DialogResult, which is set to
''' Yes only after creation succeeds.
''' </summary>
Public Class frmSolutionWizard

    ''' <summary>
    ''' Set once in the constructor; every solution, template and command call in the form goes
    ''' through it.
    ''' </summary>
    Private _applicationObject As EnvDTE80.DTE2


    Public ReadOnly Property SolutionName() As String
        Get
            Return txtSolutionName.Text
        End Get
    End Property

    Public ReadOnly Property Path() As String
        Get
            ' Read straight from the text box: the constructor's default ends with a backslash,
            ' but a folder picked with Browse does not, which Path.Combine in CreateACTSolution
            ' accepts either way.
            Return txtPath.Text
        End Get
    End Property

    ''' <summary>
    ''' One-based number of the visible step, kept within 1 to panelCount by SkipPanel.
    ''' </summary>
    Private _iCurrentPanel As Integer = 1
    Private Property iCurrentPanel() As Integer
        Get
            Return _iCurrentPanel
        End Get
        Set(ByVal value As Integer)
            _iCurrentPanel = value
        End Set
    End Property
    ''' <summary>
    ''' SkipPanel toggles exactly pnl1 to pnl4 by number, so this count and those visibility lines
    ''' must change together.
    ''' </summary>
    Private panelCount As Integer = 4
    ''' <summary>
    ''' Adds position (+1 from Next, -1 from Back) and then clamps, so a move of +1 from step 4
    ''' gives 5 and is pulled back to 4, and a move of -1 from step 1 stays at 1. After moving it
    ''' refreshes panel visibility, the Back button, the Next caption and both step labels, so every
    ''' change of step should go through here.
    ''' </summary>
    Private Function SkipPanel(ByVal position As Integer) As Boolean

        _iCurrentPanel += position


        If _iCurrentPanel < 1 Then _iCurrentPanel = 1
        If _iCurrentPanel > panelCount Then _iCurrentPanel = panelCount

        ' Make the current panel visible. 
        pnl1.Visible = IIf(_iCurrentPanel = 1, True, False)
        pnl2.Visible = IIf(_iCurrentPanel = 2, True, False)
        pnl3.Visible = IIf(_iCurrentPanel = 3, True, False)
        pnl4.Visible = IIf(_iCurrentPanel = 4, True, False)

        uiBtnBack.Enabled = IIf(_iCurrentPanel = 1, False, True)

        ' On the last step Next becomes the create action; uiBtnNext_Click recognises that case by
        ' comparing the same counter with panelCount.
        If _iCurrentPanel <> panelCount Then
            uiBtnNext.Text = "Next >"
        Else
            uiBtnNext.Text = "Create"
        End If

        lblStepsCounter.Text = ("Step " + _iCurrentPanel.ToString + " of " + panelCount.ToString)

        Me.Text = "Sage ACT! SDK Wizard (Step " + _iCurrentPanel.ToString + " of " + panelCount.ToString + ")"

    End Function

    Public ReadOnly Property GetSelectedLanguage() As Connect.Language
        Get
            ' Any state other than radVB being checked, including neither button being checked,
            ' yields C#.
            If radVB.Checked = True Then Return Connect.Language.VisualBasic Else Return Connect.Language.CSharp
        End Get
    End Property

    'In the constructer pass in the DTE.

    Public Sub New(ByVal _applicationObject As EnvDTE80.DTE2, ByVal VisualStudioProjectsFolder As String)

        Dim iCount As Integer
        Dim strSolutionName As String

        '
        ' This call is required by the Windows Form Designer.
        '
        InitializeComponent()
        '
        'Set application object for use in functions used by this wizard form.
        '
        Me._applicationObject = _applicationObject
        Me.Size = New System.Drawing.Size(600, 500)
        '
        'Default main solution name
        '
        strSolutionName = "myACTPlugin"
        Me.txtSolutionName.Text = strSolutionName
        iCount = 0
        '
        'Default solution path with unique folder naming
        '
        txtPath.Text = VisualStudioProjectsFolder + "\" + strSolutionName

        ' Probes for a folder that does not exist yet: the first pass rebuilds the same path with
        ' no suffix, and later passes append 1, 2 and so on. For example, if myACTPlugin exists
        ' but myACTPlugin1 does not, the loop ends on that second name.
        While System.IO.Directory.Exists(txtPath.Text)
            txtPath.Text = VisualStudioProjectsFolder + "\" + strSolutionName + IIf(iCount = 0, String.Empty, iCount.ToString)
            iCount += 1
        End While
        ' The trailing separator is added only after probing, so Directory.Exists above always
        ' sees paths without it.
        txtPath.Text = txtPath.Text + "\"
        '
        'Default Copy Write Company name
        '
        txtCompany.Text = "Gallanex Computing, Inc."
        txtDescription.Text = "About " + strSolutionName

        ' All four panels fill the same client area, so only their Visible flags decide which step
        ' is seen; SkipPanel sets those flags on each move.
        pnl1.Dock = DockStyle.Fill
        pnl2.Dock = DockStyle.Fill
        pnl3.Dock = DockStyle.Fill
        pnl4.Dock = DockStyle.Fill
        pnl1.Visible = True
        lblStepsCounter.Text = ("Step 1 of " + panelCount.ToString)

        Me.Text = "Sage ACT! SDK Wizard (Step 1 of " + panelCount.ToString + ")"
    End Sub


    Private Sub uiBtnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnBrowse.Click
        Dim objBrowse As New FolderBrowserDialog
        objBrowse.Description = "Select the solution folder"
        objBrowse.RootFolder = Environment.SpecialFolder.Personal

        If objBrowse.ShowDialog = DialogResult.OK Then
            ' The chosen folder replaces the whole path; the solution name is not appended to it.
            txtPath.Text = objBrowse.SelectedPath
        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("www.pluginbuilder.example")
    End Sub

    Private Sub uiBtnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnBack.Click
        SkipPanel(-1)
    End Sub

    Private Sub uiBtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNext.Click
        ' Only the last step creates anything; earlier steps just advance.
        If _iCurrentPanel = panelCount Then

            'check if there is an open solution --->close the solution.
            If Me._applicationObject.Solution.Count <> 0 Then
                Me._applicationObject.ExecuteCommand("File.CloseSolution", "")
            End If

            ' Checked again after the close command, and if a solution is still open the click
            ' ends without creating anything.
            If Me._applicationObject.Solution.Count = 0 Then
                If MessageBox.Show("Create the plugin now?", "Gallanex", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    If CreateACTSolution() Then
                        'May be used in Connect.vb 
                        Me.DialogResult = DialogResult.Yes
                        Me.Close()
                    End If
                End If
            End If
        Else
            ' On any earlier step Next moves forward by one panel.
            SkipPanel(1)
        End If
    End Sub

    ''' <summary>
    ''' Returns True once the template has been added, the projects updated and a rebuild started.
    ''' Any exception from creating the folder is shown and ends the function with its default False.
    ''' </summary>
    Private Function CreateACTSolution() As Boolean
        Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' Creates the target folder, including any missing parent folders, before the template
            ' is added into it.
            If Not System.IO.Directory.Exists(Me.Path) Then
                System.IO.Directory.CreateDirectory(Me.Path)
            End If

            'current solution file based on the name of user specify name
            Dim SolutionFile As String = String.Empty

            'current project file based on the name of user specify name
            If Me.SolutionName.ToUpper.EndsWith(".SLN") Then SolutionFile = SolutionName Else SolutionFile = Me.SolutionName + ".sln"

            ' Choosing Yes abandons creation, while choosing No carries on and adds the template
            ' into the same folder.
            If System.IO.File.Exists(System.IO.Path.Combine(Me.Path, SolutionFile)) Then
                If MessageBox.Show("Another project exists in this solution path. Please change your solution path.", "Gallanex Computing", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Return False
                End If
            End If

            ' Errors from the template lookup, the project updates or the rebuild command are
            ' shown here and then reach the Return False below.
            Try
                Dim sol As EnvDTE80.Solution2 = Me._applicationObject.Solution
                Dim ActSdkZipFile As String = String.Empty

                ' Each branch looks up its own template archive under a different language key and
                ' returns False if the returned path is not an existing file, so nothing is added
                ' to the solution.
                Select Case Me.GetSelectedLanguage
                    Case Connect.Language.CSharp
                        ActSdkZipFile = sol.GetProjectTemplate("Gallanex.Custom.SDKExampleCSACT.zip", "CSharp")
                        If Not System.IO.File.Exists(ActSdkZipFile) Then
                            MessageBox.Show("Fiel does not exists." + vbCr + vbCr + ActSdkZipFile, "gallanex", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Else
                            ' The projects are added under Path with the solution file name built
                            ' above, which always ends in .sln.
                            sol.AddFromTemplate(ActSdkZipFile, Me.Path, SolutionFile, False)
                        End If


                    Case Connect.Language.VisualBasic
                        ActSdkZipFile = sol.GetProjectTemplate("ACTSDKExampleVB.zip", "vbproj")
                        If Not System.IO.File.Exists(ActSdkZipFile) Then
                            MessageBox.Show("Fiel does not exists." + vbCr + vbCr + ActSdkZipFile, "gallanex", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        Else
                            sol.AddFromTemplate(ActSdkZipFile, Me.Path, SolutionFile, False)
                        End If
                End Select

                ' Every project now in the solution gets the same company and description, with
                ' the solution name as product, not only the first project the template adds.
                If Me._applicationObject.Solution.IsOpen Then
                    For Each p As EnvDTE.Project In Me._applicationObject.Solution.Projects
                        Me.UpdateProjectProperties(p, txtCompany.Text, SolutionName, txtDescription.Text)
                    Next
                End If
                ' The rebuild is only started, and True is returned without waiting for its
                ' outcome.
                Me._applicationObject.ExecuteCommand("Build.RebuildSolution", "")
                Return True
            Catch ex As Exception
                MsgBox("ERROR: " + ex.ToString)
            End Try

            Return False
        Catch ex As Exception
            MsgBox("ERROR: " + ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Points each build configuration's debugger at the host executable and fills the assembly
    ''' information from the wizard fields. The executable path is resolved first, trying in order
    ''' the install registry key, the same key under Wow6432Node and then two fixed Program Files
    ''' paths. The first existing file wins; if none exists, the last candidate tried is kept
    ''' anyway.
    ''' </summary>
    Public Sub UpdateProjectProperties(ByVal project As EnvDTE.Project, ByVal strCompany As String, ByVal strProduct As String, ByVal strDescription As String)


        Dim aStartExe As String = String.Empty
        Try
            Dim regKey As Microsoft.Win32.RegistryKey = Nothing

            regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\ACT\Install", False)
            If Not regKey Is Nothing Then
                ' InstallPath is joined to the file name with no separator, so it resolves only
                ' when the stored value ends in a backslash; a missing value leaves just the bare
                ' file name.
                aStartExe = regKey.GetValue("InstallPath", String.Empty).ToString + "ACTSage.exe"
                regKey.Close()
            End If
            If System.IO.File.Exists(aStartExe) = False Then
                regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\ACT\Install", False)
                If Not regKey Is Nothing Then
                    aStartExe = regKey.GetValue("InstallPath", String.Empty).ToString + "ACTSage.exe"
                    regKey.Close()
                End If
            End If
            If System.IO.File.Exists(aStartExe) = False Then
                aStartExe = "C:\Program Files (x86)\ACT\Act for Windows\ACTSage.exe"
            End If
            If System.IO.File.Exists(aStartExe) = False Then
                aStartExe = "C:\Program Files\ACT\Act for Windows\ACTSage.exe"
            End If
        Catch ex As Exception
            ' Any registry or file error falls back to the x86 fixed path without checking that
            ' the file exists.
            aStartExe = "C:\Program Files (x86)\ACT\Act for Windows\ActSage.exe"
        End Try


        If Not project.ConfigurationManager Is Nothing Then  'It is NOTHING for project types which is NOT compatible like *.SQLPROJ
            For Each config As EnvDTE.Configuration In project.ConfigurationManager
                ' Together with StartProgram below, makes debugging launch the resolved executable
                ' in every configuration of the project.
                config.Properties.Item("StartAction").Value = 1 'prjStartActionProgram

                'set the debugging options to use ACTSage.exe for debugin
                config.Properties.Item("StartProgram").Value = aStartExe
            Next

            For Each objProperty As Object In project.Properties
                'set the default application properties
                'Sets the Assembly Information property
                If objProperty.Name.ToString.ToUpper = "TITLE".ToUpper Then objProperty.Value = strProduct
                If objProperty.Name.ToString.ToUpper = "DESCRIPTION".ToUpper Then objProperty.Value = strDescription
                If objProperty.Name.ToString.ToUpper = "COMPANY".ToUpper Then objProperty.Value = strCompany
                If objProperty.Name.ToString.ToUpper = "PRODUCT".ToUpper Then objProperty.Value = strProduct
                If objProperty.Name.ToString.ToUpper = "COPYRIGHT".ToUpper Then objProperty.Value = strCompany + " " + Now.Year.ToString
                If objProperty.Name.ToString.ToUpper = "TRADEMARK".ToUpper Then objProperty.Value = "Trademark " + strCompany

                ' These use Contains, so any property whose name includes RootNamespace or
                ' AssemblyName is also set. For example, "My ACT-Plugin 2.0" gives
                ' "GallanexAddons.MyACTPlugin20" for both.
                If objProperty.Name.ToString.ToUpper.Contains("RootNamespace".ToUpper) Then objProperty.Value = "GallanexAddons." + StripInvalidCharacters(strProduct, String.Empty).Replace(" ", "")
                If objProperty.Name.ToString.ToUpper.Contains("AssemblyName".ToUpper) Then objProperty.Value = "GallanexAddons." + StripInvalidCharacters(strProduct, String.Empty).Replace(" ", "")
            Next
        End If
    End Sub

    ''' <summary>
    ''' Removes or replaces a fixed set of punctuation, then every character the platform reports as
    ''' invalid in file names and in paths. Spaces are kept, which is why UpdateProjectProperties
    ''' strips them afterwards; for example, "My ACT-Plugin 2.0" with an empty replacement becomes
    ''' "My ACTPlugin 20".
    ''' </summary>
    Public Shared Function StripInvalidCharacters(ByVal TextString As String, ByVal ReplacmentCharacter As String) As String
        Dim strSafeText As String
        ' A Nothing replacement is treated as empty, so matched characters are deleted.
        If ReplacmentCharacter Is Nothing Then ReplacmentCharacter = String.Empty
        strSafeText = String.Empty
        strSafeText = TextString
        strSafeText = strSafeText.Replace("/", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("\", ReplacmentCharacter)
        strSafeText = strSafeText.Replace(":", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("?", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("'", ReplacmentCharacter)
        strSafeText = strSafeText.Replace(">", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("<", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("|", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("~", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("!", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("@", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("#", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("$", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("%", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("^", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("&", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("*", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("(", ReplacmentCharacter)
        strSafeText = strSafeText.Replace(")", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("+", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("-", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("`", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("=", ReplacmentCharacter)
        strSafeText = strSafeText.Replace(",", ReplacmentCharacter)
        strSafeText = strSafeText.Replace(".", ReplacmentCharacter)
        strSafeText = strSafeText.Replace("|", ReplacmentCharacter)
        ' The platform lists add characters that the fixed list above lacks, such as the double
        ' quote and control characters.
        Dim FileNameChars() As Char = IO.Path.GetInvalidFileNameChars

        For i As Integer = 0 To FileNameChars.Length - 1
            Dim c As Char = FileNameChars(i)
            strSafeText = strSafeText.Replace(c, ReplacmentCharacter)
        Next

        Dim PathChars() As Char = IO.Path.GetInvalidPathChars

        For i As Integer = 0 To PathChars.Length - 1
            Dim c As Char = PathChars(i)
            strSafeText = strSafeText.Replace(c, ReplacmentCharacter)
        Next
        Return strSafeText
    End Function

    Private Sub uiBtnABout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnABout.Click
        ' The about box is shown modally, so the wizard waits until it closes.
        Dim frm As New frmAboutBox
        frm.ShowDialog()
    End Sub
End Class
