''' <summary>
''' Dialog that gathers the parts of a page link. Each read-write property reads or writes one text
''' box or check box directly, so values set before the form is shown fill the controls, and values
''' read after it closes show what the user entered. The constructor builds the controls and keeps
''' the host objects and table type it is given. The button handler closes with DialogResult.OK only
''' when the display text is not empty.
''' </summary>
Public Class frmPageLink


    ''' <summary>
    ''' A fixed scheme prefix that does not depend on anything entered in the form.
    ''' </summary>
    Public ReadOnly Property protocal() As String
        Get
            Return "https://"
        End Get
    End Property

    Public ReadOnly Property target() As String
        Get
            ' "_blank" is the standard HTML link target that opens the link in a new window or
            ' tab.
            Return "_blank"
        End Get
    End Property


    ''' <summary>
    ''' No trimming or validation here; the text box content passes through unchanged in both
    ''' directions.
    ''' </summary>
    Public Property Parm1val() As String
        Get
            Return txtParm1val.Text
        End Get
        Set(value As String)
            txtParm1val.Text = value
        End Set
    End Property

    Public Property desination() As String
        Get
            Return txtDestination.Text
        End Get
        Set(value As String)
            txtDestination.Text = value
        End Set
    End Property

    Public Property innerLink() As String
        Get
            Return txtInnerLink.Text
        End Get
        Set(value As String)
            txtInnerLink.Text = value
        End Set
    End Property

    Public Property TrackPageHit() As Boolean
        Get
            Return chkTrackPageHit.Checked
        End Get
        Set(value As Boolean)
            chkTrackPageHit.Checked = value
        End Set
    End Property

    Public Property TrackCampaign() As Boolean
        Get
            Return chkTrackCampaign.Checked
        End Get
        Set(value As Boolean)
            chkTrackCampaign.Checked = value
        End Set
    End Property

    Public Property TrackContactID() As Boolean
        Get
            Return chkTrackContactID.Checked
        End Get
        Set(value As Boolean)
            chkTrackContactID.Checked = value
        End Set
    End Property

    Dim SampleURL As String = ""

    Private HostFramework As Act.Framework.ActFramework
    Private HostApplication As Act.UI.ActApplication
    Private ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName

    Public Sub New(HostApplication As Object, HostFramework As Act.Framework.ActFramework, _
                   ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName, _
                   wpSiteURL As String)

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        Me.ACTDatabasesTypes = ACTDatabasesTypes


    End Sub


    Private Sub uibtnOK_Click(sender As Object, e As EventArgs) Handles uiBtnWP.Click

        ' Only an empty box is rejected, so text made only of spaces still passes this check.
        If txtInnerLink.Text.Length = 0 Then
            MessageBox.Show("Please enter the text to display in the email body.", "Impact", MessageBoxButtons.OK)
            Exit Sub
        End If


        ' Setting OK before closing lets a caller of ShowDialog tell this path apart from closing
        ' the window any other way.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub


End Class
