Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Activities
Imports Act.Framework.Database
Imports Act.Shared
Imports Act.Shared.Collections
Imports Gallanex.Common.Toolkit
Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Every member is Shared, and the only class-level values are constants. All records, managers and
''' forms arrive as parameters, so nothing carries over from one call to the next.
''' </summary>
Public Class Math

    ''' <summary>
    ''' Text put in place of an empty or missing numeric field by GetExpression, so the expression
    ''' keeps a numeric operand where the field reference stood.
    ''' </summary>
    Private Const conReplaceNumber As String = "0"
    ''' <summary>
    ''' Date literal put in place of an empty date field. It already carries its # marks, so
    ''' GetExpression inserts it without wrapping it again.
    ''' </summary>
    Private Const conReplaceDate As String = "#12:00:00 AM#"
    ''' <summary>
    ''' Substituted for an empty boolean field. A boolean field that has a value is lower-cased by
    ''' GetExpression instead.
    ''' </summary>
    Private Const conReplaceBoolean As String = "False"
    ''' <summary>
    ''' In VB source this is two double-quote characters, an empty quoted string literal, and it is
    ''' substituted for an empty text field so that string operations in the expression still
    ''' receive a string.
    ''' </summary>
    Private Const conReplaceText As String = """"""

#Region "Calculate Math Functions"

    ''' <summary>
    ''' Runs every row whose ActiveFieldChanged flag is True, in OrderID order, against the supplied
    ''' record, whatever field changed. The first row that throws stops the loop, so later rows do
    ''' not run. The function has no declared return type and always returns Nothing, so callers
    ''' depend only on its effects on the records.
    ''' </summary>
    Shared Function CalculateValueChanged(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal EntityRecord As CustomEntity, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct), ByVal CurrentContact As Act.Framework.Contacts.Contact, ByVal CurrentCompany As Act.Framework.Companies.Company, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal CurrentOpportunityProduct As OpportunityProduct, ByVal HostTableName As ACTData.ACTTableName, ByVal cForm As Form)

        Dim strFormulaName As String = String.Empty

        Try
            'if we are here then the form is open

            'create a copy of the dataset with 0 rows to preserve the data of the original dataset
            'beware that in doing I lost the proper order of the rows, so I added a where clause with an order by clause in the Select command below
            Dim dsReduced As Object = New DataSet
            dsReduced.Tables.Add(oDSMathFunctions.Tables(0).Clone)
            ' Select with an empty filter returns every row, and the sort argument OrderID sets
            ' the run order. A row that reads a field written by another row must therefore carry
            ' a higher OrderID to see the new value, because each write lands on the shared record
            ' before the next row is expanded.
            Dim afilteredDataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
            For i As Integer = 0 To afilteredDataRow.Length - 1
                Dim currentFunctionRow = afilteredDataRow(i)
                ' Holds the name of the row being processed; it is refreshed before the flag
                ' check, so it can name a row that is then skipped.
                strFormulaName = currentFunctionRow.Item("Name")

                'Check if the row is marked as active
                If currentFunctionRow.Item("ActiveFieldChanged") = True Then

                    'call the function that actually performs the calculation.
                    CalculateMathRow(HostApplication, HostFramework, currentFunctionRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)

                End If

            Next

        Catch ex As Exception
            ' Rethrows to the caller, so one failing row aborts the remaining rows of this pass.
            Throw ex
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Recalculates only the rows whose formula mentions the field that changed. fieldDescriptor is
    ''' late bound: it may expose Alias, DisplayName, both or neither, and it must also be castable
    ''' to MemberDescriptor for the full-name check below. The result is always Nothing; callers
    ''' depend only on its effects on the records.
    ''' </summary>
    Shared Function CalculateValueChanged(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal EntityRecord As CustomEntity, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct), ByVal CurrentContact As Contact, ByVal CurrentCompany As Company, ByVal CurrentGroup As Group, ByVal CurrentOpportunity As Opportunity, ByVal CurrentOpportunityProduct As OpportunityProduct, fieldDescriptor As Object, ByVal HostTableName As ACTData.ACTTableName, ByVal cForm As Form)

        Dim strFormulaName As String = String.Empty

        Try
            'if we are here then the form is open

            If HostTableName = ACTData.ACTTableName.TBL_CUSTOM And EntityRecord Is Nothing Then Exit Function

            ' With no descriptor there is no name to match formulas against, so the function
            ' returns Nothing and no row runs.
            If fieldDescriptor Is Nothing Then Exit Function

            ' Both names stay Nothing unless the late-bound reads below succeed, and Nothing later
            ' decides which filter form is used.
            Dim fieldAlias As String = Nothing
            Dim fieldDisplayName As String = Nothing

            'fun little trick to find out if a property exists in a PropertyInfo Object
            'if it does not the program will error out

            Try
                ' Late-bound read. An object without an Alias member throws, the exception is
                ' swallowed, and fieldAlias stays Nothing.
                fieldAlias = CType(fieldDescriptor.Alias, String)
            Catch ex As Exception
            End Try

            Try
                ' Same probe for DisplayName. The two reads are independent, so an object may
                ' supply one name and not the other.
                fieldDisplayName = CType(fieldDescriptor.DisplayName, String)
            Catch ex As Exception
            End Try

            ' The full-name contact field is matched under the name CONTACT.CONTACT for both alias
            ' and display name. The CType throws if fieldDescriptor is not a MemberDescriptor, and
            ' that exception leaves through the outer rethrow.
            If CType(fieldDescriptor, MemberDescriptor).Name = "TBL_CONTACT.FULLNAME" Then
                fieldAlias = "CONTACT.CONTACT"
                fieldDisplayName = "CONTACT.CONTACT"
            End If

            'create a copy of the dataset with 0 rows to preserve the data of the original dataset
            'beware that in doing I lost the proper order of the rows, so I added a where clause with an order by clause in the Select command below
            Dim dsReduced As Object = New DataSet
            dsReduced.Tables.Add(oDSMathFunctions.Tables(0).Clone)
            Dim afilteredDataRow As DataRow() = Nothing
            ' With both names known, a row is kept if its formula contains either one.
            ' EscapeLikeValue doubles single quotes and brackets the wildcard characters, so a
            ' name such as O'Neil or 50% Rate is matched literally rather than ending the filter
            ' string or acting as a wildcard.
            If fieldDisplayName IsNot Nothing And fieldAlias IsNot Nothing Then 'we are looking for both
                ' This filter reads Alias and DisplayName from the descriptor again through late
                ' binding rather than from the locals. The result is sorted by OrderID so related
                ' rows keep their order.
                afilteredDataRow = oDSMathFunctions.Tables(0).Select("(Formula LIKE '%" + EscapeLikeValue(fieldDescriptor.alias) + "%')  OR (Formula LIKE '%" + EscapeLikeValue(fieldDescriptor.DisplayName) + "%')", "OrderID")

            ElseIf fieldAlias IsNot Nothing Then 'we are looking only for alias
                ' Only an alias is available, so the formula must contain that alias somewhere, in
                ' any position.
                afilteredDataRow = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" & EscapeLikeValue(fieldAlias) & "%'", "OrderID")

            ElseIf fieldDisplayName IsNot Nothing Then 'we are looking only for DisplayName
                ' Only a display name is available, so it alone decides which rows pass the
                ' filter.
                afilteredDataRow = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" & EscapeLikeValue(fieldDisplayName) & "%'", "OrderID")

            Else 'if both are empty, just give me everything
                ' With neither name, every row passes the filter. The Contains test in the loop
                ' then rejects each row, because both of its tests require a non-Nothing name, so
                ' nothing runs.
                afilteredDataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
            End If

            Dim findFunctionID As String = String.Empty
            Dim findResultFieldList As String = String.Empty
            Dim findOverRideFieldList As String = String.Empty

            ' The loop walks the filtered rows in OrderID order, and a row that throws ends the
            ' loop through the rethrow.
            For i As Integer = 0 To afilteredDataRow.Length - 1
                Dim currentFunctionRow = afilteredDataRow(i)
                strFormulaName = currentFunctionRow.Item("Name")
                'Check if the row is marked as active
                If currentFunctionRow.Item("ActiveFieldChanged") = True Then
                    ' DataTable LIKE filters ignore case by default, and this test repeats the
                    ' match with ToUpper on both sides before a row may run. Both tests are plain
                    ' substring searches, so the alias Amount also matches a formula containing
                    ' [Opportunity.TotalAmount] and recalculates that row.
                    If (fieldAlias IsNot Nothing AndAlso currentFunctionRow.Item("Formula").ToString.ToUpper.Contains(fieldAlias.ToUpper) = True) Or (fieldDisplayName IsNot Nothing AndAlso currentFunctionRow.Item("Formula").ToString.ToUpper.Contains(fieldDisplayName.ToUpper) = True) Then

                        'call the function that actually performs the calculation.
                        CalculateMathRow(HostApplication, HostFramework, currentFunctionRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)

                    End If
                End If

            Next

        Catch ex As Exception
            ' Rethrows, so a row failing part way leaves earlier rows' writes in place and later
            ' rows unrun.
            Throw ex
        End Try

        ' Always Nothing; the work is done through the records passed in.
        Return Nothing

    End Function

    ''' <summary>
    ''' Contact shortcut into the full navigation overload. It sets only the contact, passes the
    ''' text Contact as the table-name argument and TBL_CONTACT as the host table.
    ''' </summary>
    Shared Function CalculateOnNavigation(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal CurrentContact As Act.Framework.Contacts.Contact, cForm As Form) As Object

        ' Every other record argument is Nothing. When a formula names a company or an
        ' opportunity, GetExpression reaches it from this contact, through CompanyID or through
        ' the contact's opportunities; a group reference finds no route from a contact.
        Return CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, CurrentContact, Nothing, Nothing, Nothing, Nothing, Nothing, "Contact", ACTData.ACTTableName.TBL_CONTACT, cForm)

    End Function

    ''' <summary>
    ''' Company shortcut: only the company is set, and TBL_COMPANY becomes the host table for
    ''' overrides, lookups and writes.
    ''' </summary>
    Shared Function CalculateOnNavigation(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal CurrentCompany As Act.Framework.Companies.Company, cForm As Form) As Object

        ' From a company host, GetExpression can reach linked contacts and the company's
        ' opportunities, but no group.
        Return CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, CurrentCompany, Nothing, Nothing, Nothing, Nothing, "Company", ACTData.ACTTableName.TBL_COMPANY, cForm)

    End Function

    ''' <summary>
    ''' Group shortcut: only the group is set, and TBL_GROUP is the host table.
    ''' </summary>
    Shared Function CalculateOnNavigation(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal CurrentGroup As Act.Framework.Groups.Group, cForm As Form) As Object

        ' From a group host, GetExpression can reach the group's contacts and opportunities, but
        ' no company.
        Return CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, Nothing, CurrentGroup, Nothing, Nothing, Nothing, "Group", ACTData.ACTTableName.TBL_GROUP, cForm)

    End Function

    ''' <summary>
    ''' Opportunity shortcut: only the opportunity is set, and TBL_OPPORTUNITY is the host table.
    ''' </summary>
    Shared Function CalculateOnNavigation(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal CurrentOpportunity As Opportunity, cForm As Form) As Object

        ' From an opportunity host, GetExpression can reach the opportunity's contacts, companies
        ' and groups.
        Return CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, Nothing, Nothing, CurrentOpportunity, Nothing, Nothing, "Opportunity", ACTData.ACTTableName.TBL_OPPORTUNITY, cForm)

    End Function

    ''' <summary>
    ''' Full navigation pass. It runs the rows flagged ActiveFormOpen, the same flag used by
    ''' CalcuateOnFormOpen, so moving to a record runs the same set of rows as opening its form. No
    ''' product manager is passed on, and the strFieldName and strTableName arguments do not affect
    ''' which rows run.
    ''' </summary>
    Shared Function CalculateOnNavigation(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal EntityRecord As CustomEntity, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal CurrentContact As Act.Framework.Contacts.Contact, ByVal CurrentCompany As Act.Framework.Companies.Company, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal CurrentOpportunityProduct As Act.Framework.Opportunities.OpportunityProduct, ByVal strFieldName As String, ByVal strTableName As String, ByVal HostTableName As ACTData.ACTTableName, cForm As Form)

        Dim strFormulaName As String = String.Empty

        Try
            'if we are here then the form is open

            'create a copy of the dataset with 0 rows to preserve the data of the original dataset
            'beware that in doing I lost the proper order of the rows, so I added a where clause with an order by clause in the Select command below
            Dim dsReduced As Object = New DataSet
            dsReduced.Tables.Add(oDSMathFunctions.Tables(0).Clone)
            ' All rows, ordered by OrderID. The flag is tested per row inside the loop rather than
            ' in the filter.
            Dim afilteredDataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")

            For i As Integer = 0 To afilteredDataRow.Length - 1
                Dim currentFunctionRow = afilteredDataRow(i)
                ' Rows without ActiveFormOpen set to True are skipped entirely, and their names
                ' are not recorded.
                If currentFunctionRow.Item("ActiveFormOpen") = True Then 'check if active
                    strFormulaName = currentFunctionRow.Item("Name")
                    ' The product manager argument is Nothing on this path, so a product-table
                    ' host would skip its override lookup.
                    CalculateMathRow(HostApplication, HostFramework, currentFunctionRow, EntityRecord, EntityManager, Nothing, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)
                End If

            Next

        Catch ex As Exception
            Throw ex
        End Try

        ' Always Nothing; results are written into the records, not returned.
        Return Nothing

    End Function

    ''' <summary>
    ''' Takes the same inputs as the other entry points plus preferences, but runs no rows and
    ''' returns Nothing at once. Rows flagged ActiveFormClose are run by CalcuateOnFormClose.
    ''' </summary>
    Shared Function CalculateOnClosing(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal EntityRecord As CustomEntity, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal CurrentContact As Contact, ByVal CurrentCompany As Company, ByVal CurrentGroup As Group, ByVal CurrentOpportunity As Opportunity, ByVal CurrentOpportunityProduct As OpportunityProduct, ByVal strFieldName As String, ByVal strTableName As String, ByVal HostTableName As ACTData.ACTTableName, cForm As Form, Preferences As Preferences_Impact)

        Return Nothing

    End Function

    ''' <summary>
    ''' Runs every ActiveFormOpen row in OrderID order against the record shown on the form. Unlike
    ''' the navigation overload, it passes the product manager through, so product overrides and
    ''' result lookups can use it.
    ''' </summary>
    Shared Function CalcuateOnFormOpen(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal EntityRecord As CustomEntity, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct), ByVal CurrentContact As Contact, ByVal CurrentCompany As Company, ByVal CurrentGroup As Group, ByVal CurrentOpportunity As Opportunity, ByVal CurrentOpportunityProduct As OpportunityProduct, ByVal HostTableName As ACTData.ACTTableName, ByVal cForm As Form)

        'this event is called when a field is added to a layout
        'at this point not all controls are valid, I assume because the form has not completed loading
        'so I only perform calculations that have to do with 'FormOpen'. 

        Dim strFormulaName As String = String.Empty

        Try
            'if we are here then the form is open

            'create a copy of the dataset with 0 rows to preserve the data of the original dataset
            'beware that in doing I lost the proper order of the rows, so I added a where clause with an order by clause in the Select command below
            Dim dsReduced As Object = New DataSet
            dsReduced.Tables.Add(oDSMathFunctions.Tables(0).Clone)
            ' Every row, sorted by OrderID, so rows that depend on earlier results run after them.
            Dim afilteredDataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")

            For i As Integer = 0 To afilteredDataRow.Length - 1
                Dim currentFunctionRow = afilteredDataRow(i)
                ' Only rows flagged for form open run. The flag is compared with True through late
                ' binding on the row item.
                If currentFunctionRow.Item("ActiveFormOpen") = True Then 'check if active
                    strFormulaName = currentFunctionRow.Item("Name")
                    ' The form itself is passed on, so GetResults can pick its form-specific
                    ' compile path.
                    CalculateMathRow(HostApplication, HostFramework, currentFunctionRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)
                End If

            Next

        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Runs every row flagged ActiveFormClose, in OrderID order, against the record on the closing
    ''' form. The first failure is rethrown and stops the rest.
    ''' </summary>
    Shared Function CalcuateOnFormClose(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal EntityRecord As CustomEntity, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct), ByVal CurrentContact As Contact, ByVal CurrentCompany As Company, ByVal CurrentGroup As Group, ByVal CurrentOpportunity As Opportunity, ByVal CurrentOpportunityProduct As OpportunityProduct, ByVal HostTableName As ACTData.ACTTableName, cForm As Form)

        Dim strFormulaName As String = String.Empty

        Try
            'if we are here then the form is open

            'create a copy of the dataset with 0 rows to preserve the data of the original dataset
            'beware that in doing I lost the proper order of the rows, so I added a where clause with an order by clause in the Select command below
            Dim dsReduced As Object = New DataSet
            dsReduced.Tables.Add(oDSMathFunctions.Tables(0).Clone)
            ' All rows ordered by OrderID; selection happens in the loop.
            Dim afilteredDataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
            For i As Integer = 0 To afilteredDataRow.Length - 1
                Dim currentFunctionRow = afilteredDataRow(i)

                ' The ActiveFormClose flag decides whether this row takes part in the close pass.
                If currentFunctionRow.Item("ActiveFormClose") = True Then 'check if active
                    strFormulaName = currentFunctionRow.Item("Name")
                    ' The arguments are passed through unchanged, including the form, so results
                    ' land on the record being closed.
                    CalculateMathRow(HostApplication, HostFramework, currentFunctionRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' Startup pass over every folder under the workgroup's Gallanex\Toolkit folder. Each folder
    ''' name selects the record type, and each *MathFunctions.xml in it runs for every record of
    ''' that type, for rows whose RunOnStartup is True. cForm is Nothing, so GetResults takes
    ''' its no-form path. A missing Toolkit folder makes GetDirectories throw, and that is
    ''' rethrown.
    ''' </summary>
    Shared Function CalcuateOnActStartup(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework) As Object

        ' Updated before each startup row runs, so the log entry written by a per-table handler
        ' names the row that failed.
        Dim strFunctionName As String = String.Empty

        Dim arrSubdir() As String
        Dim arrFiles() As String

        Try

            'lets knock off the toolkit folders
            'this entire this is about running mathfunctions of all tables.  
            'for static tables, I only prefix once (the static tables funny thing they will always be together folks)

            'http://stackoverflow.com/questions/2793075/enumerating-the-files-and-directories-in-a-directory-with-vb-net
            arrSubdir = Directory.GetDirectories(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\")

            ' One folder per record type. Its name, compared without regard to case, picks a
            ' branch below, and any name that is not listed is treated as the name of a custom
            ' table.
            For Each strSubdir As String In arrSubdir
                ' FileInfo is used on a directory path only to read its last path segment through
                ' Name; no file is opened here.
                Dim ft As FileInfo = New FileInfo(strSubdir)
                Dim strSubdir_name = ft.Name

                ' Every file whose name ends in MathFunctions.xml is loaded on its own, so one
                ' folder can hold several function sets, each with its own OrderID sequence.
                arrFiles = Directory.GetFiles(strSubdir, "*MathFunctions.xml")

                For Each strFile As String In arrFiles
                    ' A fresh DataSet is used for each file. ReadXml infers the schema from the
                    ' file, so a column absent from the file is absent from Tables(0); that is why
                    ' RunOnStartup is probed with Columns.Contains before it is read.
                    Dim oDSMathFunctions As New DataSet
                    Dim currentTable As ACTData.ACTTableName

                    ' A file that cannot be parsed throws here, outside the per-table handlers,
                    ' and ends the whole startup pass through the outer rethrow.
                    oDSMathFunctions.ReadXml(strFile)
                    Dim afilteredDataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")

                    'if we are deailing with a static table, get each entity record
                    'run the function

                    If strSubdir_name.ToUpper = "Contact".ToUpper Then
                        currentTable = ACTData.ACTTableName.TBL_CONTACT

                        Try
                            ' The contact list is loaded only when the first qualifying row
                            ' appears and is then reused for every later row of this file, so a
                            ' file with no startup rows never queries contacts.
                            Dim CurrentContact As ContactList = Nothing

                            For i As Integer = 0 To afilteredDataRow.Length - 1
                                Dim currentFunctionRow = afilteredDataRow(i)

                                ' The column test does not depend on the row, so a file whose
                                ' schema lacks RunOnStartup runs none of its rows.
                                If oDSMathFunctions.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If currentFunctionRow.Item("RunOnStartup") = True Then 'check if active
                                        strFunctionName = currentFunctionRow.Item("Name")

                                        If CurrentContact Is Nothing Then
                                            ' Requested with a Nothing argument and kept for the
                                            ' rest of this file's rows.
                                            CurrentContact = HostFramework.Contacts.GetContacts(Nothing)
                                        End If

                                        ' Each row is applied to every contact before the next row
                                        ' starts. With R startup rows and C contacts,
                                        ' CalculateMathRow runs R times C times; for example 3
                                        ' rows over 1,000 contacts make 3,000 calls.
                                        For Each CurrentContactItem As Contact In CurrentContact
                                            ' Contacts alone get a per-record guard. A failure is
                                            ' logged and the loop moves on to the next contact,
                                            ' whereas for companies, groups, opportunities and
                                            ' custom records one failing record ends the remaining
                                            ' rows of that file.
                                            Try
                                                ' cForm is Nothing, so GetResults compiles through
                                                ' its no-form branch. The contact is both the
                                                ' current record and the host-table record, so
                                                ' overrides and results resolve on it.
                                                CalculateMathRow(HostApplication, HostFramework, currentFunctionRow, Nothing, Nothing, Nothing, CurrentContactItem, Nothing, Nothing, Nothing, Nothing, currentTable, Nothing)
                                            Catch enc As Exception
                                                ' The log tag names the method and the call but not
                                                ' the row; the row name appears only in the outer
                                                ' contact handler.
                                                LogError.Write(enc, "CalcuateOnActStartup:CalculateMathRow")
                                            End Try
                                        Next

                                    End If
                                End If
                            Next

                        Catch ex As Exception
                            ' Logged rather than rethrown, so the next file and the other folders
                            ' still run.
                            LogError.Write(ex, "CalcuateOnActStartup:Contact:" & strFunctionName)
                        End Try

                    ElseIf strSubdir_name.ToUpper = "Company".ToUpper Then
                        ' Company branch. It keeps the same lazy list and the same row loop as
                        ' contacts, but has no per-record guard.
                        currentTable = ACTData.ACTTableName.TBL_COMPANY

                        Try
                            ' Filled on the first row that qualifies and reused for every later
                            ' row.
                            Dim CurrentCompany As CompanyList = Nothing

                            For i As Integer = 0 To afilteredDataRow.Length - 1
                                Dim currentFunctionRow = afilteredDataRow(i)

                                If oDSMathFunctions.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If currentFunctionRow.Item("RunOnStartup") = True Then 'check if active
                                        strFunctionName = currentFunctionRow.Item("Name")

                                        If CurrentCompany Is Nothing Then
                                            ' All companies, requested with a Nothing argument,
                                            ' once per file.
                                            CurrentCompany = HostFramework.Companies.GetCompanies(Nothing)
                                        End If

                                        ' A failing company throws out of this loop to the handler
                                        ' below, so the remaining companies and rows of this file
                                        ' are skipped.
                                        For Each CurrentCompanyItem As Company In CurrentCompany
                                            CalculateMathRow(HostApplication, HostFramework, currentFunctionRow, Nothing, Nothing, Nothing, Nothing, CurrentCompanyItem, Nothing, Nothing, Nothing, currentTable, Nothing)
                                        Next

                                    End If
                                End If
                            Next

                        Catch ex As Exception
                            ' The failure is logged with the row name and the pass goes on with
                            ' the next file.
                            LogError.Write(ex, "CalcuateOnActStartup:Company:" & strFunctionName)
                        End Try

                    ElseIf strSubdir_name.ToUpper = "Group".ToUpper Then
                        ' Group branch, identical in shape to the company branch.
                        currentTable = ACTData.ACTTableName.TBL_GROUP

                        Try
                            Dim CurrentGroup As GroupList = Nothing

                            For i As Integer = 0 To afilteredDataRow.Length - 1
                                Dim currentFunctionRow = afilteredDataRow(i)

                                If oDSMathFunctions.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If currentFunctionRow.Item("RunOnStartup") = True Then 'check if active
                                        strFunctionName = currentFunctionRow.Item("Name")

                                        If CurrentGroup Is Nothing Then
                                            ' All groups, loaded once per file on the first
                                            ' startup row.
                                            CurrentGroup = HostFramework.Groups.GetGroups(Nothing)
                                        End If

                                        ' Each group is passed as both current record and host
                                        ' record, with TBL_GROUP as the host table.
                                        For Each CurrentGroupItem As Group In CurrentGroup
                                            CalculateMathRow(HostApplication, HostFramework, currentFunctionRow, Nothing, Nothing, Nothing, Nothing, Nothing, CurrentGroupItem, Nothing, Nothing, currentTable, Nothing)
                                        Next

                                    End If
                                End If
                            Next

                        Catch ex As Exception
                            ' Logged so the other files and folders still run.
                            LogError.Write(ex, "CalcuateOnActStartup:Group:" & strFunctionName)
                        End Try

                    ElseIf strSubdir_name.ToUpper = "Opportunity".ToUpper Then
                        ' Opportunity branch, identical in shape to the company branch.
                        currentTable = ACTData.ACTTableName.TBL_OPPORTUNITY

                        Try
                            Dim CurrentOpportunity As OpportunityList = Nothing

                            For i As Integer = 0 To afilteredDataRow.Length - 1
                                Dim currentFunctionRow = afilteredDataRow(i)

                                If oDSMathFunctions.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If currentFunctionRow.Item("RunOnStartup") = True Then 'check if active
                                        strFunctionName = currentFunctionRow.Item("Name")

                                        If CurrentOpportunity Is Nothing Then
                                            ' All opportunities, loaded once per file on the first
                                            ' startup row.
                                            CurrentOpportunity = HostFramework.Opportunities.GetOpportunities(Nothing)
                                        End If

                                        ' Each opportunity is the host record, so override and
                                        ' result fields resolve through the opportunity field
                                        ' lookup.
                                        For Each CurrentOpportunityItem As Opportunity In CurrentOpportunity
                                            CalculateMathRow(HostApplication, HostFramework, currentFunctionRow, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, CurrentOpportunityItem, Nothing, currentTable, Nothing)
                                        Next

                                    End If
                                End If
                            Next

                        Catch ex As Exception
                            ' Logged with the row name; processing continues with the next file.
                            LogError.Write(ex, "CalcuateOnActStartup:Opportunity:" & strFunctionName)
                        End Try

                    ElseIf strSubdir_name.ToUpper = "TOOLKITEXTENDED_ACTV".ToUpper Then

                    ElseIf strSubdir_name.ToUpper = "History".ToUpper Or strSubdir_name.ToUpper = "Note".ToUpper Or strSubdir_name.ToUpper = "Product_Service".ToUpper Or strSubdir_name.ToUpper = "Note".ToUpper Or strSubdir_name.ToUpper = "Activity".ToUpper Then
                        'these tables don'tneed to be touched

                    Else
                        'we are dealing with custom tables
                        'so how do I find out if the table has a record but is not currently related 
                        'to a company or contact record?
                        'because I believe consistencly will be a major issue, I think I may have to store the table name then entity name then do a dynamic query for the entity record 
                        'if one record found do the calculation

                        currentTable = ACTData.ACTTableName.TBL_CUSTOM

                        ' Custom tables: the folder name is taken as the entity name.
                        Try

                            Dim entityDescriptor As CustomEntityDescriptor = Nothing
                            ' A folder name that resolves to no descriptor turns the whole file
                            ' into a no-op, and nothing is logged.
                            entityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, strSubdir_name)
                            If entityDescriptor IsNot Nothing Then

                                ' One manager serves every row of this file and is handed to
                                ' CalculateMathRow, so formula and result field names resolve
                                ' against this entity's fields.
                                Dim entityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(entityDescriptor)
                                Dim entityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing

                                For i As Integer = 0 To afilteredDataRow.Length - 1
                                    Dim currentFunctionRow = afilteredDataRow(i)

                                    If oDSMathFunctions.Tables(0).Columns.Contains("RunOnStartup") Then
                                        If currentFunctionRow.Item("RunOnStartup") = True Then 'check if active
                                            strFunctionName = currentFunctionRow.Item("Name")

                                            If entityList Is Nothing Then
                                                ' The entity list is requested with two Nothing
                                                ' arguments on the first startup row and reused for
                                                ' the rest of the file.
                                                entityList = CustomSubEntity.GetEntityList(entityManager, Nothing, Nothing)
                                            End If

                                            For Each CurrentEntityItem As CustomSubEntityGallanex In entityList
                                                ' EntityRecord is the item itself and HostTableName
                                                ' is TBL_CUSTOM, so override, expression and result
                                                ' all resolve through the manager from this folder.
                                                CalculateMathRow(HostApplication, HostFramework, currentFunctionRow, CurrentEntityItem, entityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, currentTable, Nothing)
                                            Next

                                        End If
                                    End If
                                Next
                            End If


                        Catch ex As Exception
                            ' The tag carries both the folder and the row name, so the entity that
                            ' failed can be identified.
                            LogError.Write(ex, "CalcuateOnActStartup:Custom:" & strSubdir_name & ":" & strFunctionName)
                        End Try

                    End If

                Next

            Next


        Catch ex As Exception
            ' Reached only for failures outside the per-table handlers, such as a missing Toolkit
            ' folder or an unreadable file.
            Throw ex
        End Try

        ' Always Nothing; the effect is the records saved along the way.
        Return Nothing

    End Function

    ''' <summary>
    ''' Applies one function row to one record. It skips inactive rows and rows whose boolean
    ''' override field holds True, builds the expression and function text through GetExpression,
    ''' evaluates them through GetResults, and writes the result, converted to the result field's
    ''' type, back to the host record before saving it. It returns the evaluated value only on the
    ''' product path and Nothing everywhere else.
    ''' </summary>
    Shared Function CalculateMathRow(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal cRow As DataRow, ByVal EntityRecord As CustomEntity, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct), ByVal CurrentContact As Act.Framework.Contacts.Contact, ByVal CurrentCompany As Act.Framework.Companies.Company, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal CurrentOpportunity As Opportunity, ByVal CurrentOpportunityProduct As OpportunityProduct, ByVal HostTableName As ACTData.ACTTableName, cForm As Form)

        Try

            'create a test to see if the calcualte function is active
            If cRow.Item("Active") = True Then

                ' Becomes True only when an override field is found on the host record and its
                ' value converts to True; any lookup miss leaves it False, so the row runs.
                Dim boolredOverRide As Boolean = False

                'get the over ride if any

                Dim OverRide As String = cRow.Item("OverRideField").ToString

                ' Stays empty when OverRideField is blank, and then no override is checked.
                Dim ReadOverRide As String = String.Empty
                ' OverRideField must hold a bracketed field name: "[Field]" gives "Field".
                ' DBNull reads as an empty string and means no override. Other text without
                ' both brackets gives a negative length, so Substring throws and the row fails.
                If Not String.IsNullOrEmpty(OverRide) Then ReadOverRide = OverRide.Substring(OverRide.IndexOf("[") + 1, OverRide.IndexOf("]") - OverRide.IndexOf("[") - 1)

                ' The override field is looked up on the record that matches HostTableName, so it
                ' must belong to the host table's record type.
                If ReadOverRide IsNot String.Empty Then

                    ' When the override field holds True, the whole row is skipped. The flag
                    ' is read from the record of the host table. A name that finds no
                    ' descriptor leaves the flag False, so the row runs.
                    If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then

                        ' Without a current contact there is nothing to read the flag from, and
                        ' the row runs.
                        If CurrentContact IsNot Nothing Then

                            ' Resolved through the same contact lookup that is used for the result
                            ' field below.
                            Dim OverRideContactField As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ReadOverRide, HostFramework)

                            If OverRideContactField IsNot Nothing Then
                                ' GetValue returns Object, and assigning it to a Boolean converts
                                ' it through late binding. A value that cannot convert to Boolean
                                ' throws, and the row fails through the outer rethrow.
                                boolredOverRide = OverRideContactField.GetValue(CurrentContact)
                            End If

                        End If

                    ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then

                        ' Company override, read only when a company record is present.
                        If CurrentCompany IsNot Nothing Then

                            Dim OverRideCompanyField As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(ReadOverRide, HostFramework)
                            If OverRideCompanyField IsNot Nothing Then
                                ' The same late-bound Boolean conversion as for contacts.
                                boolredOverRide = OverRideCompanyField.GetValue(CurrentCompany)
                            End If

                        End If

                    ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then

                        ' Group override, read only when a group record is present.
                        If CurrentGroup IsNot Nothing Then

                            Dim OverRideGroupField As Act.Framework.Groups.GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(ReadOverRide, HostFramework)
                            If OverRideGroupField IsNot Nothing Then
                                boolredOverRide = OverRideGroupField.GetValue(CurrentGroup)
                            End If

                        End If

                    ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then


                        ' Opportunity override. It uses the mutable-entity lookup with the
                        ' framework passed first.
                        If CurrentOpportunity IsNot Nothing Then

                            ' An unknown name gives Nothing, so the flag stays False and the row
                            ' runs.
                            Dim OverRideOpportunityField As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ReadOverRide)
                            If OverRideOpportunityField IsNot Nothing Then
                                boolredOverRide = OverRideOpportunityField.GetValue(CurrentOpportunity)
                            End If

                        End If

                    ElseIf HostTableName = ACTData.ACTTableName.TBL_PRODUCTS Then

                        Dim OverRideProductField As CustomEntityFieldDescriptor = Nothing
                        ' Products are looked up by alias first and by display name second,
                        ' through the manager supplied by the caller; without a manager the
                        ' override is not checked.
                        If ProductManager IsNot Nothing Then
                            OverRideProductField = Products.GetFieldDescriptorByAlias(ReadOverRide, ProductManager)
                            If OverRideProductField Is Nothing Then OverRideProductField = Products.GetFieldDescriptorByDisplayName(ReadOverRide, ProductManager)
                            If OverRideProductField IsNot Nothing Then
                                ' The flag is read from the current opportunity product.
                                boolredOverRide = OverRideProductField.GetValue(CurrentOpportunityProduct)
                            End If
                        End If

                    ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then

                        Dim OverRideCustomField As CustomEntityFieldDescriptor = Nothing

                        ' Custom override, looked up through the entity manager of this record's
                        ' type.
                        If EntityManager IsNot Nothing Then
                            OverRideCustomField = CustomSubEntity.GetFieldDescriptorByANYString(ReadOverRide, EntityManager)
                            If OverRideCustomField IsNot Nothing Then
                                ' EntityRecord is the record whose flag decides whether the row
                                ' runs.
                                boolredOverRide = OverRideCustomField.GetValue(EntityRecord)
                            End If
                        End If

                    End If


                End If

                ' Also False when no override name was given or when the host table matched none
                ' of the branches above.
                If boolredOverRide = False Then

                    ' ResultField uses the same bracket format as the override field.
                    Dim ResultField As String = cRow.Item("ResultField").ToString

                    ' Takes the text between the first [ and the first ], so [Total Due] gives
                    ' Total Due. There is no empty guard here, so a ResultField without both
                    ' brackets makes Substring throw, and the row fails.
                    ResultField = ResultField.Substring(ResultField.IndexOf("[") + 1, ResultField.IndexOf("]") - ResultField.IndexOf("[") - 1)

                    ' The formula is expanded first. An empty return means some reference could
                    ' not be resolved, and then nothing is evaluated or written. The Functions
                    ' column goes through the same substitution, so field references there are
                    ' replaced too, but its result is never tested for emptiness.
                    Dim strExpression As String = GetExpression(HostApplication, HostFramework, cRow.Item("Formula").ToString, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)
                    'replace inner varaibles and table names
                    Dim strFunction As String = GetExpression(HostApplication, HostFramework, cRow.Item("Functions").ToString, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)

                    ' Only the descriptor that matches HostTableName is filled. The write branches
                    ' below key on the same HostTableName, so they read only that one.
                    Dim ResultFieldContact As ContactFieldDescriptor = Nothing
                    Dim ResultFieldCompany As CompanyFieldDescriptor = Nothing
                    Dim ResultFieldGroup As GroupFieldDescriptor = Nothing
                    Dim ResultFieldOpportunity As MutableEntityFieldDescriptor = Nothing
                    Dim ResultFieldProduct As CustomEntityFieldDescriptor = Nothing
                    Dim ResultFieldCustom As CustomEntityFieldDescriptor = Nothing

                    ' Failures from lookup, evaluation or writing are rethrown, ending this row
                    ' and, through the callers, the rest of the pass.
                    Try

                        ' The descriptor is resolved first; the name is kept for the fallback
                        ' lookups when a write fails, and only the literal "(none)" blocks the
                        ' write at the later check. The activity table has no write branch.
                        If ResultField <> "(none)" Then
                            If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                                ' Resolved once here. A failing write then retries with a fresh
                                ' lookup by the same name.
                                ResultFieldContact = Contacts.GetContactFieldDescriptorByANY(ResultField, HostFramework)

                            ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                                ResultFieldCompany = Companies.GetCompanyFieldDescriptorByANY(ResultField, HostFramework)

                            ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                                ResultFieldGroup = Groups.GetGroupFieldDescriptorByANY(ResultField, HostFramework)

                            ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                                ResultFieldOpportunity = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ResultField)

                            ElseIf HostTableName = ACTData.ACTTableName.TBL_PRODUCTS Then
                                ' Alias first, then display name, through the caller's product
                                ' manager.
                                ResultFieldProduct = Products.GetFieldDescriptorByAlias(ResultField, ProductManager)
                                If ResultFieldProduct Is Nothing Then
                                    ResultFieldProduct = Products.GetFieldDescriptorByDisplayName(ResultField, ProductManager)
                                End If

                            ElseIf HostTableName = ACTData.ACTTableName.TBL_ACTIVITY Then

                            ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                                ' A name that matches no custom field leaves this Nothing. The
                                ' custom write branch tests for that and skips the write.
                                ResultFieldCustom = CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager)

                            End If

                        End If

                        ' Declared Object because the compiled code may return any type, and that
                        ' type decides the conversions applied below.
                        Dim strResults As Object = Nothing
                        If strExpression <> String.Empty Then
                            ' The row, the expanded texts, the form, the custom record and the
                            ' opportunity product are all passed. GetResults chooses its compile
                            ' path from the form's type.
                            strResults = GetResults(HostApplication, HostFramework, cRow, strExpression, strFunction, cForm, EntityRecord, CurrentOpportunityProduct)

                            ' The literal (none) lets a row run its code without writing any
                            ' field.
                            If ResultField <> "(none)" Then

                                'only if an expression exists evalutate if there is a result
                                If strExpression <> String.Empty Then

                                    ' A result whose text reads NaN or Infinity, compared without
                                    ' case, is replaced by the string 0 before conversion, so a
                                    ' numeric field receives zero instead of failing to convert.
                                    If strResults IsNot Nothing Then
                                        If strResults.ToString.ToUpper = "NaN".ToUpper Or strResults.ToString.ToUpper = "Infinity".ToUpper Then
                                            strResults = "0"
                                        End If
                                    End If

                                    'always assume there is a problem with converting string to number so skip converting and insert what every is returned
                                    'this is failing for contacts 
                                    If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then

                                        'I use an if/then begause I can cover all the field types with a select case
                                        'and I need to be able to exit out immediatly

                                        Select Case ResultFieldContact.ACTFieldType
                                            ' Convert.ToDecimal accepts numeric results and
                                            ' numeric strings such as the 0 set above. A
                                            ' non-numeric string throws, the retry repeats the
                                            ' same conversion and throws again, and the row fails.
                                            Case FieldDataType.Currency, FieldDataType.Decimal
                                                Try
                                                    ' Written through the descriptor resolved before
                                                    ' evaluation.
                                                    ResultFieldContact.SetValue(CurrentContact, Convert.ToDecimal(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    ' The retry looks the field up again by name and
                                                    ' writes the same converted value.
                                                    Contacts.GetContactFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentContact, Convert.ToDecimal(strResults))
                                                End Try

                                                ' Update runs only for records that already exist. A
                                                ' new, unsaved contact is changed in memory and left
                                                ' for its own save.
                                                If Not CType(CurrentContact, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentContact.Update()
                                                End If

                                            ' Long fields take a 32-bit integer.
                                            Case FieldDataType.Long
                                                Try
                                                    ' Convert.ToInt32 rounds a Double result to the
                                                    ' nearest even integer, so 2.5 gives 2 and 3.5 gives
                                                    ' 4. A string result must already be a whole number,
                                                    ' and anything beyond the Int32 range throws.
                                                    ResultFieldContact.SetValue(CurrentContact, Convert.ToInt32(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Contacts.GetContactFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentContact, Convert.ToInt32(strResults))
                                                End Try

                                                If Not CType(CurrentContact, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentContact.Update()
                                                End If
                                            ' Blob fields are neither written nor saved.
                                            Case FieldDataType.Blob
                                                'no clue what to do here????
                                            Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                                'FileMaker var type is date00 that's why we are here.
                                                Try
                                                    ' A Date result passes through unchanged. A string
                                                    ' result is parsed with the current culture, so the
                                                    ' compiled code's date text must suit that culture.
                                                    ResultFieldContact.SetValue(CurrentContact, Convert.ToDateTime(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Contacts.GetContactFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentContact, Convert.ToDateTime(strResults))
                                                End Try

                                                If Not CType(CurrentContact, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentContact.Update()
                                                End If

                                            ' Text-like fields take the result's string form.
                                            Case FieldDataType.Text, FieldDataType.String, FieldDataType.Memo, FieldDataType.MemoEx, FieldDataType.UniqueIdentifier, FieldDataType.LongString
                                                Try
                                                    ' A Nothing result throws on ToString and falls
                                                    ' through to the raw-object attempt.
                                                    ResultFieldContact.SetValue(CurrentContact, strResults.ToString)
                                                Catch ex As Exception
                                                    Try
                                                        ' The second attempt writes the raw object without
                                                        ' conversion.
                                                        ResultFieldContact.SetValue(CurrentContact, strResults)
                                                    Catch exx As Exception
                                                        ' The second failure is shown in a message box
                                                        ' instead of being thrown, so this is the one
                                                        ' contact write that does not fail the row; the
                                                        ' record is still saved below.
                                                        MessageBox.Show(exx.Message, "Error", MessageBoxButtons.OK)
                                                    End Try
                                                End Try

                                                If Not CType(CurrentContact, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentContact.Update()
                                                End If

                                            ' Other field types receive the raw result, with the
                                            ' usual retry through a fresh lookup.
                                            Case Else
                                                Try
                                                    ResultFieldContact.SetValue(CurrentContact, strResults)
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Contacts.GetContactFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentContact, strResults)
                                                End Try

                                                If Not CType(CurrentContact, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentContact.Update()
                                                End If

                                        End Select

                                    ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                                        ' Company writes mirror the contact ones, except that text
                                        ' and other field types write the string form first and
                                        ' fall back to the raw object or string.
                                        Select Case ResultFieldCompany.ACTFieldType
                                            Case FieldDataType.Currency, FieldDataType.Decimal
                                                Try
                                                    ResultFieldCompany.SetValue(CurrentCompany, Convert.ToDecimal(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Companies.GetCompanyFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentCompany, Convert.ToDecimal(strResults))
                                                End Try

                                                If Not CType(CurrentCompany, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentCompany.Update()
                                                End If

                                            ' Int32 conversion with banker's rounding, as for
                                            ' contacts.
                                            Case FieldDataType.Long
                                                Try
                                                    ResultFieldCompany.SetValue(CurrentCompany, Convert.ToInt32(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Companies.GetCompanyFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentCompany, Convert.ToInt32(strResults))
                                                End Try

                                                If Not CType(CurrentCompany, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentCompany.Update()
                                                End If
                                            ' Blob fields are skipped, and the company is not
                                            ' saved for them.
                                            Case FieldDataType.Blob

                                            Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                                Try
                                                    ResultFieldCompany.SetValue(CurrentCompany, Convert.ToDateTime(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Companies.GetCompanyFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentCompany, Convert.ToDateTime(strResults))
                                                End Try

                                                If Not CType(CurrentCompany, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentCompany.Update()
                                                End If
                                            Case FieldDataType.Text, FieldDataType.String, FieldDataType.Memo, FieldDataType.MemoEx, FieldDataType.UniqueIdentifier, FieldDataType.LongString
                                                ' Both arms write the string form first; they differ
                                                ' only in their fallback, which uses the string form
                                                ' for dates and the raw object otherwise.
                                                If TypeOf strResults Is DateTime Then
                                                    Try
                                                        ResultFieldCompany.SetValue(CurrentCompany, strResults.ToString)
                                                    Catch ex As Exception
                                                        Dim strNothing = "Do Nothing"
                                                        Companies.GetCompanyFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentCompany, strResults.ToString)
                                                    End Try
                                                Else
                                                    Try
                                                        ' A Nothing result throws on ToString here and is
                                                        ' then retried as the raw Nothing.
                                                        ResultFieldCompany.SetValue(CurrentCompany, strResults.ToString)
                                                    Catch ex As Exception
                                                        Dim strNothing = "Do Nothing"
                                                        Companies.GetCompanyFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentCompany, strResults)
                                                    End Try
                                                End If

                                                If Not CType(CurrentCompany, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentCompany.Update()
                                                End If
                                            ' Other types are written as their string form first.
                                            Case Else
                                                Try
                                                    ResultFieldCompany.SetValue(CurrentCompany, strResults.ToString)
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Companies.GetCompanyFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentCompany, strResults)
                                                End Try

                                                If Not CType(CurrentCompany, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentCompany.Update()
                                                End If
                                        End Select

                                    ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                                        ' Group writes repeat the company pattern with group
                                        ' lookups.
                                        Select Case ResultFieldGroup.ACTFieldType
                                            Case FieldDataType.Currency, FieldDataType.Decimal
                                                'FileMaker var type is long00 that's why we are here
                                                Try
                                                    ResultFieldGroup.SetValue(CurrentGroup, Convert.ToDecimal(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Groups.GetGroupFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentGroup, Convert.ToDecimal(strResults))
                                                End Try

                                                If Not CType(CurrentGroup, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentGroup.Update()
                                                End If
                                            Case FieldDataType.Long
                                                Try
                                                    ResultFieldGroup.SetValue(CurrentGroup, Convert.ToInt32(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Groups.GetGroupFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentGroup, Convert.ToInt32(strResults))
                                                End Try

                                                If Not CType(CurrentGroup, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentGroup.Update()
                                                End If
                                            ' Blob fields are skipped, and the group is not saved
                                            ' for them.
                                            Case FieldDataType.Blob

                                            Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                                Try
                                                    ResultFieldGroup.SetValue(CurrentGroup, Convert.ToDateTime(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Groups.GetGroupFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentGroup, Convert.ToDateTime(strResults))
                                                End Try

                                                If Not CType(CurrentGroup, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentGroup.Update()
                                                End If
                                            Case FieldDataType.Text, FieldDataType.String, FieldDataType.Memo, FieldDataType.MemoEx, FieldDataType.UniqueIdentifier, FieldDataType.LongString
                                                ' Same string-first pattern as for companies.
                                                If TypeOf strResults Is DateTime Then
                                                    Try
                                                        ResultFieldGroup.SetValue(CurrentGroup, strResults.ToString)
                                                    Catch ex As Exception
                                                        Dim strNothing = "Do Nothing"
                                                        Groups.GetGroupFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentGroup, strResults.ToString)
                                                    End Try
                                                Else
                                                    Try
                                                        ResultFieldGroup.SetValue(CurrentGroup, strResults.ToString)
                                                    Catch ex As Exception
                                                        Dim strNothing = "Do Nothing"
                                                        Groups.GetGroupFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentGroup, strResults)
                                                    End Try
                                                End If

                                                If Not CType(CurrentGroup, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentGroup.Update()
                                                End If
                                            Case Else
                                                Try
                                                    ResultFieldGroup.SetValue(CurrentGroup, strResults.ToString)
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Groups.GetGroupFieldDescriptorByANY(ResultField, HostFramework).SetValue(CurrentGroup, strResults)
                                                End Try

                                                If Not CType(CurrentGroup, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentGroup.Update()
                                                End If
                                        End Select

                                    ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                                        ' Opportunity writes repeat the company pattern, with one
                                        ' special case for the stage field.
                                        Select Case ResultFieldOpportunity.ACTFieldType
                                            Case FieldDataType.Currency, FieldDataType.Decimal
                                                'FileMaker var type is long00 that's why we are here
                                                Try
                                                    ResultFieldOpportunity.SetValue(CurrentOpportunity, Convert.ToDecimal(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ResultField).SetValue(CurrentOpportunity, Convert.ToDecimal(strResults))
                                                End Try

                                                If Not CType(CurrentOpportunity, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentOpportunity.Update()
                                                End If
                                            Case FieldDataType.Long
                                                Try
                                                    ResultFieldOpportunity.SetValue(CurrentOpportunity, Convert.ToInt32(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ResultField).SetValue(CurrentOpportunity, Convert.ToInt32(strResults))
                                                End Try

                                                If Not CType(CurrentOpportunity, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentOpportunity.Update()
                                                End If
                                            ' Blob fields are skipped, and the opportunity is not
                                            ' saved for them.
                                            Case FieldDataType.Blob

                                            Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                                Try
                                                    ResultFieldOpportunity.SetValue(CurrentOpportunity, Convert.ToDateTime(strResults))
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ResultField).SetValue(CurrentOpportunity, Convert.ToDateTime(strResults))
                                                End Try

                                                If Not CType(CurrentOpportunity, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentOpportunity.Update()
                                                End If

                                            Case FieldDataType.Text, FieldDataType.String, FieldDataType.Memo, FieldDataType.MemoEx, FieldDataType.UniqueIdentifier, FieldDataType.LongString
                                                ' The stage field is set by name. The result is
                                                ' passed to GetStages, and the first stage returned
                                                ' is assigned to Stage and saved. A result that
                                                ' names no stage leaves the stage unchanged.
                                                If ResultFieldOpportunity.Alias.ToString.ToUpper = "STAGE" Then
                                                    Dim Stage As Act.Framework.Opportunities.StageManager = New Act.Framework.Opportunities.StageManager(HostFramework)
                                                    Dim Stages As Act.Framework.Opportunities.Stage() = Stage.GetStages(strResults)
                                                    If Stages IsNot Nothing AndAlso Stages.Length > 0 Then
                                                        CurrentOpportunity.Stage = Stages(0)
                                                        If Not CType(CurrentOpportunity, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                            CurrentOpportunity.Update()
                                                        End If
                                                    End If

                                                Else

                                                    ' Non-stage text fields take the result's string
                                                    ' form, with the fallback differing between date and
                                                    ' other results.
                                                    If TypeOf strResults Is DateTime Then
                                                        Try
                                                            ResultFieldOpportunity.SetValue(CurrentOpportunity, strResults.ToString)
                                                        Catch ex As Exception
                                                            Dim strNothing = "Do Nothing"
                                                            Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ResultField).SetValue(CurrentOpportunity, strResults.ToString)
                                                        End Try
                                                    Else
                                                        Try
                                                            ResultFieldOpportunity.SetValue(CurrentOpportunity, strResults.ToString)
                                                        Catch ex As Exception
                                                            Dim strNothing = "Do Nothing"
                                                            Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ResultField).SetValue(CurrentOpportunity, strResults)
                                                        End Try

                                                    End If

                                                    If Not CType(CurrentOpportunity, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                        CurrentOpportunity.Update()
                                                    End If

                                                End If

                                            ' Other types are written as their string form first
                                            ' and retried as the raw result.
                                            Case Else
                                                Try
                                                    ResultFieldOpportunity.SetValue(CurrentOpportunity, strResults.ToString)
                                                Catch ex As Exception
                                                    Dim strNothing = "Do Nothing"
                                                    Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ResultField).SetValue(CurrentOpportunity, strResults)
                                                End Try

                                                If Not CType(CurrentOpportunity, Act.Framework.MutableEntities.MutableEntity).IsNew Then
                                                    CurrentOpportunity.Update()
                                                End If
                                        End Select

                                    ElseIf HostTableName = ACTData.ACTTableName.TBL_PRODUCTS Then
                                        ' Product writes have no fallback lookup except for Long.
                                        ' Every branch saves the product unconditionally and
                                        ' returns the result at once, and a conversion failure
                                        ' leaves through the outer rethrow.
                                        Select Case ResultFieldProduct.ACTFieldType
                                            ' Convert.ToDecimal follows the same parsing rules as
                                            ' for contacts.
                                            Case FieldDataType.Currency, FieldDataType.Decimal
                                                'FileMaker var type is long00 that's why we are here
                                                ResultFieldProduct.SetValue(CurrentOpportunityProduct, Convert.ToDecimal(strResults))
                                                ' Unlike the other record types, there is no IsNew
                                                ' test here: Update is always called.
                                                CurrentOpportunityProduct.Update()

                                                Return strResults 'if I exit here I don't have to worry about wrapping the rest in an if statement
                                            Case FieldDataType.Long
                                                Try
                                                    ' A 64-bit value is offered first. If that write
                                                    ' throws, a 32-bit value is tried; a result of 7 is
                                                    ' sent first as a 64-bit 7 and then as a 32-bit 7.
                                                    ResultFieldProduct.SetValue(CurrentOpportunityProduct, Convert.ToInt64(strResults))
                                                Catch ex As Exception
                                                    ResultFieldProduct.SetValue(CurrentOpportunityProduct, Convert.ToInt32(strResults))
                                                End Try
                                                CurrentOpportunityProduct.Update()

                                                Return strResults 'if I exit here I don't have to worry about wrapping the rest in an if statement
                                            Case FieldDataType.Blob
                                                ' Blob fields receive the raw result unconverted,
                                                ' unlike the other record types, which skip blobs.
                                                ResultFieldProduct.SetValue(CurrentOpportunityProduct, strResults)
                                                CurrentOpportunityProduct.Update()

                                                Return strResults 'if I exit here I don't have to worry about wrapping the rest in an if statement
                                            Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                                ResultFieldProduct.SetValue(CurrentOpportunityProduct, Convert.ToDateTime(strResults))
                                                CurrentOpportunityProduct.Update()

                                                Return strResults 'if I exit here I don't have to worry about wrapping the rest in an if statement
                                            Case FieldDataType.Text, FieldDataType.String, FieldDataType.Memo, FieldDataType.MemoEx, FieldDataType.UniqueIdentifier, FieldDataType.LongString
                                                ResultFieldProduct.SetValue(CurrentOpportunityProduct, strResults.ToString)
                                                CurrentOpportunityProduct.Update()

                                                Return strResults 'if I exit here I don't have to worry about wrapping the rest in an if statement
                                            Case Else
                                                ResultFieldProduct.SetValue(CurrentOpportunityProduct, strResults)
                                                CurrentOpportunityProduct.Update()

                                                Return strResults 'if I exit here I don't have to worry about wrapping the rest in an if statement
                                        End Select

                                    ElseIf HostTableName = ACTData.ACTTableName.TBL_ACTIVITY Then

                                    ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then

                                        ' Guards against a result name that matched no custom
                                        ' field; such rows are evaluated, but nothing is written
                                        ' or saved.
                                        If ResultFieldCustom IsNot Nothing Then
                                            Select Case ResultFieldCustom.ACTFieldType
                                                Case FieldDataType.Currency, FieldDataType.Decimal
                                                    'FileMaker var type is long00 that's why we are here
                                                    Try
                                                        ' Decimal conversion as for the static tables, with
                                                        ' a retry through a fresh lookup.
                                                        ResultFieldCustom.SetValue(EntityRecord, Convert.ToDecimal(strResults))
                                                    Catch ex As Exception
                                                        Dim strNothing = "Do Nothing"
                                                        CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager).SetValue(EntityRecord, Convert.ToDecimal(strResults))
                                                    End Try
                                                    ' Custom records are saved whether or not they are
                                                    ' new, through the MutableEntity cast.
                                                    CType(EntityRecord, Act.Framework.MutableEntities.MutableEntity).Update()

                                                Case FieldDataType.Long
                                                    Try
                                                        ResultFieldCustom.SetValue(EntityRecord, Convert.ToInt32(strResults))
                                                    Catch ex As Exception
                                                        Dim strNothing = "Do Nothing"
                                                        CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager).SetValue(EntityRecord, Convert.ToInt32(strResults))
                                                    End Try
                                                    CType(EntityRecord, Act.Framework.MutableEntities.MutableEntity).Update()

                                                ' Blob custom fields are neither written nor saved.
                                                Case FieldDataType.Blob

                                                Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                                    Try
                                                        ResultFieldCustom.SetValue(EntityRecord, Convert.ToDateTime(strResults))
                                                    Catch ex As Exception
                                                        Dim strNothing = "Do Nothing"
                                                        CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager).SetValue(EntityRecord, Convert.ToDateTime(strResults))
                                                    End Try
                                                    CType(EntityRecord, Act.Framework.MutableEntities.MutableEntity).Update()

                                                ' Text-like custom fields: Date, Integer and Decimal
                                                ' results are written as their string forms. Any
                                                ' other result, including a String, is written as
                                                ' the raw object.
                                                Case FieldDataType.Text, FieldDataType.String, FieldDataType.Memo, FieldDataType.MemoEx, FieldDataType.UniqueIdentifier, FieldDataType.LongString
                                                    If TypeOf strResults Is DateTime Then
                                                        Try
                                                            ResultFieldCustom.SetValue(EntityRecord, strResults.ToString)
                                                        Catch ex As Exception
                                                            Dim strNothing = "Do Nothing"
                                                            CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager).SetValue(EntityRecord, strResults.ToString)
                                                        End Try

                                                    ElseIf TypeOf strResults Is Integer Then

                                                        Try
                                                            ResultFieldCustom.SetValue(EntityRecord, strResults.ToString)
                                                        Catch ex As Exception
                                                            Dim strNothing = "Do Nothing"
                                                            CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager).SetValue(EntityRecord, strResults.ToString)
                                                        End Try


                                                    ElseIf TypeOf strResults Is Decimal Then

                                                        Try
                                                            ResultFieldCustom.SetValue(EntityRecord, strResults.ToString)
                                                        Catch ex As Exception
                                                            Dim strNothing = "Do Nothing"
                                                            CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager).SetValue(EntityRecord, strResults.ToString)
                                                        End Try


                                                    Else
                                                        Try
                                                            ResultFieldCustom.SetValue(EntityRecord, strResults)
                                                        Catch ex As Exception
                                                            Dim strNothing = "Do Nothing"
                                                            CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager).SetValue(EntityRecord, strResults)
                                                        End Try

                                                    End If

                                                    ' Saved after any of the text writes above.
                                                    CType(EntityRecord, Act.Framework.MutableEntities.MutableEntity).Update()

                                                ' Only custom fields have a Boolean branch. For the
                                                ' other record types, a Boolean result field falls
                                                ' to their Case Else.
                                                Case FieldDataType.Boolean
                                                    ' A Boolean result is written directly.
                                                    If TypeOf strResults Is Boolean Then
                                                        Try
                                                            ResultFieldCustom.SetValue(EntityRecord, strResults)
                                                        Catch ex As Exception
                                                            Dim strNothing = "Do Nothing"
                                                            CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager).SetValue(EntityRecord, strResults)
                                                        End Try

                                                    ElseIf TypeOf strResults Is String Then
                                                        Try
                                                            ' Strings are mapped without regard to case: TRUE,
                                                            ' T, YES and Y give True, and FALSE, F, NO and N
                                                            ' give False. Any other text, such as maybe, leaves
                                                            ' the field unchanged, but the record is still saved
                                                            ' below.
                                                            If strResults.ToString.ToUpper = "TRUE" Or strResults.ToString.ToUpper = "T" Or strResults.ToString.ToUpper = "YES" Or strResults.ToString.ToUpper = "Y" Then
                                                                ResultFieldCustom.SetValue(EntityRecord, True)

                                                            ElseIf strResults.ToString.ToUpper = "FALSE" Or strResults.ToString.ToUpper = "F" Or strResults.ToString.ToUpper = "NO" Or strResults.ToString.ToUpper = "N" Then
                                                                ResultFieldCustom.SetValue(EntityRecord, False)
                                                            End If

                                                        Catch ex As Exception
                                                            ' A failed Boolean write is dropped without a retry.
                                                            Dim strNothing = "Do Nothing"
                                                        End Try

                                                    Else

                                                        ' Any other result type is offered as is, with the
                                                        ' usual retry.
                                                        Try
                                                            ResultFieldCustom.SetValue(EntityRecord, strResults)
                                                        Catch ex As Exception
                                                            Dim strNothing = "Do Nothing"
                                                            CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager).SetValue(EntityRecord, strResults)
                                                        End Try

                                                    End If
                                                    ' Saved whether or not any value was actually
                                                    ' written.
                                                    CType(EntityRecord, Act.Framework.MutableEntities.MutableEntity).Update()

                                                ' All other custom field types receive the raw
                                                ' result.
                                                Case Else
                                                    Try
                                                        ResultFieldCustom.SetValue(EntityRecord, strResults)
                                                    Catch ex As Exception
                                                        Dim strNothing = "Do Nothing"
                                                        CustomSubEntity.GetFieldDescriptorByANYString(ResultField, EntityManager).SetValue(EntityRecord, strResults)
                                                    End Try

                                                    CType(EntityRecord, Act.Framework.MutableEntities.MutableEntity).Update()

                                            End Select
                                        End If
                                    End If
                                End If
                            End If

                        Else
                            'what to do if there is no math formula just a function
                            'or what to do with things like _GetDate()
                        End If

                    Catch ex As Exception
                        ' Rethrows lookup, evaluation and write failures to the entry point.
                        Throw ex
                    End Try
                End If

            End If


        Catch ex As Exception
            Throw ex
        End Try

        ' Reached on every path except the product writes, which return the result directly.
        Return Nothing

    End Function

    ''' <summary>
    ''' Expands a formula by replacing each bracketed reference of the form [Table.Field] with a
    ''' literal read from the record of that table. When the host record is of another type, it
    ''' reaches a related record instead. Each pass handles the leftmost reference and replaces
    ''' every copy of that exact text. An unresolvable reference makes the whole call return
    ''' String.Empty, which CalculateMathRow treats as nothing to evaluate. A bare number in
    ''' brackets is parked and restored after the loop.
    ''' </summary>
    Shared Function GetExpression(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal Formula As String, ByVal EntityRecord As CustomEntity, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct), ByVal CurrentContact As Act.Framework.Contacts.Contact, ByVal CurrentCompany As Act.Framework.Companies.Company, ByVal CurrentGroup As Act.Framework.Groups.Group, ByVal CurrentOpportunity As Opportunity, ByVal CurrentOpportunityProduct As OpportunityProduct, ByVal HostTableName As ACTData.ACTTableName, ByVal cForm As Form) As Object

        Try

            ' Works on a copy, so Formula itself is left unchanged for the caller.
            Dim MathFunction As String = Formula
            Dim intLoopDetection As Integer = Nothing
            ' The loop ends only when no [ is left, so every substituted value must be free of [.
            ' EscapeLiteral ensures that for quoted text, and the <<< >>> parking ensures it for
            ' numeric references. A ] that appears before the first [ gives Substring a negative
            ' length and throws.
            While MathFunction.IndexOf("[") <> -1
                'what are we dealing with, table.fieldname, variable, number, string, date, constant
                ' ?, +, -, *, /, 1234, "123", #, E0
                'so we need to figure out what we are dealing with then and replace any fields with values

                'so I broke this up the easy way
                'First: I replace the key information with the appropriate values 
                'Then I evaluate it.

                Dim fieldValue As String = String.Empty
                Dim fieldType As FieldDataType = FieldDataType.Boolean
                Dim DisplyName As String = ""

                ' Takes the text between the first [ and the first ], then drops everything up to
                ' the first dot. [Contact.Phone Ext] gives the field name Phone Ext. [Amount] has
                ' no dot, so IndexOf returns -1, Substring(0) keeps the whole text, and the name
                ' is Amount.
                DisplyName = MathFunction.Substring(MathFunction.IndexOf("[") + 1, MathFunction.IndexOf("]") - MathFunction.IndexOf("[") - 1)
                DisplyName = DisplyName.Substring(DisplyName.IndexOf(".") + 1)

                ' The table part is the text before the first dot, or the whole reference when
                ' there is no dot, so [Contact.Phone Ext] gives Contact.
                Dim currTableName As String = MathFunction.Substring(MathFunction.IndexOf("[") + 1, MathFunction.IndexOf("]") - MathFunction.IndexOf("[") - 1)
                If currTableName.IndexOf(".") <> -1 Then
                    currTableName = currTableName.Substring(0, currTableName.IndexOf("."))
                End If

                ' The full bracket content is kept so that the Replace below, which is
                ' case-sensitive, matches the reference exactly as it was written.
                Dim ReplacableText As String = MathFunction.Substring(MathFunction.IndexOf("[") + 1, MathFunction.IndexOf("]") - MathFunction.IndexOf("[") - 1)

                ' The table part is upper-cased and compared with the framework's name for the
                ' contact table, and a prefix test also accepts CUST_CONTACTTABLE names. Only this
                ' branch upper-cases the text before its prefix test; the company, group and
                ' opportunity prefix tests compare the text as written.
                If currTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT) Or currTableName.ToString.ToUpper.StartsWith("CUST_CONTACTTABLE") Then

                    'Handle Static tables
                    Dim fieldValueAlias As ContactFieldDescriptor = Nothing

                    'if we are dealing with a product in a static table we need to grab a random product of that type
                    'how do we get a random contact
                    'if we not product related just grab the first by create date of the type
                    If CurrentContact Is Nothing Then
                        'we have to figure out why we are here and either get the current contact from the current company list, current group list, or current opportunity list
                        Dim CurrentContactList As ContactList = Nothing
                        ' With no current contact, the first related contact of the host record
                        ' stands in: a company's linked contacts, a group's contacts, an
                        ' opportunity's contacts or a custom record's contacts. If none is found,
                        ' CurrentContact stays Nothing.
                        If HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.NAME", True), ListSortDirection.Ascending)
                            CurrentContactList = CurrentCompany.GetLinkedContacts(sortC)
                            If CurrentContactList IsNot Nothing Then
                                If CurrentContactList.Count > 0 Then
                                    CurrentContact = CurrentContactList(0)
                                End If
                            End If

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True), ListSortDirection.Ascending)
                            CurrentContactList = CurrentGroup.GetContacts(sortC)
                            If CurrentContactList IsNot Nothing Then
                                If CurrentContactList.Count > 0 Then
                                    CurrentContact = CurrentContactList(0)
                                End If
                            End If

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME", FieldNameType.DisplayName), ListSortDirection.Ascending)
                            CurrentContactList = CurrentOpportunity.GetContacts(sortC)
                            If CurrentContactList IsNot Nothing Then
                                If CurrentContactList.Count > 0 Then
                                    CurrentContact = CurrentContactList(0)
                                End If
                            End If
                        ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then

                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Contacts.GetFieldDescriptor("TBL_CONTACT.FULLNAME", True), ListSortDirection.Ascending)

                            ' The cast requires the custom record to be of the extended sub-entity
                            ' type that exposes related contacts, companies, groups and
                            ' opportunities.
                            Dim rTHis As CustomSubEntityGallanex = CType(EntityRecord, CustomSubEntityGallanex)

                            CurrentContactList = rTHis.GetContacts(sortC)
                            If CurrentContactList IsNot Nothing Then
                                If CurrentContactList.Count > 0 Then
                                    CurrentContact = CurrentContactList(0)
                                End If
                            End If

                        End If
                    End If

                    ' Nothing here means the name is not a contact field, which leads to the
                    ' ContactID shortcut or to abandoning the formula.
                    fieldValueAlias = Contacts.GetContactFieldDescriptorByANY(DisplyName, HostFramework)

                    ' For a resolved field the value is turned into C# source text according to
                    ' the field type.
                    If fieldValueAlias IsNot Nothing Then
                        If fieldValueAlias.GetValue(CurrentContact) IsNot Nothing Then
                            ' Numeric fields pass through StripNonNumeric and are inserted
                            ' unquoted, so they take part in arithmetic directly.
                            If fieldValueAlias.ACTFieldType = FieldDataType.Currency Or fieldValueAlias.ACTFieldType = FieldDataType.Decimal Or fieldValueAlias.ACTFieldType = FieldDataType.Long Then
                                fieldValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(fieldValueAlias.GetValue(CurrentContact).ToString)
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.DateTime Or fieldValueAlias.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueAlias.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueAlias.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                ' Dates are wrapped in # marks around their current-culture
                                ' ToString text. Doubled marks are collapsed after the loop.
                                fieldValue = "#" & fieldValueAlias.GetValue(CurrentContact).ToString & "#"
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.Boolean Then
                                ' Booleans become lower-case true or false, the form of C# boolean
                                ' literals.
                                fieldValue = fieldValueAlias.GetValue(CurrentContact).ToString.ToLower

                                'just a reminder if the expression evaluation eblows up try putting these inv double quotes
                            Else
                                fieldValue = QuoteLiteral(fieldValueAlias.GetValue(CurrentContact).ToString)

                            End If

                        Else
                            ' A field with no value gets the empty substitute for its type from
                            ' the class constants.
                            Select Case fieldValueAlias.ACTFieldType
                                Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                    fieldValue = conReplaceDate
                                Case FieldDataType.Long, FieldDataType.Currency, FieldDataType.Decimal
                                    fieldValue = conReplaceNumber
                                Case FieldDataType.Boolean
                                    fieldValue = conReplaceBoolean
                                Case Else
                                    fieldValue = conReplaceText
                            End Select
                        End If

                        ' Catches values that came out empty after conversion, such as numeric
                        ' text that StripNonNumeric reduced to nothing, and gives them the same
                        ' type-based substitutes.
                        If fieldValue = Nothing Or fieldValue = String.Empty Then
                            If fieldValueAlias.ACTFieldType = FieldDataType.Currency Or fieldValueAlias.ACTFieldType = FieldDataType.Decimal Or fieldValueAlias.ACTFieldType = FieldDataType.Long Then
                                fieldValue = conReplaceNumber
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.DateTime Or fieldValueAlias.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueAlias.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueAlias.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                fieldValue = conReplaceDate
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.Boolean Then
                                fieldValue = conReplaceBoolean
                            Else
                                fieldValue = conReplaceText
                            End If
                        End If

                    Else
                        'So I can handle 'convience functions' like _getDate() or _getID() 
                        If DisplyName.ToUpper = "ContactID".ToUpper Then
                            ' ContactID is accepted even though it is not a field name. It gives
                            ' the contact's ID as unquoted ToString text.
                            fieldValue = CurrentContact.ID.ToString
                        Else
                            ' Any other unknown name abandons the whole formula; CalculateMathRow
                            ' then skips evaluation and writing for this row.
                            Return String.Empty
                        End If

                    End If


                    ' Replaces every occurrence of this exact reference, so a field used twice in
                    ' the formula is read only once.
                    MathFunction = MathFunction.Replace("[" & ReplacableText & "]", fieldValue)

                ElseIf currTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY) Or currTableName.ToString.StartsWith("CUST_COMPANYTABLE") Then

                    'Handle Static tables
                    Dim fieldValueAlias As CompanyFieldDescriptor = Nothing

                    'if we are dealing with a product in a static table we need to grab a random product of that type
                    'how do we get a random contact
                    'if we not product related just grab the first by create date of the type
                    If CurrentCompany Is Nothing Then
                        'we have to figure out why we are here and either get the current contact from the current company list, current group list, or current opportunity list
                        If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                            ' From a contact host, the company is fetched through the contact's
                            ' CompanyID. A group host has no route to a company and leaves it
                            ' Nothing.
                            CurrentCompany = Companies.GetCompanyByGuid(HostFramework, CurrentContact.CompanyID)

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                            'really there is no relation  between company and Group other than through a contact so nothing to do here

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME", FieldNameType.DisplayName), ListSortDirection.Ascending)
                            ' From an opportunity host, the first of its companies stands in.
                            Dim CurrentCompanyList As CompanyList = CurrentOpportunity.GetCompanies(sortC)
                            If CurrentCompanyList IsNot Nothing Then
                                If CurrentCompanyList.Count > 0 Then
                                    CurrentCompany = CurrentCompanyList(0)
                                End If
                            End If
                        ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then

                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.NAME", True), ListSortDirection.Ascending)

                            ' The same cast requirement as in the contact branch.
                            Dim rTHis As CustomSubEntityGallanex = CType(EntityRecord, CustomSubEntityGallanex)

                            Dim CurrentCompanyList As CompanyList = rTHis.GetCompanies(sortC)
                            If CurrentCompanyList IsNot Nothing Then
                                If CurrentCompanyList.Count > 0 Then
                                    CurrentCompany = CurrentCompanyList(0)
                                End If
                            End If

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_ACTIVITY Then

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then

                        End If
                    End If

                    ' Company fields are resolved by any naming form the company lookup accepts.
                    fieldValueAlias = Companies.GetCompanyFieldDescriptorByANY(DisplyName, HostFramework)

                    If fieldValueAlias IsNot Nothing Then
                        If fieldValueAlias.GetValue(CurrentCompany) IsNot Nothing Then
                            If fieldValueAlias.ACTFieldType = FieldDataType.Currency Or fieldValueAlias.ACTFieldType = FieldDataType.Decimal Or fieldValueAlias.ACTFieldType = FieldDataType.Long Then
                                fieldValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(fieldValueAlias.GetValue(CurrentCompany).ToString)
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.DateTime Or fieldValueAlias.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueAlias.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueAlias.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                fieldValue = "#" & fieldValueAlias.GetValue(CurrentCompany).ToString & "#"
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.Boolean Then
                                ' Lower-case true or false, as for contacts.
                                fieldValue = fieldValueAlias.GetValue(CurrentCompany).ToString.ToLower

                                'just a reminder if the expression evaluation eblows up try putting these inv double quotes
                            Else
                                fieldValue = QuoteLiteral(fieldValueAlias.GetValue(CurrentCompany).ToString)
                            End If

                        Else

                            ' The empty substitutes follow the same type mapping as for contacts.
                            Select Case fieldValueAlias.ACTFieldType
                                Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                    fieldValue = conReplaceDate
                                Case FieldDataType.Long, FieldDataType.Currency, FieldDataType.Decimal
                                    fieldValue = conReplaceNumber
                                Case FieldDataType.Boolean
                                    fieldValue = conReplaceBoolean
                                Case Else
                                    fieldValue = conReplaceText
                            End Select

                        End If

                        If fieldValue = Nothing Or fieldValue = String.Empty Then
                            If fieldValueAlias.ACTFieldType = FieldDataType.Currency Or fieldValueAlias.ACTFieldType = FieldDataType.Decimal Or fieldValueAlias.ACTFieldType = FieldDataType.Long Then
                                fieldValue = conReplaceNumber
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.DateTime Or fieldValueAlias.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueAlias.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueAlias.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                fieldValue = conReplaceDate
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.Boolean Then
                                fieldValue = conReplaceBoolean
                            Else
                                fieldValue = conReplaceText
                            End If
                        End If

                    Else

                        'So I can handle 'convience functions' like _getDate() or _getID() 
                        If DisplyName.ToUpper = "CompanyID".ToUpper Then
                            fieldValue = CurrentCompany.ID.ToString

                        Else
                            ' An unknown company name other than CompanyID abandons the formula.
                            Return String.Empty

                        End If

                    End If


                    ' Every copy of the company reference is replaced.
                    MathFunction = MathFunction.Replace("[" & ReplacableText & "]", fieldValue)

                ElseIf currTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT_GROUPS) Or currTableName.ToString.StartsWith("TBL_GROUP") Then

                    'Handle Static tables
                    Dim fieldValueAlias As GroupFieldDescriptor = Nothing

                    'if we are dealing with a product in a static table we need to grab a random product of that type
                    'how do we get a random contact
                    'if we not product related just grab the first by create date of the type
                    If CurrentGroup Is Nothing Then
                        'we have to figure out why we are here and either get the current contact from the current company list, current group list, or current opportunity list
                        If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                            'really there is no relation  between company and Group other than through a contact

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                            'really there is no relation  between company and Group other than through a contact

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                            ' Only opportunity and custom hosts can supply a group. From a contact
                            ' or company host, the group stays Nothing.
                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME", FieldNameType.DisplayName), ListSortDirection.Ascending)
                            Dim CurrentGroupList As GroupList = CurrentOpportunity.GetGroups(sortC)
                            If CurrentGroupList IsNot Nothing Then
                                If CurrentGroupList.Count > 0 Then
                                    CurrentGroup = CurrentGroupList(0)
                                End If
                            End If
                        ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then

                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True), ListSortDirection.Ascending)

                            Dim rTHis As CustomSubEntityGallanex = CType(EntityRecord, CustomSubEntityGallanex)

                            Dim CurrentGroupList As GroupList = rTHis.GetGroups(sortC)
                            If CurrentGroupList IsNot Nothing Then
                                If CurrentGroupList.Count > 0 Then
                                    CurrentGroup = CurrentGroupList(0)
                                End If
                            End If

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_ACTIVITY Then

                        End If

                    End If

                    ' Group fields are resolved by any naming form the group lookup accepts.
                    fieldValueAlias = Groups.GetGroupFieldDescriptorByANY(DisplyName, HostFramework)

                    If fieldValueAlias IsNot Nothing Then
                        If fieldValueAlias.GetValue(CurrentGroup) IsNot Nothing Then
                            If fieldValueAlias.ACTFieldType = FieldDataType.Currency Or fieldValueAlias.ACTFieldType = FieldDataType.Decimal Or fieldValueAlias.ACTFieldType = FieldDataType.Long Then
                                fieldValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(fieldValueAlias.GetValue(CurrentGroup).ToString)
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.DateTime Or fieldValueAlias.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueAlias.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueAlias.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                fieldValue = "#" & fieldValueAlias.GetValue(CurrentGroup).ToString & "#"
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.Boolean Then
                                ' Lower-case true or false, as for the other static tables.
                                fieldValue = fieldValueAlias.GetValue(CurrentGroup).ToString.ToLower

                                'just a reminder if the expression evaluation eblows up try putting these inv double quotes
                            Else
                                fieldValue = QuoteLiteral(fieldValueAlias.GetValue(CurrentGroup).ToString)
                            End If

                        Else
                            Select Case fieldValueAlias.ACTFieldType
                                Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                    fieldValue = conReplaceDate
                                Case FieldDataType.Long, FieldDataType.Currency, FieldDataType.Decimal
                                    fieldValue = conReplaceNumber
                                Case FieldDataType.Boolean
                                    fieldValue = conReplaceBoolean
                                Case Else
                                    fieldValue = conReplaceText
                            End Select

                        End If

                        If fieldValue = Nothing Or fieldValue = String.Empty Then
                            If fieldValueAlias.ACTFieldType = FieldDataType.Currency Or fieldValueAlias.ACTFieldType = FieldDataType.Decimal Or fieldValueAlias.ACTFieldType = FieldDataType.Long Then
                                fieldValue = conReplaceNumber
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.DateTime Or fieldValueAlias.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueAlias.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueAlias.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                fieldValue = conReplaceDate
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.Boolean Then
                                fieldValue = conReplaceBoolean
                            Else
                                fieldValue = conReplaceText
                            End If
                        End If

                    Else

                        'So I can handle 'convience functions' like _getDate() or _getID() 
                        If DisplyName.ToUpper = "GroupID".ToUpper Then
                            ' GroupID is the only name accepted here that is not a field; it gives
                            ' the group's ID.
                            fieldValue = CurrentGroup.ID.ToString
                        Else
                            Return String.Empty
                        End If

                    End If

                    MathFunction = MathFunction.Replace("[" & ReplacableText & "]", fieldValue)

                ElseIf currTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_OPPORTUNITY) Or currTableName.ToString.StartsWith("CUST_OPPORTUNITYTABLE") Then

                    'Handle Static tables
                    Dim fieldValueAlias As MutableEntityFieldDescriptor = Nothing

                    'if we are dealing with a product in a static table we need to grab a random product of that type
                    'how do we get a random contact
                    'if we not product related just grab the first by create date of the type

                    If CurrentOpportunity Is Nothing Then
                        'we have to figure out why we are here and either get the current contact from the current company list, current group list, or current opportunity list

                        If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                            ' From a contact, company or group host, the first related opportunity
                            ' stands in. An opportunity host with no current opportunity has no
                            ' fallback.
                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Contacts.GetFieldDescriptor("TBL_CONTACT.FULLNAME", True), ListSortDirection.Ascending)
                            Dim CurrentOpportunityList As OpportunityList = CurrentContact.GetOpportunities(sortC, Nothing)
                            If CurrentOpportunityList IsNot Nothing Then
                                If CurrentOpportunityList.Count > 0 Then
                                    CurrentOpportunity = CurrentOpportunityList(0)

                                End If
                            End If

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.NAME", True), ListSortDirection.Ascending)
                            Dim CurrentOpportunityList As OpportunityList = CurrentCompany.GetOpportunities(sortC, Nothing)
                            If CurrentOpportunityList IsNot Nothing Then
                                If CurrentOpportunityList.Count > 0 Then
                                    CurrentOpportunity = CurrentOpportunityList(0)

                                End If
                            End If

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True), ListSortDirection.Ascending)
                            ' A group's opportunities are requested with the sort criteria alone.
                            Dim CurrentOpportunityList As OpportunityList = CurrentGroup.GetOpportunities(sortC)
                            If CurrentOpportunityList IsNot Nothing Then
                                If CurrentOpportunityList.Count > 0 Then
                                    CurrentOpportunity = CurrentOpportunityList(0)

                                End If
                            End If

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                            'do nothing

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                            Dim sortC As SortCriteria() = New SortCriteria(0) {}
                            sortC(0) = New SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME", FieldNameType.DisplayName), ListSortDirection.Ascending)
                            Dim rthis As CustomSubEntityGallanex = CType(EntityRecord, CustomSubEntityGallanex)
                            Dim CurrentOpportunityList As OpportunityList = rthis.GetOpportunities(sortC)
                            If CurrentOpportunityList IsNot Nothing Then
                                If CurrentOpportunityList.Count > 0 Then
                                    CurrentOpportunity = CurrentOpportunityList(0)

                                End If
                            End If

                        ElseIf HostTableName = ACTData.ACTTableName.TBL_ACTIVITY Then

                        End If
                    End If

                    ' Opportunity fields use the mutable-entity lookup with the framework passed
                    ' first.
                    fieldValueAlias = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, DisplyName)

                    If fieldValueAlias IsNot Nothing Then
                        If fieldValueAlias.GetValue(CurrentOpportunity) IsNot Nothing Then
                            If fieldValueAlias.ACTFieldType = FieldDataType.Currency Or fieldValueAlias.ACTFieldType = FieldDataType.Decimal Or fieldValueAlias.ACTFieldType = FieldDataType.Long Then
                                fieldValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(fieldValueAlias.GetValue(CurrentOpportunity).ToString)
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.DateTime Or fieldValueAlias.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueAlias.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueAlias.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                fieldValue = "#" & fieldValueAlias.GetValue(CurrentOpportunity).ToString & "#"
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.Boolean Then
                                fieldValue = fieldValueAlias.GetValue(CurrentOpportunity).ToString.ToLower

                                'just a reminder if the expression evaluation eblows up try putting these inv double quotes
                            Else
                                fieldValue = QuoteLiteral(fieldValueAlias.GetValue(CurrentOpportunity).ToString)
                            End If

                        Else

                            Select Case fieldValueAlias.ACTFieldType
                                Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                    fieldValue = conReplaceDate
                                Case FieldDataType.Long, FieldDataType.Currency, FieldDataType.Decimal
                                    fieldValue = conReplaceNumber
                                Case FieldDataType.Boolean
                                    fieldValue = conReplaceBoolean
                                Case Else
                                    fieldValue = conReplaceText
                            End Select
                        End If

                        If fieldValue = Nothing Or fieldValue = String.Empty Then
                            If fieldValueAlias.ACTFieldType = FieldDataType.Currency Or fieldValueAlias.ACTFieldType = FieldDataType.Decimal Or fieldValueAlias.ACTFieldType = FieldDataType.Long Then
                                fieldValue = conReplaceNumber
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.DateTime Or fieldValueAlias.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueAlias.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueAlias.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                fieldValue = conReplaceDate
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.Boolean Then
                                fieldValue = conReplaceBoolean
                            Else
                                fieldValue = conReplaceText
                            End If
                        End If

                    Else
                        'So I can handle 'convience functions' like _getDate() or _getID() 
                        If DisplyName.ToUpper = "OpportunityID".ToUpper Then
                            ' OpportunityID gives the opportunity's ID when the name is not a
                            ' field.
                            fieldValue = CurrentOpportunity.ID.ToString
                        Else
                            Return String.Empty
                        End If

                    End If

                    MathFunction = MathFunction.Replace("[" & ReplacableText & "]", fieldValue)

                ElseIf currTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_PRODUCTS) Then

                    Dim fieldValueAlias As CustomEntityFieldDescriptor = Nothing
                    ' Product fields are looked up against the framework's own opportunity product
                    ' manager, not the ProductManager argument, by alias first and display name
                    ' second.
                    fieldValueAlias = Products.GetFieldDescriptorByAlias(DisplyName, HostFramework.Products.OpportunityProductManager)
                    If fieldValueAlias Is Nothing Then
                        fieldValueAlias = Products.GetFieldDescriptorByDisplayName(DisplyName, HostFramework.Products.OpportunityProductManager)
                    End If

                    If fieldValueAlias IsNot Nothing Then
                        If fieldValueAlias.GetValue(CurrentOpportunityProduct) IsNot Nothing Then
                            If fieldValueAlias.ACTFieldType = FieldDataType.Currency Or fieldValueAlias.ACTFieldType = FieldDataType.Decimal Or fieldValueAlias.ACTFieldType = FieldDataType.Long Then
                                fieldValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(fieldValueAlias.GetValue(CurrentOpportunityProduct).ToString)
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueAlias.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueAlias.ACTFieldType = FieldDataType.DateTime Or fieldValueAlias.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                fieldValue = "#" & fieldValueAlias.GetValue(CurrentOpportunityProduct).ToString & "#"
                            ElseIf fieldValueAlias.ACTFieldType = FieldDataType.Boolean Then
                                fieldValue = fieldValueAlias.GetValue(CurrentOpportunityProduct).ToString.ToLower

                                'just a reminder if the expression evaluation eblows up try putting these inv double quotes
                            Else
                                fieldValue = QuoteLiteral(fieldValueAlias.GetValue(CurrentOpportunityProduct).ToString)
                            End If

                        Else

                            Select Case fieldValueAlias.ACTFieldType
                                Case FieldDataType.DateTime, FieldDataType.AlwaysDate, FieldDataType.ConditionalDate, FieldDataType.OverdueAndCompletedDate
                                    fieldValue = conReplaceDate
                                Case FieldDataType.Long, FieldDataType.Currency, FieldDataType.Decimal
                                    fieldValue = conReplaceNumber
                                ' Unlike the other tables, an empty product field of any non-date
                                ' type, text and boolean included, becomes 0.
                                Case Else : fieldValue = conReplaceNumber
                            End Select

                        End If
                    Else
                        ' An unknown product field abandons the formula; products have no ID
                        ' shortcut.
                        Return String.Empty
                    End If

                    ' Values that came out empty after conversion get the type-based substitutes,
                    ' including the text and boolean ones.
                    If fieldValue = Nothing Or fieldValue = String.Empty Then
                        If fieldValueAlias.ACTFieldType = FieldDataType.Currency Or fieldValueAlias.ACTFieldType = FieldDataType.Decimal Or fieldValueAlias.ACTFieldType = FieldDataType.Long Then
                            fieldValue = conReplaceNumber
                        ElseIf fieldValueAlias.ACTFieldType = FieldDataType.DateTime Or fieldValueAlias.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueAlias.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueAlias.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                            fieldValue = conReplaceDate
                        ElseIf fieldValueAlias.ACTFieldType = FieldDataType.Boolean Then
                            fieldValue = conReplaceBoolean
                        Else
                            fieldValue = conReplaceText
                        End If
                    End If

                    MathFunction = MathFunction.Replace("[" & ReplacableText & "]", fieldValue)

                ElseIf currTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY) Or currTableName.ToString.StartsWith("TBL_ACTIVITY") Then

                    'we are dealing with activities of some type.
                    'so what cases do we have.
                    'Running a formula from A. The Activity Dialog B.  A FieldNote or ReminderNotice C. need to find the activity. but how to id the activity when code runs form a record dialog

                    'lets do this the easy way first
                    If TypeOf cForm Is frmSubEntityItemEditGallanexActivities Then

                        ' Only these four names resolve, and only while cForm is the activity
                        ' edit form; otherwise the expression is empty and the row is skipped.
                        Select Case DisplyName.ToUpper
                            ' Duration is inserted as returned, without quotes or escaping.
                            Case "Duration".ToUpper
                                ' Only the activity edit form supplies an activity, through its
                                ' Activity property.
                                MathFunction = MathFunction.Replace("[" & ReplacableText & "]", CType(cForm, frmSubEntityItemEditGallanexActivities).Activity.Duration)

                            Case "DurationValue".ToUpper
                                ' DurationValue is divided by 36000000000.0, so 54000000000
                                ' becomes 1.5. The quotient is formatted with the invariant
                                ' culture, so the decimal separator is always ".".
                                MathFunction = MathFunction.Replace("[" & ReplacableText & "]", (CType(cForm, frmSubEntityItemEditGallanexActivities).Activity.DurationValue / 36000000000.0).ToString(System.Globalization.CultureInfo.InvariantCulture))

                            Case "Type".ToUpper
                                ' Type name and details are escaped but not quoted, so a formula
                                ' places its own quotes around such references, for example
                                ' "[Activity.Type]".
                                MathFunction = MathFunction.Replace("[" & ReplacableText & "]", EscapeLiteral(CType(cForm, frmSubEntityItemEditGallanexActivities).Activity.Type.Name.ToString))

                            Case "Details".ToUpper
                                ' A temporary RichTextBox converts the RTF details to plain text.
                                ' Using disposes it once the text has been read.
                                Using UtilityRich As New System.Windows.Forms.RichTextBox
                                    UtilityRich.Rtf = CType(cForm, frmSubEntityItemEditGallanexActivities).Activity.Details
                                    MathFunction = MathFunction.Replace("[" & ReplacableText & "]", EscapeLiteral(UtilityRich.Text))
                                End Using

                            Case Else
                                ' Activity names other than the four listed abandon the formula.
                                Return String.Empty
                        End Select

                    Else
                        ' Outside the activity edit form, an activity reference cannot be
                        ' resolved, and the formula is abandoned.
                        Return String.Empty
                    End If


                Else

                    ' Any other table part is treated as a custom table, or as a plain number when
                    ' the bracket holds digits.
                    Dim fieldValueDisplayName As CustomEntityFieldDescriptor = Nothing

                    ' With no custom record and a contact host, the first custom record by
                    ' ascending Create Date whose Completed field is False stands in. Only a
                    ' contact host has this fallback.
                    If EntityRecord Is Nothing Then
                        If EntityManager IsNot Nothing Then
                            If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                                Dim sortC As SortCriteria() = New SortCriteria(0) {}
                                ' Both Create Date and Completed are looked up by name on this
                                ' entity's manager.
                                sortC(0) = New SortCriteria(CustomSubEntity.GetFieldDescriptorByANYString("Create Date", EntityManager), ListSortDirection.Ascending)

                                Dim fC As IFilterCriteria() = New IFilterCriteria(1) {}
                                fC(0) = New ComparisonFilterCriteria(CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManager), ComparisonFilterCriteria.Operation.EqualTo, False)

                                ' The list comes back sorted and filtered by the criteria above.
                                Dim customEntityList = EntityManager.GetCustomEntities(sortC, fC)

                                ' An empty list leaves EntityRecord Nothing.
                                If customEntityList.Count > 0 Then
                                    EntityRecord = customEntityList(0)
                                End If

                            ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then

                            ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then

                            ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then

                            End If
                        End If
                    End If

                    fieldValueDisplayName = Nothing
                    ' Empty or numeric names are never looked up, so [3] or [] go straight to the
                    ' fallback below.
                    If DisplyName <> "" Then
                        If Not IsNumeric(DisplyName) Then
                            If EntityManager IsNot Nothing Then
                                ' Without a manager no custom field can be resolved, and the
                                ' reference falls to the fallback.
                                fieldValueDisplayName = CustomSubEntity.GetFieldDescriptorByANYString(DisplyName, EntityManager)
                            End If
                        End If
                    End If

                    ' No custom field was found. Non-numeric text is replaced with fieldValue,
                    ' which still holds its initial empty value here.
                    If fieldValueDisplayName Is Nothing Then
                        If ReplacableText <> "" And Not IsNumeric(ReplacableText) Then

                            MathFunction = MathFunction.Replace("[" & ReplacableText & "]", fieldValue)
                        Else
                            ' Numeric or empty content is parked as <<<3>>> or <<<>>>, so the loop
                            ' stops seeing it as a reference; it is turned back into brackets
                            ' after the loop.
                            MathFunction = MathFunction.Replace("[" & ReplacableText & "]", "<<<" & ReplacableText & ">>>")
                        End If

                    Else
                        'so at this point cric.tableName = custom table name and 
                        ' cric.fieldName = field name 

                        If fieldValueDisplayName.GetValue(EntityRecord) IsNot Nothing Then

                            ' Currency and Decimal values are formatted with the en-US culture, so
                            ' the decimal separator is a dot in any locale. 1234.5 is written as
                            ' 1234.5, never 1234,5. CDec throws if the stored value cannot
                            ' convert.
                            If fieldValueDisplayName.ACTFieldType = FieldDataType.Currency Or fieldValueDisplayName.ACTFieldType = FieldDataType.Decimal Then
                                fieldValue = CDec(fieldValueDisplayName.GetValue(EntityRecord)).ToString("G", System.Globalization.CultureInfo.CreateSpecificCulture("en-US"))
                            ElseIf fieldValueDisplayName.ACTFieldType = FieldDataType.Long Then
                                ' Long values go through StripNonNumeric, as in the static tables.
                                fieldValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(fieldValueDisplayName.GetValue(EntityRecord).ToString)
                            ElseIf fieldValueDisplayName.ACTFieldType = FieldDataType.DateTime Or fieldValueDisplayName.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueDisplayName.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueDisplayName.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                ' Dates are wrapped in # marks, as in the static tables.
                                fieldValue = "#" & fieldValueDisplayName.GetValue(EntityRecord).ToString & "#"
                            Else
                                ' Custom fields have no Boolean branch, so a yes/no field arrives
                                ' as the quoted string "True" or "False".
                                fieldValue = QuoteLiteral(fieldValueDisplayName.GetValue(EntityRecord).ToString)
                            End If

                        Else

                            ' Empty values: a Boolean field falls to the text substitute here, not
                            ' to conReplaceBoolean.
                            If fieldValueDisplayName.ACTFieldType = FieldDataType.Currency Or fieldValueDisplayName.ACTFieldType = FieldDataType.Decimal Or fieldValueDisplayName.ACTFieldType = FieldDataType.Long Then
                                fieldValue = conReplaceNumber
                            ElseIf fieldValueDisplayName.ACTFieldType = FieldDataType.DateTime Or fieldValueDisplayName.ACTFieldType = FieldDataType.AlwaysDate Or fieldValueDisplayName.ACTFieldType = FieldDataType.ConditionalDate Or fieldValueDisplayName.ACTFieldType = FieldDataType.OverdueAndCompletedDate Then
                                fieldValue = conReplaceDate
                            Else
                                fieldValue = conReplaceText
                            End If

                        End If

                        ' Replaces every copy of the custom reference with the converted value.
                        MathFunction = MathFunction.Replace("[" & ReplacableText & "]", fieldValue)

                    End If

                End If

            End While

            ' Collapses doubled # marks, for example where a date literal was placed inside #
            ' marks that the formula itself wrote around the reference.
            MathFunction = MathFunction.Replace("##", "#")
            ' The parked numeric references are restored only after the loop. Restored inside it,
            ' they would be found again on every pass and the loop would never end.
            MathFunction = MathFunction.Replace("<<<", "[")
            MathFunction = MathFunction.Replace(">>>", "]")

            ' This text is what CalculateMathRow passes to GetResults as the expression or the
            ' function.
            Return MathFunction

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Runs the expanded expression and function text through the dynamic C# compiler. The type of
    ''' the triggering form decides which record, manager and compile call are used. Without a form,
    ''' the generic CompileAndRunCode path is taken, which the startup pass relies on.
    ''' </summary>
    Shared Function GetResults(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal cRow As DataRow, ByVal txtexpression As String, ByVal txtfunction As String, ByVal dataEntryForm As Form, entityRecord As Object, productRecord As Object) As Object

        Try

            Dim results As Object = Nothing
            Dim checkEntityName As String = ""
            Dim entityDescriptor As CustomEntityDescriptor = Nothing
            Dim subEntityManager As CustomSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity) = Nothing
            Dim productEntityManager As CustomSubEntityManager(Of Act.Framework.Opportunities.OpportunityProduct) = Nothing

            ' A Nothing form skips every form-specific branch and goes straight to the plain
            ' compile call below.
            If dataEntryForm IsNot Nothing Then
                If TypeOf dataEntryForm Is frmSubEntityItemEditGallanex Then

                    ' The entity name comes from the edit form's manager. Replace removes the text
                    ' CUSTOM and its trailing space from the upper-cased name, so Custom Projects
                    ' becomes PROJECTS, which is then looked up as a descriptor name.
                    checkEntityName = CType(CType(dataEntryForm, frmSubEntityItemEditGallanex).GetEntityManager, Act.Framework.CustomEntities.CustomEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)).ManagedEntity.Name
                    entityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, checkEntityName.ToUpper.Replace("CUSTOM ", ""))

                    If entityDescriptor IsNot Nothing Then
                        subEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(entityDescriptor)
                    End If

                    ' Falls back to the record's own entity name when the form's manager name does
                    ' not resolve.
                    If subEntityManager Is Nothing Then
                        If entityRecord IsNot Nothing Then
                            entityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CType(entityRecord, Act.Framework.MutableEntities.MutableEntity).EntityName.ToUpper.Replace("CUSTOM ", ""))
                            subEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(entityDescriptor)
                        End If
                    End If

                    Dim cItem As New Gallanex.Common.Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                    ' subEntityManager can still be Nothing here if neither name resolved.
                    results = cItem.CompileAndRunCode("C#", txtexpression, txtfunction, dataEntryForm, entityRecord, subEntityManager)

                ElseIf TypeOf dataEntryForm Is frmSubEntityItemEditGallanexProducts Then
                    ' The product record is taken from the form and replaces the argument.
                    productRecord = CType(dataEntryForm, frmSubEntityItemEditGallanexProducts).GetEntityItem

                    productEntityManager = Nothing
                    Dim cItem As New Gallanex.Common.Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                    ' The product path passes a Nothing manager.
                    results = cItem.CompileAndRunCode("C#", txtexpression, txtfunction, dataEntryForm, productRecord, productEntityManager)

                ElseIf TypeOf dataEntryForm Is frmRunAllMathFunctions Then

                    productEntityManager = HostFramework.Products.OpportunityProductManager
                    Dim cItem As New Gallanex.Common.Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                    ' For the run-all form, the compiled code receives no form and no manager,
                    ' only the product record supplied by the caller.
                    results = cItem.CompileAndRunCode("C#", txtexpression, txtfunction, Nothing, productRecord, Nothing)

                ElseIf TypeOf dataEntryForm Is frmSubEntityItemEditGallanexActivities Then
                    checkEntityName = CType(CType(dataEntryForm, frmSubEntityItemEditGallanexActivities).GetEntityManager, Act.Framework.CustomEntities.CustomEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)).ManagedEntity.Name
                    entityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, checkEntityName.ToUpper.Replace("CUSTOM ", ""))

                    If entityDescriptor IsNot Nothing Then
                        subEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(entityDescriptor)
                    End If

                    If subEntityManager Is Nothing Then
                        If entityRecord IsNot Nothing Then
                            entityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, CType(entityRecord, Act.Framework.MutableEntities.MutableEntity).EntityName.ToUpper.Replace("CUSTOM ", ""))
                            subEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(entityDescriptor)
                        End If
                    End If

                    ' The activity being edited is passed to the activity compile call along with
                    ' the record and manager.
                    Dim currActivity As Activity = CType(dataEntryForm, frmSubEntityItemEditGallanexActivities).GetActivity

                    Dim cItem As New Gallanex.Common.Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                    ' CompileAndRunCodeActivity also receives the activity, unlike the
                    ' CompileAndRunCode paths.
                    results = cItem.CompileAndRunCodeActivity("C#", txtexpression, txtfunction, dataEntryForm, entityRecord, subEntityManager, currActivity)

                Else

                    ' Generic views are recognised by the start of their ToString text. The
                    ' record's own entity name then selects the manager, so entityRecord must be a
                    ' MutableEntity here.
                    If dataEntryForm.ToString.StartsWith("Gallanex.UI.Impact.frmViewGeneric") Then
                        checkEntityName = CType(entityRecord, Act.Framework.MutableEntities.MutableEntity).EntityName
                        entityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, checkEntityName.ToUpper.Replace("CUSTOM ", ""))

                        If entityDescriptor IsNot Nothing Then
                            subEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of Act.Framework.CustomEntities.CustomSubEntity)(entityDescriptor)
                        End If

                        Dim cItem As New Gallanex.Common.Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                        results = cItem.CompileAndRunCodeActivity("C#", txtexpression, txtfunction, dataEntryForm, entityRecord, subEntityManager, Nothing)

                    Else

                        Dim cItem As New Gallanex.Common.Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                        ' Other forms run with no manager, since subEntityManager is still Nothing
                        ' on this branch.
                        results = cItem.CompileAndRunCodeActivity("C#", txtexpression, txtfunction, dataEntryForm, entityRecord, subEntityManager, Nothing)

                    End If

                End If

            Else
                Dim cItem As New Gallanex.Common.Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
                ' No form: both the form and the manager passed are Nothing, and the record is
                ' whatever the caller supplied.
                results = cItem.CompileAndRunCode("C#", txtexpression, txtfunction, dataEntryForm, entityRecord, subEntityManager)

            End If

            ' Returned as produced by the compiled code; CalculateMathRow converts it for the
            ' target field.
            Return results

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Wraps escaped text in double quotes to form a C# string literal. The text 5" pipe becomes
    ''' "5\" pipe".
    ''' </summary>
    Private Shared Function QuoteLiteral(ByVal value As String) As String
        Return """" & EscapeLiteral(value) & """"
    End Function

    ''' <summary>
    ''' Makes a value safe inside a quoted DataTable LIKE pattern.
    ''' </summary>
    Friend Shared Function EscapeLikeValue(ByVal value As String) As String
        ' A Nothing value gives an empty pattern piece, and LIKE '%%' matches every formula that
        ' is not null.
        If value Is Nothing Then Return String.Empty
        Dim sb As New System.Text.StringBuilder(value.Length)
        For Each c As Char In value
            Select Case c
                Case "'"c
                    ' A single quote would end the filter's string literal, so it is doubled:
                    ' O'Neil becomes O''Neil.
                    sb.Append("''")
                Case "["c, "]"c, "*"c, "%"c
                    ' Brackets and both wildcards are wrapped in brackets so that DataTable LIKE
                    ' takes them literally: 50% becomes 50[%].
                    sb.Append("[").Append(c).Append("]")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString()
    End Function

    Private Shared Function EscapeLiteral(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Dim sb As New System.Text.StringBuilder(value.Length)
        For Each c As Char In value
            Select Case c
                Case "\"c
                    sb.Append("\\")
                Case """"c
                    sb.Append("\""")
                Case ControlChars.Cr
                    sb.Append("\r")
                Case ControlChars.Lf
                    sb.Append("\n")
                Case ControlChars.Tab
                    sb.Append("\t")
                Case "["c, "]"c, "#"c, "<"c, ">"c
                    sb.Append("\u").Append(AscW(c).ToString("X4"))
                Case Else
                    If Char.IsControl(c) OrElse c = ChrW(&H2028) OrElse c = ChrW(&H2029) Then
                        sb.Append("\u").Append(AscW(c).ToString("X4"))
                    Else
                        sb.Append(c)
                    End If
            End Select
        Next
        Return sb.ToString()
    End Function

#End Region

#Region "Color Detail View"

    ''' <summary>
    ''' Finds the detail view that matches the current view interface name and colors the field
    ''' controls that appear in the function rows. An unknown view name, or a view control that is
    ''' not found, does nothing.
    ''' </summary>
    Shared Sub ColorizeFields(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As System.Data.DataSet, ByVal ColorFormula As System.Drawing.Color, ByVal ColorResult As System.Drawing.Color, ByVal CurrentViewName As String)

        'get the current view type and dynamically set the backcolor of the records
        'if I an not able to find the damn detail view then get out. 
        'And God help me if they change the name of the control
        Try

            ' The view name selects both the control to search for and, inside AddBackgroundColor,
            ' which field lookup is used.
            Select Case CurrentViewName

                Case "Act.UI.IContactDetailView"
                    ' FindControl searches the host application by control name; Nothing means the
                    ' view is not loaded.
                    Dim detailView As Control = ACTAPPFunctions.FindControl("ContactDetailView", HostApplication)
                    If detailView IsNot Nothing Then
                        ' Only the direct children are passed here; AddBackgroundColor descends
                        ' from there.
                        For Each currentControl As Control In detailView.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, currentControl, ColorFormula, ColorResult)
                        Next
                    End If

                Case "Act.UI.ICompanyDetailView"
                    Dim detailView As Control = ACTAPPFunctions.FindControl("CompanyDetailView", HostApplication)
                    If detailView IsNot Nothing Then
                        For Each currentControl As Control In detailView.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, currentControl, ColorFormula, ColorResult)
                        Next
                    End If

                Case "Act.UI.IGroupDetailView"
                    Dim detailView As Control = ACTAPPFunctions.FindControl("GroupDetailView", HostApplication)
                    If detailView IsNot Nothing Then
                        For Each currentControl As Control In detailView.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, currentControl, ColorFormula, ColorResult)
                        Next
                    End If

                Case "Act.UI.IOpportunityDetailView"
                    Dim detailView As Control = ACTAPPFunctions.FindControl("OpportunityDetailView", HostApplication)
                    If detailView IsNot Nothing Then
                        For Each currentControl As Control In detailView.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, currentControl, ColorFormula, ColorResult)
                        Next
                    End If

            End Select

        Catch ex As Exception
            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Walks a control's children recursively. For each child bound to a database field, it asks
    ''' the matching Get*FieldCalculationType function what role the field plays. Code 0, a result
    ''' field, gets ColorFormula, and code 1, a formula input, gets ColorResult. It returns True
    ''' unless an exception is rethrown.
    ''' </summary>
    Shared Function AddBackgroundColor(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal CurrentViewName As String, ByVal oDSMathFunctions As DataSet, ByVal uiControl As Control, ByVal ColorFormula As System.Drawing.Color, ByVal ColorResult As System.Drawing.Color) As Boolean

        Try
            'iterate through all the controls for this field looking for only the RoundedTextbox control

            For Each currentControl As Control In uiControl.Controls

                ' Three probes find the field: a MutableEntityFieldDescriptor property, a
                ' FieldDescriptor property, or a BaseControl descriptor. When several apply, the
                ' last probe that succeeds supplies the name.
                Dim ACTControl As Boolean = False
                Dim fieldName As String = String.Empty
                Try
                    ' TypeDescriptor.GetProperties is checked first, so the late-bound read runs
                    ' only on controls that expose the property.
                    If TypeDescriptor.GetProperties(currentControl)("MutableEntityFieldDescriptor") IsNot Nothing Then
                        If CObj(currentControl).MutableEntityFieldDescriptor IsNot Nothing Then
                            ACTControl = True
                            fieldName = CObj(currentControl).MutableEntityFieldDescriptor.DisplayName
                        End If
                    End If

                    If TypeDescriptor.GetProperties(currentControl)("FieldDescriptor") IsNot Nothing Then
                        If CObj(currentControl).FieldDescriptor IsNot Nothing Then
                            ACTControl = True
                            fieldName = CObj(currentControl).FieldDescriptor.DisplayName
                        End If
                    End If

                    'dynamic add
                    If TypeOf currentControl Is CustomControls.BaseControl Then
                        ' Controls added at run time expose their field through
                        ' getDBFieldDescriptor instead of a property.
                        If CType(currentControl, CustomControls.BaseControl).getDBFieldDescriptor IsNot Nothing Then
                            ACTControl = True
                            fieldName = CType(currentControl, CustomControls.BaseControl).getDBFieldDescriptor.DisplayName
                        End If
                    End If

                Catch ex As Exception
                    ' Any failure while probing is swallowed. The control counts as bound only if
                    ' an earlier probe had already marked it.
                    Dim strError = ""
                End Try

                If ACTControl = True Then
                    ' 5 matches no Case below, so a view name outside the four handled leaves the
                    ' control uncolored.
                    Dim CalculationType As Integer = 5

                    Select Case CurrentViewName

                        Case "Act.UI.IContactDetailView"
                            CalculationType = GetContactFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, fieldName)

                        Case "Act.UI.ICompanyDetailView"
                            CalculationType = GetCompanyFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, fieldName)

                        Case "Act.UI.IGroupDetailView"
                            CalculationType = GetGroupFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, fieldName)

                        Case "Act.UI.IOpportunityDetailView"
                            CalculationType = GetOpportunityFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, fieldName)

                    End Select

                    'iterate through all the contorls for this field looking for only the RoundedTextbox control
                    For Each ctrlDeeper As Control In currentControl.Controls

                        ' Coloring takes place inside the loop over the bound control's own
                        ' children, so it happens only when that control has at least one child.
                        Select Case CalculationType
                            Case 0
                                ' Color.Empty is the default Color value and compares equal to
                                ' Nothing, so passing Color.Empty turns this coloring off.
                                If ColorFormula <> Nothing Then
                                    currentControl.BackColor = ColorFormula
                                    If TypeOf currentControl Is CustomControls.BaseControl Then
                                        ' A BaseControl also gets a two-pixel border in the same
                                        ' color.
                                        CType(currentControl, CustomControls.BaseControl).BorderSize = 2
                                        CType(currentControl, CustomControls.BaseControl).BorderColor = ColorFormula
                                    End If
                                End If

                            Case 1
                                If ColorResult <> Nothing Then
                                    currentControl.BackColor = ColorResult
                                    If TypeOf currentControl Is CustomControls.BaseControl Then
                                        CType(currentControl, CustomControls.BaseControl).BorderSize = 2
                                        CType(currentControl, CustomControls.BaseControl).BorderColor = ColorResult
                                    End If
                                End If

                            ' -1, and the -8 and -9 codes, leave the control as it is.
                            Case -1
                                'QUESTION: What is the correct color when a field is in the function list, but not the other two?

                        End Select

                        ' The bound control's subtree is colored from here as well.
                        If currentControl.HasChildren Then
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, currentControl, ColorFormula, ColorResult)
                        End If

                    Next

                End If

                ' Every control with children is descended into, bound or not, so fields nested in
                ' panels and tabs are reached.
                If currentControl.HasChildren Then
                    AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, currentControl, ColorFormula, ColorResult)
                End If

            Next

            Return True

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Returns 1 when an active row's Formula contains the field name after a dot, 0 when an active
    ''' row's ResultField contains it in brackets, -1 when neither, and -9 or -8 when only inactive
    ''' rows mention it. Rows are scanned in table order and later matches overwrite earlier ones,
    ''' so a field that is the result of the first row and an input of the second returns 1.
    ''' </summary>
    Shared Function GetContactFieldCalculationType(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal sFieldName As String) As Integer
        'return a values to indicate if sFieldName is in a formula, result field, or both
        Try

            ' Nothing when the name is not a contact field, and the function then returns -1.
            Dim ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sFieldName, HostFramework)
            If ContactFieldDescriptor IsNot Nothing Then

                Dim CurrentDataRow As DataRow
                Dim intformula As Integer = -1
                ' Rows are scanned in stored order, not by OrderID.
                For Each CurrentDataRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(CurrentDataRow.Item("Active")) = True Then
                        ' Without an alias, only display and column names are tried; with one, the
                        ' alias is tried as well. Every test is an upper-cased substring search,
                        ' so a field named Age also matches .AGENT in a formula.
                        If ContactFieldDescriptor.Alias = Nothing Then
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & ContactFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & ContactFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            ' The ResultField tests follow the Formula tests, so a row that both
                            ' reads and writes the field reports 0.
                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & ContactFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & ContactFieldDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                        Else
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & ContactFieldDescriptor.Alias.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & ContactFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & ContactFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & ContactFieldDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & ContactFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & ContactFieldDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                        End If

                    Else

                        ' Inactive rows mark the field only while nothing else has. Within one
                        ' row, -8 wins over -9, because the ResultField test runs last.
                        If intformula = -1 Then
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & (ContactFieldDescriptor.DisplayName.ToUpper.Trim)) <> -1 Then
                                intformula = -9
                            End If

                            ' Only the display name is checked for inactive rows, not the alias or
                            ' column name.
                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & (ContactFieldDescriptor.DisplayName.ToUpper.Trim) & "]") <> -1 Then
                                intformula = -8
                            End If
                        End If

                    End If

                Next

                ' The last value set across all rows; it is compared with the codes 0 and 1 when
                ' coloring.
                Return intformula

            Else

                Return -1

            End If

        Catch
            ' Any exception, such as a missing Active, Formula or ResultField column or an Active
            ' value that cannot convert to Boolean, gives -1.
            Return -1

        End Try

    End Function

    ''' <summary>
    ''' Same scan and codes as the contact version, using the company field lookup.
    ''' </summary>
    Shared Function GetCompanyFieldCalculationType(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal sFieldName As String) As Integer
        'return a values to indicate if sFieldName is in a formula, result field, or both
        Try

            ' Nothing when the name is not a company field, and the function then returns -1.
            Dim CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(sFieldName, HostFramework)
            If CompanyFieldDescriptor IsNot Nothing Then

                Dim CurrentDataRow As DataRow
                Dim intformula As Integer = -1
                For Each CurrentDataRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(CurrentDataRow.Item("Active")) = True Then
                        ' Without an alias, only display and column names are tested, with the
                        ' same substring rule as for contacts.
                        If CompanyFieldDescriptor.Alias = Nothing Then
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & CompanyFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & CompanyFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & CompanyFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & CompanyFieldDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                        Else
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & CompanyFieldDescriptor.Alias.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & CompanyFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & CompanyFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & CompanyFieldDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & CompanyFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & CompanyFieldDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                        End If

                    Else

                        ' Inactive rows give -9 or -8 only while no other code has been set.
                        If intformula = -1 Then
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & CompanyFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = -9
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & CompanyFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = -8
                            End If
                        End If

                    End If

                Next

                Return intformula

            Else

                Return -1

            End If

        Catch
            ' Any exception gives -1, so a malformed row leaves the control uncolored.
            Return -1

        End Try

    End Function

    ''' <summary>
    ''' Same scan and codes as the contact version, using the group field lookup.
    ''' </summary>
    Shared Function GetGroupFieldCalculationType(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal sFieldName As String) As Integer
        'return a values to indicate if sFieldName is in a formula, result field, or both
        Try

            ' Nothing when the name is not a group field, and the function then returns -1.
            Dim GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(sFieldName, HostFramework)
            If GroupFieldDescriptor IsNot Nothing Then

                Dim CurrentDataRow As DataRow
                Dim intformula As Integer = -1
                For Each CurrentDataRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(CurrentDataRow.Item("Active")) = True Then
                        If GroupFieldDescriptor.Alias = Nothing Then
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & GroupFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & GroupFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & GroupFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & GroupFieldDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                        Else
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & GroupFieldDescriptor.Alias.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & GroupFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & GroupFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & GroupFieldDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & GroupFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & GroupFieldDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                        End If

                    Else

                        ' Inactive rows give -9 or -8 only while nothing else has been set, with
                        ' -8 winning within a row.
                        If intformula = -1 Then
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & GroupFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = -9
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & GroupFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = -8
                            End If
                        End If

                    End If

                Next

                Return intformula

            Else

                Return -1

            End If

        Catch
            Return -1

        End Try

    End Function

    ''' <summary>
    ''' Same scan and codes as the contact version, using the mutable-entity lookup for
    ''' opportunities.
    ''' </summary>
    Shared Function GetOpportunityFieldCalculationType(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal oDSMathFunctions As DataSet, ByVal sFieldName As String) As Integer
        'return a values to indicate if sFieldName is in a formula, result field, or both
        Try

            ' Unlike the other three lookups, this one takes the framework first and the name
            ' second.
            Dim OpportunityFieldDescriptor As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldName)
            If OpportunityFieldDescriptor IsNot Nothing Then

                Dim CurrentDataRow As DataRow
                Dim intformula As Integer = -1
                For Each CurrentDataRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(CurrentDataRow.Item("Active")) = True Then
                        ' With no alias, only display and column names are tested, with the same
                        ' substring rule as the other three functions.
                        If OpportunityFieldDescriptor.Alias = Nothing Then
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & OpportunityFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & OpportunityFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & OpportunityFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & OpportunityFieldDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                        Else
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & OpportunityFieldDescriptor.Alias.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & OpportunityFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & OpportunityFieldDescriptor.ColumnName.ToUpper.Trim) <> -1 Then
                                intformula = 1
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & OpportunityFieldDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & OpportunityFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & OpportunityFieldDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                intformula = 0
                            End If

                        End If

                    Else

                        ' Inactive rows give -9 or -8 only while nothing else has been set, and
                        ' only the display name is tested.
                        If intformula = -1 Then
                            If CurrentDataRow.Item("Formula").ToString.ToUpper.IndexOf("." & OpportunityFieldDescriptor.DisplayName.ToUpper.Trim) <> -1 Then
                                intformula = -9
                            End If

                            If CurrentDataRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & OpportunityFieldDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                intformula = -8
                            End If
                        End If

                    End If

                Next

                Return intformula

            Else

                Return -1

            End If

        Catch
            ' Any exception gives -1, the code that leaves the control uncolored.
            Return -1

        End Try

    End Function


#End Region

End Class
