' Event handlers for the mobile designer form that duplicate a pivot layout file under a new name,
' turn the pivot panel and virtual mode on and off, open the preferences folder, and pick the grid
' row font. Each handler wraps its work in Try and logs any exception with a tag name, so a
' failure leaves the form open and unchanged from that point on.
Imports DevExpress.Utils

Imports Act.Script.Application
Imports Act.Script.Preference
Imports Act.Script.View
Imports Act.Script.Node
Imports Gallanex.Common.Classes.ListViews
Imports Gallanex.Common.Classes.CustomControls
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports Janus.Windows.GridEX

Partial Public Class frmDesignerMobile
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' Handlers of this shape receive the form and a Boolean mode.
    ''' </summary>
    Delegate Sub VirtualModeEventHandler(ByVal sender As frmDesignerMobile, ByVal mode As Boolean)

    ' Preferences, PreferencesEntity, GridEx, VirtualMode, EntityName and EntityDataTable are declared in frmDesignerMobile.2.vb.


    Private Sub uiBtnDuplicatePivots_Click(sender As Object, e As EventArgs) Handles uiBtnDuplicatePivots.Click

        Try

            Dim Frm = New frmNewFileName(PreferencesEntity, PreferencesEntity.PreferenceFolderShared, ".piv")

            ' Clearing the name box makes the dialog open blank, so the empty-name check below
            ' rejects an unchanged entry.
            Frm.txtLayoutName.Text = ""

            Frm.ShowDialog(HostApplication)

            ' And evaluates both sides, and the copy runs only on OK with a non-empty name.
            If Frm.DialogResult = DialogResult.OK And Frm.txtLayoutName.Text <> "" Then

                Dim Source = PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName) + "\" + Me.lstBoxDataPivotFiles.SelectedItem.value.ToString
                ' The target adds ".piv" to the trimmed name, so typing "Sales " gives "Sales.piv"
                ' in the same shared folder as the selected source file.
                Dim Target = PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName) + "\" + Frm.txtLayoutName.Text.Trim + ".piv"

                ' File.Copy without the overwrite flag throws if the target exists, and that
                ' exception is logged and the list is not refreshed.
                IO.File.Copy(Source, Target)

                PopulateDataPivotFiles()

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnDuplicatePivots_Click")
        End Try

    End Sub
    Private Sub chkShowPivot_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowPivot.CheckedChanged

        Try

            Me.pnlPivotLayouts.Enabled = chkShowPivot.Checked
            Me.chkPivotShowCaption.Enabled = chkShowPivot.Checked
            Me.chkPivotShowToolbar.Enabled = chkShowPivot.Checked

            ' The event carries the toggled value before the field flips, so handlers get the new
            ' mode while VirtualMode still holds the old one.
            RaiseEvent VirtualModeSwitchEvent(Me, Not VirtualMode)


            VirtualMode = Not VirtualMode

            ' Both controls are rebound to the entity table after each toggle.
            ChartControl1.DataSource = EntityDataTable
            PivotControl1.DataSource = EntityDataTable

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "chkShowPivot_CheckedChanged")
        End Try

    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try

            Dim Path As String = String.Empty

            ' Shared preferences use the shared folder, and otherwise the folder is local to the
            ' entity.
            If Preferences.SharedPreferences = True Then
                Windows.Forms.MessageBox.Show("Shared = true", "Impact")
                Path = PreferencesEntity.PreferenceFolderShared

            Else
                Path = Preferences.PreferenceFolderLocal(EntityName)
                Windows.Forms.MessageBox.Show("Shared = false " + vbCr + vbCr + "Entity = " + EntityName, "Impact")

            End If

            ' Starting a process on a folder path opens that folder in the shell.
            System.Diagnostics.Process.Start(Path)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LinkLabel1_LinkClicked")
        End Try


    End Sub


    Private Sub IButton1_Click(sender As Object, e As EventArgs) Handles IButton1.Click

        Try

            Dim FrmFont As New FontDialog

            ' Seeding the dialog with the current font means Cancel leaves the grid unchanged.
            FrmFont.Font = GridEx.RowFormatStyle.Font
            If FrmFont.ShowDialog() = DialogResult.OK Then
                GridEx.RowFormatStyle.Font = FrmFont.Font
            End If

        Catch ex As Exception
            ' Errors here are logged under the tag btnGridBaseFont_Click.
            Gallanex.Common.Utilities.LogError.Write(ex, "btnGridBaseFont_Click")
        End Try

    End Sub


End Class
