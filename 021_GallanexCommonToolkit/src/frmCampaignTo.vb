Imports Act.Framework
Imports Gallanex.Common.Classes

''' <summary>
''' The campaign's To dialog (written from its caller, the campaign editor's SelectEmailFields, as no folder holds
''' it): which of the record's e-mail fields the message goes to (SendEmailFlds: their display names joined by ";")
''' and any further addresses typed in (EmailTo).
''' </summary>
Public Class frmCampaignTo
    Inherits System.Windows.Forms.Form

    Friend WithEvents chklstEmailFlds As System.Windows.Forms.CheckedListBox
    Friend WithEvents txtEmailTo As System.Windows.Forms.TextBox
    Friend WithEvents lblFields As System.Windows.Forms.Label
    Friend WithEvents lblEmailTo As System.Windows.Forms.Label
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    Friend WithEvents uiBtnCancel As System.Windows.Forms.Button

    Private HostFramework As ActFramework
    Private HostApplication As Object
    Private ACTDatabasesTypes As ACTData.ACTTableName

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal ACTDatabasesTypes As ACTData.ACTTableName)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        ' The fields are listed before a caller sets SendEmailFlds, which checks the listed ones.
        For Each fd As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
            If fd.ACTFieldType = Act.Framework.Database.FieldDataType.EmailAddress OrElse fd.ACTFieldType = Act.Framework.Database.FieldDataType.eMail Then
                chklstEmailFlds.Items.Add(fd.DisplayName)
            End If
        Next
    End Sub

    Private Sub InitializeComponent()
        Me.lblFields = New System.Windows.Forms.Label()
        Me.chklstEmailFlds = New System.Windows.Forms.CheckedListBox()
        Me.lblEmailTo = New System.Windows.Forms.Label()
        Me.txtEmailTo = New System.Windows.Forms.TextBox()
        Me.uiBtnOK = New System.Windows.Forms.Button()
        Me.uiBtnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblFields.Location = New System.Drawing.Point(12, 9)
        Me.lblFields.Size = New System.Drawing.Size(300, 18)
        Me.lblFields.Text = "Send to the record's e-mail fields"
        Me.chklstEmailFlds.Location = New System.Drawing.Point(12, 30)
        Me.chklstEmailFlds.Size = New System.Drawing.Size(300, 110)
        Me.chklstEmailFlds.CheckOnClick = True
        Me.chklstEmailFlds.Name = "chklstEmailFlds"
        Me.lblEmailTo.Location = New System.Drawing.Point(12, 148)
        Me.lblEmailTo.Size = New System.Drawing.Size(300, 18)
        Me.lblEmailTo.Text = "and to these addresses (separated by ;)"
        Me.txtEmailTo.Location = New System.Drawing.Point(12, 169)
        Me.txtEmailTo.Size = New System.Drawing.Size(300, 22)
        Me.txtEmailTo.Name = "txtEmailTo"
        Me.uiBtnOK.Location = New System.Drawing.Point(156, 204)
        Me.uiBtnOK.Size = New System.Drawing.Size(75, 25)
        Me.uiBtnOK.Text = "OK"
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnCancel.Location = New System.Drawing.Point(237, 204)
        Me.uiBtnCancel.Size = New System.Drawing.Size(75, 25)
        Me.uiBtnCancel.Text = "Cancel"
        Me.uiBtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiBtnCancel.Name = "uiBtnCancel"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblFields, Me.chklstEmailFlds, Me.lblEmailTo, Me.txtEmailTo, Me.uiBtnOK, Me.uiBtnCancel})
        Me.AcceptButton = Me.uiBtnOK
        Me.CancelButton = Me.uiBtnCancel
        Me.ClientSize = New System.Drawing.Size(324, 241)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmCampaignTo"
        Me.Text = "To"
        Me.ResumeLayout(False)
    End Sub

    Public Property SendEmailFlds As String
        Get
            Dim names As New List(Of String)
            For Each item As Object In chklstEmailFlds.CheckedItems
                names.Add(item.ToString)
            Next
            Return String.Join(";", names)
        End Get
        Set(ByVal value As String)
            For index As Integer = 0 To chklstEmailFlds.Items.Count - 1
                chklstEmailFlds.SetItemChecked(index, Array.IndexOf(value.Split(";"c), chklstEmailFlds.Items(index).ToString) >= 0)
            Next
        End Set
    End Property

    Public Property EmailTo As String
        Get
            Return txtEmailTo.Text
        End Get
        Set(ByVal value As String)
            txtEmailTo.Text = value
        End Set
    End Property
End Class
