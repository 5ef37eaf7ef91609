' Chooses the report designer's field-list icons: a column whose display name matches any
' calculated field in the collection given to the constructor gets image index 3, and every other
' column keeps the base class's index.
Imports DevExpress.XtraReports.UI
Imports DevExpress.Utils
Imports DevExpress.XtraReports.UserDesigner

Friend Class CustomFieldListService
    Inherits FieldListService

    Public Sub New(ByVal CalculatedFieldCollection As CalculatedFieldCollection)
        Me.CalculatedFieldCollection = CalculatedFieldCollection

        CreateImageCollection()
    End Sub

    Public Overrides Function CreateImageCollection() As ImageCollection
        Dim res As ImageCollection = MyBase.CreateImageCollection

        Return res
    End Function

    Public Overrides Function GetColumnImageIndex(ByVal [property] As System.ComponentModel.PropertyDescriptor, ByVal dataMember As String, ByVal isList As Boolean) As Integer
        Dim index As Integer = 0
        index = MyBase.GetColumnImageIndex([property], dataMember, isList)
        For Each calc As CalculatedField In Me.CalculatedFieldCollection
            ' Matching is by display name only, so any column sharing a calculated field's name
            ' also gets index 3.
            If ([property].DisplayName = calc.DisplayName) Then
                index = 3
            End If
        Next

        Return index
    End Function

    ''' <summary>
    ''' Read on every icon lookup, so replacing it changes which columns get index 3.
    ''' </summary>
    Public Property CalculatedFieldCollection() As CalculatedFieldCollection

End Class
