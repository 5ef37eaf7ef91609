' PermissionUtils.PermissionsKey: no folder declares it. frmContainer passes its keys to Preferences_View
' as the entity name whose preference files a list view keeps (sEntityName), where other callers pass
' the entity's name ("Contact", "Company") or "" for none.
Public Class PermissionUtils
    Public Class PermissionsKey
        Public Const None As String = ""
        Public Const Contact As String = "Contact"
        Public Const Company As String = "Company"
    End Class
End Class
