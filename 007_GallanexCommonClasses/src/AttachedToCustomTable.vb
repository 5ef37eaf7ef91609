Partial Class AttachedToCustomTable

End Class
