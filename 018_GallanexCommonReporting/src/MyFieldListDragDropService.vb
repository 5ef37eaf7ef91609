' Supplies the report designer's field-list drag-and-drop service. Each request for a drag handler
' gets a new MyFieldDragHandler bound to the designer host given at construction.
Imports System.ComponentModel.Design

Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraReports.UserDesigner

Public Class MyFieldListDragDropService
    Implements DevExpress.XtraReports.Design.IFieldListDragDropService

    Private host As IDesignerHost

    Public Sub New(ByVal host As IDesignerHost)
        Me.host = host
    End Sub

    Public Function GetDragHandler() As DevExpress.XtraReports.Design.IDragHandler Implements DevExpress.XtraReports.Design.IFieldListDragDropService.GetDragHandler

        Return New MyFieldDragHandler(host)

    End Function
End Class
