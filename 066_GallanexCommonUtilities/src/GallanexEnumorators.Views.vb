' Enums the views (025) name and no folder declares, written from their callers.
Partial Public Class GallanexEnumorators

    ''' <summary>
    ''' The entity picker's "Select from" choice (frmEntityPicker.SelectFrom, the index of its
    ''' list): 0 is "All Contacts".
    ''' </summary>
    Public Enum SelectFrom As Integer
        AllContacts = 0
    End Enum

    ''' <summary>
    ''' The colour-rule condition kinds the rule designers pass to SetRuleConditionOptions, whose
    ''' Select Case reads 1 as the date range and 2 as the value.
    ''' </summary>
    Public Enum ConditionType As Integer
        DateRange = 1
        Values = 2
    End Enum

    ''' <summary>
    ''' Layouts of the activity edit form that usrViewGeneric forces (the extended add-on modes the
    ''' form view, Ctrl+Alt the extended grid). They are taken as an Activities.EditStyle, and equal
    ''' none of its members, so the edit goes to the extended edit form.
    ''' </summary>
    Public Enum EditLayoutStyle As Integer
        FormView = 100
        extGrid = 101
    End Enum

End Class
