' Written from its callers (the web family's FilePickerGallanex and FolderPickerGallanex), as no folder holds it: the
' link box they build on, which they use as the entry forms' link box (a text box with a button and the file dialog,
' its text a link of the kind LinkType names): usrTextBoxLinked under the web family's name.
Namespace CustomControlsWeb
    Public Class usrTextBoxLinkedWeb
        Inherits Gallanex.Common.Classes.CustomControls.usrTextBoxLinked
    End Class
End Namespace
