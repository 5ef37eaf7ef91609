Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData

' The six-argument constructor of 071's copy of this form, which the settings window's formula list
' calls (025's Create Formula and Modify Formula): the properties panel shown (071's form always
' shows the name, result field and active flags these callers read back, and 023's settings window
' asks for the panel), lShowCustom lists the custom tables (071's ShowCustom), no button, control or
' automation.
Partial Public Class frmMathFunctionEdit
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal ACTDatabasesTypes As ACTTableName, ByVal sEntityname As String, ByVal Preferences As Preferences_Impact, ByVal lShowCustom As Boolean)
        Me.New(HostApplication, HostFramework, ACTDatabasesTypes, sEntityname, Preferences, True, lShowCustom, Nothing, False, Nothing, Nothing)
    End Sub
End Class
