''' <summary>
''' Invisible user control that holds installed-product items in a VB Collection, appended through
''' Add.
''' </summary>
Public Class GallanexInstalledProductCollection
    Inherits UserControl

    ''' <summary>
    ''' VB Collection: indexes start at 1 and duplicate items are kept.
    ''' </summary>
    Public aInstalledProducts As New Collection

    Public Sub New()

        Me.Name = "GallanexInstalledProductCollection"
        Me.Visible = False
    End Sub

#Region "Public Sub Add"

    Public Sub Add(ByVal item As Object)
        ' No key is given, so items can be reached only by position or enumeration.
        aInstalledProducts.Add(item)
    End Sub

    Private Sub InitializeComponent()
        '
        'GallanexInstalledProductCollection
        '
        Me.SuspendLayout()
        Me.Name = "GallanexInstalledProductCollection"
        Me.Size = New System.Drawing.Size(0, 0)
        Me.Visible = False
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
