' Builds the pieces a documents list needs: an empty DataTable with a fixed documents schema, a
' default column layout on a Janus GridEX grid, and the merge-field list for documents. Every
' table column is named "DOCUMENTS " plus a field name, and the width block in
' AddColumnsForDefaultLayout looks grid columns up by names of that same form. The three public
' methods share no state and can be called in any order. Each method passes any failure on to its
' caller.
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.ComponentFunctions

Public Class Documents

    ''' <summary>
    ''' Returns a new table with no rows, only the column schema; callers fill it. The TableName
    ''' argument becomes the DataTable's TableName, and each column name is the field name prefixed
    ''' with "DOCUMENTS " and a space.
    ''' </summary>
    Public Shared Function GetDataTableFromFieldDescriptors(ByVal HostFramework As ActFramework, ByVal TableName As String) As DataTable
        Try
            Dim ReturnTable As DataTable = New DataTable(TableName)

            ' Type.GetType with a full System type name resolves a core type, so each column gets
            ' a concrete DataType rather than the default String.
            ReturnTable.Columns.Add("DOCUMENTS DOCUMENTSID", Type.GetType("System.Guid"))
            ' Object columns accept any value without conversion, while the typed columns convert
            ' or reject what is stored in them.
            ReturnTable.Columns.Add("DOCUMENTS ACTHISTORY", Type.GetType("System.Object"))
            ReturnTable.Columns.Add("DOCUMENTS AssociationSummary", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS Attachment", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS AttachmentDisplayName", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS AttachmentFileExtension", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS AttachmentFileName", Type.GetType("System.String"))
            ' The size is held as text, so sorting this column compares characters: "100" sorts
            ' before "20".
            ReturnTable.Columns.Add("DOCUMENTS AttachmentFileSize", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS AttachmentFileSizeDisplay", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS AttachmentFileType", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS AttachmentIconLarge", Type.GetType("System.Object"))
            ReturnTable.Columns.Add("DOCUMENTS AttachmentIconSmall", Type.GetType("System.Object"))
            ReturnTable.Columns.Add("DOCUMENTS CompanyList", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS ContactList", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS GroupList", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS OpportunityList", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS HistoryTypeID", Type.GetType("System.Guid"))
            ReturnTable.Columns.Add("DOCUMENTS ManageUserID", Type.GetType("System.Guid"))
            ReturnTable.Columns.Add("DOCUMENTS ActivityClearedId", Type.GetType("System.Guid"))
            ReturnTable.Columns.Add("DOCUMENTS CreateUserID", Type.GetType("System.Guid"))
            ReturnTable.Columns.Add("DOCUMENTS EditUserID", Type.GetType("System.Guid"))
            ReturnTable.Columns.Add("DOCUMENTS OldManagerID", Type.GetType("System.Guid"))
            ReturnTable.Columns.Add("DOCUMENTS CreateDate", Type.GetType("System.DateTime"))
            ReturnTable.Columns.Add("DOCUMENTS EditDate", Type.GetType("System.DateTime"))
            ReturnTable.Columns.Add("DOCUMENTS EndTime", Type.GetType("System.DateTime"))
            ' StartTime is typed String while CreateDate, EditDate and EndTime are DateTime, so
            ' code filling rows must give StartTime text and the others date values.
            ReturnTable.Columns.Add("DOCUMENTS StartTime", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS ContactCompany", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS ContactEmail", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS ContactPhone", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS ContactPhoneExt", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS ContactSummary", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS CreateUserName", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS Details", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS Duration", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS EditUserName", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS EntityState", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS HasAttachment", Type.GetType("System.Boolean"))
            ReturnTable.Columns.Add("DOCUMENTS HistoryType", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS IsPrivate", Type.GetType("System.Boolean"))
            ReturnTable.Columns.Add("DOCUMENTS ManagerChanged", Type.GetType("System.Boolean"))
            ReturnTable.Columns.Add("DOCUMENTS ManageUserName", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS OldPrivate", Type.GetType("System.Boolean"))
            ReturnTable.Columns.Add("DOCUMENTS PrivacyChanged", Type.GetType("System.Boolean"))
            ReturnTable.Columns.Add("DOCUMENTS Regarding", Type.GetType("System.String"))
            ReturnTable.Columns.Add("DOCUMENTS RegardingAndDetails", Type.GetType("System.String"))

            Return ReturnTable
        Catch ex As Exception
            ' Any failure while building the schema reaches the caller as the same exception
            ' object, and no partial table is returned.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Adds five columns whose visibility follows lVisible, sets their widths, then adds three more
    ''' that are always hidden. The columns must exist before the width block runs, because widths
    ''' are set by looking each column up by name.
    ''' </summary>
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, SUtil.FieldAtrributes.MYTEXT, "DOCUMENTS", "AttachmentDisplayName", "AttachmentDisplayName", "Name", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, SUtil.FieldAtrributes.MYTEXT, "DOCUMENTS", "AttachmentFileSizeDisplay", "AttachmentFileSizeDisplay", "Size", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, SUtil.FieldAtrributes.MYTEXT, "DOCUMENTS", "AttachmentFileType", "AttachmentFileType", "Type", lVisible)
            ' This is the only date field among the five visible columns; it uses the MYDATE
            ' attribute while the other four use MYTEXT.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, SUtil.FieldAtrributes.MYDATE, "DOCUMENTS", "EditDate", "EditDate", "Date Modified", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, SUtil.FieldAtrributes.MYTEXT, "DOCUMENTS", "AttachmentFileName", "AttachmentFileName", "Path", lVisible)
            ' This inner Try swallows any error, so a failed lookup never stops the hidden columns
            ' below from being added. A failure on one line skips every width line after it, so
            ' those columns keep whatever width they were created with.
            Try
                GridEx.RootTable.Columns("DOCUMENTS AttachmentDisplayName").Width = 150
                GridEx.RootTable.Columns("DOCUMENTS AttachmentFileSizeDisplay").Width = 50
                GridEx.RootTable.Columns("DOCUMENTS AttachmentFileType").Width = 75
                GridEx.RootTable.Columns("DOCUMENTS EditDate").Width = 125
                ' The path column is the widest at 500, compared with 150 for the name, 125 for
                ' the date, 75 for the type and 50 for the size.
                GridEx.RootTable.Columns("DOCUMENTS AttachmentFileName").Width = 500
            Catch ex As Exception

            End Try

            ' The last argument is False rather than lVisible, so these three columns are hidden
            ' for either value of lVisible and get no width set here.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, SUtil.FieldAtrributes.MYTEXT, "DOCUMENTS", "AssociationSummary", "AssociationSummary", "Associations", False)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, SUtil.FieldAtrributes.MYDATE, "DOCUMENTS", "CreateDate", "CreateDate", "Created", False)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, SUtil.FieldAtrributes.MYTEXT, "DOCUMENTS", "ManageUserName", "ManageUserName", "ManageUserName", False)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' This overload takes the framework first and forwards to the Boolean-first overload with the
    ''' arguments reversed. The two differ only in parameter order, so the arguments' types decide
    ''' which one a call reaches.
    ''' </summary>
    Public Shared Function GetDocumentMergeFields(ByVal HostFramework As ActFramework, ByVal lShowColumnNames As Boolean) As ArrayList
        Return GetDocumentMergeFields(lShowColumnNames, HostFramework)

    End Function

    ''' <summary>
    ''' Always returns two fields, name then location, both tied to TBL_DOCUMENTS. With
    ''' lShowColumnNames the display text also shows the bracketed column name. Both branches
    ''' pass the column name third and the display name fourth.
    ''' </summary>
    Public Shared Function GetDocumentMergeFields(ByVal lShowColumnNames As Boolean, ByVal ACTFM As ActFramework) As ArrayList

        ' Declared as Object, so each Add below is late-bound and resolved at run time; the value
        ' is converted back to ArrayList on return.
        Dim ReturnArray As Object = New ArrayList

        If lShowColumnNames Then
            ReturnArray.Add(New Objects.ObjectMergeField("DocumentName", "DocumentName [TBL_DOCUMENTS.DocumentColumnName]", "DocumentColumnName", "DocumentName", Nothing, "TBL_DOCUMENTS"))
            ReturnArray.Add(New Objects.ObjectMergeField("DocumentLocation", "DocumentLocation [TBL_DOCUMENTS.DocumentLocationColumnName]", "DocumentLocationColumnName", "DocumentLocation", Nothing, "TBL_DOCUMENTS"))
        Else
            ' Without column names the display text is the plain field name, the same as the first
            ' argument.
            ReturnArray.Add(New Objects.ObjectMergeField("DocumentName", "DocumentName", "DocumentColumnName", "DocumentName", Nothing, "TBL_DOCUMENTS"))
            ReturnArray.Add(New Objects.ObjectMergeField("DocumentLocation", "DocumentLocation", "DocumentLocationColumnName", "DocumentLocation", Nothing, "TBL_DOCUMENTS"))
        End If

        ' A new list is built on each call, so a caller can change the returned list without
        ' affecting later results.
        Return ReturnArray
    End Function

End Class
