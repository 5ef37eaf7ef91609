''' <summary>
''' Three nested enums with no behaviour: a transaction kind with explicit values 0 and 1, a set of
''' entity kinds, and a list of customer-record field identifiers. The last two take implicit values
''' from 0 in declaration order, so inserting or reordering members changes their integer values.
''' </summary>
Public Class QuickBooksEnums
    Enum QBTransActionType
        Estimate = 0
        Invoice = 1
    End Enum

    Enum ACTEntityTypes
        SubEntity
        Activity
        Opportunity
    End Enum

    Enum QBFields
        About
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
