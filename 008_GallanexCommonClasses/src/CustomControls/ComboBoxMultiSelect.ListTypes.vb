Namespace CustomControls

    ' The list modes the document manager's designer gives intListType by name (in no folder; written from
    ' that caller): M_List is the check-box list, the mode intListType = 1 selects.
    Partial Public Class ComboBoxMultiSelect

        Public Enum ListTypes
            M_List = 1
        End Enum

    End Class

End Namespace
