''' <summary>
''' Declares a user control class; this part adds no members.
''' </summary>
Public Class usrNavBar

End Class
