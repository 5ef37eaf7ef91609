' Lets the user edit a working copy of an existing radio group, including its items, font and
' column count, then pick a field from lstFields or add a new field. The constructor stores the
' host and table context, copies the caller's group into RadioGroup1 through UpdateUI(radiogroup),
' and then calls PopulateFields. txtItems holds one item description per line, and the
' parameterless UpdateUI rebuilds RadioGroup1 from that text when Update or OK is pressed. After
' the form closes, callers read the result through GetRadioGroup, GetFieldName and GetTableName.
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Public Class wzdSelectRadioGroup : Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    Dim EntityManager As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    Dim ACTTableName As Gallanex.Common.Classes.ACTData.ACTTableName
    Dim FieldDataType As FieldDataType
    Dim FieldName As String

    Public ReadOnly Property GetRadioGroup() As RadioGroup
        Get
            Return RadioGroup1
        End Get
    End Property
    ''' <summary>
    ''' An item must be selected in lstFields, and its late-bound value member is returned as text.
    ''' </summary>
    Public ReadOnly Property GetFieldName As String
        Get
            Return lstFields.SelectedItem.value.ToString
        End Get
    End Property
    Public ReadOnly Property GetTableName As Gallanex.Common.Classes.ACTData.ACTTableName
        Get
            Return ACTTableName
        End Get
    End Property


    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal EntityManager As CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex), ByVal ACTTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal FieldDataType As FieldDataType, ByVal fieldName As String, ByVal radiogroup As RadioGroup)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityManager = EntityManager
        Me.ACTTableName = ACTTableName
        Me.FieldDataType = FieldDataType
        Me.FieldName = fieldName

        ' UpdateUI runs before PopulateFields, so the items and the locked state are set before
        ' the field list is filled.
        UpdateUI(radiogroup)
        PopulateFields()
    End Sub
    Private Sub UpdateUI(ByVal radiogroup As RadioGroup)
        Try
            RadioGroup1.Font = radiogroup.Font
            ' A source column count of 0 becomes 1 here, so spinColumns never starts at 0.
            If radiogroup.Properties.Columns = 0 Then
                RadioGroup1.Properties.Columns = 1
            Else
                RadioGroup1.Properties.Columns = radiogroup.Properties.Columns
            End If
            ' The items from the designer are replaced only when the source group has items;
            ' otherwise they stay and are listed in txtItems below.
            If radiogroup.Properties.Items.Count > 0 Then
                RadioGroup1.Properties.Items.Clear()
                For Each rd As RadioGroupItem In radiogroup.Properties.Items
                    RadioGroup1.Properties.Items.Add(rd)
                Next
            End If
            For Each rd As RadioGroupItem In RadioGroup1.Properties.Items
                ' The IIf leaves out a leading line break, so the items "Yes" and "No" give "Yes"
                ' CRLF "No", which is the same separator the rebuild splits on.
                txtItems.Text += IIf(txtItems.Text = String.Empty, "", vbCrLf) + rd.Description.ToString
            Next
            spinColumns.Value = RadioGroup1.Properties.Columns
            ' The Opportunities StatusNum list is read-only, and because OK rebuilds only when
            ' txtItems is enabled, the copied items pass through unchanged.
            If Me.ACTTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities And FieldName = "StatusNum" Then
                Me.txtItems.Enabled = False
                Me.uiBtnUpdate.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "frmSelectToggle:UpdateUI", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim dlg As New FontDialog()
        dlg.Font = RadioGroup1.Font

        If dlg.ShowDialog() = DialogResult.OK Then
            RadioGroup1.Font = dlg.Font
            Me.RadioGroup1.Invalidate()
        End If

    End Sub

    Private Sub spinColumns_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles spinColumns.EditValueChanged
        ' The column count is applied as soon as the spinner changes, with no need to press
        ' Update.
        RadioGroup1.Properties.Columns = spinColumns.Value
    End Sub

    Private Sub uiBtnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnUpdate.Click
        UpdateUI()
    End Sub
    ''' <summary>
    ''' Each line of txtItems is used as both the value and the description of a new item, so "A"
    ''' CRLF "B" gives two items. A trailing line break adds an item with empty text.
    ''' </summary>
    Private Sub UpdateUI()
        RadioGroup1.Properties.Items.Clear()
        Dim strArray() As String = Split(txtItems.Text, vbNewLine)
        Dim strArrayDescription() As String = Split(txtItems.Text, vbNewLine)
        For Cnt As Integer = 0 To strArray.Length - 1
            RadioGroup1.Properties.Items.Add(New RadioGroupItem(strArrayDescription(Cnt), strArray(Cnt)))
        Next
    End Sub

    ''' <summary>
    ''' Adds a new field of FieldDataType and then refreshes the field list.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Try
            If Not EntityManager Is Nothing Then
                Dim customEntityDescriptor As CustomEntityDescriptor = Nothing

                ' Determine the custom entity descriptor given a managed entity name.
                customEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)
                ' Add a prefixed field to the context entity.
                If Not Gallanex.Common.Classes.CustomSubEntity.SubEntityFieldAdd(HostFramework, customEntityDescriptor, FieldDataType, String.Empty, ACTTableName) Is Nothing Then
                    ' Re-display the fields.
                    PopulateFields()
                End If
            Else
                ' Without an entity manager, the table type chooses how the field is added.
                ' Unsupported tables show a message, but the list is still refreshed.
                Select Case ACTTableName
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Contacts
                        Gallanex.Common.Classes.Contacts.ContactFieldAdd(HostFramework, Nothing, FieldDataType, "")
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Groups
                        Gallanex.Common.Classes.ACTAPPFunctions.AddField(HostApplication.ActFramework, RecordType.Group)
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Companies
                        Gallanex.Common.Classes.ACTAPPFunctions.AddField(HostApplication.ActFramework, RecordType.Company)
                    Case Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities
                        Gallanex.Common.Classes.ACTAPPFunctions.AddField(HostApplication.ActFramework, RecordType.Opportunity)
                    Case Else
                        MessageBox.Show("Not supported.", "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Select
                ' Re-display the fields.
                PopulateFields()
            End If
        Catch ex As Exception
            ' Failures are written to the error log instead of being shown to the user.
            Gallanex.Common.Utilities.LogError.Write(ex, "uiBtnNew_Click")
        End Try
    End Sub

    ''' <summary>
    ''' When the list can be edited, rebuilds the items from txtItems before closing, so edits count
    ''' even if Update was never pressed.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        If txtItems.Enabled Then UpdateUI()
        Me.Close()
    End Sub
End Class
