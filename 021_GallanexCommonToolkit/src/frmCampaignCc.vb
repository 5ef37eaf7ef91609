''' <summary>
''' Dialog for choosing CC and BCC addresses and whether to send to the record manager. The To
''' address lives only in a field, while CC and BCC live in text boxes, all exposed as string
''' properties. Callers set these properties, show the dialog, and read them back once it returns
''' OK.
''' </summary>
Public Class frmCampaignCc
    Private HostFramework As Act.Framework.ActFramework
    Private HostApplication As Act.UI.ActApplication
    Private ACTDatabasesTypes As Classes.ACTData.ACTTableName
    Public Sub New(HostApplication As Object, HostFramework As Act.Framework.ActFramework, ACTDatabasesTypes As Classes.ACTData.ACTTableName)

        ' This call is required by the designer.
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Property SendToRecordManager As String
        Get
            ' Yields "TRUE" or "FALSE", so a value read here and fed back into the setter keeps
            ' the box's state.
            Return chkRecordManager.Checked.ToString.ToUpper
        End Get
        Set(value As String)
            If value = "TRUE" Then
                chkRecordManager.Checked = True
            Else
                chkRecordManager.Checked = False
            End If
        End Set
    End Property
    Public Property SendToManual As String
        Get
            ' In VB an unset _EmailTo (Nothing) equals "", so this is False until any address is
            ' present. The Boolean is returned as "True"/"False", unlike the uppercase form above,
            ' and the setter ignores its value.
            If _EmailTo = "" And txtCC.Text = "" And txtBCC.Text = "" Then
                Return False
            Else
                Return True
            End If

        End Get
        Set(value As String)

        End Set
    End Property
    Dim _EmailTo As String
    Public Property EmailTo As String
        Get
            Return _EmailTo
        End Get
        Set(value As String)
            _EmailTo = value
        End Set
    End Property
    Public Property Emailcc As String
        Get
            Return txtCC.Text
        End Get
        Set(value As String)
            txtCC.Text = value
        End Set
    End Property
    Public Property Emailbcc As String
        Get
            Return txtBCC.Text
        End Get
        Set(value As String)
            txtBCC.Text = value
        End Set
    End Property

    Private Sub uibtnOK_Click(sender As Object, e As EventArgs) Handles uibtnOK.Click
        ' An empty field skips validation; a non-empty invalid one shows a message and leaves the
        ' dialog open.
        If txtCC.Text <> "" Then
            If Gallanex.Common.Utilities.Computer.ValidEmail(txtCC.Text, 255, True) = False Then
                MessageBox.Show("CC: email is not valid", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If
        If txtBCC.Text <> "" Then
            If Gallanex.Common.Utilities.Computer.ValidEmail(txtBCC.Text, 255, True) = False Then
                MessageBox.Show("Bcc: email is not valid", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If
        ' Reached only when both CC and BCC are empty or valid.
        Me.DialogResult = vbOK
        Me.Close()
    End Sub
End Class
