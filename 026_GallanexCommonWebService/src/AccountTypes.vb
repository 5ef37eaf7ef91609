''' <summary>
''' The kinds of account Registration.AccountType reports for an e-mail: -1 when the service could
''' not be reached, 0 for a plain customer account, 1 for a registered partner account (which may
''' see the not-for-resale serial numbers).
''' </summary>
Public Enum AccountTypes As Integer
    Unavailable = -1
    Normal = 0
    Registered = 1
End Enum
