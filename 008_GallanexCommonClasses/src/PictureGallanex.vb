''' <summary>
''' Friend PictureBox, separate from the public CustomControls.PictureGallanex of the same name.
''' </summary>
Friend Class PictureGallanex

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()
        ' Adding to the container ties disposal to the container's owner.
        If (Not container Is Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
