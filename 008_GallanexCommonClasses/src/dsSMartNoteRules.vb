Partial Class dsSmartNoteRules

End Class
