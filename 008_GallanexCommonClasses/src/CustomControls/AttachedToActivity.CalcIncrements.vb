' The units that activity durations are totalled in (CustomSubEntityRelations.UpdateActivitiesProjectTotals).
' The chosen copy of AttachedToActivity (007) has no such enum; this is the declaration of this folder's copy
' (CustomControls\AttachedToActivity.vb).
Namespace CustomControls
    Partial Public Class AttachedToActivity

        Enum CalcIncrements
            Minutes = 0
            Hours = 1
            WorkDay = 2
            Days = 3
        End Enum

    End Class
End Namespace
