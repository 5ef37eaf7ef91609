Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports System.IO
Imports System.Reflection

Public Class frmMap
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Get the path of the running assembly
        Dim assemblyPath As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        ' Combine it with the name of your html files
        Dim s As String = Path.Combine(assemblyPath, "Map.html")
        ' Map.html is resolved beside the executing assembly, which is the add-in's own folder,
        ' not the host executable's.
        webBrowser.Navigate(s) ' webBrowser is the name of your WebBrowser control instance

    End Sub
End Class
