' A product entry wraps one string, keeps it in an Object field and reads it back through CStr.
' The collection class is a hidden UserControl whose Add appends any object, with no type or
' duplicate check, to its public Visual Basic Collection.
Imports Gallanex.common.utilities
Public Class GallanexInstalledProduct
    Private _ProductNameAddon As Object
    Public Property ProductNameAddon() As String
        Get
            Return CStr(_ProductNameAddon)
        End Get
        Set(ByVal value As String)
            _ProductNameAddon = value
        End Set
    End Property
    Public Sub New(sProductNameAddon As String)
        Me.ProductNameAddon = sProductNameAddon
    End Sub

End Class
Public Class GallanexInstalledProductCollection
    Inherits System.Windows.Forms.UserControl
    Public aInstalledProducts As New Collection
    Public Sub Add(item As Object)

        Me.aInstalledProducts.Add(item)

    End Sub

    Public Sub New()
        MyBase.New()
        Me.Name = "GallanexInstalledProductCollection"
        Me.Visible = False

    End Sub

End Class
