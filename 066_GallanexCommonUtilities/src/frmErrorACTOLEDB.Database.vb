' frmErrorACTOLEDB's constructor with the database's name, which Views' usrViewGeneric calls: 042's and 070's copies of
' the form hold it, 022's (the one built) has the two-argument one; joined here over 022's (the name is kept for the
' form as 070's keeps it).
Partial Public Class frmErrorACTOLEDB

    Private CurrentDatabase As String

    Public Sub New(ByVal ex As Exception, ByVal SQLStatement As String, ByVal CurrentDatabase As String)
        Me.New(ex, SQLStatement)
        Me.CurrentDatabase = CurrentDatabase
    End Sub

End Class
