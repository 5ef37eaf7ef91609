' Written from its caller, as no folder holds it: the opportunity button whose caption and image
' the wizard wzdOpportunityButtons sets.
Namespace CustomControls
    <ToolboxBitmap(GetType(System.Windows.Forms.Button))>
    Public Class ButtonOpportunityGallanex
        Inherits ButtonGallanex

    End Class
End Namespace
