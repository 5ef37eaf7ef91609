' Form exposing two text boxes as string properties and keeping the host application, framework
' and table-type value from its constructor in private fields.
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes


Public Class frmCampaignName
    Private HostFramework As ActFramework
    Private HostApplication As ActApplication
    Private ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName
#Region " Properties "
    ''' <summary>
    ''' Passes straight through to the text box, so user edits are returned and set values appear in
    ''' it.
    ''' </summary>
    Public Property ActionNumber() As String
        Get
            Return Me.txtActionNumber.Text
        End Get
        Set(ByVal Value As String)
            Me.txtActionNumber.Text = Value
        End Set
    End Property
    Public Property ActionName() As String
        Get
            Return Me.txtActionName.Text
        End Get
        Set(ByVal Value As String)
            Me.txtActionName.Text = Value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' InitializeComponent must run first so the text boxes exist; the Object argument is converted
    ''' to ActApplication on assignment.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal ACTDatabasesTypes As Gallanex.Common.Classes.ACTData.ACTTableName)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes
    End Sub

End Class
