Partial Class Query
    Partial Class QueryFileDataTable

    End Class

End Class
