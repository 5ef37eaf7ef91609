''' <summary>
''' Holds a product name add-on string, set through the constructor and readable or replaceable
''' through its property.
''' </summary>
Public Class GallanexInstalledProduct

    Sub New(ByVal sProductNameAddon As String)
        ProductNameAddon = sProductNameAddon
    End Sub

    Public Property ProductNameAddon() As String
        Get
            Return CStr(_ProductNameAddon)
        End Get
        Set(ByVal value As String)
            _ProductNameAddon = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as Object, so the getter converts it back to String with CStr.
    ''' </summary>
    Private _ProductNameAddon As Object

End Class
