''' <summary>
''' Declares an empty public class whose body adds no fields, methods or behavior.
''' </summary>
Public Class frmPreferenceOFFBoldDates


End Class
