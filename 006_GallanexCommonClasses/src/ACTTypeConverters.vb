' Property-grid converters for ACT! table settings: both classes report standard values as
' supported, and ACTTableAgeFormat builds a fixed, sorted list of age formats.
' ACTTableDateFieldList supplies no values of its own and relies on the StringConverter base for
' them.
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Friend Class ACTTableDateFieldList
    Inherits StringConverter


    Public Overrides Function GetStandardValuesSupported(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As Boolean

        Return True
    End Function

End Class
Friend Class ACTTableAgeFormat
    Inherits StringConverter

    Public Overrides Function GetStandardValuesSupported(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As Boolean

        Return True
    End Function

    Public Overrides Function GetStandardValues(ByVal context As _
    System.ComponentModel.ITypeDescriptorContext) As _
                                      TypeConverter.StandardValuesCollection
        Try
            ' The cast requires the edited component to be a ControlCharacter. Any other instance,
            ' or a Nothing context, throws; the error is logged and the dropdown shows only
            ' "error".
            Dim td As ACTData.ACTTableName = CType(context.Instance, Gallanex.Common.Classes.CustomControls.ControlCharacter).TableName

            Dim al As New ArrayList
            al.Add("Days")
            al.Add("Months")
            al.Add("Months, Days")
            al.Add("Years")
            al.Add("Years, Months")
            al.Add("Years, Months, Days")

            ' Sorting keeps the order the entries were added in, since a shorter entry such as
            ' "Months" comes before the entries it prefixes, such as "Months, Days".
            al.Sort()

            Return New TypeConverter.StandardValuesCollection(al)
        Catch ex As Exception
            LogError.Write(ex, "ACTTableDateFieldList:GetStandardValues")
        End Try
        Return New TypeConverter.StandardValuesCollection(New String() {"error"})

    End Function

End Class
