' Lets the user pick a sub-entity template from a grouped ListView and hands the choice back to
' the caller through TemplateName and TemplateLocation. The constructor fills the list once. A
' selection enables the use button, and a double-click or that button runs SelectTemplate, which
' copies the item's text and tag into the properties and closes the form with DialogResult.OK. The
' get-more button downloads templates into a folder under the startup path and refills the list
' unless the count returned is -1.
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities

Public Class frmEntityTemplates
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


#Region " Properties"
    ''' <summary>
    ''' Set only by a successful SelectTemplate, so after a cancelled dialog callers still read
    ''' "_BLANK" or an earlier choice.
    ''' </summary>
    Private _TemplateName As String = "_BLANK"
    Public Property TemplateName() As String
        Get
            Return _TemplateName
        End Get
        Set(ByVal value As String)
            _TemplateName = value
        End Set
    End Property


    Private _TemplateLocation As String = ""
    Public Property TemplateLocation() As String
        Get
            Return _TemplateLocation
        End Get
        Set(ByVal value As String)
            _TemplateLocation = value
        End Set
    End Property

#End Region

#Region " Public Methods"


    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent, because it needs lstviewTemplates and its groups to
        ' exist.
        PopulateTemplates()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

#Region " Private Methods"
    Private Sub PopulateTemplates()
        Try
            ' Clearing first keeps a refill after a download from duplicating entries.
            Me.lstviewTemplates.Items.Clear()

            Dim templates As ArrayList = CustomSubEntity.GetSubEntityTemplates(True, True)
            ' An element that is not an ObjectNamed throws, and the catch below logs it, leaving
            ' the list only partly filled.
            For Each templateObj As ObjectNamed In templates

                Dim itemObj As New ListViewItem
                itemObj.Text = templateObj.Value.ToString

                ' Check to see if this is a template with demo data
                Select Case templateObj.Name
                    Case "ACT_INTERNAL"
                        itemObj.ImageKey = "ACT.Gif"
                        itemObj.Group = Me.lstviewTemplates.Groups.Item("ACT")
                    Case "DEMO_DATA"
                        itemObj.ImageKey = "Wizard.bmp"
                        itemObj.Group = Me.lstviewTemplates.Groups.Item("Templates")
                    Case Else
                        itemObj.ImageKey = "new.gif"
                        itemObj.Group = Me.lstviewTemplates.Groups.Item("Templates")
                End Select

                ' The name kept here is what SelectTemplate later copies into TemplateLocation.
                itemObj.Tag = templateObj.Name
                Me.lstviewTemplates.Items.Add(itemObj)

            Next
        Catch ex As Exception
            LogError.Write(ex, "PopulateTemplates")
        End Try
    End Sub
#End Region

#Region " Control Events"
    Private Sub lstviewTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstviewTemplates.SelectedIndexChanged
        ' This is never switched off again, so SelectTemplate must recheck the selection itself.
        Me.uiBtnUseSelected.Enabled = True
    End Sub

    Private Sub lstviewTemplates_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstviewTemplates.DoubleClick
        If SelectTemplate() = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnUseSelected.Click
        If SelectTemplate() = True Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Function SelectTemplate() As Boolean

        Try
            ' Exactly one item is needed; otherwise the user is told and the form stays open.
            If Me.lstviewTemplates.SelectedItems.Count = 1 Then
                TemplateName = Me.lstviewTemplates.SelectedItems(0).Text
                TemplateLocation = Me.lstviewTemplates.SelectedItems(0).Tag
                Return True
            Else
                MessageBox.Show("Please select a template from the lits.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmCustomViewTemplates:SelectTemplate")
        End Try

        ' Reached on a selection count other than one, or after a logged exception.
        Return False

    End Function

    Private Sub uiBtnGetMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnGetMore.Click

        Try
            Dim tempalteDir As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"

            ' Creates the folder before the download is asked to write into it.
            If System.IO.Directory.Exists(tempalteDir) = False Then
                System.IO.Directory.CreateDirectory(tempalteDir)
            End If

            Dim downloadCount As Integer = Classes.CustomSubEntity.DownloadWebTempaltes(tempalteDir)

            ' A count of -1 is treated as failure, so the list is not refreshed and no message is
            ' shown.
            If downloadCount <> -1 Then
                PopulateTemplates()
                MessageBox.Show("Download complete. " & downloadCount.ToString & " files downloaded.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch exWeb As System.Net.WebException
            MessageBox.Show("Could not connect to the internet at this time.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetMore_Click")
        End Try


    End Sub
#End Region
End Class
