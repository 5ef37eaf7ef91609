' Written from its caller, as no folder holds them: the history settings of the history button
' that its wizard wzdGetHistoryParms reads and saves (colour, activity type, result, open the
' record, use the timer, regarding and notes).
Namespace CustomControls
    Partial Public Class ButtonHistoryGallanex

        Public Property Button_Color As String = String.Empty
        Public Property Button_ActivityName As String = String.Empty
        Public Property Button_Results As String = String.Empty
        Public Property Button_Open As Boolean = True
        Public Property Button_UseTimer As Boolean
        Public Property Button_Regarding As String = String.Empty
        Public Property Button_Notes As String = String.Empty

    End Class
End Namespace
