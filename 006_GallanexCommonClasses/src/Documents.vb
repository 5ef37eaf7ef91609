' Builds the pieces a documents view needs: an empty DataTable schema for documents, the column
' layout of a Janus GridEX that shows them, and the merge-field list for document mail merge. All
' members are Shared and keep no state between calls. The table and the grid share keys of the
' form "DOCUMENT <field>". The table's column names follow that pattern, and the grid code looks
' columns up by it after creating them through GridExFunctions.GridExColumnCreate with the prefix
' "DOCUMENT" and the field name.
Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.Views
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.Objects


''' <summary>
''' Holds only Shared members, so callers use it without creating an instance.
''' </summary>
Public Class Documents

#Region " Document Drag and Drop "

    ''' <summary>
    ''' Returns a new, empty DataTable named TableName with one typed column per document field and
    ''' no rows. Each call builds a fresh table, so one caller's rows or schema changes never reach
    ''' another caller's table.
    ''' </summary>
    Public Shared Function GetDataTableFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal TableName As String) As DataTable

        Try

            Dim lDocumentTable = New DataTable(TableName)

            ' Column names are "DOCUMENT " plus the field name, for example "DOCUMENT EditDate",
            ' the same keys AddColumnsForDefaultLayout looks up in the grid. Rename a column here
            ' only together with the grid side, or that grid column no longer matches.
            lDocumentTable.Columns.Add("DOCUMENT DOCUMENTSID", Type.GetType("System.Guid"))
            ' ACTHISTORY and the two icon columns are typed Object, so the DataTable accepts any
            ' value in them with no conversion or type check.
            lDocumentTable.Columns.Add("DOCUMENT ACTHISTORY", Type.GetType("System.Object"))
            lDocumentTable.Columns.Add("DOCUMENT AssociationSummary", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT Attachment", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT AttachmentDisplayName", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT AttachmentFileExtension", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT AttachmentFileName", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT AttachmentFileSize", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT AttachmentFileSizeDisplay", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT AttachmentFileType", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT AttachmentIconLarge", Type.GetType("System.Object"))
            lDocumentTable.Columns.Add("DOCUMENT AttachmentIconSmall", Type.GetType("System.Object"))
            lDocumentTable.Columns.Add("DOCUMENT CompanyList", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT ContactList", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT GroupList", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT OpportunityList", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT HistoryTypeID", Type.GetType("System.Guid"))
            lDocumentTable.Columns.Add("DOCUMENT ManageUserID", Type.GetType("System.Guid"))
            lDocumentTable.Columns.Add("DOCUMENT ActivityClearedId", Type.GetType("System.Guid"))
            lDocumentTable.Columns.Add("DOCUMENT CreateUserID", Type.GetType("System.Guid"))
            lDocumentTable.Columns.Add("DOCUMENT EditUserID", Type.GetType("System.Guid"))
            lDocumentTable.Columns.Add("DOCUMENT OldManagerID", Type.GetType("System.Guid"))
            lDocumentTable.Columns.Add("DOCUMENT CreateDate", Type.GetType("System.DateTime"))
            lDocumentTable.Columns.Add("DOCUMENT EditDate", Type.GetType("System.DateTime"))
            lDocumentTable.Columns.Add("DOCUMENT EndTime", Type.GetType("System.DateTime"))
            lDocumentTable.Columns.Add("DOCUMENT StartTime", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT ContactCompany", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT ContactEmail", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT ContactPhone", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT ContactPhoneExt", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT ContactSummary", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT CreateUserName", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT Details", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT Duration", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT EditUserName", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT EntityState", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT HasAttachment", Type.GetType("System.Boolean"))
            lDocumentTable.Columns.Add("DOCUMENT HistoryType", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT IsPrivate", Type.GetType("System.Boolean"))
            lDocumentTable.Columns.Add("DOCUMENT ManagerChanged", Type.GetType("System.Boolean"))
            lDocumentTable.Columns.Add("DOCUMENT ManageUserName", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT OldPrivate", Type.GetType("System.Boolean"))
            lDocumentTable.Columns.Add("DOCUMENT PrivacyChanged", Type.GetType("System.Boolean"))
            lDocumentTable.Columns.Add("DOCUMENT Regarding", Type.GetType("System.String"))
            lDocumentTable.Columns.Add("DOCUMENT RegardingAndDetails", Type.GetType("System.String"))

            Return lDocumentTable

        Catch ex As Exception

            Throw ex

        End Try

    End Function

#End Region

#Region " Documents Grid "

    ''' <summary>
    ''' Adds document columns to the grid's root table in two groups: five columns whose visibility
    ''' follows lVisible, then the rest, which are always hidden. With lVisible = True the grid
    ''' shows Name, Size, File Type, Date Modified and Path. With False, every column added here is
    ''' hidden and no width or button style is applied.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try

            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "AttachmentDisplayName", "AttachmentDisplayName", "Name", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "AttachmentFileSizeDisplay", "AttachmentFileSizeDisplay", "Size", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "AttachmentFileType", "AttachmentFileType", "File Type", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.DateTime, "DOCUMENT", "EditDate", "EditDate", "Date Modified", lVisible)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "AttachmentFileName", "AttachmentFileName", "Path", lVisible)
            ' Each adjustment runs only when the column is found under its "DOCUMENT <field>" key
            ' and lVisible is True. A hidden layout therefore keeps whatever type and width the
            ' column was created with.
            If (GridEx.RootTable.Columns("DOCUMENT AttachmentFileName") IsNot Nothing And lVisible) Then
                ' The Path column is rendered as a button cell rather than plain text.
                GridEx.RootTable.Columns("DOCUMENT AttachmentFileName").ColumnType = Janus.Windows.GridEX.ColumnType.Button
            End If

            If (GridEx.RootTable.Columns("DOCUMENT AttachmentFileName") IsNot Nothing And lVisible) Then
                ' Path is the widest column at 800. Name and File Type get 150, and Date Modified
                ' and Size get 85.
                GridEx.RootTable.Columns("DOCUMENT AttachmentFileName").Width = 800
            End If

            If (GridEx.RootTable.Columns("DOCUMENT AttachmentDisplayName") IsNot Nothing And lVisible) Then
                GridEx.RootTable.Columns("DOCUMENT AttachmentDisplayName").Width = 150
            End If

            If (GridEx.RootTable.Columns("DOCUMENT AttachmentFileType") IsNot Nothing And lVisible) Then
                GridEx.RootTable.Columns("DOCUMENT AttachmentFileType").Width = 150
            End If

            If (GridEx.RootTable.Columns("DOCUMENT EditDate") IsNot Nothing And lVisible) Then
                GridEx.RootTable.Columns("DOCUMENT EditDate").Width = 85
            End If

            If (GridEx.RootTable.Columns("DOCUMENT AttachmentFileSizeDisplay") IsNot Nothing And lVisible) Then
                GridEx.RootTable.Columns("DOCUMENT AttachmentFileSizeDisplay").Width = 85
            End If

            ' These columns are always created hidden, whatever lVisible is. They exist in the
            ' layout but are not displayed until something makes them visible.
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "AssociationSummary", "AssociationSummary", "Associations", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "AttachmentFileExtension", "AttachmentFileExtension", "Ext", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "ContactList", "ContactList", "Contacts", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "CompanyList", "CompanyList", "Companies", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "GroupList", "GroupList", "Groups", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "OpportunityList", "OpportunityList", "Opportunities", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.DateTime, "DOCUMENT", "CreateDate", "CreateDate", "Created", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "EditUserName", "EditUserName", "Edited By", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "ManageUserName", "ManageUserName", "Manage User", False)

            ' Unlike the group above, these pass the raw field name as the caption argument, for
            ' example "ContactEmail".
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "ContactCompany", "ContactCompany", "ContactCompany", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "ContactEmail", "ContactEmail", "ContactEmail", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "ContactPhone", "ContactPhone", "ContactPhone", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "ContactPhoneExt", "ContactPhoneExt", "ContactPhoneExt", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "ContactSummary", "ContactSummary", "ContactSummary", False)
            GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "DOCUMENT", "CreateUserName", "CreateUserName", "CreateUserName", False)

        Catch
            Throw
        End Try
    End Sub

#End Region

#Region " Document Mail Merge "

    ''' <summary>
    ''' Gives the same result as the overload below, which it calls with the two arguments swapped.
    ''' </summary>
    Public Shared Function GetDocumentMergeFields(ByVal HostFramework As ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
        Return GetDocumentMergeFields(lShowColumnNames, HostFramework)
    End Function

    ''' <summary>
    ''' Returns a new ArrayList with two ObjectMergeField entries, DocumentName then
    ''' DocumentLocation, both tied to TBL_DOCUMENTS. The entry count and order are the same in both
    ''' branches.
    ''' </summary>
    Public Shared Function GetDocumentMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As ActFramework) As ArrayList

        ' Declared As Object, so the Add calls below bind late at run time, which compiles only
        ' with Option Strict Off.
        Dim _MergeFieldArray As Object = New ArrayList

        ' With lShowColumnNames True, each label gets a bracketed table and column reference, for
        ' example "DocumentName [TBL_DOCUMENTS.DocumentColumnName]". With False, the label is just
        ' "DocumentName".
        If lShowColumnNames Then

            _MergeFieldArray.Add(New ObjectMergeField("DocumentName", "DocumentName [TBL_DOCUMENTS.DocumentColumnName]", "DocumentColumnName", "DocumentName", Nothing, "TBL_DOCUMENTS"))
            _MergeFieldArray.Add(New ObjectMergeField("DocumentLocation", "DocumentLocation [TBL_DOCUMENTS.DocumentLocationColumnName]", "DocumentLocationColumnName", "DocumentLocation", Nothing, "TBL_DOCUMENTS"))

        Else

            ' Here the plain name is the label, and the third and fourth arguments follow the
            ' same order as the branch above.
            _MergeFieldArray.Add(New ObjectMergeField("DocumentName", "DocumentName", "DocumentColumnName", "DocumentName", Nothing, "TBL_DOCUMENTS"))
            _MergeFieldArray.Add(New ObjectMergeField("DocumentLocation", "DocumentLocation", "DocumentLocationColumnName", "DocumentLocation", Nothing, "TBL_DOCUMENTS"))

        End If

        ' The Object value is converted back to ArrayList on return, and it always holds the
        ' ArrayList created above.
        Return _MergeFieldArray

    End Function
#End Region

End Class
