' Stores a CompareInfo and CompareOptions pair given at construction; the class declares no other
' members.
Option Explicit On

Friend Class ObjectNameSort
    Private _compareOptions As Globalization.CompareOptions
    Private _compareInfo As Globalization.CompareInfo

    Public Sub New(ByVal compareInfo As Globalization.CompareInfo, ByVal compareOptions As Globalization.CompareOptions)
        _compareInfo = compareInfo
        _compareOptions = compareOptions
    End Sub

End Class
