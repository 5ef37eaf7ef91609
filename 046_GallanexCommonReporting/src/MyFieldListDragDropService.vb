' Supplies the report designer's field-list drag-drop service, handing out a new
' MyFieldDragHandler built with the stored designer host on every GetDragHandler call.
Imports DevExpress.XtraReports.Design
Imports System.ComponentModel.Design

Public Class MyFieldListDragDropService
    Implements IFieldListDragDropService

    Private host As IDesignerHost
    Public Sub New(ByVal host As IDesignerHost)
        Me.host = host
    End Sub

    Public Function GetDragHandler() As DevExpress.XtraReports.Design.IDragHandler Implements DevExpress.XtraReports.Design.IFieldListDragDropService.GetDragHandler
        Return New MyFieldDragHandler(host)
    End Function
End Class
