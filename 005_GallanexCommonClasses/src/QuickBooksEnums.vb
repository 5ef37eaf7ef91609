''' <summary>
''' Groups three enumerations as nested types: quote-or-invoice transaction kinds, entity kinds, and
''' field identifiers. Every member takes the value one above the member before it, starting from
''' zero.
''' </summary>
Public Class QuickBooksEnums

    ''' <summary>
    ''' Estimate is 0 and Invoice is 1.
    ''' </summary>
    Public Enum QBTransActionType
        Estimate = 0
        Invoice
    End Enum

    Public Enum ACTEntityTypes
        SubEntity = 0
        Activity
        Opportunity
    End Enum

    ''' <summary>
    ''' A member's value is its position in the list, e.g. CustomerName is 15; inserting a member
    ''' shifts every later value.
    ''' </summary>
    Public Enum QBFields
        About = 0
        AccountNumber
        AltContactName
        AltPhone
        Balance
        BillingAddress
        CompanyName
        ContactName
        Container
        CreditCardAddress
        CreditCardExpMonth
        CreditCardExpYear
        CreditCardNumber
        CreditCardPostalCode
        CreditLimit
        CustomerName
        CustomerTypeID
        CustomerTypeName
        Email
        Fax
        InvokeThrought
        isActive
        NameOnCard
        Notes
        ParentID
        ParentName
        Phone
        RefID
        ResaleNumber
        SalesRepID
        SalesRepName
        ShippingAddress
        Site
        TaxCodeID
        TaxCodeName
        TaxItemID
        TaxItemName
        TermsID
        TermsName
    End Enum

End Class
