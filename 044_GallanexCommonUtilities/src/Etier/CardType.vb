Namespace Etier
''' <summary>
''' The types of credit card allowed by the validation.
''' </summary>
<Serializable()>
<Flags()>
Public Enum CardType
  MasterCard = 1
  VISA = 2
  Amex = 4
  DinersClub = 8
  enRoute = 16
  Discover = 32
  JCB = 64
  Unknown = 128
  ''' <summary>
  ''' 127 is 1+2+4+8+16+32+64, every card type except Unknown (128).
  ''' </summary>
  All = 127
End Enum
End Namespace
