' Declares the public class usrComboBoxMultiSelectGallanex and gives it no members here.
Imports Gallanex.Common.Utilities
Imports Act.Shared
Imports Janus.Windows.GridEX

Public Class usrComboBoxMultiSelectGallanex

End Class
