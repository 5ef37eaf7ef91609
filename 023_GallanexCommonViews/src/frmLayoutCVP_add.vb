' Asks for a layout name and checks the shared preference folder for a matching .Layout file,
' confirming before replacing it; it writes nothing itself and closes with OK only when the user
' proceeds.
Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Public Class frmLayoutCVP_add
    Inherits FormGallanex

    Friend PreferencesCVP As Preferences_Calendar

    Public Sub New(ByVal PreferencesCVP As Preferences_Calendar)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.PreferencesCVP = PreferencesCVP
    End Sub

#Region " Events "

    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' The path is plain concatenation, so the folder must end with a separator: " Week "
        ' becomes folder + "Week.Layout".
        If File.Exists(PreferencesCVP.PreferenceFolderShared + Me.txtLayoutName.Text.Trim + ".Layout") Then
            ' Answering No keeps the form open so another name can be entered.
            If MessageBox.Show("Layout already exists." & vbCrLf & "Do you want to replace it?", "Save Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then Return
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
