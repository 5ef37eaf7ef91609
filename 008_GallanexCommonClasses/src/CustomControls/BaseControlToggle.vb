Namespace CustomControls

    ' Written from its callers, as no folder holds it: the toggle kind of the field controls. ToggleSwitch's
    ' wizard (Components' wzdSelectToggleField) takes the switch as a BaseControlToggle and reads it back as a
    ' ToggleSwitch, so the kind is the ToggleSwitch field control itself.

    ''' <summary>A ToggleSwitch bound to a Yes/No field.</summary>
    Public Class BaseControlToggle
        Inherits Global.Gallanex.Common.Classes.ToggleSwitch
    End Class

End Namespace
