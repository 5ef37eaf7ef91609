' Evaluates user-defined formulas, stored as rows of a DataSet's first table, against Act
' framework records and writes each result into a field of the host record. Entry points pick rows
' by a trigger flag, sort them by OrderID and hand each to CalculateMathRow. That method checks
' the row's override field, has GetExpression turn bracketed field tokens into code literals, runs
' the code through GetResults with the C# or VB compiler named by the MathFormula.Language
' preference, and converts the result to the target field's type. Rows in one call share the same
' record objects. Other methods recolor detail-view controls whose fields feed or receive a
' formula.
Imports System.Drawing

''' <summary>
''' Holds no instance state: every member is Shared and works only on its parameters and the four
''' constants below. Record context travels as a long parameter list in which Nothing marks an
''' entity type that does not apply. HostTableName tells each method which of those parameters is
''' the host record, that is, the record whose override field is read and whose result field is
''' written.
''' </summary>
Public Class Math

    ''' <summary>
    ''' Replacement code that GetExpression puts into the generated formula when a referenced field
    ''' has no value, so that the code still parses. Numeric fields get a zero, date and time fields
    ''' a VB date literal for midnight, booleans False, and every other type a pair of double
    ''' quotes, which is an empty string literal in both VB and C#. Each constant is code text
    ''' rather than a value and is inserted into the formula exactly as written.
    ''' </summary>
    Const conReplaceNumber As String = "0"
    Const conReplaceDate As String = "#12:00:00 AM#"
    Const conReplaceBoolean As String = "False"
    Const conReplaceText As String = """"""

    ''' <summary>
    ''' Runs every row whose ActiveFieldChanged flag is true, in ascending OrderID order, without
    ''' looking at which field changed; the overload that takes a field descriptor narrows the rows
    ''' first. Each row goes to CalculateMathRow with the caller's full record context, so any
    ''' flagged row recalculates, even one unrelated to the edited field. The first exception ends
    ''' the loop and is rethrown, leaving the later rows unrun, and the return value is always
    ''' Nothing.
    ''' </summary>
    Public Shared Function CalculateValueChanged(ByVal HostApplication As Object,
                                 ByVal HostFramework As Act.Framework.ActFramework,
                                 ByVal oDSMathFunctions As DataSet,
                                 ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity,
                                 ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                 ByVal ProductManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct),
                                 ByVal CurrentContact As Act.Framework.Contacts.Contact,
                                 ByVal CurrentCompany As Act.Framework.Companies.Company,
                                 ByVal CurrentGroup As Act.Framework.Groups.Group,
                                 ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
                                 ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct,
                                 ByVal HostTableName As ACTData.ACTTableName,
                                 ByVal cForm As System.Windows.Forms.Form,
                                 ByVal Preferences As Preferences_Impact) As Object

        Dim strDesc As String = String.Empty
        Try

            Dim oDataSet As Object
            oDataSet = New DataSet
            oDataSet.Tables.Add(oDSMathFunctions.Tables(0).Clone())
            ' Select with no filter expression returns all rows of the table, and the second
            ' argument sorts them ascending by the OrderID column. That sort fixes the order in
            ' which results are written to the record. A table without an OrderID column makes
            ' Select throw, which the catch below rethrows.
            For Each oRow As DataRow In oDSMathFunctions.Tables(0).Select("", "OrderID")
                strDesc = oRow("Name")
                ' Only rows whose ActiveFieldChanged column holds True are passed on. The Active
                ' column is checked separately inside CalculateMathRow, so a row needs both flags
                ' set before anything is computed or written.
                If oRow("ActiveFieldChanged") = True Then
                    CalculateMathRow(HostApplication, HostFramework, oRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm, Preferences)

                End If
            Next


        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Works like the first overload, except that it first narrows the rows to formulas whose text
    ''' contains the changed field's alias or display name, using a DataTable LIKE filter. The
    ''' per-row ActiveFieldChanged test still applies afterwards. The filter is a plain contains
    ''' test on the whole Formula column, so a formula that mentions the name anywhere in its text
    ''' is selected, whether or not the name appears inside a bracketed token.
    ''' </summary>
    Public Shared Function CalculateValueChanged(ByVal HostApplication As Object,
                                                     ByVal HostFramework As Act.Framework.ActFramework,
                                                     ByVal oDSMathFunctions As DataSet,
                                                     ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity,
                                                     ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                                      ByVal ProductManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct),
                                                      ByVal CurrentContact As Act.Framework.Contacts.Contact,
                                                     ByVal CurrentCompany As Act.Framework.Companies.Company,
                                                     ByVal CurrentGroup As Act.Framework.Groups.Group,
                                                     ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
                                                      ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct,
                                                     ByVal fieldDescriptor As Object,
                                                     ByVal HostTableName As ACTData.ACTTableName,
                                                     ByVal cForm As System.Windows.Forms.Form,
                                                     ByVal Preferences As Preferences_Impact) As Object

        Dim strDesc As String = String.Empty
        Try


            Dim dStrAlias As String = Nothing
            Dim dStrDisplayName As String = Nothing
            ' Alias and DisplayName are read late bound because fieldDescriptor is typed Object.
            ' Each read has its own Try, so a descriptor lacking one property still yields the
            ' other, and a missing property leaves its variable Nothing. Which of the two names
            ' could be read then chooses among the four filter branches below.
            Try
                dStrAlias = fieldDescriptor.Alias
            Catch ex As Exception

            End Try
            Try
                dStrDisplayName = fieldDescriptor.DisplayName
            Catch ex As Exception

            End Try
            Dim oDataSet As Object
            oDataSet = New DataSet
            oDataSet.Tables.Add(oDSMathFunctions.Tables(0).Clone())

            Dim oRows() As DataRow = Nothing
            If Not dStrDisplayName Is Nothing And Not dStrAlias Is Nothing Then

                ' Both names are made literal for the LIKE pattern. The regex wraps each [, ], *
                ' and % in brackets, which is how a DataTable expression escapes wildcard and
                ' bracket characters, and single quotes are doubled for the quoted string. For an
                ' alias 50%Off's the pattern becomes '%50[%]Off''s%'. The surrounding % signs turn
                ' the pattern into a contains test, and the alias and display name conditions are
                ' joined with OR, with results sorted by OrderID.
                oRows = oDSMathFunctions.Tables(0).Select("(" + "Formula" + " LIKE " + "'%" + System.Text.RegularExpressions.Regex.Replace(fieldDescriptor.alias, "[\[\]*%]", "[$0]").Replace("'", "''") + "%') " + " OR" + " (Formula LIKE " + "'%" + System.Text.RegularExpressions.Regex.Replace(fieldDescriptor.DisplayName, "[\[\]*%]", "[$0]").Replace("'", "''") + "%')", "OrderID")

            ElseIf Not dStrAlias Is Nothing Then
                ' Only the alias could be read, so only it is matched, escaped the same way as
                ' above.
                oRows = oDSMathFunctions.Tables(0).Select("Formula LIKE " + "'%" + System.Text.RegularExpressions.Regex.Replace(dStrAlias, "[\[\]*%]", "[$0]").Replace("'", "''") + "%'", "OrderID")
            ElseIf Not dStrDisplayName Is Nothing Then
                oRows = oDSMathFunctions.Tables(0).Select("Formula LIKE " + "'%" + System.Text.RegularExpressions.Regex.Replace(dStrDisplayName, "[\[\]*%]", "[$0]").Replace("'", "''") + "%'", "OrderID")
            Else

                ' With neither name readable the method falls back to all rows, behaving exactly
                ' like the first overload.
                oRows = oDSMathFunctions.Tables(0).Select("", "OrderID")
            End If

            Dim dDisplayName As System.String = String.Empty
            Dim dAlias As System.String = String.Empty
            Dim dColumnName As System.String = String.Empty

            For Each oRow As DataRow In oRows
                strDesc = oRow("Name")
                ' A row matched by the name filter still needs its ActiveFieldChanged flag set to
                ' run; a formula that mentions the changed field but lacks the flag is left alone.
                If oRow("ActiveFieldChanged") = True Then
                    CalculateMathRow(HostApplication, HostFramework, oRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm, Preferences)

                End If
            Next


        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Convenience overloads for a single host record type. Each forwards to the full
    ''' CalculateOnNavigation, putting its record in the matching parameter position, Nothing in
    ''' every other entity position, the entity name as strTableName and the matching ACTData table
    ''' constant as HostTableName.
    ''' </summary>
    Public Shared Function CalculateOnNavigation(ByVal HostApplication As Object,
                                             ByVal HostFramework As Act.Framework.ActFramework,
                                             ByVal oDSMathFunctions As DataSet,
                                             ByVal CurrentContact As Act.Framework.Contacts.Contact,
                                             ByVal cForm As System.Windows.Forms.Form,
                                             ByVal Preferences As Preferences_Impact) As Object

        ' Argument order here: entity record and entity manager are Nothing, CurrentContact comes
        ' sixth, company, group, opportunity and product are Nothing, strFieldName is Nothing and
        ' the text Contact fills strTableName.
        Return CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, CurrentContact, Nothing, Nothing, Nothing, Nothing, Nothing, "Contact", ACTData.ACTTableName.TBL_CONTACT, cForm, Preferences)

    End Function

    Public Shared Function CalculateOnNavigation(ByVal HostApplication As Object,
                                           ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal oDSMathFunctions As DataSet,
                                           ByVal CurrentCompany As Act.Framework.Companies.Company,
                                           ByVal cForm As System.Windows.Forms.Form,
                                           ByVal Preferences As Preferences_Impact) As Object

        ' The company goes into the seventh position, and TBL_COMPANY makes CalculateMathRow look
        ' up company fields for both the override and the result.
        Return CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, CurrentCompany, Nothing, Nothing, Nothing, Nothing, "Company", ACTData.ACTTableName.TBL_COMPANY, cForm, Preferences)

    End Function

    Public Shared Function CalculateOnNavigation(ByVal HostApplication As Object,
                                           ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal oDSMathFunctions As DataSet,
                                           ByVal CurrentGroup As Act.Framework.Groups.Group,
                                           ByVal cForm As System.Windows.Forms.Form,
                                           ByVal Preferences As Preferences_Impact) As Object

        ' The group goes into the eighth position; with TBL_GROUP as host, contact or opportunity
        ' tokens in a formula are resolved by GetExpression through records linked to this group.
        Return CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, Nothing, CurrentGroup, Nothing, Nothing, Nothing, "Group", ACTData.ACTTableName.TBL_GROUP, cForm, Preferences)


    End Function

    Public Shared Function CalculateOnNavigation(ByVal HostApplication As Object,
                                           ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal oDSMathFunctions As DataSet,
                                           ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
                                           ByVal cForm As System.Windows.Forms.Form,
                                           ByVal Preferences As Preferences_Impact) As Object


        ' The opportunity goes into the ninth position; GetExpression can derive a linked contact,
        ' company or group from it when a formula refers to those tables.
        Return CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, Nothing, Nothing, CurrentOpportunity, Nothing, Nothing, "Opportunity", ACTData.ACTTableName.TBL_OPPORTUNITY, cForm, Preferences)


    End Function

    ''' <summary>
    ''' Runs, in OrderID order, the rows whose ActiveFormOpen flag is true, so navigation uses the
    ''' same trigger flag as CalcuateOnFormOpen. strFieldName and strTableName are accepted but not
    ''' read. ProductManager is passed to CalculateMathRow as Nothing, so product rows have no
    ''' manager with which to resolve their override or result field on this path. Exceptions stop
    ''' the loop and are rethrown, and the return value is Nothing.
    ''' </summary>
    Public Shared Function CalculateOnNavigation(ByVal HostApplication As Object,
                                           ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal oDSMathFunctions As DataSet,
                                           ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity,
                                           ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                           ByVal CurrentContact As Act.Framework.Contacts.Contact,
                                           ByVal CurrentCompany As Act.Framework.Companies.Company,
                                           ByVal CurrentGroup As Act.Framework.Groups.Group,
                                           ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
                                           ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct,
                                           ByVal strFieldName As String,
                                           ByVal strTableName As String,
                                           ByVal HostTableName As ACTData.ACTTableName,
                                           ByVal cForm As System.Windows.Forms.Form,
                                           ByVal Preferences As Preferences_Impact) As Object

        Dim strDesc As String = String.Empty
        Try

            Dim oDataSet As Object
            oDataSet = New DataSet
            oDataSet.Tables.Add(oDSMathFunctions.Tables(0).Clone())
            For Each oRow As DataRow In oDSMathFunctions.Tables(0).Select("", "OrderID")
                If oRow("ActiveFormOpen") = True Then
                    strDesc = oRow("Name")
                    CalculateMathRow(HostApplication, HostFramework, oRow, EntityRecord, EntityManager, Nothing, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm, Preferences)
                End If
            Next


        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing
    End Function

    Public Shared Function CalculateOnClosing(ByVal HostApplication As Object,
                                           ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal oDSMathFunctions As DataSet,
                                           ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity,
                                           ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                           ByVal CurrentContact As Act.Framework.Contacts.Contact,
                                           ByVal CurrentCompany As Act.Framework.Companies.Company,
                                           ByVal CurrentGroup As Act.Framework.Groups.Group,
                                           ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
                                           ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct,
                                           ByVal strFieldName As String,
                                           ByVal strTableName As String,
                                           ByVal HostTableName As ACTData.ACTTableName,
                                           ByVal cForm As System.Windows.Forms.Form,
                                           ByVal Preferences As Preferences_Impact) As Object

        Return Nothing
    End Function

    ''' <summary>
    ''' Runs the rows flagged ActiveFormOpen, in OrderID order, for a record shown on a form,
    ''' forwarding every record, both managers and the form itself to CalculateMathRow. The form
    ''' matters downstream: GetResults uses its type to decide which entity manager the C# compiler
    ''' receives, and GetExpression reads activity values only from an activity edit form.
    ''' </summary>
    Public Shared Function CalcuateOnFormOpen(ByVal HostApplication As Object,
                                          ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal oDSMathFunctions As DataSet,
                                           ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity,
                                           ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                           ByVal ProductManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct),
                                           ByVal CurrentContact As Act.Framework.Contacts.Contact,
                                           ByVal CurrentCompany As Act.Framework.Companies.Company,
                                           ByVal CurrentGroup As Act.Framework.Groups.Group,
                                           ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
                                           ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct,
                                           ByVal HostTableName As ACTData.ACTTableName,
                                           ByVal cForm As System.Windows.Forms.Form,
                                           ByVal Preferences As Preferences_Impact) As Object


        Dim strDesc As String = String.Empty
        Try

            Dim oDataSet As Object
            oDataSet = New DataSet
            oDataSet.Tables.Add(oDSMathFunctions.Tables(0).Clone())
            For Each oRow As DataRow In oDSMathFunctions.Tables(0).Select("", "OrderID")
                If oRow("ActiveFormOpen") = True Then
                    strDesc = oRow("Name")

                    ' Unlike the navigation path, ProductManager is forwarded here, so product
                    ' rows can resolve their override and result fields.
                    CalculateMathRow(HostApplication, HostFramework, oRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm, Preferences)

                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Same loop as CalcuateOnFormOpen but keyed on the ActiveFormClose column; a formula table
    ''' without that column throws at the first row, and the exception is rethrown.
    ''' </summary>
    Public Shared Function CalcuateOnFormClose(ByVal HostApplication As Object,
                                          ByVal HostFramework As Act.Framework.ActFramework,
                                           ByVal oDSMathFunctions As DataSet,
                                           ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity,
                                           ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                           ByVal ProductManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct),
                                           ByVal CurrentContact As Act.Framework.Contacts.Contact,
                                           ByVal CurrentCompany As Act.Framework.Companies.Company,
                                           ByVal CurrentGroup As Act.Framework.Groups.Group,
                                           ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
                                           ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct,
                                           ByVal HostTableName As ACTData.ACTTableName,
                                           ByVal cForm As System.Windows.Forms.Form,
                                           ByVal Preferences As Preferences_Impact) As Object

        Dim strDesc As String = String.Empty
        Try

            Dim oDataSet As Object
            oDataSet = New DataSet
            oDataSet.Tables.Add(oDSMathFunctions.Tables(0).Clone())
            For Each oRow As DataRow In oDSMathFunctions.Tables(0).Select("", "OrderID")
                If oRow("ActiveFormClose") = True Then
                    strDesc = oRow("Name")

                    CalculateMathRow(HostApplication, HostFramework, oRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm, Preferences)

                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Recalculates RunOnStartup formulas over whole sets of records. Under the workgroup's
    ''' Gallanex\Toolkit folder, each subfolder name selects an entity type, and each
    ''' *MathFunctions.xml file in that subfolder is read into a fresh DataSet. For every row
    ''' flagged RunOnStartup, the method fetches the records of that type once per file and calls
    ''' CalculateMathRow for each record with no form, so GetResults takes its no-form path. Errors
    ''' inside each entity section are logged instead of thrown; only failures outside those
    ''' sections are rethrown.
    ''' </summary>
    Public Shared Function CalcuateOnActStartup(ByVal HostApplication As Object,
                                     ByVal HostFramework As Act.Framework.ActFramework,
                                     ByVal Preferences As Preferences_Impact) As Object

        Dim strDesc As String = String.Empty
        Try

            Dim directories As String()
            ' GetDirectories returns full paths. A missing Toolkit folder throws
            ' DirectoryNotFoundException, which reaches the outer catch and is rethrown to the
            ' caller before any formula runs.
            directories = IO.Directory.GetDirectories(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Gallanex\Toolkit\")
            For Each tDirectory As String In directories
                ' FileInfo is used only for its Name, the last path segment, which is the folder
                ' name compared below. Both sides of each comparison are upper-cased, so Contact,
                ' CONTACT and contact all match.
                Dim DirectoryInfo As New IO.FileInfo(tDirectory)
                Dim DirectoryName As String = DirectoryInfo.Name
                Dim s As String()
                ' The pattern matches any file name ending in MathFunctions.xml, so a folder may
                ' hold several formula files; each is processed on its own, with its own lazily
                ' fetched record list.
                s = IO.Directory.GetFiles(tDirectory, "*MathFunctions.xml")

                For Each strFile As String In s

                    Dim oDSMathFunctions As New DataSet
                    ' ReadXml builds the tables from the file, and only Tables(0) is used
                    ' afterwards, so the columns such as OrderID, Name and RunOnStartup must be in
                    ' the first table the file produces.
                    oDSMathFunctions.ReadXml(strFile)
                    Dim oRows As DataRow()
                    ' Rows are sorted by OrderID once per file. For a qualifying row, every record
                    ' of the type is processed before the next row starts, so a record sees
                    ' formulas applied in OrderID order.
                    oRows = oDSMathFunctions.Tables(0).Select("", "OrderID")

                    If DirectoryName.ToUpper = "Contact".ToUpper Then

                        ' This table constant makes CalculateMathRow look up contact fields for
                        ' the override and the result.
                        Dim HostTableName As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT
                        Try
                            Dim oContactList As Act.Framework.Contacts.ContactList = Nothing
                            For i = 0 To oRows.Length - 1
                                Dim oRow = oRows(i)
                                ' Files whose table lacks a RunOnStartup column skip every row,
                                ' because reading a missing column would throw. The check is
                                ' repeated for each row, although its answer depends only on the
                                ' file.
                                If oDSMathFunctions.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If oRow("RunOnStartup") = True Then
                                        strDesc = oRow("Name")
                                        ' The contact list is fetched only when the first
                                        ' qualifying row appears, then reused for later rows of
                                        ' the same file, so a file without RunOnStartup rows costs
                                        ' no query.
                                        If oContactList Is Nothing Then
                                            oContactList = HostFramework.Contacts.GetContacts(Nothing)
                                        End If
                                        For Each oContact As Act.Framework.Contacts.Contact In oContactList
                                            ' Each contact has its own Try, so one failing record
                                            ' is logged and the loop moves on to the next contact.
                                            ' The company, group, opportunity and custom sections
                                            ' have no per-record Try, so there a failure on one
                                            ' record skips the remaining records and rows of that
                                            ' file.
                                            Try
                                                CalculateMathRow(HostApplication, HostFramework, oRow, Nothing, Nothing, Nothing, oContact, Nothing, Nothing, Nothing, Nothing, HostTableName, Nothing, Preferences)
                                            Catch ex As Exception
                                                Gallanex.Common.Utilities.LogError.Write(ex, "CalcuateOnActStartup:CalculateMathRow")
                                            End Try
                                        Next
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            ' Logged with the name of the last row reached, which identifies the
                            ' formula that was running when the section failed.
                            Gallanex.Common.Utilities.LogError.Write(ex, "CalcuateOnActStartup:Contact:" + strDesc)
                        End Try

                    ElseIf DirectoryName.ToUpper = "Company".ToUpper Then

                        Dim HostTableName As ACTData.ACTTableName = ACTData.ACTTableName.TBL_COMPANY
                        Try
                            Dim oCompanyList As Act.Framework.Companies.CompanyList = Nothing
                            For i = 0 To oRows.Length - 1
                                Dim oRow = oRows(i)
                                If oDSMathFunctions.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If oRow("RunOnStartup") = True Then
                                        strDesc = oRow("Name")
                                        If oCompanyList Is Nothing Then
                                            oCompanyList = HostFramework.Companies.GetCompanies(Nothing)
                                        End If
                                        For Each oCompany As Act.Framework.Companies.Company In oCompanyList
                                            CalculateMathRow(HostApplication, HostFramework, oRow, Nothing, Nothing, Nothing, Nothing, oCompany, Nothing, Nothing, Nothing, HostTableName, Nothing, Preferences)
                                        Next
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex, "CalcuateOnActStartup:Company:" + strDesc)
                        End Try

                    ElseIf DirectoryName.ToUpper = "Group".ToUpper Then

                        Dim HostTableName As ACTData.ACTTableName = ACTData.ACTTableName.TBL_GROUP
                        Try
                            Dim oGroupList As Act.Framework.Groups.GroupList = Nothing
                            For i = 0 To oRows.Length - 1
                                Dim oRow = oRows(i)
                                If oDSMathFunctions.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If oRow("RunOnStartup") = True Then
                                        strDesc = oRow("Name")
                                        If oGroupList Is Nothing Then
                                            oGroupList = HostFramework.Groups.GetGroups(Nothing)
                                        End If

                                        For Each oGroup As Act.Framework.Groups.Group In oGroupList
                                            ' Groups go into the group position with TBL_GROUP as
                                            ' host; values are read from the record objects in the
                                            ' list, since no form is passed.
                                            CalculateMathRow(HostApplication, HostFramework, oRow, Nothing, Nothing, Nothing, Nothing, Nothing, oGroup, Nothing, Nothing, HostTableName, Nothing, Preferences)
                                        Next
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex, "CalcuateOnActStartup:Group:" + strDesc)
                        End Try

                    ElseIf DirectoryName.ToUpper = "Opportunity".ToUpper Then

                        Dim HostTableName As ACTData.ACTTableName = ACTData.ACTTableName.TBL_OPPORTUNITY
                        Try
                            Dim oOpportunityList As Act.Framework.Opportunities.OpportunityList = Nothing
                            For i = 0 To oRows.Length - 1
                                Dim oRow = oRows(i)
                                If oDSMathFunctions.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If oRow("RunOnStartup") = True Then
                                        strDesc = oRow("Name")
                                        If oOpportunityList Is Nothing Then
                                            oOpportunityList = HostFramework.Opportunities.GetOpportunities(Nothing)
                                        End If

                                        For Each oOpportunity As Act.Framework.Opportunities.Opportunity In oOpportunityList
                                            ' With Nothing as the form, any formula that refers to
                                            ' TBL_ACTIVITY fields makes GetExpression return an
                                            ' empty expression, and CalculateMathRow then neither
                                            ' runs the code nor writes a result.
                                            CalculateMathRow(HostApplication, HostFramework, oRow, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, oOpportunity, Nothing, HostTableName, Nothing, Preferences)
                                        Next
                                    End If
                                End If
                            Next
                        Catch ex As Exception
                            Gallanex.Common.Utilities.LogError.Write(ex, "CalcuateOnActStartup:Opportunity:" + strDesc)
                        End Try

                    Else

                        ' Folders that are not entities, or whose records cannot hold formulas,
                        ' are skipped before any lookup; Continue For moves on to the next file in
                        ' the same folder.
                        If DirectoryName.ToUpper = "ToolkitExtended_ACTV".ToUpper Then
                            'Do Nothing - not an entity
                            Continue For
                        ElseIf DirectoryName.ToUpper = "History".ToUpper Or DirectoryName.ToUpper = "Note".ToUpper Or DirectoryName.ToUpper = "Product_Service".ToUpper _
                          Or DirectoryName.ToUpper = "Note".ToUpper Or DirectoryName.ToUpper = "Activity".ToUpper Then
                            'Do Nothing - can't house Math Formulas
                            Continue For
                        Else
                            ' Any other folder name is treated as the name of a custom entity. Its
                            ' records run with TBL_CUSTOM, which makes CalculateMathRow use the
                            ' entity manager together with the record in the EntityRecord
                            ' position.
                            Dim HostTableName As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CUSTOM
                            Try

                                Dim EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing

                                ' If no custom entity descriptor matches the folder name, the rows
                                ' of that file are skipped without any log entry.
                                EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, DirectoryName)

                                If Not EntityDescriptor Is Nothing Then
                                    Dim EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
                                    ' The manager is typed to CustomSubEntityGallanex, so the list
                                    ' below yields records of that type, and the same manager is
                                    ' passed on for field lookups in CalculateMathRow and
                                    ' GetExpression.
                                    EntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
                                    Dim oSubEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                                    For i = 0 To oRows.Length - 1
                                        Dim oRow = oRows(i)
                                        If oDSMathFunctions.Tables(0).Columns.Contains("RunOnStartup") Then
                                            If oRow("RunOnStartup") = True Then
                                                strDesc = oRow("Name")
                                                If oSubEntityList Is Nothing Then
                                                    ' Fetched once per file, on the first qualifying
                                                    ' row, and reused for every later RunOnStartup row
                                                    ' of the same file.
                                                    oSubEntityList = CustomSubEntity.GetEntityList(EntityManager, Nothing, Nothing)
                                                End If
                                                For Each oSubEntity As CustomSubEntityGallanex In oSubEntityList
                                                    CalculateMathRow(HostApplication, HostFramework, oRow, oSubEntity, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, HostTableName, Nothing, Preferences)
                                                Next
                                            End If
                                        End If
                                    Next
                                End If
                            Catch ex As Exception
                                ' The log entry names the folder as well as the row, because every
                                ' custom entity shares this one section.
                                Gallanex.Common.Utilities.LogError.Write(ex, "CalcuateOnActStartup:Custom:" + DirectoryName + ":" + strDesc)
                            End Try
                        End If
                    End If
                Next
            Next


        Catch ex As Exception
            ' Reached only by failures outside the per-entity sections, such as listing folders or
            ' files or reading an XML file. A ReadXml error therefore aborts all remaining
            ' folders, not just the current file.
            Throw ex
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Runs one formula row against one record. It skips unless Active is true; reads the override
    ''' field named in OverRideField and skips when that field is true on the host record; resolves
    ''' the ResultField descriptor for the host table; builds code with GetExpression and runs it
    ''' with GetResults; then converts the result to the field's data type and stores it. Saved
    ''' records get Update after the write. Product rows return the written value, every other path
    ''' returns Nothing, and any exception is rethrown.
    ''' </summary>
    Public Shared Function CalculateMathRow(ByVal HostApplication As Object,
                                                    ByVal HostFramework As Act.Framework.ActFramework,
                                                    ByVal cRow As DataRow,
                                                    ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity,
                                                    ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                                     ByVal ProductManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct),
                                                    ByVal CurrentContact As Act.Framework.Contacts.Contact,
                                                    ByVal CurrentCompany As Act.Framework.Companies.Company,
                                                    ByVal CurrentGroup As Act.Framework.Groups.Group,
                                                    ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
                                                     ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct,
                                                    ByVal HostTableName As ACTData.ACTTableName,
                                                    ByVal cForm As System.Windows.Forms.Form,
                                                    ByVal Preferences As Preferences_Impact) As Object


        Try
            ' A row whose Active column is not true does nothing at all, not even the override
            ' lookup.
            If cRow("Active") = True Then
                Dim lblnDoNotPerform As Boolean = False
                ' OverRideField holds a bracketed field name, such as [Skip Math]; the text
                ' between the first [ and the first ] becomes the name to look up, here Skip Math.
                ' An empty column leaves that name empty, and no override is checked.
                Dim strOverRideField As String = cRow("OverRideField").ToString
                Dim strOverRideFieldAlias As String = String.Empty
                If Not String.IsNullOrEmpty(strOverRideField) Then
                    strOverRideFieldAlias = strOverRideField.Substring(strOverRideField.IndexOf("[") + 1, strOverRideField.IndexOf("]") - strOverRideField.IndexOf("[") - 1)
                End If
                ' The override lookup follows HostTableName: contact, company and group use their
                ' ByANY descriptor helpers, opportunity uses a mutable entity descriptor, products
                ' try alias and then display name, and custom entities go through the entity
                ' manager. A missing record, manager or descriptor leaves lblnDoNotPerform False,
                ' so the formula runs.
                If Not strOverRideFieldAlias Is String.Empty Then

                    If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                        If Not CurrentContact Is Nothing Then

                            Dim oOverRidefield As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(strOverRideFieldAlias, HostFramework)
                            If Not oOverRidefield Is Nothing Then
                                ' CBool converts the stored value; a true override means this
                                ' record opts out, and nothing below runs for it. A value that
                                ' CBool cannot convert throws and is rethrown by the outer catch.
                                lblnDoNotPerform = CBool(oOverRidefield.GetValue(CurrentContact))
                            End If
                        End If
                    ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                        If Not CurrentCompany Is Nothing Then

                            Dim oOverRidefield As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(strOverRideFieldAlias, HostFramework)
                            If Not oOverRidefield Is Nothing Then
                                lblnDoNotPerform = CBool(oOverRidefield.GetValue(CurrentCompany))
                            End If
                        End If
                    ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                        If Not CurrentGroup Is Nothing Then

                            Dim oOverRidefield As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(strOverRideFieldAlias, HostFramework)
                            If Not oOverRidefield Is Nothing Then
                                lblnDoNotPerform = CBool(oOverRidefield.GetValue(CurrentGroup))
                            End If
                        End If
                    ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                        If Not CurrentOpportunity Is Nothing Then

                            Dim oOverRideMutableField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, strOverRideFieldAlias)
                            If Not oOverRideMutableField Is Nothing Then
                                lblnDoNotPerform = CBool(oOverRideMutableField.GetValue(CurrentOpportunity))
                            End If
                        End If
                    ElseIf HostTableName = ACTData.ACTTableName.TBL_PRODUCTS Then
                        Dim oOverRideField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
                        If ProductManager IsNot Nothing Then
                            oOverRideField = Products.GetFieldDescriptorByAlias(strOverRideFieldAlias, ProductManager)
                            If oOverRideField Is Nothing Then oOverRideField = Products.GetFieldDescriptorByDisplayName(strOverRideFieldAlias, ProductManager)
                            If Not oOverRideField Is Nothing Then
                                ' The product field value is assigned to the Boolean without
                                ' CBool, relying on VB's implicit conversion of the returned
                                ' object.
                                lblnDoNotPerform = oOverRideField.GetValue(CurrentOpportunityProduct)
                            End If
                        End If
                    ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                        Dim oOverRideField As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
                        If EntityManager IsNot Nothing Then
                            oOverRideField = CustomSubEntity.GetFieldDescriptorByANYString(strOverRideFieldAlias, EntityManager)
                            If Not oOverRideField Is Nothing Then
                                lblnDoNotPerform = oOverRideField.GetValue(EntityRecord)
                            End If
                        End If
                    End If


                End If
                'Check OverRide Field is True or False
                If Not lblnDoNotPerform Then

                    ' From here on the formula actually runs; all of it is skipped for a record
                    ' whose override field was true.
                    Dim strResultFieldAlias As String = String.Empty
                    Dim strResultField As String = cRow("ResultField").ToString
                    ' ResultField must contain a bracketed name; for [Total Cost] the alias
                    ' becomes Total Cost. Without brackets both IndexOf calls return -1, Substring
                    ' receives a negative length and throws, and the exception is rethrown to the
                    ' entry point.
                    strResultFieldAlias = strResultField.Substring(strResultField.IndexOf("[") + 1, strResultField.IndexOf("]") - strResultField.IndexOf("[") - 1)
                    Dim strLanguage As String = "VB"
                    ' The MathFormula.Language preference decides how GetExpression writes string
                    ' literals, and GetResults reads the same preference to choose the compiler.
                    ' Both must see the same value for quoted text to parse.
                    If Preferences.GetValue("MathFormula.Language") = "C#" Then
                        strLanguage = "C#"
                    End If


                    ' An empty expression signals that some field token could not be resolved; it
                    ' suppresses both running the code and writing the result.
                    Dim txtExpression As String = GetExpression(HostApplication, HostFramework, cRow("Formula").ToString, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm, strLanguage)


                    ' One descriptor variable per host type. Only the one matching HostTableName
                    ' is assigned, and the write section below reads that same one, so the lookup
                    ' chain and the write chain have to stay in step.
                    Dim oContactField As Act.Framework.Contacts.ContactFieldDescriptor = Nothing

                    Dim oCompanyField As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
                    Dim oGroupField As Act.Framework.Groups.GroupFieldDescriptor = Nothing
                    Dim oOpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                    Dim oProductFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing

                    Dim oCustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing


                    ' A result alias of (none) means the row has no target field: the code still
                    ' runs through GetResults, but no descriptor is looked up and nothing is
                    ' written.
                    Try
                        'Set Result Field
                        If strResultFieldAlias <> "(none)" Then
                            If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                                oContactField = Contacts.GetContactFieldDescriptorByANY(strResultFieldAlias, HostFramework)
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                                oCompanyField = Companies.GetCompanyFieldDescriptorByANY(strResultFieldAlias, HostFramework)

                            ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                                oGroupField = Groups.GetGroupFieldDescriptorByANY(strResultFieldAlias, HostFramework)
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                                oOpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, strResultFieldAlias)
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_PRODUCTS Then
                                ' Product result fields are tried by alias and then by display
                                ' name through ProductManager; when the caller passed no manager,
                                ' the lookup receives Nothing.
                                oProductFieldDescriptor = Products.GetFieldDescriptorByAlias(strResultFieldAlias, ProductManager)
                                If oProductFieldDescriptor Is Nothing Then
                                    oProductFieldDescriptor = Products.GetFieldDescriptorByDisplayName(strResultFieldAlias, ProductManager)
                                End If
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_ACTIVITY Then
                                'Not Used
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                                ' Custom entity result fields come from the entity manager passed
                                ' in, while the record written to is EntityRecord.
                                oCustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager)

                            End If
                        End If
                        'Set Value
                        Dim lstrValue As Object = Nothing

                        If txtExpression <> String.Empty Then
                            ' GetResults compiles and runs the generated code and returns its
                            ' value as Object. The concrete type depends on the formula, which is
                            ' why every write below converts according to the field's type.
                            lstrValue = GetResults(HostApplication, HostFramework, cRow, txtExpression, cForm, EntityRecord, CurrentOpportunityProduct, Preferences)
                        End If

                        If strResultFieldAlias <> "(none)" Then
                            If txtExpression <> String.Empty Then
                                If Not lstrValue Is Nothing Then
                                    ' A result whose text is NaN or Infinity is replaced by the
                                    ' string 0, so the Convert calls below give zero instead of
                                    ' failing. In VB, 5 / 0 on doubles yields Infinity, which is
                                    ' stored as 0.
                                    If lstrValue.ToString.ToUpper = "NaN".ToUpper Or lstrValue.ToString.ToUpper = "Infinity".ToUpper Then
                                        lstrValue = "0"
                                    End If
                                End If
                                If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then

                                    ' The write is chosen by the result field's declared data
                                    ' type, not by the type of the result. A formula that returns
                                    ' text into a number field is converted with Convert.ToDecimal
                                    ' and throws when the text is not numeric.
                                    Select Case oContactField.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.Number, Act.Framework.Database.FieldDataType.Decimal

                                            Try
                                                ' Convert.ToDecimal accepts numbers and numeric
                                                ' strings; a result of 12.5, whether Double or the
                                                ' string 12.5, is stored as the Decimal 12.5.
                                                oContactField.SetValue(CurrentContact, Convert.ToDecimal(lstrValue))
                                            Catch ex As Exception
                                                ' On failure the descriptor is fetched again and the
                                                ' same write is retried once. A second failure
                                                ' leaves the catch, reaches the outer Try and is
                                                ' rethrown to the caller.
                                                Dim dummy As String = "Do Nothing"
                                                Contacts.GetContactFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentContact, Convert.ToDecimal(lstrValue))
                                            End Try

                                            ' Update persists the change only for saved records; a
                                            ' new record gets the value in memory only at this
                                            ' point.
                                            If Not CurrentContact.IsNew Then
                                                CurrentContact.Update()
                                            End If


                                        Case Act.Framework.Database.FieldDataType.Short

                                            Try
                                                ' Short fields are written as Int32. Convert.ToInt32
                                                ' rounds a fractional result to the nearest even
                                                ' integer, so 2.5 becomes 2 and 3.5 becomes 4.
                                                oContactField.SetValue(CurrentContact, Convert.ToInt32(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Contacts.GetContactFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentContact, Convert.ToInt32(lstrValue))
                                            End Try

                                            If Not CurrentContact.IsNew Then
                                                CurrentContact.Update()
                                            End If

                                        ' Flag fields are neither written nor updated; a formula
                                        ' targeting one has no effect beyond running its code.
                                        Case Act.Framework.Database.FieldDataType.Flag

                                        Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime _
                                        , Act.Framework.Database.FieldDataType.SmartDate, Act.Framework.Database.FieldDataType.Time
                                            Try
                                                ' Convert.ToDateTime takes DateTime values and date
                                                ' strings, parsing strings with the current culture.
                                                oContactField.SetValue(CurrentContact, Convert.ToDateTime(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Contacts.GetContactFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentContact, Convert.ToDateTime(lstrValue))
                                            End Try

                                            If Not CurrentContact.IsNew Then
                                                CurrentContact.Update()
                                            End If

                                        Case Act.Framework.Database.FieldDataType.String, Act.Framework.Database.FieldDataType.Memo _
                                        , Act.Framework.Database.FieldDataType.Phone, Act.Framework.Database.FieldDataType.PhoneAndExt _
                                        , Act.Framework.Database.FieldDataType.EmailAddress, Act.Framework.Database.FieldDataType.URL

                                            Try
                                                ' String-like fields try the result's text first,
                                                ' then the raw object. Only this contact branch
                                                ' reports a second failure in a message box instead
                                                ' of throwing, so the Update below still runs. A
                                                ' Nothing result makes ToString throw into the first
                                                ' catch, which then writes Nothing directly.
                                                oContactField.SetValue(CurrentContact, lstrValue.ToString)
                                            Catch exStringConversion As Exception
                                                Try
                                                    oContactField.SetValue(CurrentContact, lstrValue)
                                                Catch ex As Exception
                                                    System.Windows.Forms.MessageBox.Show(ex.Message, "Error", Windows.Forms.MessageBoxButtons.OK)
                                                End Try

                                            End Try

                                            If Not CurrentContact.IsNew Then
                                                CurrentContact.Update()
                                            End If
                                        Case Else
                                            Try
                                                ' Other field types get the raw result object, with
                                                ' the same fetch-again-and-retry fallback used
                                                ' above.
                                                oContactField.SetValue(CurrentContact, lstrValue)
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Contacts.GetContactFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentContact, lstrValue)
                                            End Try

                                            If Not CurrentContact.IsNew Then
                                                CurrentContact.Update()
                                            End If
                                    End Select
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                                    ' Company writes follow the contact pattern type for type,
                                    ' with CurrentCompany as target and a freshly fetched company
                                    ' descriptor as fallback.
                                    Select Case oCompanyField.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.Number, Act.Framework.Database.FieldDataType.Decimal

                                            Try
                                                oCompanyField.SetValue(CurrentCompany, Convert.ToDecimal(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Companies.GetCompanyFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentCompany, Convert.ToDecimal(lstrValue))
                                            End Try

                                            If Not CurrentCompany.IsNew Then
                                                CurrentCompany.Update()
                                            End If


                                        Case Act.Framework.Database.FieldDataType.Short

                                            Try
                                                oCompanyField.SetValue(CurrentCompany, Convert.ToInt32(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Companies.GetCompanyFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentCompany, Convert.ToInt32(lstrValue))
                                            End Try

                                            If Not CurrentCompany.IsNew Then
                                                CurrentCompany.Update()
                                            End If

                                        Case Act.Framework.Database.FieldDataType.Flag

                                        Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime _
                                        , Act.Framework.Database.FieldDataType.SmartDate, Act.Framework.Database.FieldDataType.Time
                                            Try
                                                oCompanyField.SetValue(CurrentCompany, Convert.ToDateTime(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Companies.GetCompanyFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentCompany, Convert.ToDateTime(lstrValue))
                                            End Try

                                            If Not CurrentCompany.IsNew Then
                                                CurrentCompany.Update()
                                            End If

                                        Case Act.Framework.Database.FieldDataType.String, Act.Framework.Database.FieldDataType.Memo _
                                        , Act.Framework.Database.FieldDataType.Phone, Act.Framework.Database.FieldDataType.PhoneAndExt _
                                        , Act.Framework.Database.FieldDataType.EmailAddress, Act.Framework.Database.FieldDataType.URL

                                            ' A DateTime result is stored as its ToString text on
                                            ' both attempts. Any other result is stored as text
                                            ' first and, if that fails, as the raw object. A
                                            ' Nothing result takes the raw-object path, since
                                            ' ToString on Nothing throws.
                                            If TypeOf lstrValue Is DateTime Then
                                                Try
                                                    oCompanyField.SetValue(CurrentCompany, lstrValue.ToString)
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                    Companies.GetCompanyFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentCompany, lstrValue.ToString)
                                                End Try
                                            Else
                                                Try
                                                    oCompanyField.SetValue(CurrentCompany, lstrValue.ToString)
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                    'Quick fix so the company detail shows up after the calculations,
                                                    'if the value at the Math function is empty
                                                    Companies.GetCompanyFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentCompany, lstrValue)
                                                End Try

                                            End If
                                            If Not CurrentCompany.IsNew Then
                                                CurrentCompany.Update()
                                            End If

                                        Case Else
                                            Try
                                                ' Unlike the contact branch, other company field
                                                ' types first receive the text form of the result
                                                ' and fall back to the raw object.
                                                oCompanyField.SetValue(CurrentCompany, lstrValue.ToString)
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Companies.GetCompanyFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentCompany, lstrValue)
                                            End Try

                                            If Not CurrentCompany.IsNew Then
                                                CurrentCompany.Update()
                                            End If
                                    End Select
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                                    ' Group writes mirror the company branch, including text first
                                    ' and the raw object as fallback for string-like and other
                                    ' types.
                                    Select Case oGroupField.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.Number, Act.Framework.Database.FieldDataType.Decimal

                                            Try
                                                oGroupField.SetValue(CurrentGroup, Convert.ToDecimal(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Groups.GetGroupFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentGroup, Convert.ToDecimal(lstrValue))
                                            End Try

                                            If Not CurrentGroup.IsNew Then
                                                CurrentGroup.Update()
                                            End If


                                        Case Act.Framework.Database.FieldDataType.Short

                                            Try
                                                oGroupField.SetValue(CurrentGroup, Convert.ToInt32(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Groups.GetGroupFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentGroup, Convert.ToInt32(lstrValue))
                                            End Try

                                            If Not CurrentGroup.IsNew Then
                                                CurrentGroup.Update()
                                            End If

                                        Case Act.Framework.Database.FieldDataType.Flag

                                        Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime _
                                        , Act.Framework.Database.FieldDataType.SmartDate, Act.Framework.Database.FieldDataType.Time
                                            Try
                                                oGroupField.SetValue(CurrentGroup, Convert.ToDateTime(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Groups.GetGroupFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentGroup, Convert.ToDateTime(lstrValue))
                                            End Try

                                            If Not CurrentGroup.IsNew Then
                                                CurrentGroup.Update()
                                            End If

                                        Case Act.Framework.Database.FieldDataType.String, Act.Framework.Database.FieldDataType.Memo _
                                        , Act.Framework.Database.FieldDataType.Phone, Act.Framework.Database.FieldDataType.PhoneAndExt _
                                        , Act.Framework.Database.FieldDataType.EmailAddress, Act.Framework.Database.FieldDataType.URL

                                            If TypeOf lstrValue Is DateTime Then
                                                Try
                                                    oGroupField.SetValue(CurrentGroup, lstrValue.ToString)
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                    Groups.GetGroupFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentGroup, lstrValue.ToString)
                                                End Try
                                            Else
                                                Try
                                                    oGroupField.SetValue(CurrentGroup, lstrValue.ToString)
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                    Groups.GetGroupFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentGroup, lstrValue)
                                                End Try

                                            End If

                                            If Not CurrentGroup.IsNew Then
                                                CurrentGroup.Update()
                                            End If
                                        Case Else
                                            Try
                                                oGroupField.SetValue(CurrentGroup, lstrValue.ToString)
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Groups.GetGroupFieldDescriptorByANY(strResultFieldAlias, HostFramework).SetValue(CurrentGroup, lstrValue)
                                            End Try

                                            If Not CurrentGroup.IsNew Then
                                                CurrentGroup.Update()
                                            End If
                                    End Select
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                                    ' Opportunity writes use a mutable entity descriptor but
                                    ' otherwise follow the same per-type conversions, fallback and
                                    ' Update rule.
                                    Select Case oOpportunityFieldDescriptor.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.Number, Act.Framework.Database.FieldDataType.Decimal

                                            Try
                                                oOpportunityFieldDescriptor.SetValue(CurrentOpportunity, Convert.ToDecimal(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, strResultFieldAlias).SetValue(CurrentOpportunity, Convert.ToDecimal(lstrValue))
                                            End Try

                                            If Not CurrentOpportunity.IsNew Then
                                                CurrentOpportunity.Update()
                                            End If

                                        Case Act.Framework.Database.FieldDataType.Short

                                            Try
                                                oOpportunityFieldDescriptor.SetValue(CurrentOpportunity, Convert.ToInt32(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, strResultFieldAlias).SetValue(CurrentOpportunity, Convert.ToInt32(lstrValue))
                                            End Try

                                            If Not CurrentOpportunity.IsNew Then
                                                CurrentOpportunity.Update()
                                            End If


                                        Case Act.Framework.Database.FieldDataType.Flag

                                        Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime _
                                        , Act.Framework.Database.FieldDataType.SmartDate, Act.Framework.Database.FieldDataType.Time

                                            Try
                                                oOpportunityFieldDescriptor.SetValue(CurrentOpportunity, Convert.ToDateTime(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, strResultFieldAlias).SetValue(CurrentOpportunity, Convert.ToDateTime(lstrValue))
                                            End Try

                                            If Not CurrentOpportunity.IsNew Then
                                                CurrentOpportunity.Update()
                                            End If


                                        Case Act.Framework.Database.FieldDataType.String, Act.Framework.Database.FieldDataType.Memo _
                                        , Act.Framework.Database.FieldDataType.Phone, Act.Framework.Database.FieldDataType.PhoneAndExt _
                                        , Act.Framework.Database.FieldDataType.EmailAddress, Act.Framework.Database.FieldDataType.URL

                                            ' A string result bound for the opportunity's STAGE
                                            ' field is not written as text. StageManager.GetStages
                                            ' looks up stages with the result value, and the first
                                            ' stage returned becomes the Stage property. If none
                                            ' is returned the stage stays as it was, yet Update
                                            ' still runs for saved records.
                                            If oOpportunityFieldDescriptor.Alias.ToString.ToUpper = "STAGE" Then
                                                Dim sm As New Act.Framework.Opportunities.StageManager(HostFramework)
                                                Dim myStages = sm.GetStages(lstrValue)
                                                For Each oStage As Object In myStages
                                                    CurrentOpportunity.Stage = oStage
                                                    Exit For
                                                Next
                                                If Not CurrentOpportunity.IsNew Then
                                                    CurrentOpportunity.Update()
                                                End If
                                            Else
                                                If TypeOf lstrValue Is DateTime Then
                                                    Try
                                                        oOpportunityFieldDescriptor.SetValue(CurrentOpportunity, lstrValue.ToString)
                                                    Catch ex As Exception
                                                        Dim dummy As String = "Do Nothing"
                                                        Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, strResultFieldAlias).SetValue(CurrentOpportunity, lstrValue.ToString)
                                                    End Try
                                                Else
                                                    Try
                                                        oOpportunityFieldDescriptor.SetValue(CurrentOpportunity, lstrValue.ToString)
                                                    Catch ex As Exception
                                                        Dim dummy As String = "Do Nothing"
                                                        Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, strResultFieldAlias).SetValue(CurrentOpportunity, lstrValue)
                                                    End Try
                                                End If
                                                If Not CurrentOpportunity.IsNew Then
                                                    CurrentOpportunity.Update()
                                                End If
                                            End If


                                        Case Else
                                            Try
                                                oOpportunityFieldDescriptor.SetValue(CurrentOpportunity, lstrValue.ToString)
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, strResultFieldAlias).SetValue(CurrentOpportunity, lstrValue)
                                            End Try

                                            If Not CurrentOpportunity.IsNew Then
                                                CurrentOpportunity.Update()
                                            End If
                                    End Select
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_PRODUCTS Then
                                    ' Product writes differ from the others. Only the Short case
                                    ' has a fallback, Update is called whether or not the product
                                    ' is new, Flag fields are written too, and each case returns
                                    ' the written result to the caller rather than Nothing.
                                    Select Case oProductFieldDescriptor.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.Number, Act.Framework.Database.FieldDataType.Decimal

                                            oProductFieldDescriptor.SetValue(CurrentOpportunityProduct, Convert.ToDecimal(lstrValue))
                                            CurrentOpportunityProduct.Update()
                                            Return lstrValue

                                        Case Act.Framework.Database.FieldDataType.Short
                                            Try
                                                ' Short product fields are tried as Int64 first, and
                                                ' as Int32 if the descriptor rejects that.
                                                oProductFieldDescriptor.SetValue(CurrentOpportunityProduct, Convert.ToInt64(lstrValue))
                                            Catch ex As Exception
                                                oProductFieldDescriptor.SetValue(CurrentOpportunityProduct, Convert.ToInt32(lstrValue))
                                            End Try
                                            CurrentOpportunityProduct.Update()
                                            Return lstrValue
                                        Case Act.Framework.Database.FieldDataType.Flag
                                            oProductFieldDescriptor.SetValue(CurrentOpportunityProduct, lstrValue)
                                            CurrentOpportunityProduct.Update()
                                            Return lstrValue
                                        Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime _
                                            , Act.Framework.Database.FieldDataType.SmartDate, Act.Framework.Database.FieldDataType.Time
                                            oProductFieldDescriptor.SetValue(CurrentOpportunityProduct, Convert.ToDateTime(lstrValue))
                                            CurrentOpportunityProduct.Update()
                                            Return lstrValue
                                        Case Act.Framework.Database.FieldDataType.String, Act.Framework.Database.FieldDataType.Memo _
                                         , Act.Framework.Database.FieldDataType.Phone, Act.Framework.Database.FieldDataType.PhoneAndExt _
                                         , Act.Framework.Database.FieldDataType.EmailAddress, Act.Framework.Database.FieldDataType.URL
                                            oProductFieldDescriptor.SetValue(CurrentOpportunityProduct, lstrValue.ToString)
                                            CurrentOpportunityProduct.Update()
                                            Return lstrValue
                                        Case Else
                                            oProductFieldDescriptor.SetValue(CurrentOpportunityProduct, lstrValue)
                                            CurrentOpportunityProduct.Update()
                                            Return lstrValue
                                    End Select
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_ACTIVITY Then

                                ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                                    ' Custom entity writes call EntityRecord.Update after the
                                    ' field is set, whether or not the record is new; the Flag
                                    ' case writes nothing and calls no Update.
                                    Select Case oCustomEntityFieldDescriptor.ACTFieldType
                                        Case Act.Framework.Database.FieldDataType.Number, Act.Framework.Database.FieldDataType.Decimal

                                            Try
                                                oCustomEntityFieldDescriptor.SetValue(EntityRecord, Convert.ToDecimal(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager).SetValue(EntityRecord, Convert.ToDecimal(lstrValue))
                                            End Try
                                            EntityRecord.Update()


                                        Case Act.Framework.Database.FieldDataType.Short

                                            Try
                                                oCustomEntityFieldDescriptor.SetValue(EntityRecord, Convert.ToInt32(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager).SetValue(EntityRecord, Convert.ToInt32(lstrValue))
                                            End Try

                                            EntityRecord.Update()

                                        Case Act.Framework.Database.FieldDataType.Flag

                                        Case Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime _
                                        , Act.Framework.Database.FieldDataType.SmartDate, Act.Framework.Database.FieldDataType.Time
                                            Try
                                                oCustomEntityFieldDescriptor.SetValue(EntityRecord, Convert.ToDateTime(lstrValue))
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager).SetValue(EntityRecord, Convert.ToDateTime(lstrValue))
                                            End Try

                                            EntityRecord.Update()

                                        Case Act.Framework.Database.FieldDataType.String, Act.Framework.Database.FieldDataType.Memo _
                                        , Act.Framework.Database.FieldDataType.Phone, Act.Framework.Database.FieldDataType.PhoneAndExt _
                                        , Act.Framework.Database.FieldDataType.EmailAddress, Act.Framework.Database.FieldDataType.URL

                                            ' DateTime, Integer and Decimal results are stored as
                                            ' their ToString text; the Decimal 12.50 keeps its
                                            ' scale and gives 12.50 under a culture with a period
                                            ' separator. Other result types, including String, are
                                            ' stored as they are.
                                            If TypeOf lstrValue Is DateTime Then
                                                Try
                                                    oCustomEntityFieldDescriptor.SetValue(EntityRecord, lstrValue.ToString)
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                    CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager).SetValue(EntityRecord, lstrValue.ToString)
                                                End Try
                                            ElseIf TypeOf lstrValue Is Integer Then
                                                Try
                                                    oCustomEntityFieldDescriptor.SetValue(EntityRecord, lstrValue.ToString)
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                    CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager).SetValue(EntityRecord, lstrValue.ToString)
                                                End Try
                                            ElseIf TypeOf lstrValue Is Decimal Then
                                                Try
                                                    oCustomEntityFieldDescriptor.SetValue(EntityRecord, lstrValue.ToString)
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                    CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager).SetValue(EntityRecord, lstrValue.ToString)
                                                End Try
                                            Else
                                                Try
                                                    oCustomEntityFieldDescriptor.SetValue(EntityRecord, lstrValue)
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                    CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager).SetValue(EntityRecord, lstrValue)
                                                End Try
                                            End If
                                            EntityRecord.Update()


                                        ' Boolean custom fields take a Boolean result as is and
                                        ' map strings case-insensitively: TRUE, T, YES or Y store
                                        ' True, FALSE, F, NO or N store False. Any other string
                                        ' leaves the field unchanged, and a failed string write is
                                        ' ignored without a retry.
                                        Case Act.Framework.Database.FieldDataType.Boolean
                                            If TypeOf lstrValue Is Boolean Then
                                                Try
                                                    oCustomEntityFieldDescriptor.SetValue(EntityRecord, lstrValue)
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                    CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager).SetValue(EntityRecord, lstrValue)
                                                End Try
                                            ElseIf TypeOf lstrValue Is String Then
                                                Try
                                                    If lstrValue.ToString.ToUpper = "TRUE" Or lstrValue.ToString.ToUpper = "T" Or lstrValue.ToString.ToUpper = "YES" Or lstrValue.ToString.ToUpper = "Y" Then
                                                        oCustomEntityFieldDescriptor.SetValue(EntityRecord, True)
                                                    ElseIf lstrValue.ToString.ToUpper = "FALSE" Or lstrValue.ToString.ToUpper = "F" Or lstrValue.ToString.ToUpper = "NO" Or lstrValue.ToString.ToUpper = "N" Then
                                                        oCustomEntityFieldDescriptor.SetValue(EntityRecord, False)
                                                    End If
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                End Try
                                            Else
                                                Try
                                                    oCustomEntityFieldDescriptor.SetValue(EntityRecord, lstrValue)
                                                Catch ex As Exception
                                                    Dim dummy As String = "Do Nothing"
                                                    CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager).SetValue(EntityRecord, lstrValue)
                                                End Try
                                            End If
                                            EntityRecord.Update()

                                        Case Else
                                            Try
                                                oCustomEntityFieldDescriptor.SetValue(EntityRecord, lstrValue)
                                            Catch ex As Exception
                                                Dim dummy As String = "Do Nothing"
                                                CustomSubEntity.GetFieldDescriptorByANYString(strResultFieldAlias, EntityManager).SetValue(EntityRecord, lstrValue)
                                            End Try
                                            EntityRecord.Update()
                                    End Select

                                End If

                            End If
                        End If

                    Catch ex As Exception
                        ' Errors from lookup, evaluation or writing propagate to the entry point,
                        ' which in turn rethrows them.
                        Throw ex
                    End Try

                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
        ' Reached on every path except product writes, which return earlier with the written
        ' value.
        Return Nothing
    End Function

    ''' <summary>
    ''' Turns a formula into compilable code by replacing each bracketed token with a literal
    ''' holding the referenced field's value. A token reads [TABLE.FIELD] or [FIELD]; the part
    ''' before the first dot picks the entity branch, the part after it names the field. A missing
    ''' related record is first derived from the host record. An unresolvable contact, company,
    ''' group, opportunity, product or activity token makes the whole method return an empty string,
    ''' which CalculateMathRow treats as do-not-run.
    ''' </summary>
    Public Shared Function GetExpression(ByVal HostApplication As Object,
                                                  ByVal HostFramework As Act.Framework.ActFramework,
                                                  ByVal Formula As String,
                                                  ByVal EntityRecord As Act.Framework.CustomEntities.CustomEntity,
                                                  ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex),
                                               ByVal ProductManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct),
                                                  ByVal CurrentContact As Act.Framework.Contacts.Contact,
                                                   ByVal CurrentCompany As Act.Framework.Companies.Company,
                                                   ByVal CurrentGroup As Act.Framework.Groups.Group,
                                                   ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
                                                  ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct,
                                                   ByVal HostTableName As ACTData.ACTTableName,
                                                   ByVal cForm As System.Windows.Forms.Form,
                                                   ByVal lang As String) As Object

        Try

            ' The working copy is rewritten in place; each pass replaces every occurrence of the
            ' first token, so a field used twice is read only once.
            Dim lStrReturnFormula As String = Formula

            Dim iLoopCount As Integer = 0

            ' Loops until no [ remains. Each pass must remove the current token or return, or the
            ' loop would never end; that is why unresolvable custom tokens are parked as <<<...>>>
            ' below and restored after the loop. A [ with no ] after it gives Substring a negative
            ' length, and the exception is rethrown.
            Do While lStrReturnFormula.IndexOf("[") <> -1
                Dim lstrValue As String = String.Empty
                Dim lType As Act.Framework.Database.FieldDataType = Nothing
                Dim lstrAlias As String = ""

                ' The text between the first [ and the first ] of the current formula.
                lstrAlias = lStrReturnFormula.Substring(lStrReturnFormula.IndexOf("[") + 1, lStrReturnFormula.IndexOf("]") - lStrReturnFormula.IndexOf("[") - 1)

                ' For [TBL_CONTACT.AGE] the alias is AGE. For [AGE], with no dot, IndexOf gives
                ' -1, so Substring(0) keeps AGE.
                lstrAlias = lstrAlias.Substring(lstrAlias.IndexOf(".") + 1)
                Dim lFieldAllTablesCombined As String = lStrReturnFormula.Substring(lStrReturnFormula.IndexOf("[") + 1, lStrReturnFormula.IndexOf("]") - lStrReturnFormula.IndexOf("[") - 1)
                Dim lFieldTableNameOnly As String = lFieldAllTablesCombined

                If lFieldTableNameOnly.IndexOf(".") <> -1 Then
                    ' The table part is the text before the first dot, TBL_CONTACT in that
                    ' example; without a dot it stays the whole token and is compared with the
                    ' table names below as it is.
                    lFieldTableNameOnly = lFieldTableNameOnly.Substring(0, lFieldTableNameOnly.IndexOf("."))
                End If
                ' The full token text is kept separately because the Replace calls search for it,
                ' with the brackets added back.
                Dim lFieldFullAliasOnOne As String = lStrReturnFormula.Substring(lStrReturnFormula.IndexOf("[") + 1, lStrReturnFormula.IndexOf("]") - lStrReturnFormula.IndexOf("[") - 1)

                ' Contact tokens: the table part, upper-cased, equals the contact table name from
                ' ACTData or begins with CUST_CONTACTTABLE.
                If lFieldTableNameOnly.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT) Or lFieldTableNameOnly.ToString.ToUpper.StartsWith("CUST_CONTACTTABLE") Then
                    If CurrentContact Is Nothing Then
                        ' With no contact given, one is derived from the host record: the first
                        ' linked contact of the company, group, opportunity or custom record,
                        ' using the sort built for that case. If nothing is linked, CurrentContact
                        ' stays Nothing. Because CurrentContact is a ByVal parameter, the derived
                        ' contact lasts only for this call but is reused for later tokens of the
                        ' same formula.
                        Select Case HostTableName
                            Case ACTData.ACTTableName.TBL_COMPANY
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                Dim lCompanies As Act.Framework.Contacts.ContactList = CurrentCompany.GetLinkedContacts(lSortCriteria)
                                If Not lCompanies Is Nothing Then

                                    If lCompanies.Count > 0 Then
                                        CurrentContact = lCompanies(0)
                                    End If
                                End If
                            Case ACTData.ACTTableName.TBL_GROUP
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                Dim lGroups As Act.Framework.Contacts.ContactList = CurrentGroup.GetContacts(lSortCriteria)
                                If Not lGroups Is Nothing Then

                                    If lGroups.Count > 0 Then
                                        CurrentContact = lGroups(0)
                                    End If
                                End If
                            Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME"), System.ComponentModel.ListSortDirection.Ascending)
                                Dim lOpportunites As Act.Framework.Contacts.ContactList = CurrentOpportunity.GetContacts(lSortCriteria)
                                If Not lOpportunites Is Nothing Then

                                    If lOpportunites.Count > 0 Then
                                        CurrentContact = lOpportunites(0)
                                    End If
                                End If
                            Case ACTData.ACTTableName.TBL_CUSTOM
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                ' The custom record is assigned to the CustomSubEntityGallanex
                                ' type to reach its linked contacts; that conversion throws when
                                ' EntityRecord is of another type.
                                Dim oSubEntity As CustomSubEntityGallanex = EntityRecord
                                Dim lOpportunites As Act.Framework.Contacts.ContactList = oSubEntity.GetContacts(lSortCriteria)
                                If Not lOpportunites Is Nothing Then

                                    If lOpportunites.Count > 0 Then
                                        CurrentContact = lOpportunites(0)
                                    End If
                                End If
                        End Select
                    End If
                    'do Contact Stuff
                    Dim oContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(lstrAlias, HostFramework)
                    ' The alias is resolved through the contact ByANY helper; without a descriptor
                    ' the token falls to the ContactID case or ends the method.
                    If Not oContactFieldDescriptor Is Nothing Then
                        ' A value that is not Nothing is formatted by field type below; a Nothing
                        ' value takes the replacement constant for its type.
                        If Not oContactFieldDescriptor.GetValue(CurrentContact) Is Nothing Then
                            If oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                                Or oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                Or oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                ' Numeric values keep only what StripNonNumeric returns, so the
                                ' code receives a bare number; if nothing is left, the check
                                ' further down substitutes 0.
                                lstrValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(oContactFieldDescriptor.GetValue(CurrentContact).ToString)
                            ElseIf oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                    Or oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                    Or oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                    Or oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime Then
                                ' Dates become VB date literals, month/day/year with a 24-hour
                                ' time between # signs, formatted with the invariant culture so
                                ' the user's culture cannot change the layout.
                                lstrValue = "#" + Convert.ToDateTime(oContactFieldDescriptor.GetValue(CurrentContact)).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "#"
                            ElseIf oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Then
                                ' Booleans are lower-cased, True becoming true, which is the C#
                                ' keyword and is also read by VB because VB keywords ignore case.
                                lstrValue = oContactFieldDescriptor.GetValue(CurrentContact).ToString.ToLower
                            Else
                                ' Every other type becomes a quoted string literal escaped for the
                                ' formula language, so quotes or backslashes in the data cannot
                                ' end the literal early.
                                lstrValue = ToCodeStringLiteral(oContactFieldDescriptor.GetValue(CurrentContact).ToString, lang)
                            End If
                        Else

                            ' A Nothing value is replaced by the constant for its type, so an
                            ' empty number reads 0 and an empty date reads midnight.
                            Select Case oContactFieldDescriptor.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime, Act.Framework.Database.FieldDataType.SmartDate
                                    lstrValue = conReplaceDate
                                Case Act.Framework.Database.FieldDataType.Short, Act.Framework.Database.FieldDataType.Decimal, Act.Framework.Database.FieldDataType.Number
                                    lstrValue = conReplaceNumber
                                Case Act.Framework.Database.FieldDataType.Boolean
                                    lstrValue = conReplaceBoolean
                                Case Else
                                    lstrValue = conReplaceText
                            End Select

                        End If
                        ' In VB, comparing a String to Nothing with = is also true for the empty
                        ' string, so this catches values emptied by StripNonNumeric; a number
                        ' field whose text StripNonNumeric reduces to nothing becomes 0.
                        If lstrValue = Nothing Or lstrValue = String.Empty Then
                            If oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                                 Or oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                 Or oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                lstrValue = conReplaceNumber
                            ElseIf oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                    Or oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                    Or oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                    Or oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime Then
                                lstrValue = conReplaceDate
                            ElseIf oContactFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Then
                                lstrValue = conReplaceBoolean
                            Else
                                lstrValue = conReplaceText
                            End If
                        End If

                    ElseIf lstrAlias.ToUpper = "ContactID".ToUpper Then
                        ' ContactID has no field descriptor, so the record's ID is inserted as
                        ' plain, unquoted text.
                        lstrValue = CurrentContact.ID.ToString

                    Else

                        ' Any other unresolvable contact token abandons the whole formula; the
                        ' empty string tells CalculateMathRow to skip evaluation and writing.
                        Return String.Empty


                    End If
                    ' Replace swaps every copy of the token at once; the next pass then finds the
                    ' next remaining [.
                    lStrReturnFormula = lStrReturnFormula.Replace("[" + lFieldFullAliasOnOne + "]", lstrValue)

                ElseIf lFieldTableNameOnly.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY) Or lFieldTableNameOnly.ToString.StartsWith("CUST_COMPANYTABLE") Then
                    ' Company tokens match the company table name or a table part starting with
                    ' CUST_COMPANYTABLE. A missing company is taken from the contact's CompanyID,
                    ' or as the first company linked to an opportunity or custom record; group,
                    ' activity and company hosts derive none.
                    If CurrentCompany Is Nothing Then
                        Select Case HostTableName
                            Case ACTData.ACTTableName.TBL_CONTACT
                                CurrentCompany = Companies.GetCompanyByGuid(HostFramework, CurrentContact.CompanyID)
                            Case ACTData.ACTTableName.TBL_GROUP
                            Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME"), System.ComponentModel.ListSortDirection.Ascending)
                                Dim lCompanies As Act.Framework.Companies.CompanyList = CurrentOpportunity.GetCompanies(lSortCriteria)
                                If Not lCompanies Is Nothing Then
                                    If lCompanies.Count > 0 Then
                                        CurrentCompany = lCompanies(0)
                                    End If
                                End If

                            Case ACTData.ACTTableName.TBL_CUSTOM
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                Dim oSubEntity As CustomSubEntityGallanex = EntityRecord
                                Dim lCompanies As Act.Framework.Companies.CompanyList = oSubEntity.GetCompanies(lSortCriteria)
                                If Not lCompanies Is Nothing Then

                                    If lCompanies.Count > 0 Then
                                        CurrentCompany = lCompanies(0)
                                    End If
                                End If
                            Case ACTData.ACTTableName.TBL_ACTIVITY
                                'Not Used
                            Case ACTData.ACTTableName.TBL_COMPANY
                        End Select
                    End If
                    'do Company Stuff
                    Dim oCompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(lstrAlias, HostFramework)

                    ' The company branch formats values exactly as the contact branch does, by
                    ' field type, with the same replacement constants and the same empty-value
                    ' recheck.
                    If Not oCompanyFieldDescriptor Is Nothing Then
                        If Not oCompanyFieldDescriptor.GetValue(CurrentCompany) Is Nothing Then
                            If oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                                Or oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                Or oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                lstrValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(oCompanyFieldDescriptor.GetValue(CurrentCompany).ToString)
                            ElseIf oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                    Or oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                    Or oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                    Or oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime Then
                                lstrValue = "#" + Convert.ToDateTime(oCompanyFieldDescriptor.GetValue(CurrentCompany)).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "#"
                            ElseIf oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Then
                                lstrValue = oCompanyFieldDescriptor.GetValue(CurrentCompany).ToString.ToLower

                            Else
                                lstrValue = ToCodeStringLiteral(oCompanyFieldDescriptor.GetValue(CurrentCompany).ToString, lang)
                            End If
                        Else

                            Select Case oCompanyFieldDescriptor.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime, Act.Framework.Database.FieldDataType.SmartDate
                                    lstrValue = conReplaceDate
                                Case Act.Framework.Database.FieldDataType.Short, Act.Framework.Database.FieldDataType.Decimal, Act.Framework.Database.FieldDataType.Number
                                    lstrValue = conReplaceNumber
                                Case Act.Framework.Database.FieldDataType.Boolean
                                    lstrValue = conReplaceBoolean
                                Case Else
                                    lstrValue = conReplaceText
                            End Select
                        End If
                        If lstrValue = Nothing Or lstrValue = String.Empty Then
                            If oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                                Or oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                Or oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                lstrValue = conReplaceNumber
                            ElseIf oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                    Or oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                    Or oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                    Or oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime Then
                                lstrValue = conReplaceDate
                            ElseIf oCompanyFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Then
                                lstrValue = conReplaceBoolean
                            Else
                                lstrValue = conReplaceText
                            End If
                        End If
                    ElseIf lstrAlias.ToUpper = "CompanyID".ToUpper Then
                        ' CompanyID, like ContactID, is served from the record's ID when no
                        ' descriptor matches.
                        lstrValue = CurrentCompany.ID.ToString
                    Else

                        Return String.Empty


                    End If
                    lStrReturnFormula = lStrReturnFormula.Replace("[" + lFieldFullAliasOnOne + "]", lstrValue)
                ElseIf lFieldTableNameOnly.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT_GROUPS) Or lFieldTableNameOnly.ToString.StartsWith("TBL_GROUP") Then
                    ' Group tokens match the contact-groups table name from ACTData or any table
                    ' part starting with TBL_GROUP. A missing group is derived only for
                    ' opportunity and custom hosts, as the first linked group; contact and company
                    ' hosts derive none.
                    If CurrentGroup Is Nothing Then
                        Select Case HostTableName
                            Case ACTData.ACTTableName.TBL_CONTACT

                            Case ACTData.ACTTableName.TBL_COMPANY

                            Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME"), System.ComponentModel.ListSortDirection.Ascending)
                                Dim lGroups As Act.Framework.Groups.GroupList = CurrentOpportunity.GetGroups(lSortCriteria)
                                If Not lGroups Is Nothing Then

                                    If lGroups.Count > 0 Then
                                        CurrentGroup = lGroups(0)
                                    End If
                                End If
                            Case ACTData.ACTTableName.TBL_CUSTOM
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                Dim oSubEntity As CustomSubEntityGallanex = EntityRecord
                                Dim lGroups As Act.Framework.Groups.GroupList = oSubEntity.GetGroups(lSortCriteria)
                                If Not lGroups Is Nothing Then

                                    If lGroups.Count > 0 Then
                                        CurrentGroup = lGroups(0)
                                    End If
                                End If
                            Case ACTData.ACTTableName.TBL_ACTIVITY
                                'Not Used
                        End Select
                    End If
                    'do Group Stuff
                    Dim oGroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(lstrAlias, HostFramework)

                    ' Group values follow the shared formatting rules, and GroupID falls back to
                    ' the record's ID.
                    If Not oGroupFieldDescriptor Is Nothing Then
                        If Not oGroupFieldDescriptor.GetValue(CurrentGroup) Is Nothing Then
                            If oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                                Or oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                Or oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                lstrValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(oGroupFieldDescriptor.GetValue(CurrentGroup).ToString)
                            ElseIf oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                    Or oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                    Or oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                    Or oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime Then
                                lstrValue = "#" + Convert.ToDateTime(oGroupFieldDescriptor.GetValue(CurrentGroup)).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "#"
                            ElseIf oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Then
                                lstrValue = oGroupFieldDescriptor.GetValue(CurrentGroup).ToString.ToLower
                            Else
                                lstrValue = ToCodeStringLiteral(oGroupFieldDescriptor.GetValue(CurrentGroup).ToString, lang)
                            End If
                        Else
                            Select Case oGroupFieldDescriptor.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime, Act.Framework.Database.FieldDataType.SmartDate
                                    lstrValue = conReplaceDate
                                Case Act.Framework.Database.FieldDataType.Short, Act.Framework.Database.FieldDataType.Decimal, Act.Framework.Database.FieldDataType.Number
                                    lstrValue = conReplaceNumber
                                Case Act.Framework.Database.FieldDataType.Boolean
                                    lstrValue = conReplaceBoolean
                                Case Else
                                    lstrValue = conReplaceText
                            End Select

                        End If
                        If lstrValue = Nothing Or lstrValue = String.Empty Then
                            If oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                                Or oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                Or oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                lstrValue = conReplaceNumber
                            ElseIf oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                    Or oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                    Or oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                    Or oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime Then
                                lstrValue = conReplaceDate
                            ElseIf oGroupFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Then
                                lstrValue = conReplaceBoolean
                            Else
                                lstrValue = conReplaceText
                            End If
                        End If
                    ElseIf lstrAlias.ToUpper = "GroupID".ToUpper Then
                        lstrValue = CurrentGroup.ID.ToString
                    Else

                        Return String.Empty


                    End If
                    lStrReturnFormula = lStrReturnFormula.Replace("[" + lFieldFullAliasOnOne + "]", lstrValue)
                ElseIf lFieldTableNameOnly.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_OPPORTUNITY) Or lFieldTableNameOnly.ToString.StartsWith("CUST_OPPORTUNITYTABLE") Then
                    ' Opportunity tokens: a missing opportunity is taken as the first opportunity
                    ' linked to a contact, company, group or custom host. An opportunity host
                    ' already passes its own record, so nothing is derived there.
                    If CurrentOpportunity Is Nothing Then
                        Select Case HostTableName
                            Case ACTData.ACTTableName.TBL_CONTACT
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                Dim lOpportunities As Act.Framework.Opportunities.OpportunityList = CurrentContact.GetOpportunities(lSortCriteria, Nothing)
                                If Not lOpportunities Is Nothing Then

                                    If lOpportunities.Count > 0 Then
                                        CurrentOpportunity = lOpportunities(0)
                                    End If
                                End If
                            Case ACTData.ACTTableName.TBL_COMPANY
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                Dim lOpportunities As Act.Framework.Opportunities.OpportunityList = CurrentCompany.GetOpportunities(lSortCriteria, Nothing)
                                If Not lOpportunities Is Nothing Then

                                    If lOpportunities.Count > 0 Then
                                        CurrentOpportunity = lOpportunities(0)
                                    End If
                                End If


                            Case ACTData.ACTTableName.TBL_GROUP
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                Dim lOpportunites As Act.Framework.Opportunities.OpportunityList = CurrentGroup.GetOpportunities(lSortCriteria)
                                If Not lOpportunites Is Nothing Then

                                    If lOpportunites.Count > 0 Then
                                        CurrentOpportunity = lOpportunites(0)
                                    End If
                                End If

                            Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                'Do nothing

                            Case ACTData.ACTTableName.TBL_CUSTOM
                                Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME"), System.ComponentModel.ListSortDirection.Ascending)
                                Dim oSubEntity As CustomSubEntityGallanex = EntityRecord
                                Dim lOpportunites As Act.Framework.Opportunities.OpportunityList = oSubEntity.GetOpportunities(lSortCriteria)
                                If Not lOpportunites Is Nothing Then

                                    If lOpportunites.Count > 0 Then
                                        CurrentOpportunity = lOpportunites(0)
                                    End If
                                End If
                            Case ACTData.ACTTableName.TBL_ACTIVITY
                                'Not Used
                        End Select
                    End If
                    'do Opportunity Stuff
                    Dim oOpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, lstrAlias)

                    ' The opportunity descriptor is the mutable entity descriptor from the same
                    ' helper CalculateMathRow uses for result fields; values are formatted with
                    ' the shared rules.
                    If Not oOpportunityFieldDescriptor Is Nothing Then
                        If Not oOpportunityFieldDescriptor.GetValue(CurrentOpportunity) Is Nothing Then
                            If oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                                Or oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                Or oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                lstrValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(oOpportunityFieldDescriptor.GetValue(CurrentOpportunity).ToString)
                            ElseIf oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                    Or oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                    Or oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                    Or oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime Then
                                lstrValue = "#" + Convert.ToDateTime(oOpportunityFieldDescriptor.GetValue(CurrentOpportunity)).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "#"
                            ElseIf oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Then
                                lstrValue = oOpportunityFieldDescriptor.GetValue(CurrentOpportunity).ToString.ToLower
                            Else
                                lstrValue = ToCodeStringLiteral(oOpportunityFieldDescriptor.GetValue(CurrentOpportunity).ToString, lang)
                            End If
                        Else


                            Select Case oOpportunityFieldDescriptor.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime, Act.Framework.Database.FieldDataType.SmartDate
                                    lstrValue = conReplaceDate
                                Case Act.Framework.Database.FieldDataType.Short, Act.Framework.Database.FieldDataType.Decimal, Act.Framework.Database.FieldDataType.Number
                                    lstrValue = conReplaceNumber
                                Case Act.Framework.Database.FieldDataType.Boolean
                                    lstrValue = conReplaceBoolean
                                Case Else
                                    lstrValue = conReplaceText
                            End Select

                        End If
                        If lstrValue = Nothing Or lstrValue = String.Empty Then
                            If oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                                Or oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                Or oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                lstrValue = conReplaceNumber
                            ElseIf oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                    Or oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                    Or oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                    Or oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime Then
                                lstrValue = conReplaceDate
                            ElseIf oOpportunityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Then
                                lstrValue = conReplaceBoolean
                            Else
                                lstrValue = conReplaceText
                            End If
                        End If
                    ElseIf lstrAlias.ToUpper = "OpportunityID".ToUpper Then
                        lstrValue = CurrentOpportunity.ID.ToString

                    Else

                        Return String.Empty


                    End If
                    lStrReturnFormula = lStrReturnFormula.Replace("[" + lFieldFullAliasOnOne + "]", lstrValue)
                ElseIf lFieldTableNameOnly.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_PRODUCTS) Then

                    ' Product tokens use the framework's own OpportunityProductManager rather than
                    ' the ProductManager parameter, trying alias and then display name. There is
                    ' no ID fallback: an unknown product field ends the method with an empty
                    ' string.
                    Dim oProductFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Products.GetFieldDescriptorByAlias(lstrAlias, HostFramework.Products.OpportunityProductManager)
                    If oProductFieldDescriptor Is Nothing Then
                        oProductFieldDescriptor = Products.GetFieldDescriptorByDisplayName(lstrAlias, HostFramework.Products.OpportunityProductManager)

                    End If

                    If Not oProductFieldDescriptor Is Nothing Then
                        ' The date test in this branch lists Date, Time and SmartDate only, so a
                        ' DateAndTime product value is placed through the string-literal branch.
                        If Not oProductFieldDescriptor.GetValue(CurrentOpportunityProduct) Is Nothing Then
                            If oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                                Or oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                Or oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                lstrValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(oProductFieldDescriptor.GetValue(CurrentOpportunityProduct).ToString)
                            ElseIf oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                Or oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                Or oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate Then
                                lstrValue = "#" + Convert.ToDateTime(oProductFieldDescriptor.GetValue(CurrentOpportunityProduct)).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "#"
                            ElseIf oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Then
                                lstrValue = oProductFieldDescriptor.GetValue(CurrentOpportunityProduct).ToString.ToLower
                            Else
                                lstrValue = ToCodeStringLiteral(oProductFieldDescriptor.GetValue(CurrentOpportunityProduct).ToString, lang)
                            End If
                        Else

                            ' A Nothing product value gets the date constant for date and time
                            ' fields and 0 for every other type, text and boolean fields included.
                            Select Case oProductFieldDescriptor.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.Time, Act.Framework.Database.FieldDataType.Date, Act.Framework.Database.FieldDataType.DateAndTime, Act.Framework.Database.FieldDataType.SmartDate
                                    lstrValue = conReplaceDate
                                Case Else
                                    lstrValue = conReplaceNumber

                            End Select

                        End If
                    Else
                        Return String.Empty
                    End If
                    ' An empty value after number stripping gets the per-type constant, as in the
                    ' other branches.
                    If lstrValue = Nothing Or lstrValue = String.Empty Then
                        If oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                            Or oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                            Or oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                            lstrValue = conReplaceNumber
                        ElseIf oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                Or oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                Or oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                Or oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime Then
                            lstrValue = conReplaceDate
                        ElseIf oProductFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Boolean Then
                            lstrValue = conReplaceBoolean
                        Else
                            lstrValue = conReplaceText
                        End If
                    End If
                    lStrReturnFormula = lStrReturnFormula.Replace("[" + lFieldFullAliasOnOne + "]", lstrValue)
                ElseIf lFieldTableNameOnly.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY) Or lFieldTableNameOnly.ToString.StartsWith("TBL_ACTIVITY") Then

                    ' Activity tokens resolve only when the form is the activity edit form; any
                    ' other form, or none, ends the method with an empty string. Values come from
                    ' the form's in-memory Activity object, not from a stored record.
                    If TypeOf cForm Is frmSubEntityItemEditGallanexActivities Then

                        Select Case lstrAlias.ToUpper
                            Case "Duration".ToUpper
                                ' Duration is inserted through Replace as its text, without
                                ' quoting.
                                lStrReturnFormula = lStrReturnFormula.Replace("[" + lFieldFullAliasOnOne + "]", CType(cForm, frmSubEntityItemEditGallanexActivities).Activity.Duration)
                            Case "DurationValue".ToUpper
                                ' DurationValue is divided by the constant 36000000000 and written
                                ' with the invariant culture, so the code always sees a period as
                                ' decimal separator.
                                lStrReturnFormula = lStrReturnFormula.Replace("[" + lFieldFullAliasOnOne + "]", (CType(cForm, frmSubEntityItemEditGallanexActivities).Activity.DurationValue / 36000000000).ToString(System.Globalization.CultureInfo.InvariantCulture))
                            Case "Type".ToUpper
                                ' The type name is text, so FillCodeString places it either as a
                                ' string literal or, inside a quoted string already written in the
                                ' formula, as escaped text.
                                lStrReturnFormula = FillCodeString(lStrReturnFormula, "[" + lFieldFullAliasOnOne + "]", CType(cForm, frmSubEntityItemEditGallanexActivities).Activity.Type.Name.ToString, lang)
                            Case "Details".ToUpper
                                ' Details hold RTF; loading it into a temporary RichTextBox and
                                ' reading Text yields plain text, which is placed the same way as
                                ' the type name. Using disposes the control afterwards.
                                Using oRichTextBox As New System.Windows.Forms.RichTextBox
                                    oRichTextBox.Rtf = CType(cForm, frmSubEntityItemEditGallanexActivities).Activity.Details

                                    lStrReturnFormula = FillCodeString(lStrReturnFormula, "[" + lFieldFullAliasOnOne + "]", oRichTextBox.Text, lang)
                                End Using
                            ' Other activity fields are not supported and end the method with an
                            ' empty string.
                            Case Else
                                Return String.Empty
                        End Select


                    Else
                        Return String.Empty
                    End If
                Else
                    'Do Custom Entity Stuff
                    If EntityRecord Is Nothing Then
                        ' Custom entity tokens are the fallback for every table part not matched
                        ' above. With no record given but a manager present, a contact host takes
                        ' the first record whose Completed field equals False, sorted ascending by
                        ' Create Date, both fields found by name through the manager. Other hosts
                        ' derive nothing, and without a manager EntityRecord stays Nothing.
                        If Not EntityManager Is Nothing Then
                            Select Case HostTableName
                                Case ACTData.ACTTableName.TBL_CONTACT
                                    Dim lSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                    'Order By
                                    lSortCriteria(0) = New Act.Shared.Collections.SortCriteria(CustomSubEntity.GetFieldDescriptorByANYString("Create Date", EntityManager), System.ComponentModel.ListSortDirection.Ascending)
                                    'Where
                                    Dim lFilters(1) As Act.Framework.IFilterCriteria
                                    lFilters(0) = New Act.Framework.ComparisonFilterCriteria(CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManager), Act.Framework.ComparisonFilterCriteria.Operation.Equal, False)

                                    Dim rEntityRecords As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = EntityManager.GetCustomEntities(lSortCriteria, lFilters)
                                    If rEntityRecords.Count > 0 Then
                                        EntityRecord = rEntityRecords.Item(0)
                                    End If
                                Case ACTData.ACTTableName.TBL_COMPANY
                                Case ACTData.ACTTableName.TBL_GROUP
                                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                            End Select
                        End If
                    End If
                    Dim oCustomEntityFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
                    ' A descriptor is sought only for a non-empty, non-numeric alias and when a
                    ' manager exists, so numeric tokens such as the 0 in x[0] are never treated as
                    ' field names.
                    If Not lstrAlias = "" Then
                        If Not IsNumeric(lstrAlias) Then
                            If Not EntityManager Is Nothing Then
                                oCustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(lstrAlias, EntityManager)
                            End If
                        End If
                    End If

                    If oCustomEntityFieldDescriptor Is Nothing Then
                        ' Without a descriptor, a non-numeric token is replaced by lstrValue,
                        ' still empty here, so an unknown name drops out of the code. A numeric or
                        ' empty token is wrapped as <<<...>>> so the loop no longer sees its
                        ' brackets: x[0] becomes x<<<0>>> during the loop and x[0] again
                        ' afterwards.
                        If lFieldFullAliasOnOne <> "" And Not IsNumeric(lFieldFullAliasOnOne) Then
                            lStrReturnFormula = lStrReturnFormula.Replace("[" + lFieldFullAliasOnOne + "]", lstrValue)
                        Else
                            lStrReturnFormula = lStrReturnFormula.Replace("[" + lFieldFullAliasOnOne + "]", "<<<" + lFieldFullAliasOnOne + ">>>")
                        End If
                    Else
                        If Not oCustomEntityFieldDescriptor.GetValue(EntityRecord) Is Nothing Then
                            If oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                Or oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number Then
                                ' Decimal and Number custom values are formatted with the G
                                ' specifier under en-US, which gives a period as decimal separator
                                ' whatever the user's culture; 1234.5 stays 1234.5.
                                lstrValue = CType(oCustomEntityFieldDescriptor.GetValue(EntityRecord), Decimal).ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US"))


                            ElseIf oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                ' Short custom values go through StripNonNumeric like the standard
                                ' entities.
                                lstrValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(oCustomEntityFieldDescriptor.GetValue(EntityRecord).ToString)
                            ElseIf oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime _
                                    Or oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                    Or oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                    Or oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time Then
                                lstrValue = "#" + Convert.ToDateTime(oCustomEntityFieldDescriptor.GetValue(EntityRecord)).ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "#"
                            Else
                                ' Custom values of every remaining type, booleans included, are
                                ' placed as escaped string literals, since this branch has no
                                ' Boolean case.
                                lstrValue = ToCodeStringLiteral(oCustomEntityFieldDescriptor.GetValue(EntityRecord).ToString, lang)
                            End If
                        Else
                            ' Nothing values get 0, the date constant or an empty string literal,
                            ' chosen by field type.
                            If oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Number _
                                Or oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                                Or oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Short Then
                                lstrValue = conReplaceNumber
                            ElseIf oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.SmartDate _
                                    Or oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                                    Or oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                                    Or oCustomEntityFieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateAndTime Then
                                lstrValue = conReplaceDate
                            Else
                                lstrValue = conReplaceText
                            End If
                        End If

                        lStrReturnFormula = lStrReturnFormula.Replace("[" + lFieldFullAliasOnOne + "]", lstrValue)
                    End If
                End If

            Loop

            ' A doubled # appears when a formula already wraps a token in # signs, as in
            ' #[TBL_CONTACT.BIRTHDAY]#, and collapses to one, leaving a single date literal. The
            ' parked <<< and >>> markers then become [ and ] again.
            lStrReturnFormula = lStrReturnFormula.Replace("##", "#")
            lStrReturnFormula = lStrReturnFormula.Replace("<<<", "[")
            lStrReturnFormula = lStrReturnFormula.Replace(">>>", "]")

            ' The result is code text in the chosen language, ready for GetResults.
            Return lStrReturnFormula

        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Puts a text value in place of a placeholder as a value, never as code: inside a string literal that the
    ''' formula writes around the placeholder as that literal's escaped text, elsewhere as a string literal.
    ''' </summary>
    Private Shared Function FillCodeString(ByVal formula As String, ByVal placeholder As String, ByVal value As String, ByVal lang As String) As String
        Dim literal As String = ToCodeStringLiteral(value, lang)
        ' The literal's delimiters are stripped to get text for use inside an existing string: a
        ' plain literal loses one quote at each end, a parenthesized VB literal loses the
        ' parenthesis and quote at each end. For a VB value a, typographic quote, b the literal is
        ' ("a" & ChrW(8220) & "b") and the text a" & ChrW(8220) & "b, which inside the formula's
        ' own quotes forms a valid concatenation.
        Dim text As String = If(literal.StartsWith("("), literal.Substring(2, literal.Length - 4), literal.Substring(1, literal.Length - 2))
        Dim filled As New System.Text.StringBuilder
        Dim inText As Boolean = False
        Dim i As Integer = 0
        ' Scans the formula once, tracking whether position i lies inside a string literal of the
        ' formula. A placeholder outside such a literal gets the full literal, one inside gets the
        ' escaped text. With placeholder [X], value Call and formula "T: [X]" & [X], the result is
        ' "T: Call" & "Call".
        Do While i < formula.Length
            If String.CompareOrdinal(formula, i, placeholder, 0, placeholder.Length) = 0 Then
                filled.Append(If(inText, text, literal))
                i += placeholder.Length
            Else
                ' In C#, a backslash inside a literal is copied together with the character after
                ' it, so an escaped quote does not end the string. In VB a doubled quote toggles
                ' the state twice and so leaves it unchanged.
                If lang = "C#" AndAlso inText AndAlso formula(i) = "\"c AndAlso i + 1 < formula.Length Then
                    filled.Append(formula(i))
                    i += 1
                ElseIf formula(i) = """"c OrElse (lang <> "C#" AndAlso (formula(i) = ChrW(&H201C) OrElse formula(i) = ChrW(&H201D) OrElse formula(i) = ChrW(&HFF02))) Then
                    inText = Not inText
                End If
                filled.Append(formula(i))
                i += 1
            End If
        Loop
        Return filled.ToString
    End Function

    Private Shared Function ToCodeStringLiteral(ByVal value As String, ByVal lang As String) As String
        Dim sb As New System.Text.StringBuilder()
        If lang = "C#" Then
            sb.Append(""""c)
            For Each ch As Char In value
                If ch = "\"c Then
                    sb.Append("\\")
                ElseIf ch = """"c Then
                    sb.Append("\""")
                ElseIf Char.IsControl(ch) OrElse ch = ChrW(&H2028) OrElse ch = ChrW(&H2029) Then
                    sb.Append("\u").Append(AscW(ch).ToString("x4"))
                Else
                    sb.Append(ch)
                End If
            Next
            sb.Append(""""c)
            Return sb.ToString
        End If
        ' VB literals double each straight quote, so a"b becomes "a""b". Typographic and
        ' full-width quotes cannot be doubled that way, so the literal is split around each one
        ' and joined with ChrW of its code, and blnSplit records that this happened.
        Dim blnSplit As Boolean = False
        sb.Append(""""c)
        For Each ch As Char In value
            If ch = """"c Then
                sb.Append("""""")
            ElseIf ch = ChrW(&H201C) OrElse ch = ChrW(&H201D) OrElse ch = ChrW(&HFF02) Then
                sb.Append(""" & ChrW(").Append(AscW(ch)).Append(") & """)
                blnSplit = True
            Else
                sb.Append(ch)
            End If
        Next
        sb.Append(""""c)
        If blnSplit Then
            ' A split literal is wrapped in parentheses so it stays one operand inside a larger
            ' expression; FillCodeString relies on this leading parenthesis to know how many
            ' delimiter characters to strip.
            Return "(" + sb.ToString + ")"
        End If
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Compiles and runs the expression and returns its value. The VB path hands the form and
    ''' entity record to CompilerDynamicVB. The C# path chooses what CompilerDynamicCSharp receives
    ''' by form type: a custom entity edit form gets its entity manager, a product edit form passes
    ''' the form's product item, the run-all form passes neither form nor manager, and no form at
    ''' all derives a manager from the entity record. Any other form type runs nothing and returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetResults(ByVal HostApplication As Object,
   ByVal HostFramework As Act.Framework.ActFramework,
   ByVal cRow As DataRow,
   ByVal txtexpression As String,
   ByVal dataEntryForm As Windows.Forms.Form,
    ByVal entityRecord As Object,
   ByVal productRecord As Object,
    ByVal preferences As Preferences_Impact) As Object

        Try
            Dim lstrValue As Object = Nothing
            If preferences.GetValue("MathFormula.Language") = "C#" Then
                Dim OneString As String = ""
                Dim ent As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
                Dim customEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity) = Nothing
                Dim customProductEntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct) = Nothing

                If Not dataEntryForm Is Nothing Then

                    If TypeOf dataEntryForm Is frmSubEntityItemEditGallanex Then
                        ' The manager's entity name is upper-cased and its CUSTOM prefix with
                        ' trailing space removed before the descriptor lookup; a name Custom
                        ' Projects is looked up as PROJECTS.
                        OneString = CType(dataEntryForm, frmSubEntityItemEditGallanex).GetEntityManager.ManagedEntity.Name
                        ent = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, OneString.ToUpper.Replace("CUSTOM ", ""))
                        If Not ent Is Nothing Then
                            customEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(ent)
                        End If

                        ' If the form's entity name yields no descriptor, the record's own
                        ' EntityName is tried the same way, and that second result goes to
                        ' GetSubEntityManager without a Nothing check.
                        If customEntityManager Is Nothing Then
                            If Not entityRecord Is Nothing Then
                                ent = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CType(entityRecord, Act.Framework.MutableEntities.MutableEntity).EntityName.ToUpper.Replace("CUSTOM ", ""))
                                customEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(ent)
                            End If
                        End If
                        Dim cc As New Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                        lstrValue = cc.CompileAndRunCode("C#", txtexpression, dataEntryForm, entityRecord, customEntityManager)
                    ElseIf TypeOf dataEntryForm Is frmSubEntityItemEditGallanexProducts Then
                        ' The product item from the form replaces the productRecord argument, and
                        ' the manager passed to the compiler is Nothing.
                        productRecord = CType(dataEntryForm, frmSubEntityItemEditGallanexProducts).GetEntityItem

                        customProductEntityManager = Nothing

                        Dim cc As New Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                        lstrValue = cc.CompileAndRunCode("C#", txtexpression, dataEntryForm, productRecord, customProductEntityManager)

                    ElseIf TypeOf dataEntryForm Is frmRunAllMathFunctions Then
                        customProductEntityManager = HostFramework.Products.OpportunityProductManager

                        Dim cc As New Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                        ' The call passes Nothing for both the form and the manager, so the code
                        ' runs with only productRecord as context.
                        lstrValue = cc.CompileAndRunCode("C#", txtexpression, Nothing, productRecord, Nothing)
                    End If

                Else
                    ' Without a form, the record's EntityName is used unchanged, without the
                    ' prefix stripping applied above, and a manager is created only when a
                    ' descriptor is found.
                    Dim cc As New Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)

                    If Not entityRecord Is Nothing Then
                        ent = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CType(entityRecord, Act.Framework.MutableEntities.MutableEntity).EntityName)
                        If Not ent Is Nothing Then
                            customEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(ent)
                        End If

                    End If
                    lstrValue = cc.CompileAndRunCode("C#", txtexpression, Nothing, entityRecord, customEntityManager)

                End If




            Else
                ' VB formulas go to CompilerDynamicVB with the form and entity record but no
                ' manager; productRecord is not passed on this path.
                Dim cc As New Utilities.CompilerDynamicVB(HostApplication, HostFramework, Nothing)
                lstrValue = cc.CompileAndRunCode("VB", txtexpression, dataEntryForm, entityRecord)

            End If

            Return lstrValue
        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' Recolors the field controls of the current detail view. The Act interface name of the view
    ''' picks the detail view control to search, and each of its top-level controls is handed to
    ''' AddBackgroundColor, which walks the control tree. Other view names, or a view control that
    ''' cannot be found, change nothing.
    ''' </summary>
    Public Shared Sub ColorizeFields(ByVal HostApplication As Object, _
                                  ByVal HostFramework As Act.Framework.ActFramework, _
                                  ByVal oDSMathFunctions As DataSet, _
                                 ByVal ColorFormula As Color, _
                                  ByVal ColorResult As Color, _
                                  ByVal CurrentViewName As String)

        Try
            Select Case CurrentViewName
                Case "Act.UI.IContactDetailView"
                    Dim uiControlContact As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("ContactDetailView", HostApplication)
                    Dim uiControl As System.Windows.Forms.Control
                    If Not uiControlContact Is Nothing Then
                        For Each uiControl In uiControlContact.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, uiControl, ColorFormula, ColorResult)
                        Next
                    End If

                Case "Act.UI.ICompanyDetailView"
                    Dim uiControlContact As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("CompanyDetailView", HostApplication)
                    Dim uiControl As System.Windows.Forms.Control
                    If Not uiControlContact Is Nothing Then
                        For Each uiControl In uiControlContact.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, uiControl, ColorFormula, ColorResult)
                        Next
                    End If
                Case "Act.UI.IGroupDetailView"
                    Dim uiControlContact As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("GroupDetailView", HostApplication)
                    Dim uiControl As System.Windows.Forms.Control
                    If Not uiControlContact Is Nothing Then
                        For Each uiControl In uiControlContact.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, uiControl, ColorFormula, ColorResult)
                        Next
                    End If
                Case "Act.UI.IOpportunityDetailView"
                    Dim uiControlContact As System.Windows.Forms.Control = ACTAPPFunctions.FindControl("OpportunityDetailView", HostApplication)
                    Dim uiControl As System.Windows.Forms.Control
                    If Not uiControlContact Is Nothing Then
                        For Each uiControl In uiControlContact.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, uiControl, ColorFormula, ColorResult)
                        Next
                    End If
            End Select


        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Walks the child controls of uiControl depth first. A child counts as a field control when it
    ''' exposes a non-Nothing MutableEntityFieldDescriptor or FieldDescriptor property. Its display
    ''' name is classified by the Get...FieldCalculationType method for the view, and the child is
    ''' colored ColorFormula for code 0 or ColorResult for code 1. Returns True when the walk
    ''' completes; exceptions are rethrown.
    ''' </summary>
    Public Shared Function AddBackgroundColor(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal CurrentViewName As String, ByVal oDSMathFunctions As DataSet, ByVal uiControl As System.Windows.Forms.Control, ByVal ColorFormula As Color, ByVal ColorResult As Color) As Boolean
        Try

            For Each uiChild As System.Windows.Forms.Control In uiControl.Controls
                Dim blnMatch As Boolean = False
                Dim strFieldName As String = String.Empty

                Try

                    ' TypeDescriptor checks for the property before the late-bound read, so
                    ' controls without it are passed over without an exception. FieldDescriptor is
                    ' checked second, so its display name wins when both exist. Errors in these
                    ' reads are swallowed, keeping whatever was found before the error.
                    If System.ComponentModel.TypeDescriptor.GetProperties(uiChild).Item("MutableEntityFieldDescriptor") IsNot Nothing Then
                        If CObj(uiChild).MutableEntityFieldDescriptor IsNot Nothing Then
                            blnMatch = True
                            strFieldName = CObj(uiChild).MutableEntityFieldDescriptor.DisplayName
                        End If


                    End If
                    If System.ComponentModel.TypeDescriptor.GetProperties(uiChild).Item("FieldDescriptor") IsNot Nothing Then
                        If Not CObj(uiChild).FieldDescriptor Is Nothing Then
                            blnMatch = True
                            strFieldName = CObj(uiChild).FieldDescriptor.DisplayName
                        End If


                    End If

                Catch ex As Exception
                    Dim lstrError As String = ""
                End Try

                If blnMatch Then
                    ' Starts at 5, a code none of the cases below handles, so a view name outside
                    ' the four detail views leaves the control uncolored.
                    Dim lintFieldCalculationType As Integer = 5
                    Select Case CurrentViewName
                        Case "Act.UI.IContactDetailView"
                            lintFieldCalculationType = GetContactFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, strFieldName)
                        Case "Act.UI.ICompanyDetailView"
                            lintFieldCalculationType = GetCompanyFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, strFieldName)
                        Case "Act.UI.IGroupDetailView"
                            lintFieldCalculationType = GetGroupFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, strFieldName)
                        Case "Act.UI.IOpportunityDetailView"
                            lintFieldCalculationType = GetOpportunityFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, strFieldName)
                    End Select
                    ' The color is set inside the loop over the field control's own children, so
                    ' it is applied only when that control has at least one child control.
                    For Each ctrl As System.Windows.Forms.Control In uiChild.Controls

                        Select Case lintFieldCalculationType
                            Case 0
                                ' Comparing a Color to Nothing compares it with the default Color,
                                ' so an unset ColorFormula leaves BackColor as it was.
                                If Not ColorFormula = Nothing Then
                                    uiChild.BackColor = ColorFormula
                                End If


                            Case 1
                                If Not ColorResult = Nothing Then
                                    uiChild.BackColor = ColorResult
                                End If
                            ' -1, meaning no row uses the field, and the inactive codes -9 and -8
                            ' leave the color untouched.
                            Case -1
                        End Select
                        If uiChild.HasChildren Then
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, uiChild, ColorFormula, ColorResult)
                        End If
                    Next
                End If
                ' Every child that has children is descended into, matched or not, so field
                ' controls nested inside panels are reached.
                If uiChild.HasChildren Then
                    AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, uiChild, ColorFormula, ColorResult)

                End If
            Next
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Classifies a contact field by how active formula rows use it: 1 when a Formula contains a
    ''' dot followed by the field's alias, display name or column name, 0 when a ResultField
    ''' contains that name in brackets, -1 when no row mentions it. Rows are read in table order and
    ''' each matching test overwrites the code, so the last match wins, and within one row a result
    ''' match beats a formula match. Inactive rows only set -9 or -8, and only while the code is
    ''' still -1.
    ''' </summary>
    Public Shared Function GetContactFieldCalculationType(ByVal HostApplication As Object, _
                                                    ByVal HostFramework As Act.Framework.ActFramework, _
                                                    ByVal oDSMathFunctions As DataSet, _
                                                    ByVal sFieldName As String) As Integer


        Try

            Dim MutableEntityFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sFieldName, HostFramework)

            If Not MutableEntityFieldDescriptor Is Nothing Then

                Dim oRow As DataRow
                Dim llngReturnCalculationType As Integer = -1
                For Each oRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(oRow("Active")) Then
                        ' Comparing a String to Nothing is true for null and empty alike, so
                        ' fields without an alias are tested by display name and column name only;
                        ' an empty alias would otherwise turn the test into a bare dot that
                        ' matches any formula containing one.
                        If MutableEntityFieldDescriptor.Alias = Nothing Then

                            ' Formula tokens look like [TABLE.NAME], so the name is searched after
                            ' a dot, in upper case; for the field AGE and the formula
                            ' [TBL_CONTACT.AGE] * 2, IndexOf finds .AGE and the code becomes 1.
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If
                            ' Result fields are stored as a bracketed name, so the name is
                            ' searched with brackets; a ResultField of [AGE] sets 0, which holds
                            ' unless a later row matches again.
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                        Else
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.Alias.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.Alias.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If

                        End If


                    Else

                        ' For inactive rows only the display name is tested, and only while
                        ' nothing has matched yet: -9 for a formula mention, -8 for a result
                        ' mention, the latter checked second. Once set, later inactive rows cannot
                        ' change it, but a later active row can still overwrite it with 1 or 0;
                        ' rows inactive-result then active-formula give -8 and then 1.
                        If llngReturnCalculationType = -1 Then
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = -9
                            End If

                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = -8
                            End If
                        End If
                    End If
                Next
                ' The code after the last row is the answer; a table with no rows returns -1.
                Return llngReturnCalculationType
            Else
                Return -1
            End If
        Catch ex As Exception
            ' Failures such as a missing Formula or Active column, or DBNull in Active, land here
            ' and classify the field as unused.
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' The same classification for company fields, using the company ByANY descriptor; the codes
    ''' and their precedence match the contact version.
    ''' </summary>
    Public Shared Function GetCompanyFieldCalculationType(ByVal HostApplication As Object, _
                                                    ByVal HostFramework As Act.Framework.ActFramework, _
                                                    ByVal oDSMathFunctions As DataSet, _
                                                    ByVal sFieldName As String) As Integer


        Try

            Dim MutableEntityFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(sFieldName, HostFramework)
            If Not MutableEntityFieldDescriptor Is Nothing Then

                Dim oRow As DataRow
                Dim llngReturnCalculationType As Integer = -1
                For Each oRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(oRow("Active")) Then
                        ' Alias, display name and column name are each searched as .NAME in
                        ' formulas and [NAME] in results; a field with alias REVENUE that appears
                        ' only as [REVENUE] in a ResultField returns 0.
                        If MutableEntityFieldDescriptor.Alias = Nothing Then

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                        Else
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.Alias.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.Alias.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                        End If

                    Else


                        If llngReturnCalculationType = -1 Then
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = -9
                            End If

                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = -8
                            End If
                        End If
                    End If
                Next
                Return llngReturnCalculationType
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' The group version of the classification, with group descriptors; its codes feed
    ''' AddBackgroundColor for the group detail view.
    ''' </summary>
    Public Shared Function GetGroupFieldCalculationType(ByVal HostApplication As Object, _
                                                        ByVal HostFramework As Act.Framework.ActFramework, _
                                                        ByVal oDSMathFunctions As DataSet, _
                                                        ByVal sFieldName As String) As Integer


        Try

            Dim MutableEntityFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(sFieldName, HostFramework)
            If Not MutableEntityFieldDescriptor Is Nothing Then

                Dim oRow As DataRow
                Dim llngReturnCalculationType As Integer = -1
                For Each oRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(oRow("Active")) Then
                        ' ColumnName is tested in both branches, so a formula written with the
                        ' database column name rather than the alias is still recognized.
                        If MutableEntityFieldDescriptor.Alias = Nothing Then

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                        Else
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.Alias.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.Alias.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                        End If

                    Else

                        If llngReturnCalculationType = -1 Then
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = -9
                            End If

                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = -8
                            End If
                        End If
                    End If
                Next
                Return llngReturnCalculationType
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' The opportunity version; the descriptor comes from the mutable lookup used elsewhere for
    ''' opportunity fields, and the codes and precedence are the same as for contacts.
    ''' </summary>
    Public Shared Function GetOpportunityFieldCalculationType( _
                                                  ByVal HostApplication As Object, _
                                                  ByVal HostFramework As Act.Framework.ActFramework, _
                                                  ByVal oDSMathFunctions As DataSet, _
                                                  ByVal sFieldName As String) As Integer


        Try

            Dim MutableEntityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldName)
            If Not MutableEntityFieldDescriptor Is Nothing Then

                Dim oRow As DataRow
                Dim llngReturnCalculationType As Integer = -1
                For Each oRow In oDSMathFunctions.Tables(0).Rows

                    If Convert.ToBoolean(oRow("Active")) Then
                        ' An opportunity field without an alias is matched by display name and
                        ' column name only; a formula [TBL_OPPORTUNITY.TOTAL] * 0.1 classifies a
                        ' field whose display name is Total as 1.
                        If MutableEntityFieldDescriptor.Alias = Nothing Then


                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If

                        Else
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.Alias.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = 1
                            End If

                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.Alias.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.ColumnName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = 0
                            End If
                        End If

                    Else

                        If llngReturnCalculationType = -1 Then
                            If Not oRow("Formula").ToString.ToUpper.IndexOf("." + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim) = -1 Then
                                llngReturnCalculationType = -9
                            End If

                            If Not oRow("ResultField").ToString.ToUpper.IndexOf("[" + MutableEntityFieldDescriptor.DisplayName.ToUpper.Trim + "]") = -1 Then
                                llngReturnCalculationType = -8
                            End If
                        End If
                    End If
                Next
                Return llngReturnCalculationType
            Else
                Return -1
            End If
        Catch ex As Exception
            ' As in the other versions, any exception, such as one raised by a descriptor whose
            ' DisplayName is Nothing, yields -1.
            Return -1
        End Try

    End Function


End Class
