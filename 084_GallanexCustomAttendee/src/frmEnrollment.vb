' A dialog that lists every sub-entity from the enrollment manager so the user can pick one.
' Loading restores the window position, sets the icon from an embedded resource and binds the grid
' once, with no contact filter. Double-clicking closes the dialog with OK, and the caller reads
' getSelectSubItem. Closing saves the grid layout and position.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms
Imports System.Reflection
Imports System.IO

Public Class frmEnrollment

#Region "Properties"

    Public ReadOnly Property getSelectSubItem() As CustomSubEntityGallanex
        Get
            ' Nothing signals that no row is selected; otherwise the first selected row's bound
            ' item is cast to the entity type.
            If DataGridView1.SelectedRows.Count = 0 Then Return Nothing
            Return CType(DataGridView1.SelectedRows(0).DataBoundItem, CustomSubEntityGallanex)

        End Get

    End Property

#End Region

#Region "Events Form"

    Private Sub frmSelectEvent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Forms.RestorePosition(Me, Preferences)
        Catch ex As Exception

        End Try

        Dim stream As Stream
        Try


            stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("Gallanex.Custom.Attendee.Enroll.ico")
            ' When the resource is missing, the form keeps its default icon.
            If stream IsNot Nothing Then Me.Icon = New Icon(stream)
            ' Without a manager, the grid stays unbound and no layout is restored.
            If EntityManagerEnrollment IsNot Nothing Then
                DataGridView1.DataSource = CustomSubEntity.GetEntityList(EntityManagerEnrollment, Nothing, Nothing)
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
            ' The last argument to SavePosition reflects whether a control named
            ' usrDesignerToolbar is present.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                Forms.SavePosition(Me, Preferences, False)
            Else
                Forms.SavePosition(Me, Preferences, True)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        ' A double-click closes with OK even when nothing is selected.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

#End Region
End Class
