Namespace CustomControls
    ''' <summary>The kind of value a TextBoxRounded holds.</summary>
    Public Enum DataTypes
        Character
        Memo
        Number
        DecimalType
        Currency
        DateType
        TextString
        [String]
        [Char]
        EmailAddress
        Numeric
        Text
        Varchar
        [Integer]
    End Enum
End Namespace
