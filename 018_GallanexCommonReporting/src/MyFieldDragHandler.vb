Imports System.ComponentModel.Design

''' <summary>
''' The handler of one drag from the report designer's field list, which MyFieldListDragDropService
''' hands out (the class is in no folder; written from that caller): it is bound to the designer host
''' the service was created with, in which the dropped fields' controls are made.
''' </summary>
Public Class MyFieldDragHandler
    Implements DevExpress.XtraReports.Design.IDragHandler

    Private ReadOnly host As IDesignerHost

    Public Sub New(ByVal host As IDesignerHost)
        Me.host = host
    End Sub

End Class
