''' <summary>
''' Accumulates items in a public Collection through Add; construction names the instance after its
''' class and hides it.
''' </summary>
Public Class GallanexInstalledProductCollection
    Public aInstalledProducts As New Collection
    Public Sub New()
        Me.Name = "GallanexInstalledProductCollection"

        Me.Visible = False

    End Sub

    Public Sub Add(ByVal item As Object)
        aInstalledProducts.Add(item)
    End Sub

End Class
