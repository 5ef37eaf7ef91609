' Provides a property-grid file picker that limits browsing to DLL files and opens in the Plugins
' folder under the application's startup directory.
Imports System.Windows.Forms.Design

Namespace CustomControls
    Friend Class xxxGetDLLFilenName : Inherits FileNameEditor

        Protected Overrides Sub InitializeDialog(ByVal openFileDialog As OpenFileDialog)
            MyBase.InitializeDialog(openFileDialog)
            'Set File Browser's Filters 
            openFileDialog.Filter = "DLL Files(*.DLL)|*.DLL"

            'Set File Browser's Dialog Box Title
            openFileDialog.Title = "Select a DLL file"


            Dim aPath As String = Application.StartupPath
            ' StartupPath has no trailing backslash, so one is added here.
            aPath = aPath & "\Plugins\"
            openFileDialog.InitialDirectory = aPath


        End Sub
    End Class
End Namespace
