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
' window (Gallanex.UI.Impact frmEmailTemplates) calls: it opens the template in the document engine's editor frmMain;
' with the shared TemplateLoadSettings (014's MergeDocuments.vb) and 014's DocumentOpen(path, contact) and
' DocumentOpenWithVerb(path, contact), which 014's frmEmailTemplates calls.
Partial Public Class MergeDocuments

    ''' <summary>
    ''' Shared by every instance, so a change made here applies to every merge in the process.
    ''' </summary>
    Public Shared TemplateLoadSettings As New TXTextControl.LoadSettings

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

    Public Shared Sub DocumentOpen(ByVal DocumentNameAndPath As String, ByVal cContact As Act.Framework.Contacts.Contact)

        Dim sFileExtension As String
        ' There is no Try here. A path without a dot, or a failure in Process.Start, reaches the
        ' caller.
        sFileExtension = DocumentNameAndPath.Substring(DocumentNameAndPath.LastIndexOf("."))
        Select Case sFileExtension.ToUpper
            Case ".WPA", ".TPL"
                'Opening a document. Start TXTextControl in ACT!
                DocumentOpenWithVerb(DocumentNameAndPath, cContact)
            Case ".DOC", ".RTF", ".ADT"
                'Document is Word or RTF format. Use Word.
                DocumentOpenWithWord(DocumentNameAndPath)

            ' Any other extension opens with whatever program Windows associates with it.
            Case Else
                'Start Word with the template name.
                Process.Start(DocumentNameAndPath)
        End Select

    End Sub

    Public Shared Sub DocumentOpenWithVerb(ByVal DocumentNameAndPath As String, ByVal cContact As Act.Framework.Contacts.Contact)

        Try
            If DocumentNameAndPath IsNot String.Empty Then
                ' This overload always hides ACT fields and uses "Contact" as the table name.
                Dim frmEngine As New frmMain(ACTAPP, True, cContact, "Contact")
                frmEngine.TemplateLoadSettings = TemplateLoadSettings

                frmEngine.ShowDialog(DocumentNameAndPath, False)
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "OpenDocumentWithVerb: " & DocumentNameAndPath)
        End Try
    End Sub

End Class
