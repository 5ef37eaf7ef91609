''' <summary>
''' Declares an assembly-internal class with no members of its own.
''' </summary>
Friend Class clsXRSubreportCustom

End Class
