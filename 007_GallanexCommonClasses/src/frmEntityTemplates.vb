' Shows a dialog listing the entity templates from CustomSubEntity.GetSubEntityTemplates, grouped
' and iconed by each entry's Name. The constructor fills the list, and the Get More button
' downloads web templates into a Documents subfolder and then reloads it. Double-clicking an item
' or pressing the use button runs SelectTemplate. That copies the chosen item's text and Name into
' TemplateName and TemplateLocation, then closes the form with DialogResult.OK, so callers should
' read those properties only after an OK result.
#Region " Imports "
Imports Act.UI
Imports Act.Framework
Imports Act.BusinessLogic
Imports System.Collections
Imports Gallanex.Common.Utilities
Imports Gallanex.UI
Imports Gallanex.Common.Data
Imports Gallanex.Common.Views.Entity

#End Region

Public Class frmEntityTemplates


#Region " Class Variables "


    ''' <summary>
    ''' Keeps the "_BLANK" default until SelectTemplate succeeds, so a cancelled dialog leaves this
    ''' value.
    ''' </summary>
    Private _TemplateName As String = "_BLANK"
    ''' <summary>
    ''' Receives the item's Tag, which is the entry's Name, for example "ACT_INTERNAL" for an ACT
    ''' entry.
    ''' </summary>
    Private _TemplateLocation As String = ""
#End Region

#Region " Class Properties "
    Public Property TemplateName() As String
        Get
            Return _TemplateName
        End Get
        Set(ByVal value As String)
            _TemplateName = value
        End Set
    End Property
    Public Property TemplateLocation() As String
        Get
            Return _TemplateLocation
        End Get
        Set(ByVal value As String)
            _TemplateLocation = value
        End Set
    End Property
#End Region

#Region " Constructor "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must follow InitializeComponent because it uses lstviewTemplates and its "ACT" and
        ' "Templates" groups.
        PopulateTemplates()

    End Sub

#End Region


    Private Sub PopulateTemplates()

        Try
            ' Clearing first lets the download handler call this again without duplicating items.
            Me.lstviewTemplates.Items.Clear()

            Dim oObject As Objects.ObjectNamed
            Dim lsiItem As ListViewItem

            'first grab the user templates (with demo data and ACT user tables)
            Dim lstitemsUserTempaltes As ArrayList = CustomSubEntity.GetSubEntityTemplates(True, True)
            '=======================================================
            For Each oObject In lstitemsUserTempaltes

                lsiItem = New ListViewItem

                '========================================
                'standard assignments
                lsiItem.Text = oObject.Value.ToString()

                ' ACT_INTERNAL entries go in the ACT group; DEMO_DATA and all other names go in
                ' Templates and differ only by icon.
                Select Case oObject.Name
                    Case "ACT_INTERNAL"
                        lsiItem.ImageKey = "ACT.Gif"
                        lsiItem.Group = lstviewTemplates.Groups("ACT")
                    Case "DEMO_DATA"
                        lsiItem.ImageKey = "Wizard.bmp"
                        lsiItem.Group = lstviewTemplates.Groups("Templates")
                    Case Else
                        lsiItem.ImageKey = "new.gif"
                        lsiItem.Group = lstviewTemplates.Groups("Templates")
                End Select

                ' The Tag carries the Name so SelectTemplate can return it through
                ' TemplateLocation.
                lsiItem.Tag = oObject.Name

                '============================================
                Me.lstviewTemplates.Items.Add(lsiItem)
            Next

        Catch ex As Exception
            ' Failures are only logged, so the list may be left partly filled.
            LogError.Write(ex, "PopulateTemplates")
        End Try
    End Sub

    Private Sub lstviewTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstviewTemplates.SelectedIndexChanged
        ' Enabled on any selection change, including one that empties the selection, which is why
        ' SelectTemplate rechecks the count.
        Me.uiBtnUseSelected.Enabled = True
    End Sub

    Private Sub lstviewTemplates_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstviewTemplates.DoubleClick
        ' Closes with OK only when a template was actually captured; otherwise the form stays
        ' open.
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
    ''' Returns True only when exactly one item is selected. Zero selected items show a prompt, and
    ''' an exception is logged; both return False with the properties unchanged.
    ''' </summary>
    Private Function SelectTemplate() As Boolean
        Try
            If Me.lstviewTemplates.SelectedItems.Count = 1 Then
                Me.TemplateName = Me.lstviewTemplates.SelectedItems(0).Text
                Me.TemplateLocation = CType(Me.lstviewTemplates.SelectedItems(0).Tag, String)
                Return True
            Else
                MessageBox.Show( _
                    "Please select a template from the lits.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmCustomViewTemplates:SelectTemplate")
        End Try
        Return False
    End Function

    Private Sub uiBtnGetMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnGetMore.Click
        Try

            Dim strDownloadPathFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & _
                "\Gallanex Impact V4\\\Gallanex.Templates\CustomView Templates\"
            ' Creates the folder first so the download has somewhere to write.
            If Not IO.Directory.Exists(strDownloadPathFolder) Then IO.Directory.CreateDirectory(strDownloadPathFolder)

            Dim intCount As Int32 = CustomSubEntity.DownloadWebTempaltes(strDownloadPathFolder)
            ' A count of 3 reloads the list and reports "3 files downloaded."; -1 skips both the
            ' reload and the message.
            If intCount <> -1 Then '-1 indicates that user is not connected to the internet
                PopulateTemplates()
                MessageBox.Show( _
                    "Download complete. " & intCount.ToString & " files downloaded.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As System.Net.WebException
            ' Connection failures are shown to the user, while any other error is only logged.
            MessageBox.Show( _
                "Could not connect to the internet at this time.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetMore_Click")
        End Try
    End Sub
End Class
