Partial Class AttachedtoActivity

End Class
