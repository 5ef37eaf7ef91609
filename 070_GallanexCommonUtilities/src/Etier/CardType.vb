' Bit flags for card kinds; All sets every bit except Unknown's (127).
Namespace Etier
<Serializable()> _
<Flags()> _
Public Enum CardType As Integer
    MasterCard = 1
    VISA = 2
    Amex = 4
    DinersClub = 8
    enRoute = 16
    Discover = 32
    JCB = 64
    Unknown = 128
    All = 255 - 128
End Enum

End Namespace
