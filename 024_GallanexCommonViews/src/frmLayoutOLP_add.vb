' Collects a layout name and checks whether a file with that name already exists, asking before
' replacing it; the form writes nothing itself.
Imports System.IO

Public Class frmLayoutOLP_add
    Private PreferencesOLP As Gallanex.Common.Classes.Preferences_OpportunityList

    Public Sub New(ByVal PreferencesOLP As Gallanex.Common.Classes.Preferences_OpportunityList)
        InitializeComponent()
        Me.PreferencesOLP = PreferencesOLP
    End Sub

   
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        ' The path is a plain string join, so AppLayoutFolder needs a trailing separator: "C:\L\"
        ' plus " A " gives "C:\L\A.Layout".
        If File.Exists(PreferencesOLP.AppLayoutFolder & txtLayoutName.Text.Trim & ".Layout") = True Then
            ' Answering No keeps the dialog open with no result set.
            If MessageBox.Show("Layout already exists." & vbNewLine & "Do you want to replace it?", "Save Layout", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
        End If
        ' OK is the only result this handler sets.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
