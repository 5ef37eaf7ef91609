' Shows a dialog that lists sub-entity templates, lets the user pick one, and hands the choice
' back to the caller through TemplateName and TemplateLocation. The constructor fills the list
' straight away. A double-click or the use-selected button both go through SelectTemplate, and the
' dialog closes with OK only if that succeeds. The get-more button downloads templates into a
' plugin folder and then rebuilds the list.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.Objects
Imports System.Net
Imports System.IO

Public Class frmEntityTemplates
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.PopulateTemplates()

    End Sub

    ''' <summary>
    ''' Rebuilds the list from CustomSubEntity.GetSubEntityTemplates. Each ObjectNamed's Value
    ''' becomes the display text, and its Name picks the icon and group. Any exception is logged,
    ''' which can leave the list partly filled.
    ''' </summary>
    Private Sub PopulateTemplates()

        Dim wizards As ArrayList
        Dim wizard As ObjectNamed
        Dim listitem As ListViewItem

        Try

            ' Clearing first stops entries from being duplicated when the list is rebuilt after a
            ' download.
            Me.lstviewTemplates.Items.Clear()

            wizards = CustomSubEntity.GetSubEntityTemplates(True, True)

            For Each wizard In wizards

                listitem = New ListViewItem
                listitem.Text = wizard.Value.ToString

                ' For example, Name "ACT_INTERNAL" goes to the "ACT" group with ACT.Gif,
                ' "DEMO_DATA" goes to "Templates" with Wizard.bmp, and any other name goes to
                ' "Templates" with new.gif.
                Select Case wizard.Name
                    Case "ACT_INTERNAL"
                        listitem.ImageKey = "ACT.Gif"
                        listitem.Group = Me.lstviewTemplates.Groups.Item("ACT")
                    Case "DEMO_DATA"
                        listitem.ImageKey = "Wizard.bmp"
                        listitem.Group = Me.lstviewTemplates.Groups.Item("Templates")
                    Case Else
                        listitem.ImageKey = "new.gif"
                        listitem.Group = Me.lstviewTemplates.Groups.Item("Templates")
                End Select

                ' SelectTemplate later reads this Tag back as TemplateLocation.
                listitem.Tag = wizard.Name
                Me.lstviewTemplates.Items.Add(listitem)

            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateTemplates")
        End Try

    End Sub

    Private Sub lstviewTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstviewTemplates.SelectedIndexChanged

        ' The button is enabled even when the selection is cleared, so SelectTemplate checks the
        ' count again.
        Me.uiBtnUseSelected.Enabled = True

    End Sub

    Private Sub lstviewTemplates_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstviewTemplates.DoubleClick
        If SelectTemplate() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnUseSelected.Click
        If SelectTemplate() Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when exactly one item is selected, copying its text and tag into the
    ''' properties. On an exception it logs and returns False, so the dialog stays open.
    ''' </summary>
    Private Function SelectTemplate() As Boolean

        Try

            If Me.lstviewTemplates.SelectedItems.Count = 1 Then
                Me.TemplateName = Me.lstviewTemplates.SelectedItems(0).Text
                Me.TemplateLocation = CType(Me.lstviewTemplates.SelectedItems(0).Tag, String)
                Return True
            Else
                MessageBox.Show("Please select a template from the lits.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmCustomViewTemplates:SelectTemplate")
        End Try

        Return False

    End Function
    Private Sub uiBtnGetMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnGetMore.Click

        Dim sPath As String
        Dim lCount As Integer

        Try

            sPath = Application.StartupPath + "\Plugins\Gallanex Computing\CustomViewTemplates\"

            ' Creating the folder when it is missing gives the download a place to write to.
            If Directory.Exists(sPath) = False Then
                Directory.CreateDirectory(sPath)
            End If

            lCount = CustomSubEntity.DownloadWebTempaltes(sPath)

            ' A result of -1 means nothing is refreshed or reported.
            If lCount <> -1 Then
                Me.PopulateTemplates()
                MessageBox.Show("Download complete. " + lCount.ToString + " files downloaded.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As WebException
            ' Connection failures get a user message instead of being logged.
            MessageBox.Show("Could not connect to the internet at this time.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetMore_Click")
        End Try

    End Sub


    ''' <summary>
    ''' These defaults remain if no template was chosen, so callers should read them only after an
    ''' OK result.
    ''' </summary>
    Public Property TemplateName() As String = "_BLANK"
    Public Property TemplateLocation() As String = ""

End Class
