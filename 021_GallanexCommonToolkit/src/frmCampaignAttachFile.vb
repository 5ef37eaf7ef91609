' Lets the user build an email attachment name from merge fields and pick a template file for it.
' The template list is read from the Contact subfolder of the toolkit folder under the Act!
' workgroup supplemental-files path, filtered by an extension that comes from the user's default
' word processor preference. A caller assigns TemplatesEmailAttachment, which stores the name and
' rebuilds the combo box. Reading it back gives the chosen file name. The insert button opens a
' field wizard and appends the picked field to the attachment name text box.
Imports System.IO
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.UI

Partial Public Class frmCampaignAttachFile

    Private HostFramework As ActFramework
    Private HostApplication As ActApplication
    Private ACTDatabasesTypes As ACTData.ACTTableName
    ''' <summary>
    ''' The last name given to the TemplatesEmailAttachment setter. It stays empty until the setter
    ''' runs.
    ''' </summary>
    Private SavedTemplate As String = String.Empty

    ''' <summary>
    ''' Gives TPL when the DefaultWordProcessor preference is "ACT! Word Processor" or "ACT", and
    ''' DOC for any other value; PopulateListtemplates uses it as the file search pattern.
    ''' </summary>
    Private ReadOnly Property TemplateExtensions() As String
        Get
            Dim templateExt As String = String.Empty
            Select Case HostFramework.Preferences.UserPreferences.GetStringValue("General/DefaultWordProcessor")
                Case "ACT! Word Processor", "ACT"
                    templateExt = "TPL"
                Case Else
                    templateExt = "DOC"
            End Select

            Return templateExt
        End Get
    End Property

    Public Property EmailAttachmentName() As String
        Get
            Return txtEmailAttachmentName.Text
        End Get
        Set(ByVal value As String)
            txtEmailAttachmentName.Text = value
        End Set
    End Property

    Public Property TemplatesEmailAttachment() As String
        Get
            ' The selected item's Value, the template's file name; with none selected (a saved
            ' template no longer in the folder), the saved name the setter kept.
            If cboTemplatesEmailAttachment.SelectedItem Is Nothing Then Return SavedTemplate
            Return CStr(CType(cboTemplatesEmailAttachment.SelectedItem.Value, Gallanex.Common.Utilities.Objects.ObjectNamed).Value)
        End Get
        Set(ByVal value As String)
            ' The saved name must be kept before the list is rebuilt, because
            ' PopulateListtemplates reselects the item whose Value equals it.
            SavedTemplate = value
            PopulateListtemplates()
        End Set
    End Property

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal ACTDatabasesTypes As ACTData.ACTTableName)

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
    End Sub

    Private Sub btnInsertAttachment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertAttachment.Click
        Try
            ' The wizard is always opened on the contacts table, whatever table the form was built
            ' with.
            Using wzdSelectFld As New wzdSelectField(HostApplication, HostFramework, ACTData.ACTTableName.ACTContactsTable)
                Dim wzdReslt As System.Windows.Forms.DialogResult = wzdSelectFld.ShowDialog(HostApplication)
                If wzdReslt = Windows.Forms.DialogResult.OK Then
                    ' Adds a single space only when the box already has text: an empty box and
                    ' field "City" give "<<City>>", while "Report" becomes "Report <<City>>".
                    txtEmailAttachmentName.Text = txtEmailAttachmentName.Text + IIf(txtEmailAttachmentName.Text = String.Empty, "", " ") + "<<" + wzdSelectFld.GetFieldName + ">>"
                End If
            End Using

        Catch ex As Exception
            ' Errors here are shown to the user instead of being written to the log.
            MessageBox.Show("btnInsertOpp_Click btnInsertAttachment_Click:" & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Clears and refills the combo box with the placeholder first, then the template files, then
    ''' reselects SavedTemplate; clearing first keeps repeated setter calls from duplicating
    ''' entries.
    ''' </summary>
    Private Sub PopulateListtemplates()

        Try
            Me.cboTemplatesEmailAttachment.Items.Clear()
            ' The placeholder has Value "(no template selected)", so that name, saved,
            ' reselects it.
            cboTemplatesEmailAttachment.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed("(no template selected)", "(no template selected)"))

            Dim gotSavedTemplate As Boolean = False

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmAutomation:LoadTemplatesREPX")
        End Try

        'grabbing filepath
        Dim sourcefolderText As String

        Try
            ' If this folder does not exist, GetFiles throws, and the catch below leaves only the
            ' placeholder in the list with nothing selected.
            sourcefolderText = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\"
            sourcefolderText += "Contact\"
            'if there are multiple formats:   "*.doc" OrElse "*.xml"
            Dim dInfo As New IO.DirectoryInfo(sourcefolderText)
            Dim FI() = dInfo.GetFiles("*." + TemplateExtensions.ToString)

            For Each FInfo As IO.FileInfo In FI
                ' Files whose names begin with "~" are left out of the list.
                If Not FInfo.Name.StartsWith("~") Then

                    ' Each item shows the name without its extension and keeps the full file name
                    ' as its Value, which the getter returns.
                    Dim newTemplate As New Gallanex.Common.Utilities.Objects.ObjectNamed(Gallanex.Common.Utilities.Computer.JustFileName(FInfo.Name), Gallanex.Common.Utilities.Computer.JustFileNameNoExt(FInfo.Name))
                    cboTemplatesEmailAttachment.Items.Add(newTemplate)
                End If
            Next

            'setting template name...
            Dim selectedItem As Janus.Windows.EditControls.UIComboBoxItem
            For Each selectedItem In cboTemplatesEmailAttachment.Items
                ' Values are file names with extension, so a saved "Letter.TPL" reselects
                ' the item shown as "Letter"; with no match nothing is selected.
                If CType(selectedItem.Value, Gallanex.Common.Utilities.Objects.ObjectNamed).Value = SavedTemplate Then
                    cboTemplatesEmailAttachment.SelectedItem = selectedItem
                    Exit For
                End If
            Next selectedItem

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmAutomation:LoadTemplates")
        End Try

    End Sub

    Private Sub frmCampaignSubject_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
