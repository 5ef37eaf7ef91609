' A form that keeps the host framework, host application and table-name references passed to its
' constructor, and exposes an action number and action name that read and write its two text
' boxes.
Imports Gallanex.Common.DocEngine.Settings
Imports Gallanex.Common.Utilities

Public Class frmNotificationName


    Dim HostFramework As Act.Framework.ActFramework
    Dim HostApplication As Act.UI.ActApplication


    Dim ACTDatabasesTypes As Classes.ACTData.ACTTableName

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal ACTDatabasesTypes As Classes.ACTData.ACTTableName)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ACTDatabasesTypes = ACTDatabasesTypes

    End Sub
    ''' <summary>
    ''' There is no backing field, so reading this returns whatever is currently typed in
    ''' txtActionNumber.
    ''' </summary>
    Public Property ActionID As String
        Get
            Return txtActionNumber.Text
        End Get
        Set(value As String)
            txtActionNumber.Text = value
        End Set
    End Property
    Public Property ActionName As String
        Get

            Return txtActionName.Text
        End Get
        Set(value As String)
            txtActionName.Text = value
        End Set
    End Property

End Class
