' Dialog that asks for a custom table's name and the record types (contacts, companies, groups,
' opportunities) it attaches to. The constructor fills in the name, the checkbox handler keeps
' Save enabled only while a type is ticked and warns about some combinations, and Save checks the
' name before closing with OK. A caller that gets OK then reads NewTableName and
' getParentEntities.
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports Act.Framework

Public Class frmNewTableName
    ''' <summary>
    ''' Builds the combined value by starting from the enum's zero value and adding each ticked
    ''' type, so Contacts plus Groups gives Contact + Group. With nothing ticked, or on an error,
    ''' the result is zero.
    ''' </summary>
    Function getParentEntities() As Act.Framework.CustomEntities.ParentEntity
        Try
            Dim tempParentEntity As Act.Framework.CustomEntities.ParentEntity = Nothing
            'Set parent entities
            If chkContacts.Checked Then
                tempParentEntity = Act.Framework.CustomEntities.ParentEntity.Contact
            End If
            If chkCompanies.Checked Then
                tempParentEntity = tempParentEntity + Act.Framework.CustomEntities.ParentEntity.Company
            End If
            If chkGroups.Checked Then
                tempParentEntity = tempParentEntity + Act.Framework.CustomEntities.ParentEntity.Group
            End If
            If chkOpps.Checked Then
                tempParentEntity = tempParentEntity + Act.Framework.CustomEntities.ParentEntity.Opportunity
            End If
            Return tempParentEntity
        Catch ex As Exception
            LogError.Write(ex, "frmNewTableName:getParentEntities")
        End Try
        Return Nothing
    End Function


    Public ReadOnly Property NewTableName() As String
        Get
            Return txtDisplayName.Text
        End Get
    End Property

    ''' <summary>
    ''' Used only for the duplicate-name lookup in Save.
    ''' </summary>
    Dim HostFramework As Act.Framework.ActFramework

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal tempTableName As String)

        Me.InitializeComponent()
        Me.HostFramework = HostFramework
        Me.txtDisplayName.Text = tempTableName

    End Sub

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        Try

            ' The shared name rule runs first. When it rejects the name, Save returns here without
            ' a message of its own, and the dialog stays open.
            If Not Gallanex.Common.Classes.CustomSubEntity.isGoodCustomTableName(txtDisplayName.Text) Then
                Exit Sub
            End If

            If txtDisplayName.Text = String.Empty Or txtDisplayName.Text.ToUpper = "(BLANK)" Then
                MessageBox.Show("Name can not be blank!                                     " & vbCr _
                        & vbCr & "Please enter a name for this view.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtDisplayName.Focus()
                Exit Sub
            End If
            ' A descriptor that is not Nothing means the host already has an entity with this
            ' name, so the name is refused.
            If Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, txtDisplayName.Text) IsNot Nothing Then
                MessageBox.Show("A table named '" & txtDisplayName.Text & "' already exist!                      " & vbCr _
                                & vbCr & "Please enter a different name for this table.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtDisplayName.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            ' Any failure during these checks is logged and leaves the dialog open instead of
            ' returning OK.
            LogError.Write(ex, "uiBtnSave_Click")
            Exit Sub
        End Try

        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()

    End Sub


    Private Sub chkContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkContacts.CheckedChanged, chkCompanies.CheckedChanged, chkGroups.CheckedChanged, chkOpps.CheckedChanged
        If Not Me.chkCompanies.Checked And Not Me.chkContacts.Checked And Not Me.chkGroups.Checked And Not Me.chkOpps.Checked Then
            Me.uiBtnSave.Enabled = False
        Else
            Me.uiBtnSave.Enabled = True
        End If
        lblWarning.Text = ""
        ' The warning is advice only. It appears when Groups or Opportunities is ticked, or
        ' Companies is ticked without Contacts, but it does not disable Save.
        If (chkGroups.Checked Or chkOpps.Checked) Or (chkCompanies.Checked And Not chkContacts.Checked) Then
            lblWarning.Text = "ACT! does not support this configuration in the Groups lookup criteria."
        End If

    End Sub
End Class
