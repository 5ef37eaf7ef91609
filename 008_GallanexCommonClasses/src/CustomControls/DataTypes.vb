Namespace CustomControls
    ''' <summary>The kind of value a TextBoxRounded holds.</summary>
    Public Enum DataTypes
        Character
        Memo
        Number
        DecimalType
        Currency
        DateType
    End Enum
End Namespace
