''' <summary>
''' The condition operators of a colour rule as the rules files store them (the "ConditionOperator"
''' column): the numbers the designers write for the grid's conditions, "0" Equal to "15" NotIsNull
''' (Views' frmDesignerMobile saves them in this order; Classes' default activity rules use 8,
''' Contains). The alert reports turn each rule into a formatting condition by these names. No folder
''' declares this enum; it is written from its caller, Report.AlertPopulateColorRules (Reports.vb).
''' </summary>
Public Enum ActConditionOperators
    Equals = 0
    NotEquals = 1
    GreaterThan = 2
    GreaterOrEqualsThan = 3
    LessThan = 4
    LessOrEqualsThan = 5
    Between = 6
    NotBetween = 7
    Contains = 8
    NotContains = 9
    BeginsWith = 10
    EndsWith = 11
    IsNullOrEmpty = 12
    IsNotNullAndEmpty = 13
    IsNull = 14
    IsNotNull = 15
End Enum
