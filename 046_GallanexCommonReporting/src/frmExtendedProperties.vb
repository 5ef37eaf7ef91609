Public Class frmExtendedProperties

    ''' <summary>
    ''' Returns the grid's current object, whose properties the grid edits directly.
    ''' </summary>
    Public ReadOnly Property SelectedObject() As Object
        Get
            Return propertyGrid1.SelectedObject
        End Get

    End Property

    Sub New(ByVal oObject As Object)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        propertyGrid1.SelectedObject = oObject

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
