' SubEntityType: no folder declares it. ImpactforACT passes its members to Preferences_View as the
' entity name whose shared preference folder a list view keeps (sEntityName), as frmContainer passes
' PermissionUtils.PermissionsKey and other callers the entity's name ("Contact", "Company").
Friend Class SubEntityType
    Public Const Contact As String = "Contact"
    Public Const Groups As String = "Group"
    Public Const Notes As String = "Note"
    Public Const History As String = "History"
    Public Const Company As String = "Company"
End Class
