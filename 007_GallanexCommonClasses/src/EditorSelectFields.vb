Imports System.Windows.Forms
Public Class EditorSelectFields
#Region "Public variables"
	''' <summary>
	''' Instance field, so each form instance reads and sets its own path.
	''' </summary>
	Private _FileNameandPath As String = String.Empty

	Public Property FileNameandPath() As String
		Get
			Return _FileNameandPath
		End Get
		Set(ByVal value As String)
			_FileNameandPath = value
		End Set
	End Property

#End Region

End Class
