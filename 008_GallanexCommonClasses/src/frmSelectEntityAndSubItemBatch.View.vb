''' <summary>
''' Written from its callers (frmSelectEntityAndSubItemBatch.vb creates, docks and reads the view, no folder
''' declares it): the records view the form shows, a Gallanex.Common.Views.usrViewGeneric made when a table
''' is chosen. Declared As Object (calls late bound): Classes' first reference round is built before Views.
''' </summary>
Partial Public Class frmSelectEntityAndSubItemBatch

    Private usrViewGeneric1 As Object

End Class
