''' <summary>
''' Carries a single progress update: a UserStateType saying what kind of update it is, plus one
''' payload, which is a visibility flag, a total count or a label text. Each constructor sets Type
''' and only its own payload, so the other fields keep their defaults. Nothing checks that the
''' payload matches the Type.
''' </summary>
Public Class UserStateProgressBar
	Public Enum UserStateType
		UpdateProgressbar
		UpdateTotalCount
		UpdateTopLabelText
        UpdateProgressBarCutOverCount
    End Enum
    Private _StateType As UserStateType
    Private _TotalCount As Integer = 0
    Private _ProgressPercentage As Integer = 0
	Private _isVisible As Boolean = False
	Private _TopLabelText As String = String.Empty

    Public Sub New(ByVal eStateType As UserStateType, ByVal lisVisible As Boolean)
        Me.Type = eStateType
        Me.isVisible = lisVisible
    End Sub

    ''' <summary>
    ''' The second argument's type picks the overload: New(UpdateTotalCount, 250) lands here, giving
    ''' TotalCount 250 while isVisible stays False and TopLabelText stays empty.
    ''' </summary>
    Public Sub New(ByVal eStateType As UserStateType, ByVal iTotalCount As Integer)
        Me.Type = eStateType
        Me.TotalCount = iTotalCount
    End Sub
	Public Sub New(ByVal eStateType As UserStateType, ByVal sTopLabelText As String)
		Me.Type = eStateType
		Me.TopLabelText = sTopLabelText
	End Sub
	Public Property TopLabelText() As String
		Get
			Return _TopLabelText
		End Get
		Set(ByVal value As String)
			_TopLabelText = value
		End Set
	End Property
    Public Property Type() As UserStateType
        Get
            Return _StateType
        End Get
        Set(ByVal value As UserStateType)
            _StateType = value
        End Set
    End Property
    Public Property TotalCount() As Integer
        Get
            Return _TotalCount
        End Get
        Set(ByVal value As Integer)
            _TotalCount = value
        End Set
    End Property
    Public Property isVisible() As Boolean
        Get
            Return _isVisible
        End Get
        Set(ByVal value As Boolean)
            _isVisible = value
        End Set
    End Property
End Class
