' The state of a node of the opportunity list's process tree (TriStateTreeView), named Classes.CheckBoxState by
' UsrViewOpportunityList.11, in no folder; its values are the codes the list stores (Value1).
Namespace Global.Gallanex.Common.Classes
    Public Enum CheckBoxState
        UnChecked = 0
        UnDefined = 1
        Checked = 2
        Indeterminate = 3
    End Enum
End Namespace
