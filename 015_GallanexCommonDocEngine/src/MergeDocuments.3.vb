' Adds a shorter MergeTemplateWORD overload that forwards every argument to the six-argument
' version, inserting False as its fifth argument.
Imports Microsoft.Office.Interop
Imports System
Imports Act.Framework
Imports System.Windows.Forms
Imports Act.UI
Imports DevExpress.XtraReports
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraReports.UI
Imports TXTextControl
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Views
Imports Gallanex.Common

Partial Public Class MergeDocuments

    ''' <summary>
    ''' Returns exactly what the six-argument overload returns, without checking any path or
    ''' preference argument itself.
    ''' </summary>
    Public Function MergeTemplateWORD(ByVal TemplatePath As String, ByVal SaveAsFilePath As String, ByVal SaveAsFileName As String, ByVal SaveAsFileExt As String, ByVal PreferencesPrint As PreferencesDataSet) As String

        ' Calls through this overload always receive False for that fifth argument.
        Return MergeTemplateWORD(TemplatePath, SaveAsFilePath, SaveAsFileName, SaveAsFileExt, False, PreferencesPrint)

    End Function

End Class
