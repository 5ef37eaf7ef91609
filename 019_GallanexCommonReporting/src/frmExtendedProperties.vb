Public Class frmExtendedProperties


    Public ReadOnly Property SelectedObject() As Object
        Get
            ' The grid writes edits straight into this object, so Cancel keeps them.
            Return Me.propertyGrid1.SelectedObject
        End Get
    End Property

    Public Sub New(ByVal oObject As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.propertyGrid1.SelectedObject = oObject
    End Sub
End Class
