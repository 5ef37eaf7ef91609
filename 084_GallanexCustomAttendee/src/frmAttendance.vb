' A dialog that lists sub-entities in a grid so the user can pick one. On load, it restores its
' saved position and loads its icon from an embedded resource. It then binds the grid, either to
' every entity or only to those for the current contact, depending on the checkbox.
' Double-clicking the grid closes the dialog with OK, and the caller then reads the selection
' through getSelectSubItem. On closing, the form saves the grid layout and its window position.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms
Imports System.Reflection
Imports System.IO

Public Class frmAttendance
#Region "Properties"
    Public ReadOnly Property getSelectSubItem() As CustomSubEntityGallanex
        Get
            ' Returns Nothing when no row is selected; otherwise it returns the bound object of
            ' the first selected row.
            If DataGridView1.SelectedRows.Count = 0 Then Return Nothing
            Return DataGridView1.SelectedRows(0).DataBoundItem
        End Get
    End Property

#End Region

#Region "Events Form"
    Private Sub frmSelectEvent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Failures are swallowed, so the form still opens with its default placement.
            Forms.RestorePosition(Me, Preferences)
        Catch ex As Exception

        End Try

        Dim stream As Stream
        Try
            stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Custom.Attendee.Attend.ico")
            ' When the resource is missing, the form keeps its default icon.
            If stream IsNot Nothing Then Me.Icon = New Icon(stream)

            PopulateDataSource()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectEvent_Load")

        End Try

    End Sub

    Private Sub PopulateDataSource()

        Try
            ' Clearing the source first leaves the grid empty if the manager is Nothing or the
            ' query throws.
            DataGridView1.DataSource = Nothing

            If EntityManagerEnrollment IsNot Nothing Then
                ' Checked means no contact filter; unchecked passes the current contact to narrow
                ' the list.
                If chkShowAllEvents.Checked Then
                    DataGridView1.DataSource = CustomSubEntity.GetEntityList(EntityManagerEnrollment, Nothing, Nothing)
                Else
                    DataGridView1.DataSource = CustomSubEntity.GetEntityList(EntityManagerEnrollment, ACTAPP.ApplicationState.CurrentContact, Nothing, Nothing)
                End If
                ' The saved layout is reapplied after every rebind, including rebinds triggered by
                ' the checkbox.
                Forms.RestoreControlGridView(Me.DataGridView1, Preferences)
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectEvent_Load")

        End Try

    End Sub

    Private Sub frmSelectEvent_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            Forms.SaveControlGridView(Me.DataGridView1, Preferences)
        Catch ex As Exception

        End Try

        Try
            ' The last argument to SavePosition depends only on whether a control named
            ' usrDesignerToolbar is found on this form.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Forms.SavePosition(Me, Preferences, False)
            Else
                Forms.SavePosition(Me, Preferences, True)
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' This closes with OK even when no row is selected, so callers may get Nothing from
        ' getSelectSubItem.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

#End Region

    Private Sub chkShowAllEvents_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowAllEvents.CheckedChanged
        PopulateDataSource()

    End Sub
End Class
