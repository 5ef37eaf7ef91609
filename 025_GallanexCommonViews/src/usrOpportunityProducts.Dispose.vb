' usrOpportunityProducts' RemoveAllHandlers and DisposeView, joined from 023's copy: the products
' component (Components' ComponentsBaseOppProductGallanex) detaches and disposes the list with them.
Partial Public Class usrOpportunityProducts

    ''' <summary>
    ''' Host application events are not detached here; RemoveAllHandlers does that.
    ''' </summary>
    Public Sub DisposeView()
        MyBase.Dispose()
    End Sub

    Public Sub RemoveAllHandlers()
        RemoveHandlersGridEXLineItems()
        RemoveHostAppplicationHandlers()
    End Sub

End Class
