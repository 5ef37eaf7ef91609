Imports Act.Framework
Imports Act.Framework.Global
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports TXTextControl

' The member of MergeDocuments that the plug-in's e-mail templates window (Gallanex.UI.Impact frmEmailTemplates)
' calls, as in 014's copy (MergeDocuments.vb: the constructor from the framework alone), whose other members
' 013's files already declare (013's copy shows no progress bar: its ProgressBarClose is empty).
Partial Public Class MergeDocuments

    Public Sub New(ByVal ActFramework As Act.Framework.ActFramework)
        Me.HostFramework = ActFramework
    End Sub

End Class
