' The images of frmAbout's activate / deactivate buttons that frmAbout.vb names (ImageIndex.lock,
' ImageIndex.unlock); no folder declares this enum. Written from its callers.
Friend Enum ImageIndex
    unlock = 0
    lock = 1
End Enum
