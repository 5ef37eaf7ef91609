' Builds a progress form from values the caller supplies: a caption, the top label text, a view
' object of any type and a cut-over count. The constructor applies these after
' InitializeComponent, so lblTop and the other designer controls already exist when their text is
' set.
Imports System.ComponentModel

Public Class frmProgressBarMultiThreaded

    Private _usrView As Object
	Private _TotalCount As Integer = 0
	Private _RunningTotal As Integer = 0
	''' <summary>
	''' This defaults to 100, but the constructor always replaces it with the caller's value.
	''' </summary>
	Private _ProgressBarCutOverCount As Integer = 100

	Public Sub New(ByVal usrView As Object, ByVal sCaption As String, ByVal sLabel As String, ByVal lStartWorker As Boolean, ByVal ProgressBarCutOverCount As Integer)
		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

		Try
		Catch ex As Exception
		End Try

		Try
			Me.Text = sCaption
			lblTop.Text = sLabel
			_usrView = usrView
			_ProgressBarCutOverCount = ProgressBarCutOverCount
		Catch ex As System.Exception
			Throw ex
		Finally

		End Try
	End Sub

	Private Sub MyBase_FormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try

		Catch ex As System.Exception
			Throw ex
		End Try
	End Sub

	Private Sub MyBase_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Try

		Catch ex As System.Exception
			Throw ex
		End Try
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Try
			' Disabling itself is the only effect of a click, and no code here enables the button
			' again.
			btnCancel.Enabled = False
		Catch ex As System.Exception
			Throw ex
		End Try

	End Sub
End Class
