' Supplies this form's per-user folder path under the workgroup's supplemental files, a role check
' for saving, and a load handler that passes the load on through AboutLoaded.
#Region "Imports"

Imports Act.UI
Imports Act.Framework

#End Region

Partial Public Class frmAboutImpact
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "CustomEvents"

#End Region

#Region "Member Variables"
#End Region

#Region "Properties"
    Private Property dsStructure As DataSet
    Private ReadOnly Property UserDirectory() As String
        Get
            ' The path ends in a backslash, so a file name can be appended directly.
            Dim str As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
            ' Reading the property creates the folder on first use if it is missing.
            If Not IO.Directory.Exists(str) Then
                IO.Directory.CreateDirectory(str)
            End If
            Return str
        End Get
    End Property
    Private ReadOnly Property CanSave() As Boolean
        Get
            ' Returns True only for administrators or managers. Or does not short-circuit, so the
            ' current user is always looked up twice.
            If (HostApplication.ActFramework.Users.GetUser(HostApplication.ActFramework.Contacts.GetMyRecord).Role.Equals(HostApplication.ActFramework.Roles.Role_Administrator)) Or (HostApplication.ActFramework.Users.GetUser(HostApplication.ActFramework.Contacts.GetMyRecord).Role.Equals(HostApplication.ActFramework.Roles.Role_Manager)) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
#End Region

#Region "Form Events"
    Public Sub FormLoad(sender As Object, e As EventArgs)
        ' Passes the load on to AboutLoaded handlers with the same arguments.
        RaiseEvent AboutLoaded(Me, e)
    End Sub
#End Region

End Class
