' A dialog lists sub-entity templates, lets the user pick one, and can download more templates
' into a local plugin folder. The constructor fills the list view from
' CustomSubEntity.GetSubEntityTemplates. Selecting an item enables the use button. Double-clicking
' an item or pressing that button runs SelectTemplate, which copies the choice into the two public
' properties and then closes the dialog with OK. A caller reads TemplateName and TemplateLocation
' only after an OK result.
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms
imports Gallanex.Common.Classes.Objects

Public Class frmEntityTemplates

#Region " Class Members "
    ''' <summary>
    ''' Keeps "_BLANK" until a selection succeeds.
    ''' </summary>
    Private _TemplateName As String = "_BLANK"
    Private _TemplateLocation As String = ""
#End Region

#Region " Properties "
    Public Property TemplateName() As String
        Get
            Return _TemplateName
        End Get
        Set(ByVal Value As String)
            _TemplateName = Value
        End Set
    End Property

    Public Property TemplateLocation() As String
        Get
            Return _TemplateLocation
        End Get
        Set(ByVal Value As String)
            _TemplateLocation = Value
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()
        InitializeComponent()
        PopulateTemplates()
    End Sub

#End Region

#Region " Methods "
    Private Sub PopulateTemplates()
        Try
            ' Clearing first stops a reload after a download from duplicating items.
            Me.lstviewTemplates.items.clear()

            For Each Tmplt As ObjectNamed In CustomSubEntity.GetSubEntityTemplates(True, True)
                Dim itmLv As New ListViewItem
                itmLv.Text = Tmplt.Value.ToString

                ' The template's Name picks the icon and the group: "ACT_INTERNAL" goes to the ACT
                ' group, while "DEMO_DATA" and every other name go to Templates with different
                ' icons.
                Select Case Tmplt.Name

                    Case "ACT_INTERNAL"
                        itmLv.ImageKey = "ACT.Gif"
                        itmLv.Group = Me.lstviewTemplates.Groups("ACT")
                    Case "DEMO_DATA"
                        itmLv.ImageKey = "Wizard.bmp"
                        itmLv.Group = Me.lstviewTemplates.Groups("Templates")
                    Case Else
                        itmLv.ImageKey = "new.gif"
                        itmLv.Group = Me.lstviewTemplates.Groups("Templates")
                End Select
                ' SelectTemplate later returns this Name as TemplateLocation.
                itmLv.Tag = Tmplt.Name
                Me.lstviewTemplates.Items.Add(itmLv)
            Next
        Catch ex As Exception
            ' The error is logged and not rethrown, so the dialog still opens with the items added
            ' before the failure.
            LogError.Write(ex, "PopulateTemplates")
        End Try
    End Sub
#End Region

#Region " Event Handlers "

    Private Sub lstviewTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstviewTemplates.SelectedIndexChanged
        ' Nothing disables the button when the selection clears, so SelectTemplate checks the
        ' count again.
        Me.uiBtnUseSelected.Enabled = True
    End Sub

    Private Sub lstviewTemplates_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstviewTemplates.DoubleClick
        If Me.SelectTemplate Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnUseSelected.Click
        If Me.SelectTemplate Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Function SelectTemplate() As Boolean
        Try
            ' Exactly one item must be selected. Otherwise a prompt is shown and False keeps the
            ' dialog open.
            If Me.lstviewTemplates.SelectedItems.Count = 1 Then
                TemplateName = Me.lstviewTemplates.SelectedItems(0).Text
                ' The item's Text becomes TemplateName and its Tag becomes TemplateLocation.
                TemplateLocation = CType(Me.lstviewTemplates.SelectedItems(0).Tag, String)
                Return True
            Else
                MessageBox.Show("Please select a template from the lits.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmCustomViewTemplates:SelectTemplate")
        End Try
        ' Reached only after an exception is logged.
        Return False
    End Function


    Private Sub uiBtnGetMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnGetMore.Click
        Try
            Dim strLocalFolder As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewTemplates\"
            If Not System.IO.Directory.Exists(strLocalFolder) Then System.IO.Directory.CreateDirectory(strLocalFolder)

            ' A result of -1 ends the handler with no reload and no message. Any other count
            ' rebuilds the list and is reported; for example, 3 gives "Download complete. 3 files
            ' downloaded."
            Dim iNumFiles As Integer = CustomSubEntity.DownloadWebTempaltes(strLocalFolder)

            If iNumFiles = -1 Then Exit Sub
            PopulateTemplates()

            MessageBox.Show(String.Concat("Download complete. ", iNumFiles.ToString, " files downloaded."), "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As System.Net.WebException
            ' WebException is caught before the general handler, so network failures show this
            ' message instead of being logged.
            MessageBox.Show("Could not connect to the internet at this time.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetMore_Click")
        End Try
    End Sub

#End Region


End Class
