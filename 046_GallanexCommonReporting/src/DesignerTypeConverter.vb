' Gives a string property a fixed True/False drop-down in a property grid:
' GetStandardValuesSupported turns the list on and GetStandardValues supplies the two entries.
Imports System.ComponentModel

Friend Class DesignerTypeConverter
    Inherits StringConverter


    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As TypeConverter.StandardValuesCollection
        Dim _TrueFalse() As String = {"True", "False"}
        Return New TypeConverter.StandardValuesCollection(_TrueFalse)
    End Function

End Class
