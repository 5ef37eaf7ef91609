' 007's form of ImportCustomTableSettings, which the welcome wizard (frmWelcomeWizard) calls: the built copy
' (006's) also takes RTF and pick-list files, which 007's import did not; they are left out here.
Partial Public Class CustomSubEntity

    Public Shared Function ImportCustomTableSettings(ByVal HostFramework As Act.Framework.ActFramework,
                                                     ByVal ImportTableName As String,
                                                     ByVal NewTableName As String,
                                                     ByVal NewTableDescription As String,
                                                     ByVal parentEntities As Act.Framework.CustomEntities.ParentEntity,
                                                     ByVal IsNewTable As Boolean,
                                                     ByVal PreferenceFolderShared As String,
                                                     ByVal ZipFilePathAndName As String, ByVal Password As String,
                                                     ByVal fileTypeDTB As Boolean, ByVal fileTypeDLY As Boolean, ByVal fileTypeLAY As Boolean, ByVal fileTypeRULE As Boolean,
                                                     ByVal fileTypeMATH As Boolean, ByVal fileTypeDOC As Boolean, ByVal fileTypeTPL As Boolean, ByVal fileTypeTOOL As Boolean,
                                                     ByVal Overwrite As Boolean) As Boolean
        Return ImportCustomTableSettings(HostFramework, ImportTableName, NewTableName, NewTableName, NewTableDescription, parentEntities, IsNewTable, PreferenceFolderShared, ZipFilePathAndName, Password,
                                         fileTypeDTB, fileTypeDLY, fileTypeLAY, fileTypeRULE, fileTypeMATH, fileTypeDOC, False, fileTypeTPL, fileTypeTOOL, False, Overwrite)
    End Function

End Class
