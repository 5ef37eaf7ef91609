' The handler type of CustomSubEntity's events (EventAddNew, EventAfterDuplicate, AddNewEvent): the sender is the
' item, e its parent, manager, binding source, grid and view preferences. The chosen copies of the class raise
' these events but declare no delegate for them; this is the declaration of 005's copy (CustomSubEntity.13.vb).
Partial Public Class CustomSubEntity

    Delegate Sub EventHandlerEntity(ByVal sender As Object, ByVal e As Gallanex.Common.Classes.CustomEntityItemEventArgs)

End Class
