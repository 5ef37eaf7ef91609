' Lets the user change which fields are tracked. The constructor stores the host application,
' framework and preferences, then fills a checked list with every writable, tracked field, each
' one pre-checked. On update, the code checks permission and offers a backup. It then suspends
' notifications and locks the database, and saves each field whose check state now differs from
' its tracking. Finally it unlocks, resumes notifications and refreshes the schema.
Imports Act.Framework.Client
Imports Act.Framework
Imports Act.Framework.Database

Public Class frmAboutImpactMoreSpeed

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        ' LoadFields reads HostFramework, so it must run after the assignments above.
        LoadFields()

    End Sub

    Private Sub LoadFields()

        Try
            chklstFields.DisplayMember = "name"
            chklstFields.ValueMember = "Value"

            ' Only writable fields that are already tracked are listed, and each starts checked,
            ' so unchecking one marks it for change.
            For Each fd As FieldDescriptor In HostFramework.Fields.GetFields(CType(0, RecordType))
                If Not fd.IsReadOnly AndAlso fd.IsTracked Then
                    chklstFields.Items.Add(fd, True)
                End If
            Next

        Catch ex As Exception
            ' Load errors are shown rather than thrown, which can leave the list partly filled.
            MessageBox.Show(ex.Message, "Impact")
        End Try

    End Sub

    Private Sub frmAboutImpactMoreSpeed_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpate.Click
        If Gallanex.Common.Classes.ACTData.CanUserModifyDatabase(HostFramework) Then
            ' The update runs only when the user answers Yes here; No ends the handler with
            ' nothing changed.
            If MessageBox.Show("You should back up your database before making changes." & vbCr & vbCr & " Do you want to do a backup your database first?", "Toolkit", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                Gallanex.Common.Classes.DataSchema.BackUpDatabase(HostFramework)

                Try
                    DescriptorBaseManager.SuspendNotification()
                    HostFramework.Database.LockDatabase(DatabaseLockReason.UserLocked)
                Catch ex As Exception
                    ' When locking fails, notifications are resumed here because the Finally below
                    ' is never reached.
                    DescriptorBaseManager.ResumeNotification()
                    MessageBox.Show(ex.Message, "Impact")
                    Return
                End Try
                Try
                    Dim idx As Integer = 0
                    For Each fd As FieldDescriptor In chklstFields.Items
                        ' idx follows the Items order, so it matches fd. CheckState converts to
                        ' Boolean, so Checked and Indeterminate count as tracked. For example,
                        ' unchecking the second of three items gives idx 1 Unchecked, and that
                        ' field is set untracked and saved.
                        If chklstFields.GetItemCheckState(idx) Then
                            If Not fd.IsTracked Then
                                fd.IsTracked = True
                                HostFramework.Fields.Save(fd)
                            End If
                        Else
                            If fd.IsTracked Then
                                fd.IsTracked = False
                                HostFramework.Fields.Save(fd)
                            End If
                        End If
                        idx += 1
                    Next
                Finally
                    ' Unlocking and resuming run even when a save throws.
                    HostFramework.Database.UnlockDatabase()
                    DescriptorBaseManager.ResumeNotification()
                End Try
                ' The schema is reloaded after the unlock so the saved tracking changes take
                ' effect.
                HostFramework.Fields.RefreshSchema()
                MessageBox.Show("Changes completed.", "Toolkit", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

    End Sub

End Class
