Imports Gallanex.Common.UI
Imports Gallanex.Common.DocEngine
Imports Act.Shared.Collections
Imports DevExpress.Office.Utils
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Windows.Forms
Imports DevExpress.Utils

Partial Public Class frmSubEntityItemEditSmartNotes
	Inherits Form

End Class
