Namespace CustomControls

    ' The field boxes of an activity's linked records (ActivityControls.ActivityContacts, ...), written
    ' from their callers as no folder holds them: each is a BaseControl whose TableTypeParent names the
    ' linked table; BaseControl reads and shows the linked record's ColumnName.

    ''' <summary>A BaseControl bound to a linked contact's field.</summary>
    Public Class BaseControlParentContact
        Inherits BaseControl
    End Class

    ''' <summary>A BaseControl bound to a linked company's field.</summary>
    Public Class BaseControlParentCompany
        Inherits BaseControl
    End Class

    ''' <summary>A BaseControl bound to a linked group's field.</summary>
    Public Class BaseControlParentGroup
        Inherits BaseControl
    End Class

    ''' <summary>A BaseControl bound to a linked opportunity's field.</summary>
    Public Class BaseControlParentOpportunity
        Inherits BaseControl
    End Class

End Namespace
