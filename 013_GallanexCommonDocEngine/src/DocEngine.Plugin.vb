Imports Act.UI
Imports System.Windows.Forms

' DocEngine's plug-in part, joined from 014's DocEngine (013's class has none): ACT! loads it, and it keeps the ACT!
' application and framework and the document engine's preferences, which the editor frmMain, FileHandler, 014's
' frmEmailTemplates and MergeDocuments.TemplateOpenWithVerb read.
Partial Friend Class DocEngine
    Implements IPlugin

    Public Shared ACTAPP As Act.UI.ActApplication
    Public Shared ACTFM As Act.Framework.ActFramework


    '*******************************************************************************************************
    ' Preferences Data Set Class Creation 
    '*******************************************************************************************************
    Public Shared _Preferences As PreferencesDataSet
    Public Shared Property Preferences() As PreferencesDataSet
        Get
            If _Preferences Is Nothing Then _Preferences = New PreferencesDataSet(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Common.DocEngine\")
            If _Preferences Is Nothing Then
                MessageBox.Show(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Common.DocEngine\", "DocEngine", MessageBoxButtons.OK, MessageBoxIcon.Error)
                MessageBox.Show("PreferencesDataSet is nothing.", "DocEngine", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            Return _Preferences
        End Get
        Set(ByVal Value As PreferencesDataSet)
            If Value Is Nothing Then
                Try
                    _Preferences = New PreferencesDataSet(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.Common.DocEngine\")
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "DocEngine", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
                If _Preferences Is Nothing Then MessageBox.Show("PreferencesDataSet is nothing.", "DocEngine", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                _Preferences = Value
            End If
        End Set
    End Property

    Private Sub OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        Try
            ACTAPP = App
            ACTFM = App.ActFramework
            AddHandler ACTAPP.AfterLogon, AddressOf ACTAPP_AfterLogon
            AddHandler ACTAPP.BeforeLogoff, AddressOf ACTAPP_BeforeLogoff

            Try
                Preferences = New PreferencesDataSet(System.Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\" & AssemblyInfo.Description & "\")
            Catch ex As Exception
                MessageBox.Show(ex.Message, "DocEngine", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Catch ex As Exception

        End Try
    End Sub

    Private Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
        Try
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ACTAPP_AfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception

        End Try
    End Sub
    Private Sub ACTAPP_BeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception

        End Try
    End Sub
End Class
