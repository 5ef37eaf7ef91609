''' <summary>
''' Declares a memberless class, visible only inside its assembly, separate from
''' CustomControls.AttachedToUsers.
''' </summary>
Friend Class AttachedToUsers

End Class
