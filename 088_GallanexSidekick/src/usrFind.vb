''' <summary>
''' Written: the Sidekick's find panel (no folder holds it). The main window keeps a field of it and
''' no code of the Sidekick uses it beyond that; the find itself is frmFind.
''' </summary>
Public Class usrFind
    Inherits System.Windows.Forms.UserControl
End Class
