' usrGridExGeneric's two-argument constructor, joined from 023's copy: frmScanForDuplicatesMatch
' (Classes) shows its grid with no usrViewGeneric behind it.
Partial Public Class usrGridExGeneric

    ''' <summary>
    ''' This constructor leaves usrViewGeneric as Nothing, so the entity label keeps its designer
    ''' text.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent, so the default style wins over any designer value it
        ' also sets.
        Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(Me.GridEX)

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

    End Sub

End Class
