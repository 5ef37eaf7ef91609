' Supplies the report designer's field-list drag-and-drop handler: each GetDragHandler call builds
' a new MyFieldDragHandler around the designer host passed at construction.
Imports System.ComponentModel.Design
Imports DevExpress.XtraReports.Design

Public Class MyFieldListDragDropService
    Implements IFieldListDragDropService

    Private host As IDesignerHost

    Public Sub New(ByVal host As IDesignerHost)
        Me.host = host
    End Sub

    Public Function GetDragHandler() As IDragHandler Implements IFieldListDragDropService.GetDragHandler
        Return New MyFieldDragHandler(host)
    End Function
End Class
