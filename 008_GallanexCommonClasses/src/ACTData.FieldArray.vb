Imports Act.Framework.Database

''' <summary>
''' Written from its callers (the field wizards wzdPictureBox, wzdSelectProgressBar, wzdMemoField): no folder
''' holds it.
''' </summary>
Partial Public Class ACTData

    ''' <summary>
    ''' The field types a wizard's field list shows, as the managers' GetFieldDescriptors take them:
    ''' the fields of the one data type.
    ''' </summary>
    Public Shared Function aFieldArray(ByVal FieldDataType As FieldDataType) As FieldDataType()
        Return New FieldDataType() {FieldDataType}
    End Function

End Class
