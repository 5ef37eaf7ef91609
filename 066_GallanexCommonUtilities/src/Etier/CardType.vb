' Card brands are distinct power-of-two bits, so one value can combine several.
Namespace Etier
    ''' <summary>Enumeration of card brands, used for validation.</summary>
    <System.Serializable(), Flags()> Public Enum CardType
        MasterCard =   1
        VISA =         2
        Amex =         4
        DinersClub =   8
        enRoute =     16
        Discover =    32
        JCB =         64
        Unknown =    128
        ''' <summary>
        ''' All is 127, the seven brand bits summed, excluding Unknown (128).
        ''' </summary>
        All =        127
    End Enum
End Namespace
