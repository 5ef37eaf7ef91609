' An Office add-in module that links the ACT! framework to Word and Outlook. Ribbon and toolbar
' clicks open selection or about forms, handing this instance to the selection forms. addField and
' addFieldChild write a document variable into the active document and insert a DOCVARIABLE field
' that shows it at the cursor. The Outlook commands share one ACTramework session kept in a field.
' UpdateACTFrameWork logs on through LoginToACTDatabase only when that session is missing or
' logged off. Login draws the database path and user from the preference set, then the registry,
' then a file dialog and a login form.
Imports AddinExpress.MSO
Imports System.Runtime.InteropServices
Imports Act.Framework
Imports Gallanex.SqlHelper
Imports Finance.data

<ProgId("CytaRo.V3.AddinModule"), _
Guid("6DFB855F-41D3-4070-A2B6-33E7CD238EAD")> _
Public Class AddinModule

    Public Shared AssemblyInfo As New AssemblyInfo

    ''' <summary>
    ''' The one framework session used by the Outlook commands. It is Nothing until the first login,
    ''' and every LoginToACTDatabase call replaces it with a new instance.
    ''' </summary>
    Private ACTramework As Act.Framework.ActFramework = Nothing
    ''' <summary>
    ''' Holds the LastPadFile, Lastusr and Lastpw keys that the login code reads and writes.
    ''' </summary>
    Private PreferencesOutlookPlugin As New PreferencesDataSet

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub cbToolBarSelectFields_Click(ByVal sender As Object) Handles cbToolBarSelectFields.Click

        Dim Frm As New frmSelectFields()
        ' The form gets this instance and is shown modeless, so the user can keep working in the
        ' document while it stays open.
        Frm.AddInModule = Me
        Frm.Show()
    End Sub

    Private Sub cbSelectFields_Click(ByVal sender As Object) Handles cbSelectFields.Click


        Dim Frm As New frmSelectFields()
        Frm.AddInModule = Me
        Frm.Show()

    End Sub



    Private Sub rbnBtnSelectFields_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles rbnBtnSelectFields.OnClick


        Dim Frm As New frmSelectFields()
        Frm.AddInModule = Me
        Frm.Show()

    End Sub

    Private Sub rbnBtnSelectTables_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles rbnBtnSelectTables.OnClick
        Dim Frm As New frmSelectTables()
        Frm.AddInModule = Me
        Frm.Show()

    End Sub

    Private Sub rbnBtnABout_OnClick(ByVal sender As Object, ByVal control As AddinExpress.MSO.IRibbonControl, ByVal pressed As Boolean) Handles rbnBtnABout.OnClick
        Dim Frm As New frmAboutBox()
        ' The about box is modal here, unlike the modeless selection forms.
        Frm.ShowDialog()
    End Sub


    Private Sub cbToolbarAbout_Click(ByVal sender As Object) Handles cbToolbarAbout.Click
        Dim Frm As New frmAboutBox()
        Frm.ShowDialog()
    End Sub
    Private Sub cbABout_Click(ByVal sender As Object) Handles cbAbout.Click
        Dim Frm As New frmAboutBox()
        Frm.ShowDialog()
    End Sub


    ''' <summary>
    ''' Builds a variable name (fd) and a display value, stores the pair as a document variable, and
    ''' inserts a field for it. For example, lMyRecord False, TableName "dbo.TBL_COMPANY", RealName
    ''' "name" and DisplayName "Company" give "[ACTFIELD]TBL_COMPANY.NAME" with value
    ''' "&lt;TBL_COMPANY.Company&gt;".
    ''' </summary>
    Public Sub addField(ByVal lMyRecord As Boolean, ByVal RealName As String, ByVal DisplayName As String, ByVal TableName As String, ByVal lAddLabels As Boolean)
        Try
            Dim app As Object = HostApplication
            Dim doc As Object = app.ActiveDocument

            If Not (doc Is Nothing) Then
                ' A missing table name becomes an empty string, so the later ToUpper calls have a
                ' value to work on.
                If TableName Is Nothing Or TableName = String.Empty Then
                    TableName = String.Empty
                Else
                    ' The "dbo." prefix is removed in any letter case before the table name is
                    ' used in names.
                    If TableName.Substring(0, 4).ToUpper = "DBO." Then TableName = TableName.Substring(4)
                End If

                Dim fd As Object = Nothing
                Dim RealFieldName As Object = Nothing

                If lMyRecord Then
                    ' For my-record fields the table is kept in the name but left out of the
                    ' value. With TableName "" and RealName "phone", fd is "[ACTFIELD]MY:.PHONE"
                    ' and the value is "<MY:DisplayName>".
                    fd = "[ACTFIELD]" & "MY:" & TableName.ToUpper & "." & RealName.ToUpper()
                    RealFieldName = "<MY:" & DisplayName & ">"
                Else
                    Dim lDBO As Boolean = False
                    ' The length test keeps Substring(0, 12) in range. Any table starting with
                    ' CUST_CONTACT, such as "CUST_CONTACT_EXTRA", then counts as a contact table.
                    If TableName.ToUpper.Length > 11 Then
                        If TableName.ToUpper.Substring(0, 12) = "CUST_CONTACT" Then
                            lDBO = True
                        End If

                    End If

                    ' Contact tables and opportunity line items show only the display name. Every
                    ' other table is prefixed, as in "<TBL_COMPANY.Company>".
                    If TableName.ToUpper = "TBL_CONTACT" Or lDBO = True Then
                        RealFieldName = "<" & DisplayName & ">"
                    Else
                        ' The constant is upper-cased because TableName is compared in upper case.
                        If TableName.ToUpper = "OBJ:OpportunityLineItem".ToUpper Then
                            RealFieldName = "<" & DisplayName & ">"
                        Else
                            RealFieldName = "<" & TableName.ToUpper & "." & DisplayName & ">"
                        End If
                    End If
                    fd = "[ACTFIELD]" & TableName.ToUpper & "." & RealName.ToUpper()
                End If

                ' Any existing variable of the same name is deleted first, so inserting a field
                ' again replaces its value instead of failing on Add. Item throws when the name is
                ' absent, and that error is ignored.
                Try
                    '-- delete if exist
                    Try
                        doc.Variables.Item(fd.ToString()).Delete()
                    Catch ex As Exception

                    End Try

                    doc.Variables.Add(fd.ToString(), RealFieldName)
                Catch ex As Exception

                End Try

                Try
                    ' The label and a tab are typed at the selection first, so the field lands
                    ' right after them.
                    If lAddLabels Then
                        doc.Application.Selection.TypeText(DisplayName & ":" & vbTab)
                    End If

                    ' 64 is the Word field type for DOCVARIABLE. Missing.Value fills the optional
                    ' PreserveFormatting argument of this late-bound call.
                    Dim wdFieldDocVariable As Object = 64
                    Dim emptyObject As Object = System.Reflection.Missing.Value

                    ' The field text is the variable name, so the field shows the stored value.
                    ' Update makes that value appear at once.
                    doc.Fields.Add(doc.Application.Selection.Range, wdFieldDocVariable, fd, emptyObject).Update()
                Catch ex As Exception
                    ' An insertion failure is logged and ends the call.
                    LogError.Write(ex, "addField")
                    Return
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "addField")


        End Try
    End Sub
    ''' <summary>
    ''' Works like addField for child line items, but both names come from RealName and DisplayName
    ''' is used only for the label. For example, TableName "products" and RealName "qty" give
    ''' "[ACTFIELD]OBJ:CHILD_LINEITEM:PRODUCTS.QTY" with value "&lt;CHILD_LI:PRODUCTS.QTY&gt;".
    ''' </summary>
    Public Sub addFieldChild(ByVal lMyRecord As Boolean, ByVal RealName As String, ByVal DisplayName As String, ByVal TableName As String, ByVal lAddLabels As Boolean)
        Try
            Dim app As Object = HostApplication
            Dim doc As Object = app.ActiveDocument


            If Not (doc Is Nothing) Then
                If TableName Is Nothing Or TableName = String.Empty Then
                    TableName = String.Empty
                Else
                    If TableName.Substring(0, 4).ToUpper = "DBO." Then TableName = TableName.Substring(4)
                End If

                Dim fd As Object = "[ACTFIELD]" & "OBJ:CHILD_LINEITEM:" & TableName.ToUpper & "." & RealName.ToUpper()
                Dim RealFieldName As Object = "<" & "CHILD_LI:" & TableName.ToUpper & "." & RealName.ToUpper() & ">"

                Try
                    '-- delete if exist
                    Try
                        doc.Variables.Item(fd.ToString()).Delete()
                    Catch ex As Exception

                    End Try

                    doc.Variables.Add(fd.ToString(), RealFieldName)
                Catch ex As Exception

                End Try

                Try
                    If lAddLabels Then
                        doc.Application.Selection.TypeText(DisplayName & ":" & vbTab)
                    End If

                    Dim wdFieldDocVariable As Object = 64
                    Dim emptyObject As Object = System.Reflection.Missing.Value

                    doc.Fields.Add(doc.Application.Selection.Range, wdFieldDocVariable, fd, emptyObject).Update()
                Catch ex As Exception
                    ' If the field cannot be inserted, the call ends quietly, with no log entry
                    ' from this block.
                    Return
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "addField")
        End Try

    End Sub

    Private Sub adxWordEvents_WindowActivate(ByVal sender As System.Object, ByVal hostObj As Object, ByVal window As Object) Handles adxWordEvents.WindowActivate
        Dim S As String = "__________"
    End Sub


    ''' <summary>
    ''' The cast holds only when the host is Outlook. The Word paths above use HostApplication
    ''' late-bound instead.
    ''' </summary>
    Public Function OutlookHost() As Outlook.Application
        Return CType(HostApplication, Outlook.Application)
    End Function
#Region " Error "
    Private Sub AddinModule_OnError(ByVal e As AddinExpress.MSO.ADXErrorEventArgs) Handles MyBase.OnError
        ' Marking the error handled keeps it from going further. The user sees only the message
        ' box.
        e.Handled = True
        MessageBox.Show(e.ADXError.Message, e.ADXError.Source, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
#End Region


    ''' <summary>
    ''' The chosen path is saved and passed straight to login, so the registry lookup is skipped for
    ''' this call.
    ''' </summary>
    Private Sub AdxAdxCmdopenDatabase_Click(ByVal sender As Object) Handles AdxAdxCmdopenDatabase.Click
        Try
            Dim openFileDialog1 As New OpenFileDialog
            openFileDialog1.Title = "Open: ACT! Database"
            openFileDialog1.AddExtension = False
            openFileDialog1.Filter = "ACT Database Files|*.pad|All Files| *.*"

            If openFileDialog1.ShowDialog() = DialogResult.OK Then

                PreferencesOutlookPlugin.SetValue("LastPadFile", openFileDialog1.FileName)
                LoginToACTDatabase(openFileDialog1.FileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "AdxAdxCmdopenDatabase_Click")
        End Try
    End Sub

    Private Sub AdxCmdAttachtoOpportunity_Click(ByVal sender As Object) Handles AdxCmdAttachtoOpportunity.Click
        Try
            ' A missing or logged-off session triggers a login first. If login fails, the form is
            ' not shown.
            UpdateACTFrameWork()
            If ACTramework.IsLoggedOn Then
                ' The form gets the shared session and the current mail item, which may be
                ' Nothing.
                Dim frm As New frmAttachToOpportunity(ACTramework, GetEmailItem)
                frm.ShowDialog()
            End If

        Catch ex As Exception
            LogError.Write(ex, "AdxCmdAttachtoOpportunity_Click")
        End Try
    End Sub

    Private Sub AdxCmdABoutOutlook_Click(ByVal sender As Object) Handles AdxCmdABoutOutlook.Click
        Try
            Dim aboutbox As New frmAboutBox
            aboutbox.ShowDialog()
        Catch ex As Exception
            LogError.Write(ex, "AdxCmdABoutOutlook_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the item of the active inspector when an inspector window has focus. Otherwise it
    ''' returns the first item selected in the explorer, or Nothing if nothing is selected or an
    ''' error occurs. The returned item is not released here.
    ''' </summary>
    Public Function GetEmailItem() As Object
        Dim oInsp As Outlook.Inspector = Nothing
        Try
            Dim oItem As Object = Nothing

            oInsp = OutlookHost().ActiveInspector()
            ' And evaluates both sides, so ActiveWindow is queried even when there is no
            ' inspector.
            If Not oInsp Is Nothing And TypeOf OutlookHost().ActiveWindow() Is Outlook.Inspector Then
                oItem = oInsp.CurrentItem
            Else
                'Check for selection in Reading Panel
                Dim _explorer As Outlook.Explorer = OutlookHost().ActiveExplorer()

                Dim _selection As Outlook.Selection = _explorer.Selection
                If (_selection.Count > 0) Then
                    ' Outlook collections are 1-based, so Item(1) is the first selected item.
                    oItem = _selection.Item(1)
                    ' The selection and explorer are released on both the early return and the
                    ' fall-through path. The item itself stays alive for the caller.
                    Runtime.InteropServices.Marshal.ReleaseComObject(_selection)
                    Runtime.InteropServices.Marshal.ReleaseComObject(_explorer)
                    Return oItem
                End If
                Runtime.InteropServices.Marshal.ReleaseComObject(_selection)
                Runtime.InteropServices.Marshal.ReleaseComObject(_explorer)

            End If
            Return oItem
        Catch ex As Exception
            LogError.Write(ex, "GetEmailItem")
        Finally
            ' The inspector is released in Finally, so it is released on every path, including
            ' errors.
            If Not oInsp Is Nothing AndAlso Runtime.InteropServices.Marshal.IsComObject(oInsp) Then
                Runtime.InteropServices.Marshal.ReleaseComObject(oInsp)
            End If
        End Try
        Return Nothing
    End Function

#Region "Functions"
    Private Sub UpdateACTFrameWork()
        Try
            If ACTramework Is Nothing Then
                ' An empty path makes LoginToACTDatabase fall back to the registry or to a file
                ' dialog.
                LoginToACTDatabase(String.Empty)
            Else
                If Not ACTramework.IsLoggedOn Then
                    LoginToACTDatabase(String.Empty)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "UpdateACTFrameWork")
        End Try
    End Sub

    ''' <summary>
    ''' Gets the path from the argument, the registry value LastDBFileused, or a file dialog, in
    ''' that order. It then tries the stored credentials silently and, if that fails, shows the
    ''' login form. Errors are logged, not rethrown.
    ''' </summary>
    Private Function LoginToACTDatabase(ByVal LastPadFile As String) As Boolean

        Try
            ' Each call logs off any earlier session and makes a new framework instance.
            If ACTramework IsNot Nothing AndAlso ACTramework.IsLoggedOn Then ACTramework.LogOff()
            ACTramework = New Act.Framework.ActFramework()

            Dim LastUser As String = PreferencesOutlookPlugin.GetValue("Lastusr")
            Dim LastPassWord As String = PreferencesOutlookPlugin.GetValue("Lastpw")

            ' Stored values are passed through Pw.Decrypt only when they are non-empty.
            If LastUser <> String.Empty Then LastUser = Pw.Decrypt(LastUser)
            If LastPassWord <> String.Empty Then LastPassWord = Pw.Decrypt(LastPassWord)

            Try
                If LastPadFile = String.Empty Then
                    ' The registry user is used only when no path was given and no user was
                    ' stored. Read failures are ignored and leave the values as they were.
                    LastPadFile = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastDBFileused", "")
                    If LastUser = String.Empty Then
                        LastUser = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastUser", "")
                    End If
                End If
            Catch ex As Exception

            End Try

            ' A path to a file that does not exist is treated like no path, which leads to the
            ' dialog.
            If Not System.IO.File.Exists(LastPadFile) Then LastPadFile = String.Empty
            If LastPadFile = String.Empty Then
                'ACT! Is not open, search for it
                MessageBox.Show("ACT! is not open at this time. Please locate your ACT! .PAD file on the next window.", "ACT! Database Location", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Dim OpenFileDialog1 As New OpenFileDialog
                OpenFileDialog1.Title = "Open: ACT! Database"
                OpenFileDialog1.AddExtension = False
                OpenFileDialog1.Filter = "ACT Database Files|*.pad|All Files| *.*"


                ' If the dialog is cancelled, the path stays empty. The silent logon may still be
                ' tried, but the login form is skipped because no file exists.
                If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                    LastPadFile = OpenFileDialog1.FileName
                    PreferencesOutlookPlugin.SetValue("LastPadFile", LastPadFile)
                End If
            End If


            ' The silent logon is tried only when a user name is known. If it fails, the error is
            ' ignored and the login form is shown.
            If LastUser <> String.Empty Then
                Try
                    ACTramework.LogOn(LastPadFile, LastUser, LastPassWord)
                Catch ex As Exception

                End Try
            End If



            If Not ACTramework.IsLoggedOn Then
                'Go for the login window
                If System.IO.File.Exists(LastPadFile) Then


                    Dim LogInForm As frmLogin = New frmLogin()
                    ' The form is pre-filled with the known user and path. The password is left
                    ' for the user to type.
                    LogInForm.UsernameTextBox.Text = LastUser
                    LogInForm.lblPadFile.Text = LastPadFile

                    If LogInForm.ShowDialog() = DialogResult.OK Then

                        'Check again in case the nice user was already logged on....
                        Try
                            If ACTramework.IsLoggedOn Then
                                ACTramework.LogOff()
                            End If

                            ' The logon uses the trimmed user name and password. Those same
                            ' trimmed values are saved below.
                            ACTramework.LogOn(LastPadFile, LogInForm.UsernameTextBox.Text.Trim, LogInForm.PasswordTextBox.Text.Trim)

                            ' These are reached only when LogOn did not throw. The logon uses
                            ' trimmed text, which is what gets stored.
                            PreferencesOutlookPlugin.SetValue("Lastusr", Pw.Encrypt(LogInForm.UsernameTextBox.Text.Trim))
                            PreferencesOutlookPlugin.SetValue("Lastpw", Pw.Encrypt(LogInForm.PasswordTextBox.Text.Trim))

                        Catch ex As Exception
                            ' The message tells the user the failure reason and asks them to open
                            ' the database in ACT! once before trying again.
                            MessageBox.Show("Could not log into that database. Reason: " & ex.Message & vbCr & vbCr & "Please make sure it has been updated by opening it in ACT!", "ACT!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Try
                    End If

                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "LoginToACTDatabase")
        End Try
    End Function
#End Region

End Class
