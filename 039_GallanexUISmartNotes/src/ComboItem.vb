' Holds a display string paired with an arbitrary object value, and lets either one be replaced
' after construction.
Option Strict Off
Option Explicit On 
Public Class ComboItem

	''' <summary>
	''' Typed as Object, so any value, including Nothing, is accepted without conversion.
	''' </summary>
	Private mValue As Object
	Private mText As String
	
	Public Sub New(ByVal text As String, ByVal value As Object)
		mText = text
		mValue = value
	End Sub
	
	Public Property Value() As Object
		Get
			Value = mValue
		End Get
		Set(ByVal Value As Object)
			mValue = Value
		End Set
	End Property
	
	Public Property Text() As String
		Get
			Text = mText
		End Get
		Set(ByVal Value As String)
			mText = Value
		End Set
	End Property
End Class
