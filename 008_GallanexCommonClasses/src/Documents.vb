' Supplies the merge-field list for the documents table: two entries, the document name and its
' location, whose display text can also show the backing table and column.
Imports System.Data.SqlClient
Imports Gallanex.Common.Data

Imports Gallanex.Common.Classes.Objects

Public Class Documents

#Region "Documents Merge Fields"
    ''' <summary>
    ''' Same list with the framework and the flag in the other order; it only forwards to the
    ''' overload below.
    ''' </summary>
    Public Shared Function GetDocumentMergeFields(HostFramework As Act.Framework.ActFramework, lShowColumnNames As Boolean) As ArrayList

        Return GetDocumentMergeFields(lShowColumnNames, HostFramework)

    End Function

    ''' <summary>
    ''' A new list is built on every call, so a caller changing it affects no other caller.
    ''' </summary>
    Public Shared Function GetDocumentMergeFields(lShowColumnNames As Boolean, ACTFM As Act.Framework.ActFramework) As ArrayList

        ' Declared as Object, so the Add calls bind late; the value returned is still the
        ' ArrayList.
        Dim FieldsList As Object = New ArrayList

        ' With column names shown, the display text adds [table.column]; both branches pass the
        ' column name third and the display name fourth.
        If lShowColumnNames Then

            FieldsList.Add(New ObjectMergeField("DocumentName", "DocumentName [TBL_DOCUMENTS.DocumentColumnName]", "DocumentColumnName", "DocumentName", Nothing, "TBL_DOCUMENTS"))


            FieldsList.Add(New ObjectMergeField("DocumentLocation", "DocumentLocation [TBL_DOCUMENTS.DocumentLocationColumnName]", "DocumentLocationColumnName", "DocumentLocation", Nothing, "TBL_DOCUMENTS"))

        Else
            FieldsList.Add(New ObjectMergeField("DocumentName", "DocumentName", "DocumentColumnName", "DocumentName", Nothing, "TBL_DOCUMENTS"))


            FieldsList.Add(New ObjectMergeField("DocumentLocation", "DocumentLocation", "DocumentLocationColumnName", "DocumentLocation", Nothing, "TBL_DOCUMENTS"))

        End If

        Return FieldsList

    End Function

#End Region

End Class
