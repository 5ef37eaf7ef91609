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

' MergeDocuments.TemplateOpenWithVerb, as in 014's copy (MergeDocuments.2.vb), which the plug-in's e-mail templates
' window (Gallanex.UI.Impact frmEmailTemplates) calls: it opens the template in the document engine's editor frmMain.
Partial Public Class MergeDocuments

    Public Shared Sub TemplateOpenWithVerb(ByVal DocumentNameAndPath As String, ByVal cContact As Act.Framework.Contacts.Contact, ByVal sTableName As String)

        Try
            If DocumentNameAndPath IsNot String.Empty Then
                Dim frmEngine As New frmMain(ACTAPP, False, cContact, sTableName)
                frmEngine.TemplateLoadSettings = TemplateLoadSettings
                frmEngine.ShowDialog(DocumentNameAndPath, True)
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "TemplateOpenWithVerb: " & DocumentNameAndPath)
        End Try

    End Sub

End Class
