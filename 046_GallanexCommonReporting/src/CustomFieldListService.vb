' Adjusts the report designer's field list so that columns whose display name matches a calculated
' field get image index 3. The calculated fields are supplied to the constructor and checked on
' every image lookup.
Imports DevExpress.XtraReports.UserDesigner
Imports System.ComponentModel
Imports DevExpress.XtraReports.UI
Friend Class CustomFieldListService
    Inherits FieldListService

    Public Property CalculatedFieldCollection As CalculatedFieldCollection

    Public Sub New(ByVal CalculatedFieldCollection As CalculatedFieldCollection)
        MyBase.New()
        Me.CalculatedFieldCollection = CalculatedFieldCollection
        CreateImageCollection()
    End Sub

    Public Overrides Function GetColumnImageIndex(ByVal [property] As System.ComponentModel.PropertyDescriptor, ByVal dataMember As String, ByVal isList As Boolean) As Integer
        Dim Index As Integer = 0
        Index = MyBase.GetColumnImageIndex([property], dataMember, isList)

        ' Display names are matched exactly. Any match replaces the base index with 3, and an
        ' empty collection leaves the base index unchanged.
        For Each item As CalculatedField In CalculatedFieldCollection
            If [property].DisplayName = item.DisplayName Then
                Index = 3
            End If
        Next


        Return Index
    End Function

    Public Overrides Function CreateImageCollection() As DevExpress.Utils.ImageCollection
        Dim Il As DevExpress.Utils.ImageCollection
        Il = MyBase.CreateImageCollection

        Return Il
    End Function
End Class
