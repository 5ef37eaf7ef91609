' Recalculates formula fields on Act records. Each row of a formula DataTable holds a Formula with
' [Table.Field] tokens, a bracketed ResultField, an optional OverRideField, and Active and trigger
' flags. The trigger methods pick rows by flag in OrderID order and pass each one, with the
' current records, to CalculateMathRow. That method inlines every token as a VB literal, evaluates
' the text through GetResults, writes the value to the host record and calls Update. Rows run one
' after another on the same record objects, so later rows read earlier results. The colouring
' methods reuse the Formula and ResultField text to mark fields on detail views.
Imports Act
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Products
Imports Act.Framework.SystemTables
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database

Imports Gallanex.Common.Classes.Ticket
Imports Gallanex.Common.Utilities

Imports System.Math
Imports Gallanex.Common.DocEngine
Imports System.IO
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Shared.Forms
Imports Act.Framework.ExtensionMethods
Imports System.Reflection

Public Class Math
    ''' <summary>
    ''' These placeholders are put into the formula text when a referenced field has no value, so
    ''' the expression still has an operand of the matching kind. Numbers get 0, dates get a
    ''' midnight VB date literal, booleans get False, and text gets a VB string literal with no
    ''' characters. Throughout this class, type codes 7, 8 and 9 are handled as numbers, 10 to 13 as
    ''' dates, and 0 as boolean.
    ''' </summary>
    Const conReplaceNumber As String = "0"
    ''' <summary>
    ''' The literal has a time and no date part, so VB reads it as midnight on the default date, the
    ''' same value as Date.MinValue. A blank date field used in a comparison is therefore earlier
    ''' than any real date, and date arithmetic against it spans from the first year.
    ''' </summary>
    Const conReplaceDate As String = "#12:00:00 AM#"
    ''' <summary>
    ''' False is inlined as the bare VB keyword, so a blank boolean field still works as an operand
    ''' of And, Or, Not or an If expression, and the formula compiles as though the field held
    ''' False.
    ''' </summary>
    Const conReplaceBoolean As String = "False"
    Const conReplaceText As String = """"""

#Region "Constructors"

        ''' <summary>
        ''' Is used to update the calculation tab in after value changed in the UI screen
        ''' </summary>
    Public Shared Function CalculateValueChanged(
     ByVal HostApplication As Object,
     ByVal HostFramework As Act.Framework.ActFramework,
     ByVal oDSMathFunctions As DataSet,
     ByVal EntityRecord As CustomEntity,
     ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
     ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct),
     ByVal CurrentContact As Contact,
     ByVal CurrentCompany As Company,
     ByVal CurrentGroup As Group,
     ByVal CurrentOpportunity As Opportunity,
     ByVal CurrentOpportunityProduct As OpportunityProduct,
     ByVal HostTableName As ACTData.ACTTableName,
     ByVal cForm As Form) As Object


        ' Runs every row flagged ActiveFieldChanged, in ascending OrderID, against the records
        ' passed in. Unlike the overload that takes a field descriptor, it does not narrow the
        ' rows to the changed field. A failure is wrapped with the row's Name so the failing
        ' formula can be identified.
        Dim sName As String = String.Empty
        ' sName, declared just above, sits outside the Try so that the Catch can still read the
        ' last row name it was given and put it in the wrapped message.
        Dim cRow As DataRow
        Try

            Dim dsCloneMathFunction As New DataSet
            dsCloneMathFunction.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' Select with an empty filter and the sort "OrderID" returns all rows in ascending
            ' OrderID. Rows run in that order on the same record objects, so a formula that reads
            ' another formula's result field needs the higher OrderID to see the new value in the
            ' same pass.
            For Each cRow In oDSMathFunctions.Tables(0).Select("", "OrderID")
                ' sName is taken before the ActiveFieldChanged test, so it names the last row
                ' reached, whether or not that row runs. The navigation and form methods set it
                ' only for rows they actually run.
                sName = cRow.Item("Name")

                If cRow.Item("ActiveFieldChanged") = True Then
                    ' CalculateMathRow writes its result into the record and calls Update itself.
                    ' Its return value is dropped here, and this method has no Return statement,
                    ' so callers always receive Nothing from it.
                    CalculateMathRow(HostApplication, HostFramework, cRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)
                End If

            Next
        Catch oEXP As Exception
            ' The caught exception becomes the InnerException of the new one, so its type, message
            ' and stack stay available. The outer message adds only the row name, which is the
            ' quickest way to find the failing formula in the rows.
            Throw New Exception("CalcuateOnFormOpen: " & sName & ".", oEXP)

        End Try
    End Function
    ''' <summary>
    ''' This overload narrows the rows to those whose formulas mention the changed field.
    ''' fieldDescriptor is typed Object and read late bound, so any descriptor class that exposes
    ''' Alias or DisplayName can be passed without a cast.
    ''' </summary>
    Public Shared Function CalculateValueChanged(
       ByVal HostApplication As Object,
       ByVal HostFramework As Act.Framework.ActFramework,
       ByVal oDSMathFunctions As DataSet,
       ByVal EntityRecord As CustomEntity,
       ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
       ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct),
       ByVal CurrentContact As Contact,
       ByVal CurrentCompany As Company,
       ByVal CurrentGroup As Group,
       ByVal CurrentOpportunity As Opportunity,
       ByVal CurrentOpportunityProduct As OpportunityProduct,
       ByVal fieldDescriptor As Object,
       ByVal HostTableName As ACTData.ACTTableName,
       ByVal cForm As Form) As Object


        ' Runs only the ActiveFieldChanged rows whose Formula text mentions the changed field's
        ' Alias or DisplayName, in OrderID order. A failure is wrapped with the row's Name.
        Dim sName As String = String.Empty
        Dim cRow As DataRow
        Try

            ' Nothing marks a name that was not read. A descriptor whose property exists but
            ' returns Nothing is treated the same as one that lacks the property, and that name
            ' then plays no part in the filter.
            Dim sAlieas As String = Nothing
            Dim sDisplayName As String = Nothing
            ' fieldDescriptor is late bound. Each property read has its own Try, so a descriptor
            ' that lacks one of them still filters by the other. With neither available, every row
            ' is selected.
            Try
                ' A Nothing fieldDescriptor makes both late-bound reads throw. Both exceptions are
                ' swallowed, so both names stay Nothing, and the final Else selects every row. The
                ' ActiveFieldChanged test below then decides alone which rows run.
                sAlieas = fieldDescriptor.Alias
            Catch ex As Exception

            End Try
            Try
                sDisplayName = fieldDescriptor.DisplayName
            Catch ex As Exception

            End Try

            Dim dsCloneMathFunction As New DataSet
            dsCloneMathFunction.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            Dim cRows As DataRow() = Nothing

            ' Before each name goes into the filter, Regex.Replace wraps every '[', ']', '*' and
            ' '%' in brackets. In a DataTable LIKE pattern, '*' and '%' are wildcards and a
            ' bracketed character is matched as itself. So the alias Rate% becomes Rate[%], and
            ' ']' becomes []]. The quote doubling runs after that, and it only touches quote
            ' characters, so the added brackets are unaffected.
            If sDisplayName IsNot Nothing And sAlieas IsNot Nothing Then
                ' The names are placed inside a DataTable filter expression, where a quote inside
                ' a string literal must be written twice, so O'Brien becomes 'O''Brien'. LIKE
                ' '%name%' is a containment match and, with the table's default settings, ignores
                ' case. A field named Age therefore also selects rows that mention Stage; such
                ' rows are simply recalculated.
                cRows = oDSMathFunctions.Tables(0).Select(
                    "(Formula LIKE '%" _
                    & System.Text.RegularExpressions.Regex.Replace(sAlieas, "[\[\]*%]", "[$0]").Replace("'", "''") _
                    & "%')  OR (Formula LIKE '%" _
                    & System.Text.RegularExpressions.Regex.Replace(sDisplayName, "[\[\]*%]", "[$0]").Replace("'", "''") _
                    & "%')",
                    "OrderID")
            ElseIf sAlieas IsNot Nothing Then
                ' Worked example: the alias My'Rate% gives the filter text Formula LIKE
                ' '%My''Rate[%]%'. It selects formulas that contain My'Rate% as literal text. A
                ' '%' in the name therefore does not widen the match to unrelated formulas.
                cRows = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" & System.Text.RegularExpressions.Regex.Replace(sAlieas, "[\[\]*%]", "[$0]").Replace("'", "''") & "%'", "OrderID")
            ElseIf sDisplayName IsNot Nothing Then
                cRows = oDSMathFunctions.Tables(0).Select("Formula LIKE '%" & System.Text.RegularExpressions.Regex.Replace(sDisplayName, "[\[\]*%]", "[$0]").Replace("'", "''") & "%'", "OrderID")
            Else
                ' Selecting every row here still leaves the ActiveFieldChanged test in the loop
                ' below. A change whose field cannot be named therefore reruns each flagged row,
                ' not each row of the table.
                cRows = oDSMathFunctions.Tables(0).Select("", "OrderID")
            End If

            Dim ColorFormula As String = String.Empty
            Dim ColorResult As String = String.Empty
            Dim CurrentViewName As String = String.Empty

            ' Rows are chosen by their Formula text alone. A row whose ResultField is the changed
            ' field, but whose formula does not name that field, is not rerun by this overload.
            For Each cRow In cRows
                sName = cRow.Item("Name")
                If cRow.Item("ActiveFieldChanged") = True Then
                    CalculateMathRow(HostApplication, HostFramework, cRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)
                End If
            Next
        Catch oEXP As Exception
            Throw New Exception("CalcuateOnFormOpen: " & sName & ".", oEXP)

        End Try
    End Function
    ''' <summary>
    ''' Contact navigation entry point. CalculateMathRow gets a contact host with only the contact
    ''' set. Company tokens then resolve through the contact's CompanyID and opportunity tokens
    ''' through its first linked opportunity. A contact host has no group lookup, so group tokens
    ''' see no group unless one is found elsewhere.
    ''' </summary>
    Public Shared Function CalculateOnNavigation(
    ByVal HostApplication As Object,
    ByVal HostFramework As Act.Framework.ActFramework,
    ByVal oDSMathFunctions As DataSet,
    ByVal CurrentContact As Contact,
    ByVal cForm As Form) As Object
        ' Each single-record navigation overload fixes the host table and passes Nothing for every
        ' other record. Related records are then found by the lookups in CalculateMathRow.
        CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, CurrentContact, Nothing, Nothing, Nothing, Nothing, Nothing, "Contact", ACTData.ACTTableName.TBL_CONTACT, cForm)
    End Function
    Public Shared Function CalculateOnNavigation(
        ByVal HostApplication As Object,
        ByVal HostFramework As Act.Framework.ActFramework,
        ByVal oDSMathFunctions As DataSet,
        ByVal CurrentCompany As Company,
        ByVal cForm As Form) As Object
        ' Company navigation: contact tokens take the company's first linked contact, and
        ' opportunity tokens take its first linked opportunity. A company host has no group
        ' lookup, so CurrentGroup stays Nothing for group tokens.
        CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, CurrentCompany, Nothing, Nothing, Nothing, Nothing, "Company", ACTData.ACTTableName.TBL_COMPANY, cForm)
    End Function
    Public Shared Function CalculateOnNavigation(
    ByVal HostApplication As Object,
    ByVal HostFramework As Act.Framework.ActFramework,
    ByVal oDSMathFunctions As DataSet,
    ByVal CurrentGroup As Group,
    ByVal cForm As Form) As Object
        ' Group navigation: contact tokens take the group's first contact, and opportunity tokens
        ' take its first opportunity. A group host has no company lookup, so company tokens are
        ' read with CurrentCompany still Nothing.
        CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, Nothing, CurrentGroup, Nothing, Nothing, Nothing, "Group", ACTData.ACTTableName.TBL_GROUP, cForm)
    End Function
    Public Shared Function CalculateOnNavigation(
    ByVal HostApplication As Object,
    ByVal HostFramework As Act.Framework.ActFramework,
    ByVal oDSMathFunctions As DataSet,
    ByVal CurrentOpportunity As Opportunity,
    ByVal cForm As Form) As Object
        ' Opportunity navigation: contact, company and group tokens each take the first entry of
        ' the opportunity's own linked list, and every one of those lists is sorted by the
        ' opportunity name field.
        CalculateOnNavigation(HostApplication, HostFramework, oDSMathFunctions, Nothing, Nothing, Nothing, Nothing, Nothing, CurrentOpportunity, Nothing, Nothing, "Opportunity", ACTData.ACTTableName.TBL_OPPORTUNITY, cForm)

    End Function
    ''' <summary>
    ''' Shared body of the four single-record overloads. HostTableName decides which record receives
    ''' the result, which record supplies the override field, and which lookups CalculateMathRow
    ''' uses to find related records.
    ''' </summary>
    Public Shared Function CalculateOnNavigation(
    ByVal HostApplication As Object,
    ByVal HostFramework As Act.Framework.ActFramework,
    ByVal oDSMathFunctions As DataSet,
    ByVal EntityRecord As CustomEntity,
    ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
    ByVal CurrentContact As Contact,
    ByVal CurrentCompany As Company,
    ByVal CurrentGroup As Group,
    ByVal CurrentOpportunity As Opportunity,
    ByVal CurrentOpportunityProduct As OpportunityProduct,
    ByVal strFieldName As String,
    ByVal strTableName As String,
    ByVal HostTableName As ACTData.ACTTableName,
     ByVal cForm As Form) As Object


        ' Navigation runs the rows flagged ActiveFormOpen, in OrderID order, and passes no product
        ' manager.
        Dim sName As String = String.Empty
        Dim cRow As DataRow
        Try

            Dim dsCloneMathFunction As New DataSet
            dsCloneMathFunction.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' Rows without ActiveFormOpen are passed over without setting sName. A failure message
            ' therefore names the last row that was actually run, not the last row read.
            For Each cRow In oDSMathFunctions.Tables(0).Select("", "OrderID")
                If cRow.Item("ActiveFormOpen") = True Then
                    sName = cRow.Item("Name")
                    ' The product manager slot is Nothing here. With a products host, the override
                    ' check in CalculateMathRow would therefore be skipped, and the result field
                    ' would be looked up with no manager.
                    CalculateMathRow(HostApplication, HostFramework, cRow, EntityRecord, EntityManager, Nothing, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)
                End If
            Next
        Catch oEXP As Exception
            Throw New Exception("CalcuateOnFormOpen: " & sName & ".", oEXP)

        End Try
    End Function

    Public Shared Function CalculateOnClosing(
       ByVal HostApplication As Object,
       ByVal HostFramework As Act.Framework.ActFramework,
       ByVal oDSMathFunctions As DataSet,
       ByVal EntityRecord As CustomEntity,
       ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
       ByVal CurrentContact As Contact,
       ByVal CurrentCompany As Company,
       ByVal CurrentGroup As Group,
       ByVal CurrentOpportunity As Opportunity,
       ByVal CurrentOpportunityProduct As OpportunityProduct,
       ByVal strFieldName As String,
       ByVal strTableName As String,
       ByVal HostTableName As ACTData.ACTTableName,
        ByVal cForm As Form) As Object

    End Function

    ''' <summary>
    ''' Form-open run. Unlike CalculateOnNavigation, it passes ProductManager through, so rows can
    ''' run with a products host and write to CurrentOpportunityProduct.
    ''' </summary>
    Public Shared Function CalcuateOnFormOpen(
        ByVal HostApplication As Object,
        ByVal HostFramework As Act.Framework.ActFramework,
        ByVal oDSMathFunctions As DataSet,
        ByVal EntityRecord As CustomEntity,
        ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
        ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct),
        ByVal CurrentContact As Contact,
        ByVal CurrentCompany As Company,
        ByVal CurrentGroup As Group,
        ByVal CurrentOpportunity As Opportunity,
        ByVal CurrentOpportunityProduct As OpportunityProduct,
        ByVal HostTableName As ACTData.ACTTableName,
        ByVal cForm As Form) As Object


        ' Runs the rows flagged ActiveFormOpen, in OrderID order. A failure is wrapped with the
        ' row's Name.
        Dim sName As String = String.Empty
        Dim cRow As DataRow
        Try

            Dim dsCloneMathFunction As New DataSet
            dsCloneMathFunction.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' Every trigger sorts by OrderID. One row may carry ActiveFormOpen, ActiveFormClose
            ' and ActiveFieldChanged at the same time, and it then runs in each of those triggers.
            For Each cRow In oDSMathFunctions.Tables(0).Select("", "OrderID")
                If cRow.Item("ActiveFormOpen") = True Then
                    sName = cRow.Item("Name")
                    CalculateMathRow(HostApplication, HostFramework, cRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)
                End If
            Next
        Catch oEXP As Exception
            Throw New Exception("CalcuateOnFormOpen: " & sName & ".", oEXP)

        End Try
    End Function
    ''' <summary>
    ''' Form-close run. It matches CalcuateOnFormOpen step for step, except that the flag it tests
    ''' is ActiveFormClose.
    ''' </summary>
    Public Shared Function CalcuateOnFormClose(
      ByVal HostApplication As Object,
      ByVal HostFramework As Act.Framework.ActFramework,
      ByVal oDSMathFunctions As DataSet,
      ByVal EntityRecord As CustomEntity,
      ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
      ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct),
      ByVal CurrentContact As Contact,
      ByVal CurrentCompany As Company,
      ByVal CurrentGroup As Group,
      ByVal CurrentOpportunity As Opportunity,
      ByVal CurrentOpportunityProduct As OpportunityProduct,
      ByVal HostTableName As ACTData.ACTTableName,
      ByVal cForm As Form) As Object


        ' Runs the rows flagged ActiveFormClose, in OrderID order. A failure is wrapped with the
        ' row's Name.
        Dim sName As String = String.Empty
        Dim cRow As DataRow
        Try

            Dim dsCloneMathFunction As New DataSet
            dsCloneMathFunction.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            For Each cRow In oDSMathFunctions.Tables(0).Select("", "OrderID")
                If cRow.Item("ActiveFormClose") = True Then
                    sName = cRow.Item("Name")
                    CalculateMathRow(HostApplication, HostFramework, cRow, EntityRecord, EntityManager, ProductManager, CurrentContact, CurrentCompany, CurrentGroup, CurrentOpportunity, CurrentOpportunityProduct, HostTableName, cForm)
                End If
            Next
        Catch oEXP As Exception
            Throw New Exception("CalcuateOnFormOpen: " & sName & ".", oEXP)

        End Try
    End Function

    ''' <summary>
    ''' Runs all calculation on startup
    ''' </summary>
    ''' <param name="HostApplication">Pointer to the host application</param>
    ''' <param name="HostFramework">Pointer to the act! framework</param>
    ''' <remarks>Should only be called one in the initiation, connection or login event</remarks>
    Public Shared Function CalcuateOnActStartup(
       ByVal HostApplication As Object,
       ByVal HostFramework As Act.Framework.ActFramework) As Object

        ' sName holds the last row name reached across all folders and files. A logged error
        ' therefore names the row that was running when it failed, and after a later failure it
        ' may name a row from an earlier file.
        Dim sName As String = String.Empty
        Dim sDir As String
        Try

            ' Each subfolder of the workgroup's Gallanex\Toolkit folder names an entity type, and
            ' every *MathFunctions.xml file in it holds formula rows for that type. GetDirectories
            ' throws if the Toolkit folder is missing, and that exception reaches the caller.
            For Each sDir In Directory.GetDirectories(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\")
                ' FileInfo is used here only for Name, the last path segment, so
                ' ...\Toolkit\Contact gives "Contact". That name is compared case-insensitively
                ' below.
                Dim cDirInfo As New IO.FileInfo(sDir)
                Dim sName1 As String = cDirInfo.Name

                Dim sArea As String
                ' The pattern matches any file whose name ends in MathFunctions.xml, such as
                ' ContactMathFunctions.xml. One folder may hold several formula files, and each
                ' file is read and run on its own.
                Dim salist As String() = IO.Directory.GetFiles(sDir, "*MathFunctions.xml")
                ' The folder-name dispatch below sits inside this file loop, so it runs once per
                ' file. A folder with no matching file does nothing, and a folder with two files
                ' fetches its record list twice.
                For Each sArea In salist
                    Dim cCalculationRow As DataRow


                ' A new DataSet for each file keeps the schema inferred from one file from shaping
                ' the next file's columns.
                Dim dsTemplates As New DataSet
                ' ReadXml infers the schema from the file. Rows come from its first table in
                ' OrderID order, so the file must have an OrderID column.
                dsTemplates.ReadXml(sArea)

                ' ReadXml, Tables(0) and the OrderID sort all sit outside the per-type Try blocks.
                ' A malformed file, a file that yields no table, or one without an OrderID column
                ' throws to the outer handler, and that ends the startup run for every remaining
                ' folder.
                Dim cTemplateRows As DataRow() = dsTemplates.Tables(0).Select("", "OrderID")
                ' eTableName becomes the HostTableName of every CalculateMathRow call for this
                ' file. Each row's ResultField must therefore name a field of the folder's entity
                ' type, because the result is looked up only on that type.
                Dim eTableName As ACTData.ACTTableName

                ' Both sides go through ToUpper, so Contact, CONTACT and contact all select this
                ' branch. The same holds for each folder-name test below.
                If sName1.ToUpper = "Contact".ToUpper Then
                    eTableName = ACTData.ACTTableName.TBL_CONTACT

                        ' There is one Try per file for each entity type. An error is logged with
                        ' the row name and the remaining rows of that file are skipped, but the
                        ' next file and folder still run. cForm is Nothing for every startup run.
                        Try
                            ' The list is declared inside the Try, so each file fetches its own
                            ' list. Rows within one file share the list, and a file whose rows
                            ' never run at startup fetches nothing.
                            Dim cContactAll As Act.Framework.Contacts.ContactList = Nothing
                            For Each cCalculationRow In cTemplateRows
                                ' Files without a RunOnStartup column run nothing at startup.
                                If dsTemplates.Tables(0).Columns.Contains("RunOnStartup") Then
                                    ' The column test gives the same answer for every row of the
                                    ' file. RunOnStartup is checked on its own, not together with
                                    ' Active, and CalculateMathRow still returns without work for
                                    ' a row whose Active is False.
                                    If cCalculationRow.Item("RunOnStartup") = True Then
                                        sName = cCalculationRow.Item("Name")
                                        ' The full contact list is fetched at most once per file,
                                        ' and only when a row first needs it. Each startup row
                                        ' then runs against every record, so the work is rows
                                        ' times records, with a separate formula evaluation for
                                        ' each.
                                        If cContactAll Is Nothing Then cContactAll = HostFramework.Contacts.GetContacts(Nothing)
                                        Dim cContact As Contact
                                        For Each cContact In cContactAll
                                            ' Each contact becomes the host record in turn. No
                                            ' custom record, manager or form is passed, so tokens
                                            ' that fall through to the custom branch are resolved
                                            ' without them.
                                            CalculateMathRow(HostApplication, HostFramework, cCalculationRow, Nothing, Nothing, Nothing, cContact, Nothing, Nothing, Nothing, Nothing, eTableName, Nothing)
                                        Next
                                    End If
                                End If


                            Next
                        Catch oEXP As Exception
                            ' The error is logged, not thrown. The tag names the entity type and
                            ' the row, the remaining rows of this file are abandoned, and the loop
                            ' moves on to the next file.
                            LogError.Write(oEXP, "CalcuateOnActStartup:" & "Contact" & ":" & sName)
                        End Try

                    ElseIf sName1.ToUpper = "Company".ToUpper Then
                        eTableName = ACTData.ACTTableName.TBL_COMPANY

                        Try
                            Dim cCompanyAll As Act.Framework.Companies.CompanyList = Nothing
                            For Each cCalculationRow In cTemplateRows
                                If dsTemplates.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If cCalculationRow.Item("RunOnStartup") = True Then
                                        sName = cCalculationRow.Item("Name")
                                        If cCompanyAll Is Nothing Then cCompanyAll = HostFramework.Companies.GetCompanies(Nothing)
                                        Dim cCompany As Company
                                        For Each cCompany In cCompanyAll
                                            ' Each company is the host in turn. For company tokens
                                            ' in these rows, the host record is the record read,
                                            ' so no related-record lookup takes place.
                                            CalculateMathRow(HostApplication, HostFramework, cCalculationRow, Nothing, Nothing, Nothing, Nothing, cCompany, Nothing, Nothing, Nothing, eTableName, Nothing)
                                        Next
                                    End If
                                End If
                            Next
                        Catch oEXP As Exception
                            LogError.Write(oEXP, "CalcuateOnActStartup:" & "Company" & ":" & sName)
                        End Try

                    ElseIf sName1.ToUpper = "Group".ToUpper Then
                        eTableName = ACTData.ACTTableName.TBL_GROUP

                        Try
                            Dim cGroupAll As Act.Framework.Groups.GroupList = Nothing
                            For Each cCalculationRow In cTemplateRows
                                If dsTemplates.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If cCalculationRow.Item("RunOnStartup") = True Then
                                        sName = cCalculationRow.Item("Name")
                                        If cGroupAll Is Nothing Then cGroupAll = HostFramework.Groups.GetGroups(Nothing)
                                        Dim cGroup As [Group]
                                        For Each cGroup In cGroupAll
                                            ' Groups follow the same pattern: lazy list, then
                                            ' every startup row against every group, with the
                                            ' group as host and with no form.
                                            CalculateMathRow(HostApplication, HostFramework, cCalculationRow, Nothing, Nothing, Nothing, Nothing, Nothing, cGroup, Nothing, Nothing, eTableName, Nothing)
                                        Next
                                    End If
                                End If
                            Next
                        Catch oEXP As Exception
                            LogError.Write(oEXP, "CalcuateOnActStartup:" & "Group" & ":" & sName)
                        End Try


                    ElseIf sName1.ToUpper = "Opportunity".ToUpper Then
                        eTableName = ACTData.ACTTableName.TBL_OPPORTUNITY

                        Try
                            Dim cOpportunityAll As Act.Framework.Opportunities.OpportunityList = Nothing
                            For Each cCalculationRow In cTemplateRows
                                If dsTemplates.Tables(0).Columns.Contains("RunOnStartup") Then
                                    If cCalculationRow.Item("RunOnStartup") = True Then
                                        sName = cCalculationRow.Item("Name")
                                        If cOpportunityAll Is Nothing Then cOpportunityAll = HostFramework.Opportunities.GetOpportunities(Nothing)
                                        Dim cOpportunity As Opportunity
                                        For Each cOpportunity In cOpportunityAll
                                            ' Opportunities follow the same pattern. Contact,
                                            ' company and group tokens in these rows are resolved
                                            ' through each opportunity's own linked lists.
                                            CalculateMathRow(HostApplication, HostFramework, cCalculationRow, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, cOpportunity, Nothing, eTableName, Nothing)
                                        Next
                                    End If
                                End If
                            Next
                        Catch oEXP As Exception
                            LogError.Write(oEXP, "CalcuateOnActStartup:" & "Opportunity" & ":" & sName)
                        End Try

                    ElseIf sName1.ToUpper = "TOOLKITEXTENDED_ACTV".ToUpper Then
                        ' Continue For targets the innermost loop, which is the file loop. Each
                        ' file in this folder is therefore skipped in turn, and the folder loop
                        ' carries on afterwards.
                        Continue For
                    ElseIf sName1.ToUpper = "History".ToUpper Or _
                        sName1.ToUpper = "Note".ToUpper Or _
                        sName1.ToUpper = "Product_Service".ToUpper Or _
                        sName1.ToUpper = "Note".ToUpper Or _
                        sName1.ToUpper = "Activity".ToUpper Then
                        ' These entity folders are never run at startup. Every file in them is
                        ' skipped one by one, in the same way as the folder above.
                        Continue For

                    Else
                        ' Any other folder name is treated as a custom entity name. If no
                        ' descriptor is found for it, the file is skipped without logging.
                        eTableName = ACTData.ACTTableName.TBL_CUSTOM

                        Try
                            Dim cEntityDescriptor As CustomEntityDescriptor = Nothing
                            ' The folder name is used directly as the entity name for the
                            ' descriptor lookup, so the folder must be named exactly as the custom
                            ' entity is known to that lookup.
                            cEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sName1)

                            If cEntityDescriptor IsNot Nothing Then
                                ' The manager is typed to CustomSubEntityGallanex, so the records
                                ' listed from it are of that type. CalculateMathRow needs that
                                ' type, because its custom-host lookups convert EntityRecord to
                                ' it.
                                Dim cCustomEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(cEntityDescriptor)

                                Dim cCustomEntityList As CustomEntityList(Of CustomSubEntityGallanex) = Nothing

                                For Each cCalculationRow In cTemplateRows
                                    If dsTemplates.Tables(0).Columns.Contains("RunOnStartup") Then
                                        If cCalculationRow.Item("RunOnStartup") = True Then
                                            sName = cCalculationRow.Item("Name")
                                            ' Both filter and sort are passed as Nothing. The list
                                            ' is built at most once per file, and only when a
                                            ' startup row first needs it.
                                            If cCustomEntityList Is Nothing Then cCustomEntityList = CustomSubEntity.GetEntityList(cCustomEntityManager, Nothing, Nothing)

                                            Dim cCustomEntity As CustomSubEntityGallanex
                                            For Each cCustomEntity In cCustomEntityList
                                                ' The manager is passed along with each record
                                                ' because, with TBL_CUSTOM as host, both the
                                                ' override field and the result field are resolved
                                                ' through it.
                                                CalculateMathRow(HostApplication, HostFramework, cCalculationRow, cCustomEntity, cCustomEntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, eTableName, Nothing)
                                            Next
                                        End If
                                    End If
                                Next
                            End If
                        Catch oEXP As Exception
                            ' The tag carries the folder name as well as the row name, because the
                            ' type word Custom alone would not show which entity failed.
                            LogError.Write(oEXP, "CalcuateOnActStartup:" & "Custom:" & sName1 & ":" & sName)
                        End Try

                    End If
                Next
            Next

        Catch oEXP As Exception
            ' Only errors outside the per-type Try blocks arrive here, such as a missing Toolkit
            ' folder or an unreadable file. They are rethrown to the caller.
            Throw oEXP
        End Try

    End Function

    ''' <summary>
    ''' Evaluates one formula row for one record and writes the result to the row's ResultField.
    ''' Steps: skip the row if Active is false; skip it if the OverRideField holds True on the
    ''' current record; inline every [Table.Field] token as a literal; compile and run the text;
    ''' then write the value to the target field and call Update. The row needs the columns Active,
    ''' OverRideField, Formula and ResultField. Only the product path returns the written value;
    ''' every other path ends without a Return and gives Nothing. Errors are passed on to the
    ''' caller.
    ''' </summary>
    Public Shared Function CalculateMathRow(
      ByVal HostApplication As Object,
      ByVal HostFramework As Act.Framework.ActFramework,
      ByVal cRow As DataRow,
      ByVal EntityRecord As CustomEntity,
      ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
      ByVal ProductManager As CustomSubEntityManager(Of OpportunityProduct),
      ByVal CurrentContact As Contact,
      ByVal CurrentCompany As Company,
      ByVal CurrentGroup As Group,
      ByVal CurrentOpportunity As Opportunity,
      ByVal CurrentOpportunityProduct As OpportunityProduct,
      ByVal HostTableName As ACTData.ACTTableName,
      ByVal cForm As Form) As Object

        Try
            ' An inactive row returns at once with Nothing, reading and writing nothing. The flag
            ' is compared late bound against True, so the stored value must be convertible to
            ' Boolean.
            If cRow.Item("Active") = True Then
                Dim bOverride As Boolean = False
                ' ToString on a DBNull value gives empty text, so a row whose OverRideField is
                ' missing skips the override check entirely.
                Dim sTempField As String = cRow.Item("OverRideField").ToString
                Dim sOverrideFieldName As String = String.Empty
                ' With both brackets present, this takes the name between them. An empty
                ' OverRideField means no override.
                If Not String.IsNullOrEmpty(sTempField) Then sOverrideFieldName = sTempField.Substring(sTempField.IndexOf("[") + 1, sTempField.IndexOf("]") - sTempField.IndexOf("[") - 1)

                ' Worked example: for "[Manual]" the brackets sit at 0 and 7, so Substring(1, 6)
                ' gives Manual. Text after the ']' is ignored. A value with no ']' makes the
                ' length negative, and Substring throws. A value with ']' but no '[' is read from
                ' its first character.
                If sOverrideFieldName IsNot String.Empty Then
                    ' The override is read only from the host record. When that record is Nothing,
                    ' or the field is not found, bOverride stays False and the formula runs.
                    If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                        If CurrentContact IsNot Nothing Then
                            Dim cFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sOverrideFieldName, HostFramework)
                            ' The override value is converted implicitly to Boolean, and a null
                            ' value gives False, so the formula runs. When the field holds True,
                            ' the row is skipped and the stored result stays unchanged.
                            If cFieldDescriptor IsNot Nothing Then bOverride = cFieldDescriptor.GetValue(CurrentContact)
                        End If

                    ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                        If CurrentCompany IsNot Nothing Then
                            Dim cFieldDescriptor As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(sOverrideFieldName, HostFramework)
                            If cFieldDescriptor IsNot Nothing Then bOverride = cFieldDescriptor.GetValue(CurrentCompany)
                        End If

                    ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                        If CurrentGroup IsNot Nothing Then
                            Dim cFieldDescriptor As GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(sOverrideFieldName, HostFramework)
                            If cFieldDescriptor IsNot Nothing Then bOverride = cFieldDescriptor.GetValue(CurrentGroup)
                        End If

                    ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                        If CurrentOpportunity IsNot Nothing Then
                            ' The opportunity lookup takes the framework first and the name
                            ' second, the reverse of the contact, company and group lookups. Keep
                            ' that order when editing these calls.
                            Dim cFieldDescriptor As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sOverrideFieldName)
                            If cFieldDescriptor IsNot Nothing Then bOverride = cFieldDescriptor.GetValue(CurrentOpportunity)
                        End If
                    ElseIf HostTableName = ACTData.ACTTableName.TBL_PRODUCTS Then
                        ' Products need ProductManager to find the override field, tried by alias
                        ' and then by display name, and the value is read from
                        ' CurrentOpportunityProduct. Host tables not listed in this chain, such as
                        ' activities, never check an override.
                        Dim cFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                        If ProductManager IsNot Nothing Then
                            cFieldDescriptor = Products.GetFieldDescriptorByAlias(sOverrideFieldName, ProductManager)
                            If cFieldDescriptor Is Nothing Then cFieldDescriptor = Products.GetFieldDescriptorByDisplayName(sOverrideFieldName, ProductManager)
                            If cFieldDescriptor IsNot Nothing Then bOverride = cFieldDescriptor.GetValue(CurrentOpportunityProduct)
                        End If
                    ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                        ' Custom records resolve the override field through EntityManager and read
                        ' it from EntityRecord. With no manager, the override is not checked and
                        ' the formula runs.
                        Dim cFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                        If EntityManager IsNot Nothing Then
                            cFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sOverrideFieldName, EntityManager)
                            If cFieldDescriptor IsNot Nothing Then bOverride = cFieldDescriptor.GetValue(EntityRecord)
                        End If
                    End If
                End If

                If bOverride = False Then
                    ' ToString turns a DBNull formula into text with no tokens. The loop below
                    ' then does nothing, and that text is what gets evaluated.
                    Dim sFormula As String = cRow.Item("Formula").ToString
                    ' bCalculate gates only the write. Any unresolved token sets it to False for
                    ' the whole row, even when every other token resolves, and nothing sets it
                    ' back to True.
                    Dim bCalculate As Boolean = True

                    '---1.) Get the calculation row to calculate.
                    Dim sFieldUpdate As String = cRow.Item("ResultField").ToString
                    ' ResultField holds the target as [name]. "[(none)]" yields "(none)", which
                    ' means evaluate only and write nothing.
                    sFieldUpdate = sFieldUpdate.Substring(sFieldUpdate.IndexOf("[") + 1, sFieldUpdate.IndexOf("]") - sFieldUpdate.IndexOf("[") - 1)

                    '---3.) Loop through all formulas
                    Dim ix As Integer = 0
                    ' Each pass resolves the first [Table.Field] token and replaces every
                    ' occurrence of it, so a field used twice in a formula is read only once. The
                    ' loop ends only because every branch replaces the token with text that has no
                    ' '['. A value that kept a '[' would be scanned again as a token, which is why
                    ' text values go through ToFormulaText. The first ']' must come after the
                    ' first '['; otherwise Substring gets a negative length and throws.
                    Do While sFormula.IndexOf("[") <> -1

                        ' sReplace starts empty on each pass. A branch that leaves it empty
                        ' removes the token from the formula, which is how unknown fields and
                        ' activity fields disappear.
                        Dim sReplace As String = String.Empty
                        Dim sDataType As Act.Framework.Database.FieldDataType = Nothing
                        Dim sFieldName As String = ""

                        ' The token text is split at its first dot. [TBL_CONTACT.Age] gives the
                        ' field "Age" and the table "TBL_CONTACT". Without a dot, both the field
                        ' and the table name are the whole token, so no table branch matches it
                        ' and it is looked up in the last branch as a custom entity field.
                        sFieldName = sFormula.Substring(sFormula.IndexOf("[") + 1, sFormula.IndexOf("]") - sFormula.IndexOf("[") - 1)
                        sFieldName = sFieldName.Substring(sFieldName.IndexOf(".") + 1)

                        ' Only the first dot splits the token, so [TBL_CONTACT.Home.Phone] gives
                        ' the table TBL_CONTACT and the field Home.Phone.
                        Dim sTableName As String = sFormula.Substring(sFormula.IndexOf("[") + 1, sFormula.IndexOf("]") - sFormula.IndexOf("[") - 1)
                        If sTableName.IndexOf(".") <> -1 Then sTableName = sTableName.Substring(0, sTableName.IndexOf("."))

                        ' sTempName is the token's exact text. The Replace below matches it
                        ' exactly and with its case, so [TBL_CONTACT.Age] and [tbl_contact.age]
                        ' are separate tokens, resolved in separate passes.
                        Dim sTempName As String = sFormula.Substring(sFormula.IndexOf("[") + 1, sFormula.IndexOf("]") - sFormula.IndexOf("[") - 1)

                        ' When the formula refers to contact fields and no contact was passed in,
                        ' the first linked contact of the host record is used. It is assigned to
                        ' the ByVal parameter, so it serves later tokens of this row, but the
                        ' caller's variable and other rows are not affected and each call looks it
                        ' up again. With an empty linked list, the contact stays Nothing.
                        If (sTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT)) Or (sTableName.ToString.ToUpper.StartsWith("CUST_CONTACTTABLE")) Then

                            ' The lookup runs only while no contact is set. Once a contact is
                            ' found, later contact tokens in this row reuse it. A contact host
                            ' never looks one up here.
                            If CurrentContact Is Nothing Then
                                Select Case HostTableName
                                    Case ACTData.ACTTableName.TBL_COMPANY
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        ' Each lookup sorts the linked list by a name field and
                                        ' takes the first entry, so which related record feeds the
                                        ' formula depends on that sort order.
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                        ' The host record must be set here. With a company host
                                        ' and CurrentCompany Nothing, this call throws, and the
                                        ' error reaches the trigger method.
                                        Dim cList As Act.Framework.Contacts.ContactList = CurrentCompany.GetLinkedContacts(cSortCriteria)
                                        If cList.Count > 0 Then CurrentContact = cList(0)
                                    Case ACTData.ACTTableName.TBL_GROUP
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                        Dim cList As Act.Framework.Contacts.ContactList = CurrentGroup.GetContacts(cSortCriteria)
                                        If cList.Count > 0 Then CurrentContact = cList(0)
                                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME", CType(2, Act.Framework.MutableEntities.FieldNameType)), System.ComponentModel.ListSortDirection.Ascending)
                                        Dim cList As Act.Framework.Contacts.ContactList = CurrentOpportunity.GetContacts(cSortCriteria)
                                        If cList.Count > 0 Then CurrentContact = cList(0)
                                    ' A custom host takes the first contact linked to
                                    ' EntityRecord, sorted by full name. EntityRecord must be set,
                                    ' or the call on it throws.
                                    Case ACTData.ACTTableName.TBL_CUSTOM
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                        ' EntityRecord must be a CustomSubEntityGallanex here, or
                                        ' the implicit conversion fails.
                                        Dim cCustomEntity As CustomSubEntityGallanex = EntityRecord
                                        Dim cList As Act.Framework.Contacts.ContactList = cCustomEntity.GetContacts(cSortCriteria)
                                        If cList.Count > 0 Then CurrentContact = cList(0)
                                End Select
                            End If

                            ' The descriptor is looked up by the field name alone. The table part
                            ' of the token only chose this branch.
                            Dim cFieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sFieldName, HostFramework)

                            If cFieldDescriptor IsNot Nothing Then
                                If cFieldDescriptor.GetValue(CurrentContact) IsNot Nothing Then

                                    ' Numbers go through StripNonNumeric, and dates are wrapped in
                                    ' '#' as a VB date literal. Booleans are inlined as their
                                    ' ToString text, and all other types become quoted text
                                    ' through ToFormulaText.
                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = Gallanex.Common.Utilities.Strings.StripNonNumeric(cFieldDescriptor.GetValue(CurrentContact).ToString)
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                        ' VB date literals are read month first with slashes. The
                                        ' value's ToString text follows the current culture, so it
                                        ' must take a form such a literal accepts, or the formula
                                        ' fails to compile.
                                        sReplace = "#" & cFieldDescriptor.GetValue(CurrentContact).ToString & "#"
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(0, FieldDataType) Then
                                        ' Boolean text is True or False, both VB keywords, so the
                                        ' value is inlined without quotes and works directly in
                                        ' logical expressions.
                                        sReplace = cFieldDescriptor.GetValue(CurrentContact).ToString
                                    Else
                                        sReplace = ToFormulaText(cFieldDescriptor.GetValue(CurrentContact).ToString)
                                    End If
                                Else
                                    ' A null value gets the type placeholder instead, so the
                                    ' operand keeps its kind. For example, a blank number becomes
                                    ' 0, and [A]+1 still evaluates to 1.
                                    Select Case cFieldDescriptor.ACTFieldType
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            sReplace = conReplaceDate
                                        Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                            sReplace = conReplaceNumber
                                        Case CType(0, FieldDataType)
                                            sReplace = conReplaceBoolean
                                        Case Else
                                            sReplace = conReplaceText
                                    End Select
                                End If
                                ' Catches a numeric value that StripNonNumeric reduced to nothing,
                                ' and falls back to the type placeholder. Quoted text and
                                ' '#'-wrapped dates are never empty here.
                                If sReplace = Nothing Or sReplace = String.Empty Then
                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = conReplaceNumber
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                        sReplace = conReplaceDate
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(0, FieldDataType) Then
                                        sReplace = conReplaceBoolean
                                    Else
                                        sReplace = conReplaceText
                                    End If
                                End If
                            Else
                                ' When ContactID has no descriptor, the contact's ID text is
                                ' inlined as is, without quotes, and a contact must be present.
                                ' Any other unknown field stops the write: bCalculate becomes
                                ' False, the token is replaced with nothing, and the formula is
                                ' still evaluated.
                                If sFieldName.ToUpper = "ContactID".ToUpper Then
                                    sReplace = CurrentContact.ID.ToString
                                Else
                                    ' sReplace is still empty, so the Replace below deletes the
                                    ' token. The row is then evaluated without it but never
                                    ' written.
                                    bCalculate = False
                                End If
                            End If
                            ' Replace swaps every copy of the exact token text at once. The next
                            ' pass therefore starts at the next distinct token, and the loop runs
                            ' at most once per distinct token.
                            sFormula = sFormula.Replace("[" & sTempName & "]", sReplace)

                        ElseIf (sTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_COMPANY)) Or (sTableName.ToString.StartsWith("CUST_COMPANYTABLE")) Then

                            ' Unlike the contact test, the CUST_COMPANYTABLE prefix test here does
                            ' not upper-case sTableName, so that prefix must be written in
                            ' capitals in the formula.
                            If CurrentCompany Is Nothing Then
                                Select Case HostTableName
                                    Case ACTData.ACTTableName.TBL_CONTACT
                                        ' A contact host finds its company through the contact's
                                        ' CompanyID, so the contact must be set here.
                                        CurrentCompany = Companies.GetCompanyByGuid(HostFramework, CurrentContact.CompanyID)
                                    ' A group host gets no company lookup, so company tokens are
                                    ' read with CurrentCompany as it was passed, which is Nothing
                                    ' from group navigation.
                                    Case ACTData.ACTTableName.TBL_GROUP
                                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME", CType(2, Act.Framework.MutableEntities.FieldNameType)), System.ComponentModel.ListSortDirection.Ascending)
                                        ' An opportunity host takes its first linked company, and
                                        ' that company then serves every later company token in
                                        ' this row.
                                        Dim cList As Act.Framework.Companies.CompanyList = CurrentOpportunity.GetCompanies(cSortCriteria)
                                        If cList.Count > 0 Then CurrentCompany = cList(0)
                                    Case ACTData.ACTTableName.TBL_CUSTOM
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                        Dim cCustomEntity As CustomSubEntityGallanex = EntityRecord
                                        Dim cList As Act.Framework.Companies.CompanyList = cCustomEntity.GetCompanies(cSortCriteria)
                                        If cList.Count > 0 Then CurrentCompany = cList(0)
                                End Select
                            End If

                            Dim cFieldDescriptor As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(sFieldName, HostFramework)

                            If cFieldDescriptor IsNot Nothing Then
                                If cFieldDescriptor.GetValue(CurrentCompany) IsNot Nothing Then

                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = Gallanex.Common.Utilities.Strings.StripNonNumeric(cFieldDescriptor.GetValue(CurrentCompany).ToString)
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                        sReplace = "#" & cFieldDescriptor.GetValue(CurrentCompany).ToString & "#"
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(0, FieldDataType) Then
                                        sReplace = cFieldDescriptor.GetValue(CurrentCompany).ToString
                                    Else
                                        sReplace = ToFormulaText(cFieldDescriptor.GetValue(CurrentCompany).ToString)
                                    End If
                                Else
                                    Select Case cFieldDescriptor.ACTFieldType
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            sReplace = conReplaceDate
                                        Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                            sReplace = conReplaceNumber
                                        Case CType(0, FieldDataType)
                                            sReplace = conReplaceBoolean
                                        Case Else
                                            sReplace = conReplaceText
                                    End Select
                                End If

                                If sReplace = Nothing Or sReplace = String.Empty Then
                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = conReplaceNumber
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                        sReplace = conReplaceDate
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(0, FieldDataType) Then
                                        sReplace = conReplaceBoolean
                                    Else
                                        sReplace = conReplaceText
                                    End If
                                End If
                            Else
                                ' Same rule as for ContactID, applied to the company's ID.
                                If sFieldName.ToUpper = "CompanyID".ToUpper Then
                                    sReplace = CurrentCompany.ID.ToString
                                Else
                                    bCalculate = False
                                End If
                            End If
                            sFormula = sFormula.Replace("[" & sTempName & "]", sReplace)

                        ElseIf (sTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_CONTACT_GROUPS)) Or (sTableName.ToString.StartsWith("TBL_GROUP")) Then

                            ' [TBL_GROUP.Name] reaches this branch through the TBL_GROUP prefix
                            ' test. Like the company prefix test, that test is case-sensitive.
                            If CurrentGroup Is Nothing Then
                                Select Case HostTableName
                                    ' Contact and company hosts do no group lookup here, so
                                    ' CurrentGroup stays as it was passed.
                                    Case ACTData.ACTTableName.TBL_CONTACT
                                    Case ACTData.ACTTableName.TBL_COMPANY
                                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME", CType(2, Act.Framework.MutableEntities.FieldNameType)), System.ComponentModel.ListSortDirection.Ascending)
                                        ' An opportunity host takes its first linked group, sorted
                                        ' by the opportunity name field, and reuses it for later
                                        ' group tokens.
                                        Dim cList As Act.Framework.Groups.GroupList = CurrentOpportunity.GetGroups(cSortCriteria)
                                        If cList.Count > 0 Then CurrentGroup = cList(0)
                                    Case ACTData.ACTTableName.TBL_CUSTOM
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                        Dim cCustomEntity As CustomSubEntityGallanex = EntityRecord
                                        Dim cList As Act.Framework.Groups.GroupList = cCustomEntity.GetGroups(cSortCriteria)
                                        If cList.Count > 0 Then CurrentGroup = cList(0)
                                End Select
                            End If

                            Dim cFieldDescriptor As GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(sFieldName, HostFramework)

                            If cFieldDescriptor IsNot Nothing Then
                                If cFieldDescriptor.GetValue(CurrentGroup) IsNot Nothing Then

                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = Gallanex.Common.Utilities.Strings.StripNonNumeric(cFieldDescriptor.GetValue(CurrentGroup).ToString)
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                        sReplace = "#" & cFieldDescriptor.GetValue(CurrentGroup).ToString & "#"
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(0, FieldDataType) Then
                                        sReplace = cFieldDescriptor.GetValue(CurrentGroup).ToString
                                    Else
                                        sReplace = ToFormulaText(cFieldDescriptor.GetValue(CurrentGroup).ToString)
                                    End If
                                Else
                                    Select Case cFieldDescriptor.ACTFieldType
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            sReplace = conReplaceDate
                                        Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                            sReplace = conReplaceNumber
                                        Case CType(0, FieldDataType)
                                            sReplace = conReplaceBoolean
                                        Case Else
                                            sReplace = conReplaceText
                                    End Select
                                End If

                                If sReplace = Nothing Or sReplace = String.Empty Then
                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = conReplaceNumber
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                        sReplace = conReplaceDate
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(0, FieldDataType) Then
                                        sReplace = conReplaceBoolean
                                    Else
                                        sReplace = conReplaceText
                                    End If
                                End If
                            Else
                                ' Same rule as for ContactID, applied to the group's ID.
                                If sFieldName.ToUpper = "GroupID".ToUpper Then
                                    sReplace = CurrentGroup.ID.ToString
                                Else
                                    bCalculate = False
                                End If
                            End If
                            sFormula = sFormula.Replace("[" & sTempName & "]", sReplace)

                        ElseIf (sTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_OPPORTUNITY)) Or (sTableName.ToString.StartsWith("CUST_OPPORTUNITYTABLE")) Then

                            ' An opportunity host does no lookup, so CurrentOpportunity stays as
                            ' it was passed.
                            If CurrentOpportunity Is Nothing Then
                                ' Contact, company, group and custom hosts each take their first
                                ' linked opportunity. The contact and company calls pass Nothing
                                ' as a second argument.
                                Select Case HostTableName
                                    Case ACTData.ACTTableName.TBL_CONTACT
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Contacts.GetFieldDescriptor("TBL_CONTACT.FULLNAME", True), System.ComponentModel.ListSortDirection.Ascending)

                                        ' CurrentContact must be set for this call. With a contact
                                        ' host, that is the record the trigger method passed.
                                        Dim cList As Act.Framework.Opportunities.OpportunityList = CurrentContact.GetOpportunities(cSortCriteria, Nothing)
                                        If cList.Count > 0 Then CurrentOpportunity = cList(0)
                                    Case ACTData.ACTTableName.TBL_COMPANY
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                        Dim cList As Act.Framework.Opportunities.OpportunityList = CurrentCompany.GetOpportunities(cSortCriteria, Nothing)
                                        If cList.Count > 0 Then CurrentOpportunity = cList(0)
                                    Case ACTData.ACTTableName.TBL_GROUP
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.NAME", True), System.ComponentModel.ListSortDirection.Ascending)
                                        Dim cList As Act.Framework.Opportunities.OpportunityList = CurrentGroup.GetOpportunities(cSortCriteria)
                                        If cList.Count > 0 Then CurrentOpportunity = cList(0)
                                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                                    Case ACTData.ACTTableName.TBL_CUSTOM
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(HostFramework.Opportunities.GetMutableEntityFieldDescriptor("OPPORTUNITY_NAME", CType(2, Act.Framework.MutableEntities.FieldNameType)), System.ComponentModel.ListSortDirection.Ascending)
                                        Dim cCustomEntity As CustomSubEntityGallanex = EntityRecord
                                        Dim cList As Act.Framework.Opportunities.OpportunityList = cCustomEntity.GetOpportunities(cSortCriteria)
                                        If cList.Count > 0 Then CurrentOpportunity = cList(0)
                                End Select
                            End If

                            Dim cFieldDescriptor As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldName)

                            If cFieldDescriptor IsNot Nothing Then
                                If cFieldDescriptor.GetValue(CurrentOpportunity) IsNot Nothing Then

                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = Gallanex.Common.Utilities.Strings.StripNonNumeric(cFieldDescriptor.GetValue(CurrentOpportunity).ToString)
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                        sReplace = "#" & cFieldDescriptor.GetValue(CurrentOpportunity).ToString & "#"
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(0, FieldDataType) Then
                                        sReplace = cFieldDescriptor.GetValue(CurrentOpportunity).ToString
                                    Else
                                        sReplace = ToFormulaText(cFieldDescriptor.GetValue(CurrentOpportunity).ToString)
                                    End If
                                Else
                                    Select Case cFieldDescriptor.ACTFieldType
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            sReplace = conReplaceDate
                                        Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                            sReplace = conReplaceNumber
                                        Case CType(0, FieldDataType)
                                            sReplace = conReplaceBoolean
                                        Case Else
                                            sReplace = conReplaceText
                                    End Select
                                End If

                                'replace it and do another loop
                                If sReplace = Nothing Or sReplace = String.Empty Then
                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = conReplaceNumber
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                        sReplace = conReplaceDate
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(0, FieldDataType) Then
                                        sReplace = conReplaceBoolean
                                    Else
                                        sReplace = conReplaceText
                                    End If
                                End If
                            Else
                                ' Same rule as for ContactID, applied to the opportunity's ID.
                                If sFieldName.ToUpper = "OpportunityID".ToUpper Then
                                    sReplace = CurrentOpportunity.ID.ToString
                                Else
                                    bCalculate = False
                                End If
                            End If
                            sFormula = sFormula.Replace("[" & sTempName & "]", sReplace)

                        ElseIf (sTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_PRODUCTS)) Then

                            ' Product fields are looked up by alias first, then by display name.
                            ' The lookup uses the framework's opportunity product manager, not the
                            ' ProductManager argument.
                            Dim cFieldDescriptor As CustomEntityFieldDescriptor = Products.GetFieldDescriptorByAlias(sFieldName, HostFramework.Products.OpportunityProductManager)


                            ' The display name is tried only when the alias finds nothing, so a
                            ' field whose alias equals another field's display name resolves to
                            ' the aliased field.
                            If cFieldDescriptor Is Nothing Then cFieldDescriptor = Products.GetFieldDescriptorByDisplayName(sFieldName, HostFramework.Products.OpportunityProductManager)
                            If cFieldDescriptor IsNot Nothing Then
                                ' CurrentOpportunityProduct is never looked up, so product tokens
                                ' read whatever product record the caller passed.
                                If cFieldDescriptor.GetValue(CurrentOpportunityProduct) IsNot Nothing Then

                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = Gallanex.Common.Utilities.Strings.StripNonNumeric(cFieldDescriptor.GetValue(CurrentOpportunityProduct).ToString)
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Then
                                        sReplace = "#" & cFieldDescriptor.GetValue(CurrentOpportunityProduct).ToString & "#"
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(0, FieldDataType) Then
                                        sReplace = cFieldDescriptor.GetValue(CurrentOpportunityProduct).ToString
                                    Else
                                        sReplace = ToFormulaText(cFieldDescriptor.GetValue(CurrentOpportunityProduct).ToString)
                                    End If

                                Else
                                    ' A null product value becomes the date placeholder for date
                                    ' types and "0" for every other type, text and boolean
                                    ' included. A blank product text field used as Field & "x"
                                    ' therefore evaluates as 0 & "x", giving 0x.
                                    Select Case cFieldDescriptor.ACTFieldType
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            sReplace = conReplaceDate
                                        Case Else
                                            sReplace = "0"
                                    End Select
                                End If
                                'replace it and do another loop


                            Else
                                ' An unknown product field disables the write and leaves sReplace
                                ' empty, so the token is deleted.
                                bCalculate = False
                            End If

                            ' The descriptor test keeps this fallback from running for an unknown
                            ' field, so that such a token stays deleted and is not given a
                            ' placeholder.
                            If cFieldDescriptor IsNot Nothing AndAlso (sReplace = Nothing Or sReplace = String.Empty) Then
                                If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                    sReplace = conReplaceNumber
                                ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                    sReplace = conReplaceDate
                                ElseIf cFieldDescriptor.ACTFieldType = CType(0, FieldDataType) Then
                                    sReplace = conReplaceBoolean
                                Else
                                    sReplace = conReplaceText
                                End If
                            End If
                            sFormula = sFormula.Replace("[" & sTempName & "]", sReplace)
                        ElseIf (sTableName.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.TBL_ACTIVITY)) Or (sTableName.ToString.StartsWith("TBL_ACTIVITY")) Then
                            ' Activity fields are never read. The token is removed, and the row is
                            ' evaluated without it but not written.
                            bCalculate = False
                            sFormula = sFormula.Replace("[" & sTempName & "]", sReplace)
                            ' Continue Do returns to the loop test at once. The token has already
                            ' been removed, so the scan moves on to the next one.
                            Continue Do
                        Else
                            ' The last branch handles custom entity tables and any token whose
                            ' table matched none of the branches above. For a contact host with no
                            ' EntityRecord, it takes the earliest record by "Create Date" among
                            ' those whose "Completed" field compares with False. EntityManager
                            ' must be set for that lookup.
                            If EntityRecord Is Nothing Then
                                Select Case HostTableName
                                    Case ACTData.ACTTableName.TBL_CONTACT
                                        Dim cSortCriteria(0) As Act.Shared.Collections.SortCriteria
                                        cSortCriteria(0) = New Act.Shared.Collections.SortCriteria(CustomSubEntity.GetFieldDescriptorByANYString("Create Date", EntityManager), System.ComponentModel.ListSortDirection.Ascending)

                                        Dim cFilterSortCriteria(1) As Act.Framework.IFilterCriteria
                                        cFilterSortCriteria(0) = New Act.Framework.ComparisonFilterCriteria(
                                       CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManager), CType(0, Act.Framework.ComparisonFilterCriteria.Operation), False
                                  )
                                        ' GetCustomEntities applies the Create Date sort and the
                                        ' Completed filter. The first entry becomes EntityRecord
                                        ' for the rest of this row, including the write to a
                                        ' custom host.
                                        Dim cEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = EntityManager.GetCustomEntities(cSortCriteria, cFilterSortCriteria)
                                        ' With no match, EntityRecord stays Nothing, and the field
                                        ' values below are read with no record.
                                        If cEntityList.Count > 0 Then EntityRecord = cEntityList(0)

                                    Case ACTData.ACTTableName.TBL_COMPANY
                                    Case ACTData.ACTTableName.TBL_GROUP
                                End Select
                            End If

                            ' The lookup goes through EntityManager whatever the token's table
                            ' part says. A misspelt table name also lands here and resolves only
                            ' if the custom entity has a field of that name.
                            Dim cFieldDescriptor As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldName, EntityManager)

                            ' An unknown custom field removes the token and disables the write,
                            ' but the formula is still evaluated.
                            If cFieldDescriptor Is Nothing Then
                                bCalculate = False
                                sFormula = sFormula.Replace("[" & sTempName & "]", sReplace)
                            Else
                                ' Custom fields have no boolean branch. A boolean value is quoted
                                ' as text by ToFormulaText, and a missing one becomes the text
                                ' placeholder.
                                If cFieldDescriptor.GetValue(EntityRecord) IsNot Nothing Then
                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = Gallanex.Common.Utilities.Strings.StripNonNumeric(cFieldDescriptor.GetValue(EntityRecord).ToString)
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                        sReplace = "#" & cFieldDescriptor.GetValue(EntityRecord).ToString & "#"
                                    Else
                                        sReplace = ToFormulaText(cFieldDescriptor.GetValue(EntityRecord).ToString)
                                    End If
                                Else
                                    If cFieldDescriptor.ACTFieldType = CType(8, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(9, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                        sReplace = conReplaceNumber
                                    ElseIf cFieldDescriptor.ACTFieldType = CType(13, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(10, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(12, FieldDataType) Or cFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                        sReplace = conReplaceDate
                                    Else
                                        sReplace = conReplaceText
                                    End If
                                End If
                                sFormula = sFormula.Replace("[" & sTempName & "]", sReplace)
                            End If
                        End If
                    Loop

                    '---2.) Initialize all object

                    Dim cContactAttributeDescriptor As ContactFieldDescriptor = Nothing
                    ' At most one of these descriptors is filled, chosen by HostTableName, and the
                    ' write below reads only that one.
                    Dim cCompanyAttributeDescriptor As CompanyFieldDescriptor = Nothing
                    Dim cGroupAttributeDescriptor As GroupFieldDescriptor = Nothing
                    Dim cOpportunityAttributeDescriptor As MutableEntityFieldDescriptor = Nothing
                    Dim cProductFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                    Dim cCustomFieldDescriptor As CustomEntityFieldDescriptor = Nothing

                    Try
                        ' The result field is resolved only against the host table, so it must
                        ' belong to the host entity. If it cannot be resolved, the descriptor
                        ' stays Nothing and reading ACTFieldType in the write below throws.
                        ' sFieldUpdate is kept for the fallback lookups when a write fails.
                        If Not sFieldUpdate = "(none)" Then
                            ' The target is looked up by name on the host type only. A ResultField
                            ' naming a related record's field resolves to Nothing here.
                            If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                                cContactAttributeDescriptor = Contacts.GetContactFieldDescriptorByANY(sFieldUpdate, HostFramework)
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                                cCompanyAttributeDescriptor = Companies.GetCompanyFieldDescriptorByANY(sFieldUpdate, HostFramework)
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                                cGroupAttributeDescriptor = Groups.GetGroupFieldDescriptorByANY(sFieldUpdate, HostFramework)
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                                cOpportunityAttributeDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldUpdate)
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_PRODUCTS Then
                                ' The result descriptor comes from the ProductManager argument,
                                ' not the framework manager used for product tokens, so a products
                                ' host needs ProductManager set.
                                cProductFieldDescriptor = Products.GetFieldDescriptorByAlias(sFieldUpdate, ProductManager)
                                If cProductFieldDescriptor Is Nothing Then cProductFieldDescriptor = Products.GetFieldDescriptorByDisplayName(sFieldUpdate, ProductManager)
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_ACTIVITY Then
                            ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                                ' Custom results are resolved through EntityManager and later
                                ' written to EntityRecord, which the custom lookup above may have
                                ' replaced.
                                cCustomFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(sFieldUpdate, EntityManager)
                            End If
                        End If

                        ' A formula that wraps a date token in '#' gets doubled hashes after
                        ' substitution, because date values are already inlined as #value#. So
                        ' #[TBL_CONTACT.Birth]# becomes ##value##, and this collapses it back to
                        ' one VB date literal. It acts on the whole text, including text values
                        ' already inlined as string literals.
                        sFormula = sFormula.Replace("##", "#")

                        Dim oTempValue As Object = Nothing
                        ' The formula is evaluated even when bCalculate is False, so a compile or
                        ' runtime error in it still throws. Only the write is skipped.
                        oTempValue = GetResults(HostApplication, HostFramework, cRow, sFormula, cForm, EntityRecord)

                        ' (none) skips the whole write step, including the NaN handling. The
                        ' computed value is then dropped and Nothing is returned.
                        If Not sFieldUpdate = "(none)" Then

                            '---Need to get the results.Validate results
                            '---See if the field is a text or a numeric.

                            If bCalculate = True Then
                                '---Update the Row Value
                                If Not oTempValue Is Nothing Then
                                    ' A Double division by zero gives Infinity, and 0/0 gives NaN;
                                    ' both are stored as "0". Only these two exact texts are
                                    ' mapped, so a result reading -Infinity passes through.
                                    If oTempValue.ToString.ToUpper = "NaN".ToUpper Or oTempValue.ToString.ToUpper = "Infinity".ToUpper Then
                                        ' The replacement is the text "0". The Convert calls below
                                        ' turn it into the field's number type, so a division by
                                        ' zero stores zero in a numeric field.
                                        oTempValue = "0"
                                    End If
                                End If

                                ' Each write first tries the descriptor resolved above, and on
                                ' failure looks the field up again by sFieldUpdate. Update is
                                ' called after the write to commit the change to the record.
                                If HostTableName = ACTData.ACTTableName.TBL_CONTACT Then
                                    ' The result is converted to the field's type before SetValue:
                                    ' Decimal for types 8 and 9, Int32 for 7, and DateTime for 10
                                    ' to 13.
                                    Select Case cContactAttributeDescriptor.ACTFieldType
                                        ' Convert.ToDecimal turns a Nothing result into 0 and
                                        ' parses a text result with the current culture.
                                        Case CType(8, FieldDataType), CType(9, FieldDataType)
                                            Try
                                                ' If this SetValue throws, the field is looked up
                                                ' again by name and written once more. An error from
                                                ' that second attempt is not caught and reaches the
                                                ' caller.
                                                cContactAttributeDescriptor.SetValue(CurrentContact, Convert.ToDecimal(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Contacts.GetContactFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentContact, Convert.ToDecimal(oTempValue))
                                            End Try

                                            CurrentContact.Update()
                                        Case CType(7, FieldDataType)
                                            Try
                                                ' Convert.ToInt32 rounds a Double to the nearest
                                                ' even number, so 2.5 gives 2 and 3.5 gives 4. A
                                                ' Nothing result gives 0, and a value outside the
                                                ' Int32 range throws OverflowException.
                                                cContactAttributeDescriptor.SetValue(CurrentContact, Convert.ToInt32(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Contacts.GetContactFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentContact, Convert.ToInt32(oTempValue))
                                            End Try
                                            CurrentContact.Update()
                                        ' Type 15 is never written for contacts, companies,
                                        ' groups, opportunities or custom records. Only the
                                        ' product branch sets it.
                                        Case CType(15, FieldDataType)
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            Try
                                                ' Convert.ToDateTime turns a Nothing result into
                                                ' DateTime.MinValue and parses a text result with
                                                ' the current culture.
                                                cContactAttributeDescriptor.SetValue(CurrentContact, Convert.ToDateTime(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Contacts.GetContactFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentContact, Convert.ToDateTime(oTempValue))
                                            End Try
                                            CurrentContact.Update()

                                        ' For text-like types, a DateTime result is stored as its
                                        ' ToString text. Any other result is passed on as
                                        ' returned.
                                        Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)
                                            ' TypeOf tests the boxed result. A date that the
                                            ' formula returned as text therefore takes the plain
                                            ' branch and is stored as returned.
                                            If TypeOf (oTempValue) Is DateTime Then
                                                Try
                                                    cContactAttributeDescriptor.SetValue(CurrentContact, oTempValue.ToString)
                                                Catch ex As Exception
                                                    Dim sTemp As String = "Do Nothing"
                                                    Contacts.GetContactFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentContact, oTempValue.ToString)
                                                End Try

                                            Else
                                                Try
                                                    cContactAttributeDescriptor.SetValue(CurrentContact, oTempValue)
                                                Catch ex As Exception
                                                    Dim sTemp As String = "Do Nothing"
                                                    Contacts.GetContactFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentContact, oTempValue)
                                                End Try

                                            End If
                                            CurrentContact.Update()
                                        ' Types not listed, boolean among them, receive the result
                                        ' unconverted, so the field's own SetValue decides whether
                                        ' the value is accepted.
                                        Case Else
                                            Try
                                                cContactAttributeDescriptor.SetValue(CurrentContact, oTempValue)
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Contacts.GetContactFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentContact, oTempValue)
                                            End Try
                                            CurrentContact.Update()
                                    End Select
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_COMPANY Then
                                    ' Company writes follow the contact rules step for step, with
                                    ' CurrentCompany as the target and CurrentCompany.Update after
                                    ' each write.
                                    Select Case cCompanyAttributeDescriptor.ACTFieldType
                                        Case CType(8, FieldDataType), CType(9, FieldDataType)
                                            Try
                                                cCompanyAttributeDescriptor.SetValue(CurrentCompany, Convert.ToDecimal(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Companies.GetCompanyFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentCompany, Convert.ToDecimal(oTempValue))
                                            End Try

                                            CurrentCompany.Update()
                                        Case CType(7, FieldDataType)
                                            Try
                                                cCompanyAttributeDescriptor.SetValue(CurrentCompany, Convert.ToInt32(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Companies.GetCompanyFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentCompany, Convert.ToInt32(oTempValue))
                                            End Try

                                            CurrentCompany.Update()
                                        Case CType(15, FieldDataType)
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            Try
                                                cCompanyAttributeDescriptor.SetValue(CurrentCompany, Convert.ToDateTime(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Companies.GetCompanyFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentCompany, Convert.ToDateTime(oTempValue))
                                            End Try
                                            CurrentCompany.Update()
                                        Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)
                                            If TypeOf (oTempValue) Is DateTime Then
                                                Try
                                                    cCompanyAttributeDescriptor.SetValue(CurrentCompany, oTempValue.ToString)

                                                Catch ex As Exception
                                                    Dim sTemp As String = "Do Nothing"
                                                    Companies.GetCompanyFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentCompany, oTempValue.ToString)
                                                End Try
                                            Else
                                                Try
                                                    cCompanyAttributeDescriptor.SetValue(CurrentCompany, oTempValue)

                                                Catch ex As Exception
                                                    Dim sTemp As String = "Do Nothing"
                                                    Companies.GetCompanyFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentCompany, oTempValue)
                                                End Try
                                            End If
                                            CurrentCompany.Update()
                                        Case Else
                                            Try
                                                cCompanyAttributeDescriptor.SetValue(CurrentCompany, oTempValue)

                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Companies.GetCompanyFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentCompany, oTempValue)
                                            End Try
                                            CurrentCompany.Update()
                                    End Select
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_GROUP Then
                                    ' Group writes follow the same rules, with CurrentGroup as the
                                    ' target and CurrentGroup.Update after each write.
                                    Select Case cGroupAttributeDescriptor.ACTFieldType
                                        Case CType(8, FieldDataType), CType(9, FieldDataType)
                                            Try
                                                cGroupAttributeDescriptor.SetValue(CurrentGroup, Convert.ToDecimal(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Groups.GetGroupFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentGroup, Convert.ToDecimal(oTempValue))
                                            End Try


                                            CurrentGroup.Update()
                                        Case CType(7, FieldDataType)
                                            Try
                                                cGroupAttributeDescriptor.SetValue(CurrentGroup, Convert.ToInt32(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Groups.GetGroupFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentGroup, Convert.ToInt32(oTempValue))
                                            End Try


                                            CurrentGroup.Update()
                                        Case CType(15, FieldDataType)
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            Try
                                                cGroupAttributeDescriptor.SetValue(CurrentGroup, Convert.ToDateTime(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Groups.GetGroupFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentGroup, Convert.ToDateTime(oTempValue))
                                            End Try

                                            CurrentGroup.Update()
                                        Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)
                                            If TypeOf (oTempValue) Is DateTime Then
                                                Try
                                                    cGroupAttributeDescriptor.SetValue(CurrentGroup, oTempValue.ToString)

                                                Catch ex As Exception
                                                    Dim sTemp As String = "Do Nothing"
                                                    Groups.GetGroupFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentGroup, oTempValue.ToString)
                                                End Try

                                            Else
                                                Try
                                                    cGroupAttributeDescriptor.SetValue(CurrentGroup, oTempValue)
                                                Catch ex As Exception
                                                    Dim sTemp As String = "Do Nothing"
                                                    Groups.GetGroupFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentGroup, oTempValue)
                                                End Try

                                            End If
                                            CurrentGroup.Update()
                                        Case Else
                                            Try
                                                cGroupAttributeDescriptor.SetValue(CurrentGroup, oTempValue)
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Groups.GetGroupFieldDescriptorByANY(sFieldUpdate, HostFramework).SetValue(CurrentGroup, oTempValue)
                                            End Try

                                            CurrentGroup.Update()
                                    End Select
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_OPPORTUNITY Then
                                    ' Opportunity writes follow the same rules, except in the
                                    ' text-type case, which treats the STAGE alias on its own.
                                    Select Case cOpportunityAttributeDescriptor.ACTFieldType
                                        Case CType(8, FieldDataType), CType(9, FieldDataType)
                                            Try
                                                cOpportunityAttributeDescriptor.SetValue(CurrentOpportunity, Convert.ToDecimal(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldUpdate).SetValue(CurrentOpportunity, Convert.ToDecimal(oTempValue))
                                            End Try

                                            CurrentOpportunity.Update()
                                        Case CType(7, FieldDataType)
                                            Try
                                                cOpportunityAttributeDescriptor.SetValue(CurrentOpportunity, Convert.ToInt32(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldUpdate).SetValue(CurrentOpportunity, Convert.ToInt32(oTempValue))
                                            End Try

                                            CurrentOpportunity.Update()
                                        Case CType(15, FieldDataType)
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            Try
                                                cOpportunityAttributeDescriptor.SetValue(CurrentOpportunity, Convert.ToDateTime(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldUpdate).SetValue(CurrentOpportunity, Convert.ToDateTime(oTempValue))
                                            End Try
                                            CurrentOpportunity.Update()
                                        Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)
                                            ' An opportunity field aliased STAGE is set through
                                            ' the stage list. GetStages is called with the result
                                            ' and the first match becomes the stage and is saved; a
                                            ' result that matches no stage leaves it unchanged.
                                            If cOpportunityAttributeDescriptor.Alias.ToString.ToUpper = "STAGE" Then
                                                ' A new StageManager is created for each stage
                                                ' write.
                                                Dim cManager As Act.Framework.Opportunities.StageManager = New Act.Framework.Opportunities.StageManager(HostFramework)
                                                Dim stages As Act.Framework.Opportunities.Stage() = cManager.GetStages(oTempValue)
                                                If stages IsNot Nothing AndAlso stages.Length > 0 Then
                                                    ' The stage is set on the record directly, not
                                                    ' through SetValue, so the descriptor retry used
                                                    ' elsewhere does not apply here.
                                                    CurrentOpportunity.Stage = stages(0)
                                                    CurrentOpportunity.Update()
                                                End If
                                            Else
                                                If TypeOf (oTempValue) Is DateTime Then
                                                    Try
                                                        cOpportunityAttributeDescriptor.SetValue(CurrentOpportunity, oTempValue.ToString)

                                                    Catch ex As Exception
                                                        Dim sTemp As String = "Do Nothing"
                                                        Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldUpdate).SetValue(CurrentOpportunity, oTempValue.ToString)
                                                    End Try
                                                Else
                                                    Try
                                                        cOpportunityAttributeDescriptor.SetValue(CurrentOpportunity, oTempValue)
                                                    Catch ex As Exception
                                                        Dim sTemp As String = "Do Nothing"
                                                        Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldUpdate).SetValue(CurrentOpportunity, oTempValue)
                                                    End Try
                                                End If
                                                CurrentOpportunity.Update()
                                            End If
                                        Case Else
                                            Try
                                                cOpportunityAttributeDescriptor.SetValue(CurrentOpportunity, oTempValue)
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldUpdate).SetValue(CurrentOpportunity, oTempValue)
                                            End Try
                                            CurrentOpportunity.Update()
                                    End Select
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_PRODUCTS Then
                                    ' Product writes have no retry with a fresh lookup, so any
                                    ' SetValue or Update error goes straight to the caller.
                                    Select Case cProductFieldDescriptor.ACTFieldType
                                        ' Product writes return the value at once, so the product
                                        ' branch is the only path that hands a non-Nothing result
                                        ' back to the caller.
                                        Case CType(8, FieldDataType), CType(9, FieldDataType)
                                            cProductFieldDescriptor.SetValue(CurrentOpportunityProduct, Convert.ToDecimal(oTempValue))
                                            CurrentOpportunityProduct.Update()
                                            Return oTempValue
                                        Case CType(7, FieldDataType)
                                            Try

                                                ' Whole-number product fields try Int64 first, and
                                                ' fall back to Int32 if that SetValue throws.
                                                cProductFieldDescriptor.SetValue(CurrentOpportunityProduct, Convert.ToInt64(oTempValue))
                                            Catch ex As Exception

                                                ' This Int32 attempt is outside any Try, so its
                                                ' failure reaches the caller.
                                                cProductFieldDescriptor.SetValue(CurrentOpportunityProduct, Convert.ToInt32(oTempValue))
                                            End Try
                                            CurrentOpportunityProduct.Update()
                                            Return oTempValue
                                        Case CType(15, FieldDataType)
                                            ' Type 15 is written as returned, with no conversion.
                                            cProductFieldDescriptor.SetValue(CurrentOpportunityProduct, oTempValue)
                                            CurrentOpportunityProduct.Update()
                                            Return oTempValue
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            cProductFieldDescriptor.SetValue(CurrentOpportunityProduct, Convert.ToDateTime(oTempValue))
                                            CurrentOpportunityProduct.Update()
                                            Return oTempValue
                                        Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)
                                            ' ToString on a Nothing result throws here. The other
                                            ' branches instead use Convert calls, which turn
                                            ' Nothing into a default value.
                                            cProductFieldDescriptor.SetValue(CurrentOpportunityProduct, oTempValue.ToString)
                                            CurrentOpportunityProduct.Update()
                                            Return oTempValue
                                        Case Else
                                            cProductFieldDescriptor.SetValue(CurrentOpportunityProduct, oTempValue)
                                            CurrentOpportunityProduct.Update()
                                            Return oTempValue
                                    End Select
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_ACTIVITY Then
                                    '---Do nothing
                                ElseIf HostTableName = ACTData.ACTTableName.TBL_CUSTOM Then
                                    '---Custom subentity values.
                                    Select Case cCustomFieldDescriptor.ACTFieldType
                                        ' The write goes to EntityRecord, which the contact-host
                                        ' lookup may have replaced, and Update is called on that
                                        ' same record.
                                        Case CType(8, FieldDataType), CType(9, FieldDataType)
                                            Try
                                                cCustomFieldDescriptor.SetValue(EntityRecord, Convert.ToDecimal(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                CustomSubEntity.GetFieldDescriptorByANYString(sFieldUpdate, EntityManager).SetValue(EntityRecord, Convert.ToDecimal(oTempValue))
                                            End Try
                                            EntityRecord.Update()
                                        Case CType(7, FieldDataType)
                                            Try
                                                cCustomFieldDescriptor.SetValue(EntityRecord, Convert.ToInt32(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                CustomSubEntity.GetFieldDescriptorByANYString(sFieldUpdate, EntityManager).SetValue(EntityRecord, Convert.ToInt32(oTempValue))
                                            End Try
                                            EntityRecord.Update()
                                        Case CType(15, FieldDataType)
                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                            Try
                                                cCustomFieldDescriptor.SetValue(EntityRecord, Convert.ToDateTime(oTempValue))
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                CustomSubEntity.GetFieldDescriptorByANYString(sFieldUpdate, EntityManager).SetValue(EntityRecord, Convert.ToDateTime(oTempValue))
                                            End Try
                                            EntityRecord.Update()
                                        Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)
                                            If TypeOf (oTempValue) Is DateTime Then
                                                Try
                                                    cCustomFieldDescriptor.SetValue(EntityRecord, oTempValue.ToString)

                                                Catch ex As Exception
                                                    Dim sTemp As String = "Do Nothing"
                                                    CustomSubEntity.GetFieldDescriptorByANYString(sFieldUpdate, EntityManager).SetValue(EntityRecord, oTempValue.ToString)
                                                End Try
                                            ElseIf TypeOf (oTempValue) Is Integer Then


                                                ' An Integer or Decimal result going into a
                                                ' text-like custom field is first stored as a
                                                ' Decimal parsed from its text. If that fails, the
                                                ' text itself is stored.
                                                Try
                                                    ' For a result of 42, this writes Decimal 42. The
                                                    ' fallback would write the text 42.
                                                    cCustomFieldDescriptor.SetValue(EntityRecord, Convert.ToDecimal(oTempValue.ToString))

                                                Catch ex As Exception
                                                    Dim sTemp As String = "Do Nothing"
                                                    CustomSubEntity.GetFieldDescriptorByANYString(sFieldUpdate, EntityManager).SetValue(EntityRecord, oTempValue.ToString)
                                                End Try
                                            ElseIf TypeOf (oTempValue) Is Decimal Then
                                                Try
                                                    cCustomFieldDescriptor.SetValue(EntityRecord, Convert.ToDecimal(oTempValue.ToString))

                                                Catch ex As Exception
                                                    Dim sTemp As String = "Do Nothing"
                                                    CustomSubEntity.GetFieldDescriptorByANYString(sFieldUpdate, EntityManager).SetValue(EntityRecord, oTempValue.ToString)
                                                End Try
                                            Else
                                                Try
                                                    ' Doubles, strings and any other results reach the
                                                    ' text-like field as returned.
                                                    cCustomFieldDescriptor.SetValue(EntityRecord, oTempValue)

                                                Catch ex As Exception
                                                    Dim sTemp As String = "Do Nothing"
                                                    CustomSubEntity.GetFieldDescriptorByANYString(sFieldUpdate, EntityManager).SetValue(EntityRecord, oTempValue)
                                                End Try
                                            End If
                                            EntityRecord.Update()
                                        Case Else
                                            Try
                                                cCustomFieldDescriptor.SetValue(EntityRecord, oTempValue)
                                            Catch ex As Exception
                                                Dim sTemp As String = "Do Nothing"
                                                CustomSubEntity.GetFieldDescriptorByANYString(sFieldUpdate, EntityManager).SetValue(EntityRecord, oTempValue)
                                            End Try
                                            EntityRecord.Update()
                                    End Select

                                End If
                            End If
                        Else
                            '---no calculation update only display.
                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Turns a field value into a VB string literal for the formula. Embedded quotes are doubled,
    ''' so a"b becomes "a""b". If the value holds '[' or ']', each bracket is rebuilt with
    ''' Char.ConvertFromUtf32(91) or (93) inside a parenthesised concatenation. This is needed
    ''' because the substitution loop in CalculateMathRow keeps going while any '[' is left, and
    ''' would read a bracket inside a value as another field token. Example: x[1] becomes ("x" &amp;
    ''' System.Char.ConvertFromUtf32(91) &amp; "1" &amp; System.Char.ConvertFromUtf32(93) &amp; "").
    ''' </summary>
    Private Shared Function ToFormulaText(ByVal value As String) As String
        ' Quotes are doubled before the brackets are split out, so the quote characters added
        ' around each bracket call are not doubled again.
        Dim sLiteral As String = """" & value.Replace("""", """""") & """"
        ' A value with no bracket needs nothing more than the quoted literal.
        If sLiteral.IndexOf("[") = -1 AndAlso sLiteral.IndexOf("]") = -1 Then Return sLiteral
        ' Each bracket closes the current literal, appends the character built from its code, and
        ' opens a new literal. The parentheses keep the concatenation a single operand inside
        ' surrounding arithmetic or comparison.
        Return "(" & sLiteral.Replace("[", """ & System.Char.ConvertFromUtf32(91) & """).Replace("]", """ & System.Char.ConvertFromUtf32(93) & """) & ")"
    End Function

    ''' <summary>
    ''' A thin wrapper around CompilerDynamicVB. Any compile or runtime error is rethrown to
    ''' CalculateMathRow, which rethrows it to the trigger method.
    ''' </summary>
    Public Shared Function GetResults(
        ByVal HostApplication As Object,
        ByVal HostFramework As Act.Framework.ActFramework,
        ByVal cRow As DataRow,
        ByVal txtexpression As String,
        ByVal cFrom As Form,
      ByVal cCustomSubEntity As Object) As Object

        Try
            Dim oResults As Object = Nothing

            ' txtexpression is now VB source with every field inlined as a literal.
            ' CompilerDynamicVB receives it with the form and the custom record, and its return
            ' value becomes the formula's result. A new compiler object is created on every call,
            ' so a startup run creates one per row and record.
            Dim cCompiler As New CompilerDynamicVB(HostApplication, HostFramework, Nothing)
            oResults = cCompiler.CompileAndRunCode("VB", txtexpression, cFrom, cCustomSubEntity)

            Return oResults
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region

#Region "Testing and Debugging"

    ''' <summary>
    ''' Colouring reads no record values. It only compares field names from the view's controls with
    ''' the Formula and ResultField text of the rows.
    ''' </summary>
    Public Shared Sub ColorizeFields(
        ByVal HostApplication As Object,
        ByVal HostFramework As Act.Framework.ActFramework,
        ByVal oDSMathFunctions As DataSet,
        ByVal ColorFormula As Color,
        ByVal ColorResult As Color,
        ByVal CurrentViewName As String)

        Try
            Dim uiContact As Control, _
                uiCompany As Control, _
                uiOpportunity As Control, _
                uiGroup As Control

            ' Only the four detail views listed are colored; any other view name does nothing.
            ' Each view control is found by name and its top-level children are walked.
            Dim sControlName As String = CurrentViewName
            Select Case sControlName
                Case "Act.UI.IContactDetailView"

                    '---Update all the screen fields.
                    uiContact = ACTAPPFunctions.FindControl("ContactDetailView", HostApplication)
                    If Not uiContact Is Nothing Then
                        ' The view's direct children are passed as containers. AddBackgroundColor
                        ' inspects their children, not the passed controls themselves.
                        For Each mControl As Control In uiContact.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, mControl, ColorFormula, ColorResult)
                        Next
                    End If
                Case "Act.UI.ICompanyDetailView"
                    '---Update all the screen fields.

                    uiCompany = ACTAPPFunctions.FindControl("CompanyDetailView", HostApplication)
                    If Not uiCompany Is Nothing Then
                        For Each mControl As Control In uiCompany.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, mControl, ColorFormula, ColorResult)
                        Next
                    End If
                Case "Act.UI.IGroupDetailView"
                    '---Update all the screen fields.

                    uiGroup = ACTAPPFunctions.FindControl("GroupDetailView", HostApplication)
                    If Not uiGroup Is Nothing Then
                        For Each mControl As Control In uiGroup.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, mControl, ColorFormula, ColorResult)
                        Next
                    End If

                Case "Act.UI.IOpportunityDetailView"
                    '---Update all the screen fields.
                    uiOpportunity = ACTAPPFunctions.FindControl("OpportunityDetailView", HostApplication)
                    If Not uiOpportunity Is Nothing Then
                        For Each mControl As Control In uiOpportunity.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, mControl, ColorFormula, ColorResult)
                        Next
                    End If
            End Select
        Catch ex As Exception
            Throw ex
        End Try


    End Sub


    ''' <summary>
    ''' Bound controls are named by their descriptor's DisplayName, and that name is then classified
    ''' against the rows for the view given.
    ''' </summary>
    Public Shared Function AddBackgroundColor(
           ByVal HostApplication As Object,
           ByVal HostFramework As Act.Framework.ActFramework,
           ByVal CurrentViewName As String,
           ByVal oDSMathFunctions As DataSet,
           ByVal uiControl As Control,
           ByVal ColorFormula As Color,
           ByVal ColorResult As Color) As Boolean
        ' Walks the control tree recursively and paints the controls bound to a formula or result
        ' field. The TypeDescriptor checks run before the late-bound reads, so controls without
        ' these properties are skipped instead of throwing. When a control has both properties,
        ' FieldDescriptor wins because it is read last.
        Try
            For Each mControl As Control In uiControl.Controls
                '---Determine if the field is on the result or the formula.
                '  - Only change the user specific data.
                '  - Change the forumla data.
                Dim bField As Boolean = False
                Dim sFieldName As String = String.Empty
                Try
                    'MutableEntityFieldDescriptor
                    If TypeDescriptor.GetProperties(mControl)("MutableEntityFieldDescriptor") IsNot Nothing AndAlso CObj(mControl).MutableEntityFieldDescriptor IsNot Nothing Then
                        bField = True
                        sFieldName = CObj(mControl).MutableEntityFieldDescriptor.DisplayName
                    End If

                    If TypeDescriptor.GetProperties(mControl)("FieldDescriptor") IsNot Nothing AndAlso CObj(mControl).FieldDescriptor IsNot Nothing Then
                        bField = True
                        sFieldName = CObj(mControl).FieldDescriptor.DisplayName
                    End If
                Catch ex As Exception
                    ' A property that throws on read leaves bField as it was set so far. The
                    ' control is still walked for its children below.
                    Dim sTemp As String = ""
                End Try


                If bField = True Then
                    '---See if the field is a formula field. If so 
                    Dim iCalc As Integer = 5
                    ' For a view name not listed, iCalc stays 5, which no Case below paints.
                    Select Case CurrentViewName

                        Case "Act.UI.IContactDetailView"
                            iCalc = GetContactFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, sFieldName)
                        Case "Act.UI.ICompanyDetailView"
                            iCalc = GetCompanyFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, sFieldName)
                        Case "Act.UI.IGroupDetailView"
                            iCalc = GetGroupFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, sFieldName)
                        Case "Act.UI.IOpportunityDetailView"
                            iCalc = GetOpportunityFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, sFieldName)
                    End Select


                    '---Need to give the child controls and set back color.
                    For Each sControl As Control In mControl.Controls

                        ' The codes come from Get*FieldCalculationType. Code 0 (the field is named
                        ' in a ResultField) is painted with ColorFormula, and code 1 (the field
                        ' appears in a Formula) with ColorResult. -1, -8, -9 and 5 leave the color
                        ' as it is. A Color argument equal to Nothing, which is Color.Empty, means
                        ' that kind of field is not painted.
                        Select Case iCalc
                            Case 0
                                '---Result Field
                                If Not ColorFormula = Nothing Then mControl.BackColor = ColorFormula
                            Case 1
                                '---Formula Field
                                If Not ColorResult = Nothing Then mControl.BackColor = ColorResult
                            Case -1
                        End Select
                        ' This recursion and the painting above both sit inside the loop over
                        ' mControl's children. A bound control with no children is neither painted
                        ' nor recursed here. One with three children is painted three times and
                        ' walked three times, plus once more below.
                        If mControl.HasChildren Then
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, mControl, ColorFormula, ColorResult)
                        End If
                    Next
                End If
                ' Every control with children is walked here, bound or not, so nested field
                ' controls anywhere in the tree are reached.
                If mControl.HasChildren Then
                    AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, mControl, ColorFormula, ColorResult)
                End If

            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' - This functions determines if a field has a formula or if it is a result field.
    ''' </summary>
    Public Shared Function GetContactFieldCalculationType(
           ByVal HostApplication As Object,
           ByVal HostFramework As Act.Framework.ActFramework,
           ByVal oDSMathFunctions As DataSet,
           ByVal sFieldName As String) As Integer
        ' Return codes: 1 means the field appears in an active Formula; 0 means it is an active
        ' ResultField; -9 or -8 means it appears only in an inactive row; -1 means no match, an
        ' unknown field, or any error. Rows are scanned in table order and later matches overwrite
        ' earlier ones. Within one row the ResultField test comes last, so a field that is both
        ' input and target of the same row gives 0.
        Try
            ' A name that the contact lookup does not know returns -1 without scanning, even if it
            ' appears in a formula.
            Dim cControlAttributeDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sFieldName, HostFramework)

            If Not cControlAttributeDescriptor Is Nothing Then
                Dim cRow As DataRow
                Dim iActive As Integer = -1
                ' Rows are read in table order, not OrderID order, so the code reflects the last
                ' matching row in the table.
                For Each cRow In oDSMathFunctions.Tables(0).Rows

                    ' Convert.ToBoolean throws on DBNull, and the Catch then returns -1 for the
                    ' whole scan. Text True or False in any letter case converts.
                    If Convert.ToBoolean(cRow.Item("Active")) Then
                        ' In VB, a String compared with = Nothing is also True when the alias is
                        ' empty, so in that case only the display name and the column name are
                        ' tried.
                        If cControlAttributeDescriptor.Alias = Nothing Then
                            '---THE DISPLAYNAME AND THE COLUMN NAME IS REGISTER or System.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = 1
                            ' The match is a plain substring test on '.' plus the name, so Age
                            ' matches [TBL_CONTACT.Age] and also [TBL_CONTACT.Agency].
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iActive = 1

                            ' The ResultField must contain the name inside brackets, ignoring
                            ' case. [Total] matches Total but not Total2.
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                        Else
                            '---THE DISPLAYNAME AND THE COLUMN NAME IS REGISTER or System.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.Alias.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iActive = 1

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                        End If
                    Else
                        'inactive rows do not count
                        If iActive = -1 Then
                            ' Inactive rows are read only while nothing has matched. In one row,
                            ' -9 can become -8, but a later inactive row leaves either code
                            ' unchanged, and a later active match still overwrites it. Rows
                            ' [inactive formula hit, active result hit] give -9 and then 0.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = -9
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = -8
                        End If
                    End If

                Next
                Return iActive
            Else
                Return -1
            End If

        Catch ex As Exception
            Return -1
        End Try

    End Function
    Public Shared Function GetCompanyFieldCalculationType(
           ByVal HostApplication As Object,
           ByVal HostFramework As Act.Framework.ActFramework,
           ByVal oDSMathFunctions As DataSet,
           ByVal sFieldName As String) As Integer
        Try
            ' Same codes and matching rules as GetContactFieldCalculationType, using company field
            ' descriptors.
            Dim cControlAttributeDescriptor As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(sFieldName, HostFramework)

            If Not cControlAttributeDescriptor Is Nothing Then
                Dim cRow As DataRow
                Dim iActive As Integer = -1

                For Each cRow In oDSMathFunctions.Tables(0).Rows
                    ' The same DBNull rule applies as in the contact version: an empty Active
                    ' value makes the method return -1.
                    If Convert.ToBoolean(cRow.Item("Active")) Then
                        If cControlAttributeDescriptor.Alias = Nothing Then
                            '---THE DISPLAYNAME AND THE COLUMN NAME IS REGISTER or System.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iActive = 1

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                        Else
                            '---THE DISPLAYNAME AND THE COLUMN NAME IS REGISTER or System.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.Alias.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iActive = 1

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                        End If
                    Else
                        'inactive rows do not count
                        If iActive = -1 Then
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = -9
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = -8
                        End If
                    End If
                Next

                Return iActive
            Else
                Return -1
            End If

        Catch ex As Exception
            Return -1
        End Try
    End Function
    Public Shared Function GetGroupFieldCalculationType(
           ByVal HostApplication As Object,
           ByVal HostFramework As Act.Framework.ActFramework,
           ByVal oDSMathFunctions As DataSet,
           ByVal sFieldName As String) As Integer
        Try
            ' Same codes and matching rules as GetContactFieldCalculationType, using group field
            ' descriptors.
            Dim cControlAttributeDescriptor As GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(sFieldName, HostFramework)

            ' Group names come from the control's descriptor DisplayName through
            ' AddBackgroundColor, and they are resolved with the group lookup.
            If Not cControlAttributeDescriptor Is Nothing Then
                Dim cRow As DataRow
                Dim iActive As Integer = -1

                For Each cRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(cRow.Item("Active")) Then
                        If cControlAttributeDescriptor.Alias = Nothing Then
                            '---THE DISPLAYNAME AND THE COLUMN NAME IS REGISTER or System.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iActive = 1

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                        Else
                            '---THE DISPLAYNAME AND THE COLUMN NAME IS REGISTER or System.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.Alias.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iActive = 1

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                        End If
                    Else
                        'inactive rows do not count
                        If iActive = -1 Then
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = -9
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = -8
                        End If
                    End If

                Next

                Return iActive
            Else
                Return -1
            End If

        Catch ex As Exception
            Return -1
        End Try
    End Function
    Public Shared Function GetOpportunityFieldCalculationType(
           ByVal HostApplication As Object,
           ByVal HostFramework As Act.Framework.ActFramework,
           ByVal oDSMathFunctions As DataSet,
           ByVal sFieldName As String) As Integer
        Try
            ' Same codes and matching rules as GetContactFieldCalculationType, using opportunity
            ' field descriptors.
            Dim cControlAttributeDescriptor As MutableEntityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldName)

            ' With an alias, three Formula tests and three ResultField tests run per active row,
            ' and a hit on alias, display name or column name sets the same code.
            If Not cControlAttributeDescriptor Is Nothing Then
                Dim cRow As DataRow
                Dim iActive As Integer = -1

                For Each cRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(cRow.Item("Active")) Then
                        If cControlAttributeDescriptor.Alias = Nothing Then
                            '---THE DISPLAYNAME AND THE COLUMN NAME IS REGISTER or System.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iActive = 1

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                        Else
                            '---THE DISPLAYNAME AND THE COLUMN NAME IS REGISTER or System.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.Alias.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = 1
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.ColumnName.ToUpper.Trim) <> -1 Then iActive = 1

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.Alias.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.ColumnName.ToUpper.Trim & "]") <> -1 Then iActive = 0
                        End If
                    Else
                        'inactive rows do not count
                        If iActive = -1 Then
                            ' Inactive rows test the display name only, never the alias or column
                            ' name, in all four versions.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & cControlAttributeDescriptor.DisplayName.ToUpper.Trim) <> -1 Then iActive = -9
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & cControlAttributeDescriptor.DisplayName.ToUpper.Trim & "]") <> -1 Then iActive = -8
                        End If
                    End If
                Next

                Return iActive
            Else
                Return -1
            End If

        Catch ex As Exception
            Return -1
        End Try
    End Function


#End Region



End Class
