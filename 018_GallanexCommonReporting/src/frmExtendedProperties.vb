Public Class frmExtendedProperties
    Public ReadOnly Property SelectedObject() As Object
        Get
            ' Grid edits apply directly to this object, so Cancel does not undo them.
            Return propertyGrid1.SelectedObject
        End Get
    End Property


    Public Sub New(ByVal oObject As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.propertyGrid1.SelectedObject = oObject

    End Sub

End Class
