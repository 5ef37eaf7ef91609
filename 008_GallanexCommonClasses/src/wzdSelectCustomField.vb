Imports Act.Framework
Imports Act.Framework.Database

''' <summary>
''' The wizard page that picks a field of an entity: the built-in entities (contact, company, group,
''' opportunity) by name, else the custom table of that name. It lists the entity's fields by their
''' display names; OK hands back the chosen one through GetFieldName. No folder holds this form; it is
''' written from its caller in the formula editor (New(framework, preferences, table, field type,
''' entity name), ShowDialog, GetFieldName). The table kind (an ACTData.ACTTableName) is taken as its number,
''' as ACTData waits in the reference build.
''' </summary>
Public Class wzdSelectCustomField
    Inherits System.Windows.Forms.Form

    Private ReadOnly HostFramework As ActFramework
    Private ReadOnly sEntityName As String
    Private ReadOnly lstFields As New System.Windows.Forms.ListBox()
    Private ReadOnly uiBtnOK As New System.Windows.Forms.Button()
    Private ReadOnly uiBtnCancel As New System.Windows.Forms.Button()

    Public Sub New(ByVal HostFramework As ActFramework, ByVal Preferences As Object, ByVal TableType As Integer, ByVal FieldType As FieldDataType, ByVal sEntityName As String)
        Me.HostFramework = HostFramework
        Me.sEntityName = If(sEntityName, String.Empty)

        Me.Text = "Select a field of " & Me.sEntityName
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.ClientSize = New System.Drawing.Size(320, 360)

        lstFields.SetBounds(12, 12, 296, 300)
        lstFields.Sorted = True
        uiBtnOK.SetBounds(132, 322, 84, 28)
        uiBtnOK.Text = "OK"
        uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        uiBtnCancel.SetBounds(224, 322, 84, 28)
        uiBtnCancel.Text = "Cancel"
        uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Controls.AddRange(New System.Windows.Forms.Control() {lstFields, uiBtnOK, uiBtnCancel})
        Me.AcceptButton = uiBtnOK
        Me.CancelButton = uiBtnCancel

        For Each sName As String In FieldNames()
            lstFields.Items.Add(sName)
        Next
        If lstFields.Items.Count > 0 Then lstFields.SelectedIndex = 0
    End Sub

    ''' <summary>The display names of the entity's fields (none for an entity the database lacks).</summary>
    Private Function FieldNames() As List(Of String)
        Dim names As New List(Of String)
        If HostFramework Is Nothing Then Return names
        Dim fields As IEnumerable = Nothing
        Select Case sEntityName.ToUpper()
            Case "CONTACT" : fields = HostFramework.Contacts.GetContactFieldDescriptors()
            Case "COMPANY" : fields = HostFramework.Companies.GetCompanyFieldDescriptors()
            Case "GROUP" : fields = HostFramework.Groups.GetGroupFieldDescriptors()
            Case "OPPORTUNITY" : fields = HostFramework.Opportunities.GetFieldDescriptors()
            Case Else
                Dim descriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomEntityDescriptor(sEntityName)
                If descriptor IsNot Nothing Then
                    fields = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(descriptor).GetCustomEntityFieldDescriptors()
                End If
        End Select
        If fields IsNot Nothing Then
            For Each field As Act.Framework.ComponentModel.DBFieldDescriptor In fields
                If Not names.Contains(field.DisplayName) Then names.Add(field.DisplayName)
            Next
        End If
        Return names
    End Function

    ''' <summary>The chosen field's display name (empty when none is chosen).</summary>
    Public ReadOnly Property GetFieldName() As String
        Get
            Return If(lstFields.SelectedItem Is Nothing, String.Empty, CStr(lstFields.SelectedItem))
        End Get
    End Property

End Class
