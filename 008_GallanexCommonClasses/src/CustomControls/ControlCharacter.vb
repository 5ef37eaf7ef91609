Namespace CustomControls
    ''' <summary>
    ''' The character text box of the layouts (no folder holds it; written from its callers): a text
    ''' box for a field of the ACT! table TableName names (ACTTableAgeFormat lists the formats by it);
    ''' ControlCharacterMultiLine is its multi-line kind.
    ''' </summary>
    Public Class ControlCharacter
        Inherits System.Windows.Forms.TextBox

        Private _tableName As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT

        <System.ComponentModel.Category("Act Data")>
        Public Property TableName As ACTData.ACTTableName
            Get
                Return _tableName
            End Get
            Set(value As ACTData.ACTTableName)
                _tableName = value
            End Set
        End Property
    End Class
End Namespace
