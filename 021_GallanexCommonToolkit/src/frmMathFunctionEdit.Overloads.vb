Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData

' The six-argument constructor of 071's copy of this form, which the designer (DesignerShell's new
' formula and formula edit) and the Views' formula lists call: no properties panel (071's form has
' none), lShowCustom lists the custom tables (071's ShowCustom), no button, control or automation.
Partial Public Class frmMathFunctionEdit
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal ACTDatabasesTypes As ACTTableName, ByVal sEntityname As String, ByVal Preferences As Preferences_Impact, ByVal lShowCustom As Boolean)
        Me.New(HostApplication, HostFramework, ACTDatabasesTypes, sEntityname, Preferences, False, lShowCustom, Nothing, False, Nothing, Nothing)
    End Sub
End Class
