Partial Class frmReportDesigner
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    'STANDARD COMPONENTS
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                PreDispose()
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
