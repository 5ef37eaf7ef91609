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

' The members of MergeDocuments that the plug-in's e-mail templates window (Gallanex.UI.Impact frmEmailTemplates)
' calls, as in 014's copies (MergeDocuments.vb: the constructor from the framework alone; MergeDocuments.2.vb:
' TemplateOpenWithVerb), whose other members 013's files already declare.
Partial Public Class MergeDocuments

    Public Sub New(ByVal ActFramework As Act.Framework.ActFramework)
        Me.HostFramework = ActFramework
        Me.ProgressBarCreate()
    End Sub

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
