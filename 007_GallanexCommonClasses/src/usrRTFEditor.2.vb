Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Hook
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Gallanex.Common.ClipBrd
Imports Gallanex.Common.Utilities.Strings
Imports Gallanex.Common.Toolkit
Imports Microsoft.Office.Interop.Word

Partial Public Class usrRTFEditor
    Inherits System.Windows.Forms.UserControl

#Region " Component Designer generated code "

#End Region

End Class
