''' <summary>
''' Declares an empty public class that holds no members or state.
''' </summary>
Public Class WaitWindow

End Class
