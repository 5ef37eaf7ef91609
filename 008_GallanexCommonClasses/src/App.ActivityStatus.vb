' Where a shared activity's invitations stand, as the task list's and calendar's rows keep it (their ActivityStatus
' column): Activities.10 (006) and Activities.12 (005) name it App.ActivityStatus; no folder declares it. Pending (0)
' is the value a row gets before any status is worked out (other copies write 0 there).
Namespace App

    Public Enum ActivityStatus As Integer
        Pending = 0
        NeverUpdated
        Accepted
        PendingProposedChanges
        PendingUpdatedPartiallyCompleted
        UpdatedPartiallyCompleted
        UpdatedCompleted
        Open
        Tentative
        Unconfirmed
        SomeResourcesBusy
        Busy
    End Enum

End Namespace
