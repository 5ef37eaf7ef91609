' A dialog for editing the text of one named object on a Dymo label at a time. The constructor
' fills the combo box with the label's object names and selects the first one, which loads that
' object's value from the shared list of named values. Leaving the text box writes the text to
' both the label object and the matching list entry.
Option Explicit On

Imports DymoSDK
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities.Objects


Public Class frmEdit
	Inherits System.Windows.Forms.Form


	Private dymoSDKLabel As DymoSDK.Interfaces.IDymoLabel
	Public UserEditModeAry As ArrayList

	Public Sub New(ByVal dymoSDKLabel As DymoSDK.Interfaces.IDymoLabel, ByVal UserEditModeAry As ArrayList)
		InitializeComponent()
		Me.dymoSDKLabel = dymoSDKLabel
		Me.UserEditModeAry = UserEditModeAry
		LoadText()
	End Sub

	Private Sub LoadText()
		Try
			For Each labelComponent As DymoSDK.Interfaces.ILabelObject In dymoSDKLabel.GetLabelObjects
				cbocomponents.Items.Add(labelComponent.Name)
			Next
			' The handler is attached before the index is set, so selecting index 0 loads the
			' first value. A label with no objects makes that assignment throw, and the error is
			' shown.
			AddHandler cbocomponents.SelectedIndexChanged, AddressOf cbocomponents_SelectedIndexChanged
			cbocomponents.SelectedIndex = 0
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Dymo", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	Private Sub SaveText()
		Try
		Catch ex As Exception

		End Try
	End Sub

	Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnSave.Click
		SaveText()
		DialogResult = System.Windows.Forms.DialogResult.OK
		Close()
	End Sub

	Private Sub cbocomponents_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			For Each objName As ObjectNamed In UserEditModeAry
				' If several entries share the name, the last one's value is shown.
				If objName.Name = cbocomponents.SelectedItem Then
					txtAddress.Text = CStr(objName.Value)
				End If
			Next
		Catch ex As Exception
			MessageBox.Show(ex.Message, "Dymo", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' This runs on Leave, not on TextChanged. It updates every label object whose name matches the
	''' selection.
	''' </summary>
	Private Sub txtAddress_TextChanged(sender As Object, e As EventArgs) Handles txtAddress.Leave
		For Each labelComponent As DymoSDK.Interfaces.ILabelObject In dymoSDKLabel.GetLabelObjects
			If labelComponent.Name = cbocomponents.SelectedItem Then
				dymoSDKLabel.UpdateLabelObject(labelComponent, txtAddress.Text)
				For Each objName As ObjectNamed In UserEditModeAry
					If objName.Name = cbocomponents.SelectedItem Then
						objName.Value = txtAddress.Text
					End If
				Next
			End If
		Next
	End Sub

	Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
		' The dialog still closes with OK, but callers read the list as Nothing.
		UserEditModeAry = Nothing
		DialogResult = System.Windows.Forms.DialogResult.OK
		Close()
	End Sub
End Class
