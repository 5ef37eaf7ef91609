''' <summary>
''' The field of the product list that frmEditProducts.2.vb (PopulateControls) makes and docks in pnlLineItems;
''' no part of the form declares it. Typed Object: its class (Views' usrOpportunityProducts) is built after
''' Classes' first reference round, and the form only calls it late-bound.
''' </summary>
Partial Public Class frmEditProducts

    Private UsrProductListOpportunityDetails As Object

End Class
