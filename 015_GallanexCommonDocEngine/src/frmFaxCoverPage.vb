' Declares frmFaxCoverPage as a form deriving from FormGallanex, with no members declared here.
Imports System.Windows.Forms
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Reporting.CustomControls
Public Class frmFaxCoverPage
    Inherits FormGallanex

End Class
