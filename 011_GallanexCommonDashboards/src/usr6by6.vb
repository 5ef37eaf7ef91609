''' <summary>
''' Declares a public class whose body adds no members or behaviour.
''' </summary>
Public Class usr6by6

End Class
