' Evaluates formula rows from the first table of a DataSet against a contact, company, group or
' opportunity record and writes each result into a field of that record. Each row carries Active
' and ActiveFormOpen flags, an OrderID, an OverRideField, a Formula with [Table.Field] tokens, a
' Function text block and a ResultField. CalculateOnNavigation runs every eligible row for the
' current record. Calculate reacts to one edited field and, except for opportunities, stops after
' the first row whose formula mentions that field. Both replace tokens with literal text and
' evaluate the expression through GetResults. They then pass the result to the matching Update
' method, which converts it by field type code, writes only when the value differs and saves
' through the host application; the colorize region tints detail-view controls whose fields a
' formula reads or writes.
Imports System.Drawing
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Companies
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.Contacts
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes

''' <summary>
''' Every member is Shared and nothing is kept between calls. The formula DataSet and the host
''' objects arrive as arguments each time, so the calculate and colorize methods only agree when
''' they are given the same table.
''' </summary>
Public Class Math

#Region " Calculate On Navigation "

    ''' <summary>
    ''' Runs each row that is both Active and ActiveFormOpen against CurrentContact in OrderID
    ''' order, so earlier rows are written before later rows read the record. The value returned is
    ''' the result of the last row whose expression resolved fully, which may be Nothing. It is
    ''' Nothing when no row got that far. A failure while evaluating or writing a row is shown in a
    ''' dialog and the loop moves to the next row. Any other exception ends the pass and is only
    ''' logged.
    ''' </summary>
    Public Shared Function CalculateOnNavigation( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal CurrentContact As Contact _
    ) As Object
        ' This outer handler only logs. An exception raised outside a row's own formula Try, such
        ' as a ResultField without brackets, therefore stops the loop, and later rows in OrderID
        ' order are not evaluated for this record.
        Try
            Dim bCalculateStarted As Boolean = False

            Dim ds As New DataSet
            ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' An empty filter with "OrderID" as the sort returns every row of the table in
            ' ascending OrderID order. Rows with OrderID 3, 1 and 2 run as 1, 2, 3. When two rows
            ' write the same result field, the later one wins.
            Dim cRows() As DataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
            Dim x As Integer
            For x = 0 To cRows.Length - 1
                Dim cRow As DataRow = cRows(x)

                Dim bOKToUpdate As Boolean = False

                ' On this path a row needs ActiveFormOpen as well as Active. Calculate checks only
                ' Active, so a row with ActiveFormOpen False still reacts to field edits but is
                ' skipped here.
                If cRow("ActiveFormOpen") = True Then bOKToUpdate = True


                If cRow("Active") = True And bOKToUpdate Then

                    Dim objResultsFieldDescriptor As ContactFieldDescriptor = Nothing
                    Dim sResultsField As String
                    sResultsField = cRow("ResultField").ToString
                    ' Takes the text between the first "[" and the first "]". For "[Total Due]"
                    ' the start is 1 and the length is 10 - 0 - 1 = 9, giving "Total Due". A value
                    ' without both brackets gives Substring a negative length and throws, and only
                    ' the outer handler catches that here.
                    sResultsField = sResultsField.Substring(sResultsField.IndexOf("[") + 1, sResultsField.IndexOf("]") - sResultsField.IndexOf("[") - 1)
                    ' The lookup receives the whole bracketed text. If no descriptor comes back,
                    ' the row is still evaluated, but UpdateContact returns False without writing
                    ' anything.
                    objResultsFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(sResultsField, HostFramework)

                    Dim bOverRide As Boolean = False

                    Dim OverRideField As String = cRow("OverRideField").ToString
                    Dim sOverRideFieldField As String = String.Empty
                    ' OverRideField is parsed the same way as ResultField, but a parse failure is
                    ' swallowed and the name stays empty. A blank or bracket-less override column
                    ' therefore falls through to a lookup on an empty name, and the outcome
                    ' depends on what that lookup returns.
                    If Not OverRideField Is Nothing Then
                        Try
                            sOverRideFieldField = OverRideField.Substring(OverRideField.IndexOf("[") + 1, OverRideField.IndexOf("]") - OverRideField.IndexOf("[") - 1)
                        Catch ex As Exception

                        End Try
                    End If
                    ' Only a descriptor that is actually found can suppress the row. When the
                    ' lookup returns Nothing, bOverRide stays False and the formula runs.
                    Dim objOverRide As ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(sOverRideFieldField, HostFramework)
                    If Not objOverRide Is Nothing Then
                        Dim isOverRideInError As Boolean = False
                        If Not isOverRideInError Then
                            ' The field value is converted late-bound to Boolean. A null value
                            ' converts to False, so the row runs. True skips the row, which leaves
                            ' its result field untouched. Text that cannot be read as a Boolean
                            ' throws, and the outer handler ends the pass.
                            bOverRide = objOverRide.GetValue(CurrentContact)
                        End If
                    End If

                    ' An overridden row is neither evaluated nor written, and it does not change
                    ' the value this method returns.
                    If bOverRide = False Then

                        Dim txtExpression As String = cRow("Formula").ToString
                        ' The Function column is handed unchanged to GetResults next to the
                        ' substituted expression. Only the Formula text takes part in token
                        ' substitution.
                        Dim txtFunctions As String = cRow("Function").ToString

                        ' The flag starts True and is cleared whenever a token cannot be turned
                        ' into a usable value. A cleared flag means the row is still evaluated but
                        ' its result is never written or returned.
                        Dim isTxtExpressionGood As Boolean = True
                        Dim cnt As Integer = 0
                        ' Each pass resolves the first bracketed token and replaces every copy of
                        ' it, so the loop ends once no "[" remains. For "[Contact.Price] *
                        ' [Contact.Price]" a single pass clears both tokens. A token naming any
                        ' other table jumps to the next formula row instead of looping on.
                        Do While txtExpression.IndexOf("[") <> -1
                            Dim sValue As String = String.Empty
                            Dim objFormulaField As Object = Nothing

                            Dim sFieldnameOnly As String = String.Empty
                            Try
                                ' For "[Contact.Unit Price] * 2" the extraction yields
                                ' "Contact.Unit Price". A "[" with no later "]" makes the length
                                ' negative, so the dialog is shown and sFieldnameOnly stays empty.
                                sFieldnameOnly = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & ControlChars.Cr & ControlChars.Cr & txtExpression, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Try
                                ' Keeps the text after the first dot: "Contact.Unit Price" becomes
                                ' "Unit Price". Without a dot IndexOf returns -1, so Substring(0)
                                ' keeps the whole token. That is the name passed to the descriptor
                                ' lookup below.
                                sFieldnameOnly = sFieldnameOnly.Substring(sFieldnameOnly.IndexOf(".") + 1)
                            Catch ex1 As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " & ex1.Message & ControlChars.Cr & ControlChars.Cr & sFieldnameOnly, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim TableName As String
                            TableName = String.Empty
                            Try
                                ' The table part is cut at the last dot, while the field part
                                ' above was cut at the first. "Contact.Sub.Field" gives the field
                                ' "Sub.Field" and the table "Contact.Sub". That table name does
                                ' not match the contact table, so the row is skipped.
                                TableName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                Try
                                    ' A token with no dot, such as "Price", makes LastIndexOf
                                    ' return -1 and this Substring throw. The dialog is shown and
                                    ' TableName keeps the whole token. Unless that text equals the
                                    ' contact table name, Case Else then skips the row.
                                    TableName = TableName.Substring(0, TableName.LastIndexOf("."))
                                Catch ex2 As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " & ex2.Message & ControlChars.Cr & ControlChars.Cr & TableName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & ControlChars.Cr & ControlChars.Cr & TableName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim sFieldName As String
                            sFieldName = String.Empty
                            Try
                                ' The full token text is kept with its original casing, so the
                                ' Replace below rebuilds exactly "[Contact.Unit Price]" and
                                ' removes that token and every copy of it.
                                sFieldName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & ControlChars.Cr & ControlChars.Cr & sFieldName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            ' The table part is upper-cased and compared with the name
                            ' ACTData.GetTableName returns for the contact table. Only tokens of
                            ' this record's own table are substituted in this overload.
                            Select Case TableName.ToUpper
                                Case ACTData.GetTableName(ACTData.ACTTableName.Contact)
                                    Dim objF As Act.Framework.Contacts.ContactFieldDescriptor
                                    objF = Classes.Contacts.GetContactFieldDescriptorByANY(sFieldnameOnly, HostFramework)
                                    If Not objF Is Nothing Then
                                        If Not objF.GetValue(CurrentContact) Is Nothing Then
                                            ' Values of codes 10, 12 and 13 are inserted as their
                                            ' raw text. Every other value goes through
                                            ' ToVBStringLiteral, so a stored 42 enters the
                                            ' expression as "42" with quotes, and O"Neil enters as
                                            ' "O""Neil".
                                            If objF.ACTFieldType = CType(10, FieldDataType) Or objF.ACTFieldType = CType(12, FieldDataType) Or objF.ACTFieldType = CType(13, FieldDataType) Then
                                                sValue = objF.GetValue(CurrentContact).ToString()
                                            Else
                                                sValue = ToVBStringLiteral(objF.GetValue(CurrentContact).ToString())
                                            End If

                                        Else
                                            ' A null value gets a placeholder chosen by type code:
                                            ' codes 10 to 13 get the bare text 12:00:00 PM, codes
                                            ' 7, 8, 9 and 15 get 0, and all others get an empty
                                            ' quoted string.
                                            Select Case objF.ACTFieldType
                                                Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                                    sValue = "12:00:00 PM"
                                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType), CType(15, FieldDataType)
                                                    sValue = "0"
                                                Case Else
                                                    sValue = ControlChars.Quote & ControlChars.Quote
                                            End Select

                                        End If

                                        ' In VB, comparing a string with Nothing is also true for
                                        ' an empty string. This fires when a code 10, 12 or 13
                                        ' value renders as empty text. The 0 keeps the expression
                                        ' well-formed, but the cleared flag prevents the row from
                                        ' being written.
                                        If sValue = Nothing Or sValue = String.Empty Then
                                            sValue = "0"
                                            isTxtExpressionGood = False
                                        End If
                                    Else
                                        ' When the field cannot be found, sValue is still empty.
                                        ' The Replace below therefore deletes the token, which
                                        ' lets the loop move on even though the row is already
                                        ' marked as bad.
                                        isTxtExpressionGood = False
                                    End If

                                    ' Replace swaps every copy of the token, not just the first,
                                    ' so a field used several times in one formula is looked up
                                    ' once per pass.
                                    txtExpression = txtExpression.Replace("[" & sFieldName & "]", sValue)

                                Case Else
                                    ' Continue For leaves both the Select and the Do loop and
                                    ' starts the next formula row. A formula that mixes tables is
                                    ' never evaluated on this path, and the return value is left
                                    ' as it was.
                                    Continue For
                            End Select

                        Loop

                        Try
                            Dim objResults As Object = Nothing
                            ' Collapses doubled date delimiters. For a formula written as
                            ' #[Contact.Due]# whose value already came back wrapped in #, the text
                            ' reads ##value## before this step and #value# after it.
                            txtExpression = txtExpression.Replace("##", "#")
                            ' The expression is evaluated before the flag is checked. An
                            ' evaluation error on a partly resolved expression still reaches the
                            ' dialog below, even though such a row would never be written.
                            objResults = GetResults(HostApplication, HostFramework, cRow, txtExpression, txtFunctions, Nothing)
                            If isTxtExpressionGood = True Then
                                If Not objResults Is Nothing Then
                                    ' The write happens only for a fully resolved expression with
                                    ' a non-null result. UpdateContact's Boolean result is
                                    ' ignored, and any exception it throws during conversion lands
                                    ' in the handler below.
                                    UpdateContact(HostApplication, HostFramework, CurrentContact, objResultsFieldDescriptor, cRow, objResults, isTxtExpressionGood)
                                End If
                            Else
                                ' A bad row skips the assignment below, so it cannot replace the
                                ' result of an earlier good row.
                                Continue For
                            End If

                            ' Assigning to the function name sets the return value without leaving
                            ' the loop. Each later good row overwrites it.
                            CalculateOnNavigation = objResults

                        Catch ex As Exception
                            ' The dialog shows both the stored formula and the expression as far
                            ' as substitution got, then the loop continues with the next row.
                            MessageBox.Show("Error in formula." & ControlChars.Cr & ControlChars.Cr & "Formula   :    " & cRow("Formula").ToString & ControlChars.Cr & ControlChars.Cr & "Expression:    " & txtExpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If

                End If
            Next x

        Catch ex As Exception
            ' After logging, the function returns whatever the last good row assigned, or Nothing.
            LogError.Write(ex, "CalculateMathFunctions:CurrentContact")
        End Try

    End Function


    ''' <summary>
    ''' Company counterpart of the contact pass. It uses the same row filter, OrderID order,
    ''' override rule, token substitution and return rule. Descriptors come from the company lookup,
    ''' tokens must name the company table, and results are written through UpdateCompany.
    ''' </summary>
    Public Shared Function CalculateOnNavigation( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal CurrentCompany As Company _
    ) As Object

        Try
            Dim bCalculateStarted As Boolean = False

            Dim ds As New DataSet
            ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' OrderID alone decides evaluation order. A row that reads a company field another row
            ' writes sees the new value only if its OrderID sorts after that row.
            Dim cRows() As DataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
            Dim x As Integer
            For x = 0 To cRows.Length - 1
                Dim cRow As DataRow = cRows(x)

                Dim bOKToUpdate As Boolean = False

                If cRow("ActiveFormOpen") = True Then bOKToUpdate = True


                If cRow("Active") = True And bOKToUpdate Then

                    Dim objResultsFieldDescriptor As CompanyFieldDescriptor = Nothing
                    Dim sResultsField As String
                    sResultsField = cRow("ResultField").ToString
                    ' "[Annual Revenue]" yields "Annual Revenue". A ResultField without both
                    ' brackets throws here, and the outer handler then logs and abandons all
                    ' remaining rows for this company.
                    sResultsField = sResultsField.Substring(sResultsField.IndexOf("[") + 1, sResultsField.IndexOf("]") - sResultsField.IndexOf("[") - 1)
                    objResultsFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(sResultsField, HostFramework)

                    Dim bOverRide As Boolean = False

                    Dim OverRideField As String = cRow("OverRideField").ToString
                    Dim sOverRideFieldField As String = String.Empty
                    If Not OverRideField Is Nothing Then
                        Try
                            ' A failed parse is ignored, so a missing or malformed OverRideField
                            ' simply means a lookup on an empty name.
                            sOverRideFieldField = OverRideField.Substring(OverRideField.IndexOf("[") + 1, OverRideField.IndexOf("]") - OverRideField.IndexOf("[") - 1)
                        Catch ex As Exception

                        End Try
                    End If
                    Dim objOverRide As CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(sOverRideFieldField, HostFramework)
                    If Not objOverRide Is Nothing Then
                        Dim isOverRideInError As Boolean = False
                        If Not isOverRideInError Then
                            ' The override field's current company value decides the row. True
                            ' skips the row, and Nothing converts to False so the row runs.
                            bOverRide = objOverRide.GetValue(CurrentCompany)
                        End If
                    End If

                    If bOverRide = False Then

                        Dim txtExpression As String = cRow("Formula").ToString
                        Dim txtFunctions As String = cRow("Function").ToString

                        Dim isTxtExpressionGood As Boolean = True
                        Dim cnt As Integer = 0
                        ' Example: "[Company.Revenue] / [Company.Employees]" where Revenue holds
                        ' 500000 under a code other than 10, 12 or 13, and Employees is null under
                        ' code 7. This becomes "500000" / 0 with the first number in quotes.
                        Do While txtExpression.IndexOf("[") <> -1
                            Dim sValue As String = String.Empty
                            Dim objFormulaField As Object = Nothing

                            Dim sFieldnameOnly As String = String.Empty
                            Try
                                sFieldnameOnly = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & ControlChars.Cr & ControlChars.Cr & txtExpression, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Try
                                ' The field name is cut after the first dot, while the table name
                                ' below is cut before the last dot.
                                sFieldnameOnly = sFieldnameOnly.Substring(sFieldnameOnly.IndexOf(".") + 1)
                            Catch ex1 As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " & ex1.Message & ControlChars.Cr & ControlChars.Cr & sFieldnameOnly, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim TableName As String
                            TableName = String.Empty
                            Try
                                TableName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                Try
                                    ' For a token without a dot this throws, and TableName keeps
                                    ' the full token text for the comparison below.
                                    TableName = TableName.Substring(0, TableName.LastIndexOf("."))
                                Catch ex2 As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " & ex2.Message & ControlChars.Cr & ControlChars.Cr & TableName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & ControlChars.Cr & ControlChars.Cr & TableName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim sFieldName As String
                            sFieldName = String.Empty
                            Try
                                sFieldName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & ControlChars.Cr & ControlChars.Cr & sFieldName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Select Case TableName.ToUpper
                                ' Only tokens whose table part matches the company table name
                                ' returned by ACTData.GetTableName are substituted.
                                Case ACTData.GetTableName(ACTData.ACTTableName.Company)
                                    Dim objF As Act.Framework.Companies.CompanyFieldDescriptor
                                    objF = Classes.Companies.GetCompanyFieldDescriptorByANY(sFieldnameOnly, HostFramework)
                                    If Not objF Is Nothing Then
                                        If Not objF.GetValue(CurrentCompany) Is Nothing Then
                                            ' Codes 10, 12 and 13 go in as raw text, and
                                            ' everything else is quoted by ToVBStringLiteral,
                                            ' including numbers.
                                            If objF.ACTFieldType = CType(10, FieldDataType) Or objF.ACTFieldType = CType(12, FieldDataType) Or objF.ACTFieldType = CType(13, FieldDataType) Then
                                                sValue = objF.GetValue(CurrentCompany).ToString()
                                            Else
                                                sValue = ToVBStringLiteral(objF.GetValue(CurrentCompany).ToString())
                                            End If

                                        Else
                                            ' Placeholders for a null company value: 12:00:00 PM
                                            ' for codes 10 to 13, 0 for codes 7, 8, 9 and 15, and
                                            ' an empty quoted string otherwise.
                                            Select Case objF.ACTFieldType
                                                Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                                    sValue = "12:00:00 PM"
                                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType), CType(15, FieldDataType)
                                                    sValue = "0"
                                                Case Else
                                                    sValue = ControlChars.Quote & ControlChars.Quote
                                            End Select
                                        End If

                                        ' An empty rendering becomes 0 so substitution can go on,
                                        ' but the row is then marked bad and will not be written.
                                        If sValue = Nothing Or sValue = String.Empty Then
                                            sValue = "0"
                                            isTxtExpressionGood = False
                                        End If
                                    Else
                                        ' An unknown field clears the flag. The empty sValue then
                                        ' removes the token, so the loop still ends.
                                        isTxtExpressionGood = False
                                    End If

                                    ' All copies of the token are replaced at once, with the
                                    ' original casing taken from sFieldName.
                                    txtExpression = txtExpression.Replace("[" & sFieldName & "]", sValue)
                                Case Else
                                    ' A token for any other table skips the whole row, so a
                                    ' company formula cannot draw on contact or group fields on
                                    ' this path.
                                    Continue For
                            End Select

                        Loop

                        Try
                            Dim objResults As Object = Nothing
                            txtExpression = txtExpression.Replace("##", "#")
                            ' GetResults runs before the flag is checked, so an unresolved
                            ' expression can still raise the formula dialog.
                            objResults = GetResults(HostApplication, HostFramework, cRow, txtExpression, txtFunctions, Nothing)
                            If isTxtExpressionGood = True Then
                                If Not objResults Is Nothing Then
                                    ' Written only when the expression resolved fully and produced
                                    ' a value. UpdateCompany decides by the result field's type
                                    ' code whether and how to store it.
                                    UpdateCompany(HostApplication, HostFramework, CurrentCompany, objResultsFieldDescriptor, cRow, objResults, isTxtExpressionGood)
                                End If
                            Else
                                Continue For
                            End If

                            ' The last good row's result becomes the return value. Rows skipped by
                            ' Continue For leave it unchanged.
                            CalculateOnNavigation = objResults

                        Catch ex As Exception
                            MessageBox.Show("Error in formula." & ControlChars.Cr & ControlChars.Cr & "Formula   :    " & cRow("Formula").ToString & ControlChars.Cr & ControlChars.Cr & "Expression:    " & txtExpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If

                End If
            Next x

        Catch ex As Exception
            ' Exceptions outside the per-row Try end the pass here and are only logged.
            LogError.Write(ex, "CalculateMathFunctions:Compamy")
        End Try


    End Function


    ''' <summary>
    ''' Group counterpart of the contact pass, reading and writing through group field descriptors
    ''' and UpdateGroup. Tokens must name the group table, and everything else about eligibility,
    ''' order and return value matches the other overloads.
    ''' </summary>
    Public Shared Function CalculateOnNavigation( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal CurrentGroup As Group _
    ) As Object

        Try
            Dim bCalculateStarted As Boolean = False

            Dim ds As New DataSet
            ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' All rows of the first table are taken, sorted by OrderID; the filter string is
            ' empty, so none are excluded here.
            Dim cRows() As DataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
            Dim x As Integer
            For x = 0 To cRows.Length - 1
                Dim cRow As DataRow = cRows(x)

                Dim bOKToUpdate As Boolean = False

                If cRow("ActiveFormOpen") = True Then bOKToUpdate = True


                If cRow("Active") = True And bOKToUpdate Then

                    Dim objResultsFieldDescriptor As GroupFieldDescriptor = Nothing
                    Dim sResultsField As String
                    sResultsField = cRow("ResultField").ToString
                    ' The ResultField text between the first pair of brackets names the group
                    ' field that receives the result. A value without brackets aborts the whole
                    ' group pass through the outer handler.
                    sResultsField = sResultsField.Substring(sResultsField.IndexOf("[") + 1, sResultsField.IndexOf("]") - sResultsField.IndexOf("[") - 1)
                    objResultsFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY(sResultsField, HostFramework)

                    Dim bOverRide As Boolean = False

                    Dim OverRideField As String = cRow("OverRideField").ToString
                    Dim sOverRideFieldField As String = String.Empty
                    If Not OverRideField Is Nothing Then
                        Try
                            sOverRideFieldField = OverRideField.Substring(OverRideField.IndexOf("[") + 1, OverRideField.IndexOf("]") - OverRideField.IndexOf("[") - 1)
                        Catch ex As Exception

                        End Try
                    End If
                    Dim objOverRide As GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY(sOverRideFieldField, HostFramework)
                    If Not objOverRide Is Nothing Then
                        Dim isOverRideInError As Boolean = False
                        If Not isOverRideInError Then
                            ' A True override value on the group leaves this row's result field as
                            ' it is.
                            bOverRide = objOverRide.GetValue(CurrentGroup)
                        End If
                    End If

                    If bOverRide = False Then

                        Dim txtExpression As String = cRow("Formula").ToString
                        Dim txtFunctions As String = cRow("Function").ToString

                        Dim isTxtExpressionGood As Boolean = True
                        Dim cnt As Integer = 0
                        ' The loop always ends: each pass either replaces the current token,
                        ' possibly with empty text, or leaves for the next row.
                        Do While txtExpression.IndexOf("[") <> -1
                            Dim sValue As String = String.Empty
                            Dim objFormulaField As Object = Nothing

                            Dim sFieldnameOnly As String = String.Empty
                            Try
                                sFieldnameOnly = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & ControlChars.Cr & ControlChars.Cr & txtExpression, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Try
                                sFieldnameOnly = sFieldnameOnly.Substring(sFieldnameOnly.IndexOf(".") + 1)
                            Catch ex1 As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " & ex1.Message & ControlChars.Cr & ControlChars.Cr & sFieldnameOnly, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim TableName As String
                            TableName = String.Empty
                            Try
                                TableName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                Try
                                    TableName = TableName.Substring(0, TableName.LastIndexOf("."))
                                Catch ex2 As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " & ex2.Message & ControlChars.Cr & ControlChars.Cr & TableName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & ControlChars.Cr & ControlChars.Cr & TableName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim sFieldName As String
                            sFieldName = String.Empty
                            Try
                                sFieldName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & ControlChars.Cr & ControlChars.Cr & sFieldName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            ' The upper-cased table part is matched against the group table name
                            ' that ACTData.GetTableName returns.
                            Select Case TableName.ToUpper
                                Case ACTData.GetTableName(ACTData.ACTTableName.Group)
                                    Dim objF As Act.Framework.Groups.GroupFieldDescriptor
                                    objF = Classes.Groups.GetGroupFieldDescriptorByANY(sFieldnameOnly, HostFramework)
                                    If Not objF Is Nothing Then
                                        If Not objF.GetValue(CurrentGroup) Is Nothing Then
                                            ' Codes 10, 12 and 13 are inserted unquoted; other
                                            ' group values become quoted literals.
                                            If objF.ACTFieldType = CType(10, FieldDataType) Or objF.ACTFieldType = CType(12, FieldDataType) Or objF.ACTFieldType = CType(13, FieldDataType) Then
                                                sValue = objF.GetValue(CurrentGroup).ToString()
                                            Else
                                                sValue = ToVBStringLiteral(objF.GetValue(CurrentGroup).ToString())
                                            End If
                                        Else
                                            Select Case objF.ACTFieldType
                                                Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                                    sValue = "12:00:00 PM"
                                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType), CType(15, FieldDataType)
                                                    sValue = "0"
                                                Case Else
                                                    sValue = ControlChars.Quote & ControlChars.Quote
                                            End Select

                                        End If

                                        ' Placeholder 0 with the flag cleared, so an empty code
                                        ' 10, 12 or 13 rendering blocks the write.
                                        If sValue = Nothing Or sValue = String.Empty Then
                                            sValue = "0"
                                            isTxtExpressionGood = False
                                        End If
                                    Else
                                        isTxtExpressionGood = False
                                    End If

                                    ' Replace clears every copy of the token, which is what lets
                                    ' the While condition eventually fail.
                                    txtExpression = txtExpression.Replace("[" & sFieldName & "]", sValue)
                                Case Else
                                    ' A token for another table ends work on this row without
                                    ' evaluating it.
                                    Continue For
                            End Select

                        Loop

                        Try
                            Dim objResults As Object = Nothing
                            txtExpression = txtExpression.Replace("##", "#")
                            ' Evaluated with no NewValue, since navigation has no pending edit.
                            objResults = GetResults(HostApplication, HostFramework, cRow, txtExpression, txtFunctions, Nothing)
                            If isTxtExpressionGood = True Then
                                If Not objResults Is Nothing Then
                                    ' The Boolean from UpdateGroup is not checked. A False return,
                                    ' such as a missing result descriptor, looks the same here as
                                    ' a successful write.
                                    UpdateGroup(HostApplication, HostFramework, CurrentGroup, objResultsFieldDescriptor, cRow, objResults, isTxtExpressionGood)
                                End If
                            Else
                                Continue For
                            End If

                            CalculateOnNavigation = objResults

                        Catch ex As Exception
                            MessageBox.Show("Error in formula." & ControlChars.Cr & ControlChars.Cr & "Formula   :    " & cRow("Formula").ToString & ControlChars.Cr & ControlChars.Cr & "Expression:    " & txtExpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If

                End If
            Next x

        Catch ex As Exception
            ' Logs and returns the last good result, if any.
            LogError.Write(ex, "CalculateMathFunctions:Group")
        End Try

    End Function
    ''' <summary>
    ''' Opportunity counterpart of the contact pass. Field descriptors here are
    ''' MutableEntityFieldDescriptor objects from GetOpportunityFieldDescriptorByANYMutable, which
    ''' takes the framework first and the name second, unlike the other lookups. Results are written
    ''' through UpdateOpportunity.
    ''' </summary>
    Public Shared Function CalculateOnNavigation( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal CurrentOpportunity As Opportunity _
    ) As Object

        Try
            Dim bCalculateStarted As Boolean = False

            Dim ds As New DataSet
            ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' All formula rows, ascending by OrderID.
            Dim cRows() As DataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
            Dim x As Integer
            For x = 0 To cRows.Length - 1
                Dim cRow As DataRow = cRows(x)

                Dim bOKToUpdate As Boolean = False

                If cRow("ActiveFormOpen") = True Then bOKToUpdate = True


                If cRow("Active") = True And bOKToUpdate Then

                    Dim objResultsFieldDescriptor As MutableEntityFieldDescriptor = Nothing
                    Dim sResultsField As String
                    sResultsField = cRow("ResultField").ToString
                    sResultsField = sResultsField.Substring(sResultsField.IndexOf("[") + 1, sResultsField.IndexOf("]") - sResultsField.IndexOf("[") - 1)
                    ' The result descriptor may be Nothing. The row is then still evaluated, and
                    ' UpdateOpportunity returns False without writing.
                    objResultsFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sResultsField)

                    Dim bOverRide As Boolean = False

                    Dim OverRideField As String = cRow("OverRideField").ToString
                    Dim sOverRideFieldField As String = String.Empty
                    If Not OverRideField Is Nothing Then
                        Try
                            ' A malformed override name is swallowed and left empty.
                            sOverRideFieldField = OverRideField.Substring(OverRideField.IndexOf("[") + 1, OverRideField.IndexOf("]") - OverRideField.IndexOf("[") - 1)
                        Catch ex As Exception

                        End Try
                    End If
                    Dim objOverRide As MutableEntityFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sOverRideFieldField)
                    If Not objOverRide Is Nothing Then
                        Dim isOverRideInError As Boolean = False
                        If Not isOverRideInError Then
                            ' The override value is converted late-bound to Boolean; null counts
                            ' as False.
                            bOverRide = objOverRide.GetValue(CurrentOpportunity)
                        End If
                    End If

                    If bOverRide = False Then

                        Dim txtExpression As String = cRow("Formula").ToString
                        Dim txtFunctions As String = cRow("Function").ToString

                        Dim isTxtExpressionGood As Boolean = True
                        Dim cnt As Integer = 0
                        ' Opportunity tokens are resolved one distinct token per pass, as in the
                        ' other overloads.
                        Do While txtExpression.IndexOf("[") <> -1
                            Dim sValue As String = String.Empty
                            Dim objFormulaField As Object = Nothing

                            Dim sFieldnameOnly As String = String.Empty
                            Try
                                sFieldnameOnly = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & ControlChars.Cr & ControlChars.Cr & txtExpression, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Try
                                ' Field part after the first dot: "Opportunity.Product Total"
                                ' becomes "Product Total".
                                sFieldnameOnly = sFieldnameOnly.Substring(sFieldnameOnly.IndexOf(".") + 1)
                            Catch ex1 As Exception
                                MessageBox.Show("An error occurred calculating this math function_002: " & ex1.Message & ControlChars.Cr & ControlChars.Cr & sFieldnameOnly, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim TableName As String
                            TableName = String.Empty
                            Try
                                TableName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                Try
                                    ' Table part before the last dot. With no dot this throws and
                                    ' the full token is compared instead.
                                    TableName = TableName.Substring(0, TableName.LastIndexOf("."))
                                Catch ex2 As Exception
                                    MessageBox.Show("An error occurred calculating this math function_004: " & ex2.Message & ControlChars.Cr & ControlChars.Cr & TableName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & ControlChars.Cr & ControlChars.Cr & TableName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim sFieldName As String
                            sFieldName = String.Empty
                            Try
                                sFieldName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                            Catch ex As Exception
                                MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & ControlChars.Cr & ControlChars.Cr & sFieldName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Select Case TableName.ToUpper

                                ' Only tokens for the opportunity table are substituted; the CUST_
                                ' prefixes accepted by Calculate are not considered on this path.
                                Case ACTData.GetTableName(ACTData.ACTTableName.Opportunity)
                                    Dim objF As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
                                    objF = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldnameOnly)
                                    If Not objF Is Nothing Then
                                        If Not objF.GetValue(CurrentOpportunity) Is Nothing Then
                                            ' Codes 10, 12 and 13 raw, everything else quoted.
                                            If objF.ACTFieldType = CType(10, FieldDataType) Or objF.ACTFieldType = CType(12, FieldDataType) Or objF.ACTFieldType = CType(13, FieldDataType) Then
                                                sValue = objF.GetValue(CurrentOpportunity).ToString()
                                            Else
                                                sValue = ToVBStringLiteral(objF.GetValue(CurrentOpportunity).ToString())
                                            End If

                                        Else

                                            ' Placeholders for a null opportunity value, chosen by
                                            ' the source field's type code.
                                            Select Case objF.ACTFieldType
                                                Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                                    sValue = "12:00:00 PM"
                                                Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType), CType(15, FieldDataType)
                                                    sValue = "0"
                                                Case Else
                                                    sValue = ControlChars.Quote & ControlChars.Quote

                                            End Select

                                        End If

                                        ' An empty rendering is replaced by 0 and blocks the
                                        ' write.
                                        If sValue = Nothing Or sValue = String.Empty Then
                                            sValue = "0"
                                            isTxtExpressionGood = False
                                        End If

                                    Else
                                        isTxtExpressionGood = False
                                    End If

                                    ' Replaces every copy of the resolved token.
                                    txtExpression = txtExpression.Replace("[" & sFieldName & "]", sValue)

                                Case Else
                                    ' A foreign-table token skips the row.
                                    Continue For
                            End Select

                        Loop

                        Try
                            Dim objResults As Object = Nothing
                            txtExpression = txtExpression.Replace("##", "#")
                            ' Evaluated even if substitution failed, so errors still surface in
                            ' the dialog.
                            objResults = GetResults(HostApplication, HostFramework, cRow, txtExpression, txtFunctions, Nothing)
                            If isTxtExpressionGood = True Then
                                If Not objResults Is Nothing Then
                                    ' Writes only a fully resolved, non-null result.
                                    UpdateOpportunity(HostApplication, HostFramework, CurrentOpportunity, objResultsFieldDescriptor, cRow, objResults, isTxtExpressionGood)
                                End If
                            Else
                                Continue For
                            End If

                            ' The return value follows the last good row.
                            CalculateOnNavigation = objResults

                        Catch ex As Exception
                            MessageBox.Show("Error in formula." & ControlChars.Cr & ControlChars.Cr & "Formula   :    " & cRow("Formula").ToString & ControlChars.Cr & ControlChars.Cr & "Expression:    " & txtExpression, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If

                End If
            Next x

        Catch ex As Exception
            ' Outer failures are logged and end the opportunity pass.
            LogError.Write(ex, "CalculateMathFunctions:Opportunity")
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Recomputes formulas affected by one edit to CurrentContact. The edited field is resolved
    ''' from FieldName, and the active, non-overridden rows are scanned in OrderID order. The first
    ''' row whose formula mentions that field is substituted, evaluated and written through
    ''' UpdateContact. It returns that row's result, or Nothing when the expression did not resolve
    ''' fully, no row matched, or FieldName is unknown. Exceptions are rethrown to the caller
    ''' instead of shown.
    ''' </summary>
    Public Shared Function Calculate( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal FieldName As String, _
    ByVal CurrentContact As Contact, _
    ByVal NewValue As Object _
    ) As Object
        Try
            Dim txtField As ContactFieldDescriptor
            txtField = Classes.Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)
            If Not txtField Is Nothing Then
                ' The edited field is known by three upper-cased names. When Alias is Nothing the
                ' column name stands in for it. For column CUST_TOTAL_1, no alias and display name
                ' Total, the names are CUST_TOTAL_1, CUST_TOTAL_1 and TOTAL.
                Dim sFieldName As String = txtField.ColumnName.ToUpper
                Dim sAliasName As String
                sAliasName = String.Empty
                Dim sDisplayName As String
                sDisplayName = txtField.DisplayName.ToUpper
                If Not txtField Is Nothing Then
                    If Not txtField.Alias Is Nothing Then
                        sAliasName = txtField.Alias.ToUpper
                    Else
                        sAliasName = txtField.ColumnName.ToUpper
                    End If
                End If

                Dim ds As New DataSet
                ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                ' Rows are scanned in ascending OrderID, and the first matching row ends the call.
                Dim cRows() As DataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
                Dim x As Integer
                For x = 0 To cRows.Length - 1
                    Dim cRow As DataRow = cRows(x)

                    Dim bOKToUpdate As Boolean = True

                    If bOKToUpdate Then
                        ' Only Active is checked here; ActiveFormOpen plays no part when reacting
                        ' to an edit.
                        If cRow("Active") = True Then
                            Dim bOverRide As Boolean = False

                            Dim OverRideField As String = cRow("OverRideField").ToString
                            Dim sOverRideFieldField As String = String.Empty
                            If Not OverRideField Is Nothing Then
                                ' Unlike the navigation pass, this extraction has no local Try. A
                                ' non-empty OverRideField without brackets throws out of Calculate
                                ' to the caller.
                                sOverRideFieldField = OverRideField.Substring(OverRideField.IndexOf("[") + 1, OverRideField.IndexOf("]") - OverRideField.IndexOf("[") - 1)
                            End If
                            Dim objOverRide As ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(sOverRideFieldField, HostFramework)
                            If Not objOverRide Is Nothing Then
                                Dim isOverRideInError As Boolean = False
                                If Not isOverRideInError Then
                                    ' A True override on the contact skips this row and the scan
                                    ' moves on to later rows.
                                    bOverRide = objOverRide.GetValue(CurrentContact)
                                End If
                            End If

                            If bOverRide = False Then

                                ' The column name matches anywhere in the upper-cased formula.
                                ' Alias and display name match only as ".NAME]". With display name
                                ' TOTAL, "[Contact.Total]" matches but "[Contact.Total Due]" does
                                ' not. A column named TOTAL would also match inside SUBTOTAL.
                                If cRow("Formula").ToString.ToUpper.IndexOf(sFieldName) <> -1 Or cRow("Formula").ToString.ToUpper.IndexOf("." & sAliasName & "]") <> -1 Or cRow("Formula").ToString.ToUpper.IndexOf("." & sDisplayName & "]") <> -1 Then

                                    Dim txtExpression As String = cRow("Formula").ToString
                                    Dim txtFunctions As String = cRow("Function").ToString

                                    Dim isTxtExpressionGood As Boolean = True
                                    Dim objResultsFieldDescriptor As ContactFieldDescriptor = Nothing
                                    Dim sResultsField As String
                                    sResultsField = cRow("ResultField").ToString
                                    ' ResultField must resolve to a descriptor on this path,
                                    ' because its type code is read for the first substituted
                                    ' contact token to decide how values are formatted.
                                    sResultsField = sResultsField.Substring(sResultsField.IndexOf("[") + 1, sResultsField.IndexOf("]") - sResultsField.IndexOf("[") - 1)
                                    objResultsFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(sResultsField, HostFramework)

                                    Dim i As Integer = 0
                                    ' FieldName is reused as scratch: each pass overwrites it with
                                    ' the current token's field part. From here on the edited
                                    ' field is known only through sFieldName, sAliasName and
                                    ' sDisplayName.
                                    Do While txtExpression.IndexOf("[") <> -1
                                        Dim sValue As String = String.Empty
                                        FieldName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                        ' The field part is cut after the first dot, and the table
                                        ' part below before the first dot. "Contact.Sub.Field"
                                        ' gives table Contact and field Sub.Field, unlike the
                                        ' navigation pass, which splits at the last dot for the
                                        ' table.
                                        FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)
                                        Dim table As String = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                        If table.IndexOf(".") <> -1 Then table = table.Substring(0, table.IndexOf("."))
                                        ' f holds the whole token text with its original casing
                                        ' and is used to rebuild the exact "[...]" string for
                                        ' Replace.
                                        Dim f As String = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)

                                        ' Accepts the contact table name or any table whose
                                        ' upper-cased name starts with CUST_CONTACTTABLE.
                                        If table.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.Contact) Or table.ToString.ToUpper.StartsWith("CUST_CONTACTTABLE") Then
                                            Dim objF As ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)
                                            If Not objF Is Nothing Then
                                                If Not objF.GetValue(CurrentContact) Is Nothing Then
                                                    ' For result codes 8, 9 and 7, source values of
                                                    ' codes 13, 10 and 12 go in as raw text, and all
                                                    ' other source values pass through StripNonNumeric.
                                                    ' NewValue is made non-empty and passed through the
                                                    ' same stripping.
                                                    If objResultsFieldDescriptor.ACTFieldType = CType(8, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(9, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                                        If objF.ACTFieldType = CType(13, FieldDataType) _
                                                        Or objF.ACTFieldType = CType(10, FieldDataType) _
                                                        Or objF.ACTFieldType = CType(12, FieldDataType) Then
                                                            sValue = objF.GetValue(CurrentContact).ToString()
                                                        Else
                                                            sValue = Utilities.Strings.StripNonNumeric(objF.GetValue(CurrentContact).ToString)
                                                        End If

                                                        ' A missing NewValue becomes 0 and an empty one "0",
                                                        ' so StripNonNumeric always receives text.
                                                        If NewValue = Nothing Then
                                                            NewValue = 0
                                                        End If

                                                        If NewValue.ToString = String.Empty Then
                                                            NewValue = "0"

                                                        End If
                                                        NewValue = Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                    ElseIf objResultsFieldDescriptor.ACTFieldType = CType(13, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(10, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(12, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                                        ' For date-coded results the source text has any #
                                                        ' removed and is then wrapped in #. A missing or
                                                        ' empty NewValue becomes #12:00:00 PM#, which the
                                                        ' next line wraps again to ##12:00:00 PM##; the
                                                        ' Replace before evaluation collapses that back.
                                                        sValue = "#" & objF.GetValue(CurrentContact).ToString().Replace("#", String.Empty) & "#"
                                                        If NewValue = Nothing Then
                                                            NewValue = "#12:00:00 PM#"
                                                        End If

                                                        If NewValue.ToString = String.Empty Then
                                                            NewValue = "#12:00:00 PM#"

                                                        End If
                                                        NewValue = "#" & NewValue.ToString & "#"
                                                    Else
                                                        If NewValue = Nothing Then
                                                            NewValue = ControlChars.Quote & ControlChars.Quote
                                                        End If
                                                        ' For any other result code both the record value
                                                        ' and NewValue become quoted literals.
                                                        sValue = ToVBStringLiteral(objF.GetValue(CurrentContact).ToString())
                                                        NewValue = ToVBStringLiteral(NewValue.ToString)
                                                    End If

                                                Else
                                                    ' A null source value gets a placeholder by its own
                                                    ' type code. Codes 10 to 13 set only sValue, so
                                                    ' NewValue stays as the caller passed it in that
                                                    ' case.
                                                    Select Case objF.ACTFieldType
                                                        Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                                            If NewValue = Nothing Then
                                                                NewValue = "0"
                                                            End If
                                                            If NewValue.ToString = String.Empty Then
                                                                NewValue = "0"
                                                            End If
                                                            NewValue = Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                                            sValue = "#12:00:00 PM#"
                                                        Case Else
                                                            sValue = ControlChars.Quote & ControlChars.Quote
                                                            If NewValue = Nothing Then
                                                                NewValue = ControlChars.Quote & ControlChars.Quote
                                                            End If
                                                            NewValue = NewValue.ToString
                                                    End Select

                                                End If

                                                ' sValue and NewValue both end non-empty: either one
                                                ' still empty at this point becomes 0.
                                                If sValue = Nothing Or sValue = String.Empty Then
                                                    sValue = "0"
                                                End If

                                                If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                    NewValue = "0"
                                                End If

                                            Else
                                                ' An unknown contact field blocks the write but
                                                ' still lets the token be removed below.
                                                isTxtExpressionGood = False
                                            End If

                                            ' In this overload the token always receives sValue,
                                            ' the record's stored value; NewValue is normalised
                                            ' beside it and passed on to GetResults.
                                            txtExpression = txtExpression.Replace("[" & f & "]", sValue)

                                        Else
                                            ' A token for another table marks the row bad.
                                            ' Replacing it with the still-empty sValue removes it,
                                            ' so the loop ends.
                                            isTxtExpressionGood = False
                                            txtExpression = txtExpression.Replace("[" & f & "]", sValue)

                                        End If
                                    Loop

                                    Try

                                        Dim objResults As Object = Nothing
                                        ' Doubled # delimiters are collapsed in both the
                                        ' expression and NewValue before evaluation.
                                        txtExpression = txtExpression.Replace("##", "#")
                                        NewValue = NewValue.ToString.Replace("##", "#")
                                        objResults = GetResults(HostApplication, HostFramework, cRow, txtExpression, txtFunctions, NewValue)
                                        If isTxtExpressionGood = True Then
                                            If Not objResults Is Nothing Then

                                                ' Written only when every token resolved and the
                                                ' evaluation produced a value.
                                                UpdateContact(HostApplication, HostFramework, CurrentContact, objResultsFieldDescriptor, cRow, objResults, isTxtExpressionGood)
                                            End If
                                        Else
                                            ' A bad expression ends the whole call with Nothing;
                                            ' later rows are not tried.
                                            Return Nothing
                                        End If

                                        If isTxtExpressionGood = True Then
                                            ' A good row ends the call with its result, so at most
                                            ' one formula row is applied per edit.
                                            Return objResults
                                        Else
                                            Return Nothing
                                        End If

                                    Catch ex As Exception
                                        Throw ex

                                    End Try

                                End If

                            End If

                        End If

                    End If

                Next x
            Else
            End If


        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Company version of the single-field recalculation. The main difference from the contact
    ''' version is that a token naming the edited field receives the normalised NewValue instead of
    ''' the stored value, so the formula sees the pending edit. Only the first matching row is
    ''' applied and its result returned.
    ''' </summary>
    Public Shared Function Calculate( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal FieldName As String, _
    ByVal CurrentCompany As Company, _
    ByVal NewValue As Object _
    ) As Object

        Try
            Dim txtField As CompanyFieldDescriptor
            txtField = Classes.Companies.GetCompanyFieldDescriptorByANY(FieldName, HostFramework)
            If Not txtField Is Nothing Then

                ' Upper-cased column, alias (falling back to the column) and display name identify
                ' the edited company field in formulas and tokens.
                Dim sFieldName As String = txtField.ColumnName.ToUpper
                Dim sAliasName As String
                sAliasName = String.Empty
                Dim sDisplayName As String
                sDisplayName = txtField.DisplayName.ToUpper
                If Not txtField Is Nothing Then
                    If Not txtField.Alias Is Nothing Then
                        sAliasName = txtField.Alias.ToUpper
                    Else
                        sAliasName = txtField.ColumnName.ToUpper
                    End If
                End If

                Dim ds As New DataSet
                ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                Dim cRows() As DataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
                Dim x As Integer
                For x = 0 To cRows.Length - 1
                    Dim cRow As DataRow = cRows(x)

                    Dim bOKToUpdate As Boolean = True

                    If bOKToUpdate Then
                        If cRow("Active") = True Then
                            Dim bOverRide As Boolean = False

                            Dim OverRideField As String = cRow("OverRideField").ToString
                            Dim sOverRideFieldField As String = String.Empty
                            If Not OverRideField Is Nothing Then
                                ' No local Try: a malformed OverRideField propagates to the
                                ' caller.
                                sOverRideFieldField = OverRideField.Substring(OverRideField.IndexOf("[") + 1, OverRideField.IndexOf("]") - OverRideField.IndexOf("[") - 1)
                            End If
                            Dim objOverRide As CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(sOverRideFieldField, HostFramework)
                            If Not objOverRide Is Nothing Then
                                Dim isOverRideInError As Boolean = False
                                If Not isOverRideInError Then
                                    bOverRide = objOverRide.GetValue(CurrentCompany)
                                End If
                            End If

                            If bOverRide = False Then

                                ' A row qualifies if the formula contains the column name
                                ' anywhere, or ".ALIAS]" or ".DISPLAYNAME]" after upper-casing.
                                If cRow("Formula").ToString.ToUpper.IndexOf(sFieldName) <> -1 Or cRow("Formula").ToString.ToUpper.IndexOf("." & sAliasName & "]") <> -1 Or cRow("Formula").ToString.ToUpper.IndexOf("." & sDisplayName & "]") <> -1 Then

                                    Dim txtExpression As String = cRow("Formula").ToString
                                    Dim txtFunctions As String = cRow("Function").ToString

                                    Dim isTxtExpressionGood As Boolean = True
                                    Dim objResultsFieldDescriptor As CompanyFieldDescriptor = Nothing
                                    Dim sResultsField As String
                                    sResultsField = cRow("ResultField").ToString
                                    ' The result descriptor must resolve, since its type code
                                    ' steers the formatting of every company token.
                                    sResultsField = sResultsField.Substring(sResultsField.IndexOf("[") + 1, sResultsField.IndexOf("]") - sResultsField.IndexOf("[") - 1)
                                    objResultsFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(sResultsField, HostFramework)

                                    Dim i As Integer = 0
                                    ' Each pass handles the first remaining token; FieldName is
                                    ' overwritten with that token's field part.
                                    Do While txtExpression.IndexOf("[") <> -1
                                        Dim sValue As String = String.Empty
                                        FieldName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                        FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)
                                        Dim table As String = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                        If table.IndexOf(".") <> -1 Then table = table.Substring(0, table.IndexOf("."))
                                        Dim f As String = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)

                                        ' Company tokens are those whose table part is the company
                                        ' table or starts with CUST_COMPANYTABLE, compared
                                        ' upper-cased.
                                        If table.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.Company) Or table.ToString.ToUpper.StartsWith("CUST_COMPANYTABLE") Then
                                            Dim objF As CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(FieldName, HostFramework)
                                            If Not objF Is Nothing Then
                                                If Not objF.GetValue(CurrentCompany) Is Nothing Then
                                                    ' Numeric result codes 8, 9 and 7: source values of
                                                    ' codes 13, 10 and 12 stay raw, and others are
                                                    ' stripped to numeric text. NewValue defaults to "0"
                                                    ' before stripping.
                                                    If objResultsFieldDescriptor.ACTFieldType = CType(8, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(9, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                                        If objF.ACTFieldType = CType(13, FieldDataType) _
                                                        Or objF.ACTFieldType = CType(10, FieldDataType) _
                                                        Or objF.ACTFieldType = CType(12, FieldDataType) Then
                                                            sValue = objF.GetValue(CurrentCompany).ToString()
                                                        Else
                                                            sValue = Utilities.Strings.StripNonNumeric(objF.GetValue(CurrentCompany).ToString)
                                                        End If

                                                        If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                            NewValue = "0"

                                                        End If
                                                        NewValue = Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                    ElseIf objResultsFieldDescriptor.ACTFieldType = CType(13, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(10, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(12, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                                        ' For date results both values are wrapped in #. An
                                                        ' empty NewValue becomes #12:00:00 PM#, which is
                                                        ' then wrapped a second time.
                                                        sValue = "#" & objF.GetValue(CurrentCompany).ToString().Replace("#", String.Empty) & "#"
                                                        If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                            NewValue = "#12:00:00 PM#"
                                                        End If
                                                        NewValue = "#" & NewValue.ToString & "#"
                                                    Else
                                                        sValue = ToVBStringLiteral(objF.GetValue(CurrentCompany).ToString())
                                                        ' Convert.ToString turns a missing NewValue into an
                                                        ' empty string, so it becomes the two-character
                                                        ' literal "" rather than failing.
                                                        NewValue = ToVBStringLiteral(Convert.ToString(NewValue))
                                                    End If

                                                Else
                                                    ' Null source value: codes 7 to 9 normalise NewValue
                                                    ' to numeric text, codes 10 to 13 set only sValue,
                                                    ' and other codes quote NewValue.
                                                    Select Case objF.ACTFieldType
                                                        Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                                            If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                                NewValue = "0"
                                                            End If
                                                            NewValue = Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                                            sValue = "#12:00:00 PM#"
                                                        Case Else
                                                            sValue = ControlChars.Quote & ControlChars.Quote
                                                            If NewValue = Nothing Then
                                                                NewValue = String.Empty
                                                            End If
                                                            NewValue = ToVBStringLiteral(NewValue.ToString)
                                                    End Select

                                                End If

                                                ' Neither replacement text may be empty; 0 fills in
                                                ' for either one.
                                                If sValue = Nothing Or sValue = String.Empty Then
                                                    sValue = "0"
                                                End If

                                                If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                    NewValue = "0"
                                                End If


                                            Else
                                                ' Unknown company field: the row is marked bad but
                                                ' the token is still replaced below.
                                                isTxtExpressionGood = False
                                            End If

                                            ' A token that names the edited field, by column,
                                            ' alias or display name, gets NewValue. Any other
                                            ' company token gets its stored value. For
                                            ' "[Company.Revenue] * 2" with Revenue being edited,
                                            ' the pending value is what gets multiplied.
                                            If FieldName.ToUpper = sFieldName Or FieldName.ToUpper = sAliasName Or FieldName.ToUpper = sDisplayName Then
                                                txtExpression = txtExpression.Replace("[" & f & "]", NewValue.ToString)
                                            Else
                                                txtExpression = txtExpression.Replace("[" & f & "]", sValue)
                                            End If
                                        ElseIf table.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.Company) Or table.ToString.StartsWith("CUST_COMPANYTABLE") Then
                                            Continue Do
                                        Else
                                            ' A foreign-table token marks the row bad and is
                                            ' removed with empty text.
                                            isTxtExpressionGood = False
                                            txtExpression = txtExpression.Replace("[" & f & "]", sValue)

                                        End If
                                    Loop

                                    Try

                                        Dim objResults As Object = Nothing
                                        ' Example: a date result with NewValue missing becomes
                                        ' ##12:00:00 PM## after the double wrap. After these
                                        ' Replace calls it reads #12:00:00 PM# in both the
                                        ' expression and NewValue.
                                        txtExpression = txtExpression.Replace("##", "#")
                                        NewValue = NewValue.ToString.Replace("##", "#")
                                        objResults = GetResults(HostApplication, HostFramework, cRow, txtExpression, txtFunctions, NewValue)
                                        If isTxtExpressionGood = True Then
                                            If Not objResults Is Nothing Then
                                                ' Only a fully resolved, non-null result is written
                                                ' to the company.
                                                UpdateCompany(HostApplication, HostFramework, CurrentCompany, objResultsFieldDescriptor, cRow, objResults, isTxtExpressionGood)
                                            End If
                                        Else
                                            ' Any unresolved token makes the call return Nothing
                                            ' without trying later rows.
                                            Return Nothing
                                        End If

                                        If isTxtExpressionGood = True Then
                                            ' Returns the first matching row's result; later rows
                                            ' are not evaluated for this edit.
                                            Return objResults
                                        Else
                                            Return Nothing
                                        End If

                                    Catch ex As Exception
                                        Throw ex
                                    End Try

                                End If

                            End If

                        End If
                    End If

                Next x

            Else
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Group version of the single-field recalculation, with the same substitution rules as the
    ''' company version. Tokens must name the group table or start with CUST_GROUPTABLE, and results
    ''' go through UpdateGroup.
    ''' </summary>
    Public Shared Function Calculate( _
   ByVal HostApplication As Object, _
   ByVal HostFramework As ActFramework, _
   ByVal oDSMathFunctions As DataSet, _
   ByVal FieldName As String, _
   ByVal CurrentGroup As Group, _
   ByVal NewValue As Object _
   ) As Object

        Try
            Dim txtField As GroupFieldDescriptor
            txtField = Classes.Groups.GetGroupFieldDescriptorByANY(FieldName, HostFramework)
            If Not txtField Is Nothing Then

                ' Upper-cased identifiers of the edited group field. When the field has no alias,
                ' the alias slot repeats the column name.
                Dim sFieldName As String = txtField.ColumnName.ToUpper
                Dim sAliasName As String
                sAliasName = String.Empty
                Dim sDisplayName As String
                sDisplayName = txtField.DisplayName.ToUpper
                If Not txtField Is Nothing Then
                    If Not txtField.Alias Is Nothing Then
                        sAliasName = txtField.Alias.ToUpper
                    Else
                        sAliasName = txtField.ColumnName.ToUpper
                    End If
                End If

                Dim ds As New DataSet
                ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                Dim cRows() As DataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
                Dim x As Integer
                For x = 0 To cRows.Length - 1
                    Dim cRow As DataRow = cRows(x)

                    Dim bOKToUpdate As Boolean = True

                    If bOKToUpdate Then
                        If cRow("Active") = True Then
                            Dim bOverRide As Boolean = False

                            Dim OverRideField As String = cRow("OverRideField").ToString
                            Dim sOverRideFieldField As String = String.Empty
                            If Not OverRideField Is Nothing Then
                                ' Outside any local Try, so a bad OverRideField throws to the
                                ' caller.
                                sOverRideFieldField = OverRideField.Substring(OverRideField.IndexOf("[") + 1, OverRideField.IndexOf("]") - OverRideField.IndexOf("[") - 1)
                            End If
                            Dim objOverRide As GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY(sOverRideFieldField, HostFramework)
                            If Not objOverRide Is Nothing Then
                                Dim isOverRideInError As Boolean = False
                                If Not isOverRideInError Then
                                    bOverRide = objOverRide.GetValue(CurrentGroup)
                                End If
                            End If

                            If bOverRide = False Then

                                ' The same three-way name test as the other Calculate overloads
                                ' decides whether this row depends on the edited field.
                                If cRow("Formula").ToString.ToUpper.IndexOf(sFieldName) <> -1 Or cRow("Formula").ToString.ToUpper.IndexOf("." & sAliasName & "]") <> -1 Or cRow("Formula").ToString.ToUpper.IndexOf("." & sDisplayName & "]") <> -1 Then

                                    Dim txtExpression As String = cRow("Formula").ToString
                                    Dim txtFunctions As String = cRow("Function").ToString

                                    Dim isTxtExpressionGood As Boolean = True
                                    Dim objResultsFieldDescriptor As GroupFieldDescriptor = Nothing
                                    Dim sResultsField As String
                                    sResultsField = cRow("ResultField").ToString
                                    sResultsField = sResultsField.Substring(sResultsField.IndexOf("[") + 1, sResultsField.IndexOf("]") - sResultsField.IndexOf("[") - 1)
                                    ' The group result descriptor must resolve, because its type
                                    ' code is read while formatting tokens.
                                    objResultsFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY(sResultsField, HostFramework)

                                    Dim i As Integer = 0
                                    ' Resolves one token per pass, reusing FieldName for the
                                    ' token's field part.
                                    Do While txtExpression.IndexOf("[") <> -1
                                        Dim sValue As String = String.Empty
                                        FieldName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                        FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)
                                        Dim table As String = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                        If table.IndexOf(".") <> -1 Then table = table.Substring(0, table.IndexOf("."))
                                        Dim f As String = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)

                                        If table.ToUpper = ACTData.GetTableName(CType(15, ACTData.ACTTableName)) Or table.ToString.ToUpper.StartsWith("CUST_GROUPTABLE") Then
                                            Dim objF As GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY(FieldName, HostFramework)
                                            If Not objF Is Nothing Then
                                                If Not objF.GetValue(CurrentGroup) Is Nothing Then
                                                    ' Numeric result codes: source codes 13, 10 and 12
                                                    ' stay raw, and other values and NewValue are
                                                    ' stripped to numeric text.
                                                    If objResultsFieldDescriptor.ACTFieldType = CType(8, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(9, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                                        If objF.ACTFieldType = CType(13, FieldDataType) _
                                                        Or objF.ACTFieldType = CType(10, FieldDataType) _
                                                        Or objF.ACTFieldType = CType(12, FieldDataType) Then
                                                            sValue = objF.GetValue(CurrentGroup).ToString()
                                                        Else
                                                            sValue = Utilities.Strings.StripNonNumeric(objF.GetValue(CurrentGroup).ToString)
                                                        End If

                                                        If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                            NewValue = "0"

                                                        End If
                                                        NewValue = Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                    ElseIf objResultsFieldDescriptor.ACTFieldType = CType(13, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(10, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(12, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                                        ' Date result: both values are wrapped in # after
                                                        ' stray # are removed from the stored value.
                                                        sValue = "#" & objF.GetValue(CurrentGroup).ToString().Replace("#", String.Empty) & "#"
                                                        If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                            NewValue = "#12:00:00 PM#"
                                                        End If
                                                        NewValue = "#" & NewValue.ToString & "#"
                                                    Else
                                                        sValue = ToVBStringLiteral(objF.GetValue(CurrentGroup).ToString())
                                                        ' Text result: both values become quoted literals. A
                                                        ' missing NewValue becomes "" via Convert.ToString.
                                                        NewValue = ToVBStringLiteral(Convert.ToString(NewValue))
                                                    End If

                                                Else
                                                    ' Placeholders for a null group value by source type
                                                    ' code. Codes 10 to 13 leave NewValue untouched.
                                                    Select Case objF.ACTFieldType
                                                        Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                                            If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                                NewValue = "0"
                                                            End If
                                                            NewValue = Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                                            sValue = "#12:00:00 PM#"
                                                        Case Else
                                                            sValue = ControlChars.Quote & ControlChars.Quote
                                                            If NewValue = Nothing Then
                                                                NewValue = String.Empty
                                                            End If
                                                            NewValue = ToVBStringLiteral(NewValue.ToString)
                                                    End Select

                                                End If

                                                ' Empty replacement text becomes 0 for both
                                                ' candidates.
                                                If sValue = Nothing Or sValue = String.Empty Then
                                                    sValue = "0"
                                                End If

                                                If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                    NewValue = "0"
                                                End If

                                            Else
                                                isTxtExpressionGood = False
                                            End If

                                            ' The edited field's token takes NewValue, and every
                                            ' other group token takes its stored value.
                                            If FieldName.ToUpper = sFieldName Or FieldName.ToUpper = sAliasName Or FieldName.ToUpper = sDisplayName Then
                                                txtExpression = txtExpression.Replace("[" & f & "]", NewValue.ToString)
                                            Else
                                                txtExpression = txtExpression.Replace("[" & f & "]", sValue)
                                            End If
                                        ElseIf table.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.Group) Or table.ToString.StartsWith("CUST_GROUPTABLE") Then
                                            Continue Do
                                        Else
                                            ' A token for another table invalidates the row and is
                                            ' removed.
                                            isTxtExpressionGood = False
                                            txtExpression = txtExpression.Replace("[" & f & "]", sValue)

                                        End If
                                    Loop

                                    Try

                                        Dim objResults As Object = Nothing
                                        ' Collapses ## in both texts before evaluation.
                                        txtExpression = txtExpression.Replace("##", "#")
                                        NewValue = NewValue.ToString.Replace("##", "#")
                                        objResults = GetResults(HostApplication, HostFramework, cRow, txtExpression, txtFunctions, NewValue)
                                        If isTxtExpressionGood = True Then
                                            If Not objResults Is Nothing Then
                                                ' Written only when the flag is still set and a
                                                ' value came back.
                                                UpdateGroup(HostApplication, HostFramework, CurrentGroup, objResultsFieldDescriptor, cRow, objResults, isTxtExpressionGood)
                                            End If
                                        Else
                                            ' The first matching row that fails to resolve ends
                                            ' the call with Nothing.
                                            Return Nothing
                                        End If

                                        If isTxtExpressionGood = True Then
                                            ' Only the first matching row's result is applied and
                                            ' returned.
                                            Return objResults
                                        Else
                                            Return Nothing
                                        End If

                                    Catch ex As Exception
                                        Throw ex
                                    End Try

                                End If

                            End If

                        End If
                    End If

                Next x

            Else
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Opportunity version of the recalculation. Tokens always take the stored value, and NewValue
    ''' is not used. Every matching row is evaluated and written in OrderID order until one fails to
    ''' resolve, at which point the call stops. The function yields Nothing on every path that does
    ''' not throw.
    ''' </summary>
    Public Shared Function Calculate( _
   ByVal HostApplication As Object, _
   ByVal HostFramework As ActFramework, _
   ByVal oDSMathFunctions As DataSet, _
   ByVal FieldName As String, _
   ByVal CurrentOpportunity As Opportunity, _
   ByVal NewValue As Object _
   ) As Object

        Try
            Dim txtField As MutableEntityFieldDescriptor
            txtField = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)
            If Not txtField Is Nothing Then
                ' Upper-cased identifiers of the edited opportunity field for the formula test.
                Dim sFieldName As String = txtField.ColumnName.ToUpper
                Dim sAliasName As String
                sAliasName = String.Empty
                Dim sDisplayName As String
                sDisplayName = txtField.DisplayName.ToUpper
                If Not txtField Is Nothing Then
                    If Not txtField.Alias Is Nothing Then
                        sAliasName = txtField.Alias.ToUpper
                    Else
                        sAliasName = txtField.ColumnName.ToUpper
                    End If
                End If

                Dim ds As New DataSet
                ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                Dim cRows() As DataRow = oDSMathFunctions.Tables(0).Select("", "OrderID")
                Dim x As Integer
                For x = 0 To cRows.Length - 1
                    Dim cRow As DataRow = cRows(x)

                    Dim bOKToUpdate As Boolean = True

                    If bOKToUpdate Then
                        If cRow("Active") = True Then
                            Dim bOverRide As Boolean = False

                            Dim OverRideField As String = cRow("OverRideField").ToString
                            Dim sOverRideFieldField As String = String.Empty
                            If Not OverRideField Is Nothing Then
                                ' No local Try: a malformed OverRideField throws to the caller.
                                sOverRideFieldField = OverRideField.Substring(OverRideField.IndexOf("[") + 1, OverRideField.IndexOf("]") - OverRideField.IndexOf("[") - 1)
                            End If
                            Dim objOverRide As MutableEntityFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sOverRideFieldField)
                            If Not objOverRide Is Nothing Then
                                Dim isOverRideInError As Boolean = False
                                If Not isOverRideInError Then
                                    bOverRide = objOverRide.GetValue(CurrentOpportunity)
                                End If
                            End If

                            If bOverRide = False Then

                                ' Rows qualify by the column name anywhere in the formula, or
                                ' ".ALIAS]" or ".DISPLAYNAME]".
                                If cRow("Formula").ToString.ToUpper.IndexOf(sFieldName) <> -1 Or cRow("Formula").ToString.ToUpper.IndexOf("." & sAliasName & "]") <> -1 Or cRow("Formula").ToString.ToUpper.IndexOf("." & sDisplayName & "]") <> -1 Then

                                    Dim txtExpression As String = cRow("Formula").ToString
                                    Dim txtFunctions As String = cRow("Function").ToString

                                    Dim isTxtExpressionGood As Boolean = True
                                    Dim objResultsFieldDescriptor As MutableEntityFieldDescriptor = Nothing
                                    Dim sResultsField As String
                                    sResultsField = cRow("ResultField").ToString
                                    sResultsField = sResultsField.Substring(sResultsField.IndexOf("[") + 1, sResultsField.IndexOf("]") - sResultsField.IndexOf("[") - 1)
                                    ' The result descriptor's type code decides token formatting,
                                    ' so it must resolve.
                                    objResultsFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sResultsField)

                                    Dim i As Integer = 0
                                    ' Each pass handles the first remaining opportunity token.
                                    Do While txtExpression.IndexOf("[") <> -1
                                        Dim sValue As String = String.Empty
                                        FieldName = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                        FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)
                                        Dim table As String = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)
                                        If table.IndexOf(".") <> -1 Then table = table.Substring(0, table.IndexOf("."))
                                        Dim f As String = txtExpression.Substring(txtExpression.IndexOf("[") + 1, txtExpression.IndexOf("]") - txtExpression.IndexOf("[") - 1)

                                        ' Accepts the opportunity table name or tables whose name
                                        ' starts with CUST_OPPORTUNITYTABLE.
                                        If table.ToUpper = ACTData.GetTableName(ACTData.ACTTableName.Opportunity) Or table.ToString.ToUpper.StartsWith("CUST_OPPORTUNITYTABLE") Then
                                            Dim objF As MutableEntityFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)
                                            If Not objF Is Nothing Then
                                                If Not objF.GetValue(CurrentOpportunity) Is Nothing Then
                                                    ' Numeric result codes: source codes 13, 10 and 12
                                                    ' are kept as raw text, and other values are reduced
                                                    ' by StripNonNumeric.
                                                    If objResultsFieldDescriptor.ACTFieldType = CType(8, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(9, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(7, FieldDataType) Then
                                                        If objF.ACTFieldType = CType(13, FieldDataType) _
                                                        Or objF.ACTFieldType = CType(10, FieldDataType) _
                                                        Or objF.ACTFieldType = CType(12, FieldDataType) Then
                                                            sValue = objF.GetValue(CurrentOpportunity).ToString()
                                                        Else
                                                            sValue = Utilities.Strings.StripNonNumeric(objF.GetValue(CurrentOpportunity).ToString)
                                                        End If
                                                    ElseIf objResultsFieldDescriptor.ACTFieldType = CType(13, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(10, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(12, FieldDataType) _
                                                    Or objResultsFieldDescriptor.ACTFieldType = CType(11, FieldDataType) Then
                                                        ' The stored text is wrapped in # after any # inside
                                                        ' it is removed. An empty rendering produces "##",
                                                        ' which the next check replaces with #12:00:00 PM#.
                                                        sValue = "#" & objF.GetValue(CurrentOpportunity).ToString().Replace("#", String.Empty) & "#"
                                                        If sValue.ToString = "##" Then
                                                            sValue = "#12:00:00 PM#"
                                                        End If
                                                    Else
                                                        ' For non-numeric, non-date results the stored value
                                                        ' becomes a quoted literal.
                                                        sValue = ToVBStringLiteral(objF.GetValue(CurrentOpportunity).ToString())
                                                    End If

                                                Else
                                                    ' Null placeholders: #12:00:00 PM# for codes 10 to
                                                    ' 13, 0 for codes 7 to 9, False for code 0, and ""
                                                    ' otherwise.
                                                    Select Case objF.ACTFieldType
                                                        Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)
                                                            sValue = "#12:00:00 PM#"
                                                        Case CType(7, FieldDataType), CType(8, FieldDataType), CType(9, FieldDataType)
                                                            sValue = "0"
                                                        Case CType(0, FieldDataType)
                                                            sValue = "False"
                                                        Case Else
                                                            sValue = ControlChars.Quote & ControlChars.Quote
                                                    End Select
                                                End If

                                                ' Any remaining empty text is replaced with 0.
                                                If sValue = Nothing Or sValue = String.Empty Then
                                                    sValue = "0"
                                                End If
                                            Else
                                                ' An unknown opportunity field blocks writes; the
                                                ' token is still removed below.
                                                isTxtExpressionGood = False
                                            End If

                                            txtExpression = txtExpression.Replace("[" & f & "]", sValue)

                                        Else
                                            ' A foreign-table token invalidates the row and is
                                            ' stripped out.
                                            isTxtExpressionGood = False
                                            txtExpression = txtExpression.Replace("[" & f & "]", sValue)

                                        End If
                                    Loop

                                    Try

                                        Dim objResults As Object = Nothing
                                        txtExpression = txtExpression.Replace("##", "#")
                                        ' Evaluated with no NewValue, since the opportunity path
                                        ' works only from stored values.
                                        objResults = GetResults(HostApplication, HostFramework, cRow, txtExpression, txtFunctions, Nothing)
                                        If isTxtExpressionGood = True Then
                                            If Not objResults Is Nothing Then
                                                ' Each good matching row is written; unlike the
                                                ' other overloads, the loop then moves on to the
                                                ' next row.
                                                UpdateOpportunity(HostApplication, HostFramework, CurrentOpportunity, objResultsFieldDescriptor, cRow, objResults, isTxtExpressionGood)
                                            End If
                                        Else
                                            ' The first unresolved row stops the scan; rows after
                                            ' it are not evaluated.
                                            Return Nothing
                                        End If

                                    Catch ex As Exception
                                        Throw ex
                                    End Try

                                End If

                            End If

                        End If
                    End If

                Next x

            Else
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Evaluates one substituted expression. A new CompilerDynamicCSharp is built for each call
    ''' from the host application and framework. Its CompileAndRunCode receives the language tag
    ''' "VB", the expression and the Function text, and whatever it returns is passed back
    ''' unchanged; any exception is rethrown.
    ''' </summary>
    Public Shared Function GetResults( _
   ByVal HostApplication As Object, _
   ByVal HostFramework As ActFramework, _
   ByVal cRow As DataRow, _
   ByVal txtexpression As String, _
   ByVal txtfunctions As String, _
   ByVal NewValue As Object _
   ) As Object
        Try

            Dim strResults As Object = Nothing

            Dim isTxtExpressionGood As Boolean = True

            Dim objR = New Gallanex.Common.Utilities.CompilerDynamicCSharp(HostApplication, HostFramework, Nothing)
            ' A spaced X in either case is rewritten as multiplication before evaluation: "4 x 5"
            ' becomes "4 * 5". Because the match needs a space on both sides, "4x5" and "4 X5" are
            ' left unchanged.
            strResults = objR.CompileAndRunCode("VB", txtexpression.Replace(" X ", " * ").Replace(" x ", " * "), txtfunctions, Nothing, Nothing, Nothing)

            Return strResults

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a VB string literal: the text is wrapped in double quotes, and each quote character
    ''' is doubled. The capacity of Length + 2 covers the two outer quotes. A null value throws on
    ''' value.Length, so callers pass ToString results.
    ''' </summary>
    Private Shared Function ToVBStringLiteral(ByVal value As String) As String
        Dim sb As New System.Text.StringBuilder(value.Length + 2)
        sb.Append(ControlChars.Quote)
        For Each ch As Char In value
            sb.Append(ch)
            ' Doubling is how VB escapes a quote inside a literal: ab"c becomes "ab""c". Three
            ' further quote code points listed in the condition are doubled the same way.
            If ch = ControlChars.Quote OrElse ch = ChrW(&H201C) OrElse ch = ChrW(&H201D) OrElse ch = ChrW(&HFF02) Then sb.Append(ch)
        Next
        sb.Append(ControlChars.Quote)
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Stores an evaluated result in the contact field named by ResultsFieldDescriptor. The result
    ''' is converted according to the field's type code and written only when it differs from the
    ''' current value. The host's current contact is then saved. Returns False without saving when
    ''' the descriptor is missing or the type code is 14 or 15, and True otherwise. Conversion
    ''' failures are rethrown.
    ''' </summary>
    Public Shared Function UpdateContact( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal CurrentContact As Contact, _
    ByVal ResultsFieldDescriptor As ContactFieldDescriptor, _
    ByVal cRow As DataRow, _
    ByVal objResults As Object, _
    ByVal isTxtExpressionGood As Boolean _
    ) As Boolean

        Try
            ' No result descriptor means nothing to write; the caller gets False and the contact
            ' is not saved.
            If ResultsFieldDescriptor Is Nothing Then Return False
            If objResults Is Nothing Then
            Else
                ' A result whose text is Infinity or NaN in any letter case is replaced with "0"
                ' before conversion, so a division by zero stores zero instead of failing a
                ' numeric conversion.
                If objResults.ToString.ToUpper = "Infinity".ToUpper Then objResults = "0"
                If objResults.ToString.ToUpper = "NaN".ToUpper Then objResults = "0"
            End If

            Select Case ResultsFieldDescriptor.ACTFieldType
                ' These type codes receive the result as text; CType turns numbers and dates into
                ' their string form.
                Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As String = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = CType(objResults, String)
                            Else
                                objValue = CType(objResults, String)
                            End If
                            If ResultsFieldDescriptor.GetValue(CurrentContact) Is objValue Then
                                'Do Nothing.  Values are equal.
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentContact, objValue)
                            End If

                        Else
                            ' With a cleared flag or a Nothing result the field is cleared rather
                            ' than left as it was.
                            ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try

                ' For codes 10 to 13 the result is converted to DateTime. Text goes through
                ' Convert.ToDateTime, which uses the current culture and throws on text it cannot
                ' parse.
                Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As DateTime = DateTime.MinValue
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDateTime(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.DateTime" Then
                                objValue = CType(objResults, DateTime)
                            Else
                                objValue = Convert.ToDateTime(objResults.ToString)
                            End If
                            ' An empty current value converts to DateTime.MinValue, so any other
                            ' result differs from it and is written.
                            If Convert.ToDateTime(ResultsFieldDescriptor.GetValue(CurrentContact)).CompareTo(Convert.ToDateTime(objValue)) = 0 Then
                                'Do Nothing, values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentContact, objValue)
                            End If


                        Else
                            ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try

                ' Code 8 takes a Decimal. A Double result goes through the Decimal constructor,
                ' and text through Convert.ToDecimal.
                Case CType(8, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Decimal = 0
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                objValue = CType(objResults, Decimal)
                            ElseIf objResults.GetType().ToString = "System.Double" Then
                                objValue = New Decimal(CType(objResults, Double))
                            Else
                                objValue = Convert.ToDecimal(objResults.ToString)
                            End If
                            ' The current value is compared late-bound with the new Decimal, and
                            ' the field is set only when they differ.
                            If ResultsFieldDescriptor.GetValue(CurrentContact) <> objValue Then
                                ResultsFieldDescriptor.SetValue(CurrentContact, objValue)
                            Else
                                'Do nothing, Values are equal
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(9, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Decimal = 0
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                objValue = CType(objResults, Decimal)
                            Else
                                objValue = Convert.ToDecimal(objResults.ToString)
                            End If
                            ' Convert.ToDecimal turns an empty current value into 0, so a result
                            ' of 0 on an empty field counts as equal and is not written.
                            If Convert.ToDecimal(ResultsFieldDescriptor.GetValue(CurrentContact)).CompareTo(Convert.ToDecimal(objValue)) = 0 Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentContact, objValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(7, FieldDataType)
                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            ' Code 7 stores a whole number: Decimal.Round uses round-half-to-even,
                            ' so 2.5 stores 2, 3.5 stores 4 and 2.6 stores 3. A value beyond the
                            ' Int32 range throws OverflowException.
                            Dim objValue As Integer = Convert.ToInt32(Decimal.Round(Convert.ToDecimal(objResults)))
                            ' An empty current value converts to 0, so a result that rounds to 0
                            ' is not written over it.
                            If Convert.ToInt32(ResultsFieldDescriptor.GetValue(CurrentContact)) = objValue Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentContact, objValue)
                            End If
                        Else
                            ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)

                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                ' Code 0 takes a Boolean. The texts YES, TRUE and 1 mean True, and NO, FALSE and 0
                ' mean False, in any letter case. Any other text goes to Convert.ToBoolean, which
                ' throws on words it does not know.
                Case CType(0, FieldDataType)
                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Boolean = False
                            If objResults.GetType().ToString = "System.String" Then
                                Dim sValue As String = objResults.ToString.ToUpper
                                Select Case sValue
                                    Case "YES", "TRUE", "1"
                                        objValue = True
                                    Case "NO", "FALSE", "0"
                                        objValue = False
                                    Case Else
                                        objValue = Convert.ToBoolean(objResults.ToString)
                                End Select
                            ElseIf objResults.GetType().ToString = "System.Boolean" Then
                                objValue = CType(objResults, Boolean)
                            Else
                                objValue = Convert.ToBoolean(objResults.ToString)
                            End If
                            ' An empty current value reads as False, so a False result is not
                            ' written over it.
                            If Convert.ToBoolean(ResultsFieldDescriptor.GetValue(CurrentContact)) = objValue Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentContact, objValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)
                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(15, FieldDataType)
                    ' Code 15 results are refused with a dialog, and the contact is not saved.
                    MessageBox.Show("Error in formula." & ControlChars.Cr & ControlChars.Cr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Case CType(14, FieldDataType)
                    ' Code 14 is silently refused and the contact is not saved.
                    Return False

            End Select
            ' Any type code not listed above reaches this save without a value being set. The save
            ' is a late-bound call on the host's current contact, not on the CurrentContact
            ' argument.
            HostApplication.ApplicationState.CurrentContact.Update()

        Catch ex As Exception
            Throw ex
        End Try
        Return True


    End Function

    ''' <summary>
    ''' Company counterpart of UpdateContact. It applies the same type-code conversions,
    ''' write-only-if-different checks and return rule, and saves the host's current company.
    ''' </summary>
    Public Shared Function UpdateCompany( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal CurrentCompany As Company, _
    ByVal ResultsFieldDescriptor As CompanyFieldDescriptor, _
    ByVal cRow As DataRow, _
    ByVal objResults As Object, _
    ByVal isTxtExpressionGood As Boolean _
    ) As Boolean

        Try
            If ResultsFieldDescriptor Is Nothing Then Return False
            If objResults Is Nothing Then
            Else
                ' Infinity and NaN results, in any letter case, become "0".
                If objResults.ToString.ToUpper = "Infinity".ToUpper Then objResults = "0"
                If objResults.ToString.ToUpper = "NaN".ToUpper Then objResults = "0"
            End If

            Select Case ResultsFieldDescriptor.ACTFieldType
                Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As String = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = CType(objResults, String)
                            Else
                                objValue = CType(objResults, String)
                            End If
                            ' Text result codes store the result as a string.
                            If ResultsFieldDescriptor.GetValue(CurrentCompany) Is objValue Then
                                'Do Nothing.  Values are equal.
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentCompany, objValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try

                Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As DateTime = DateTime.MinValue
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDateTime(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.DateTime" Then
                                objValue = CType(objResults, DateTime)
                            Else
                                objValue = Convert.ToDateTime(objResults.ToString)
                            End If
                            ' Date codes compare against the current value converted by
                            ' Convert.ToDateTime, where an empty field reads as DateTime.MinValue.
                            If Convert.ToDateTime(ResultsFieldDescriptor.GetValue(CurrentCompany)).CompareTo(Convert.ToDateTime(objValue)) = 0 Then
                                'Do Nothing, values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentCompany, objValue)
                            End If


                        Else
                            ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try

                Case CType(8, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Decimal = 0
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                objValue = CType(objResults, Decimal)
                            ElseIf objResults.GetType().ToString = "System.Double" Then
                                objValue = New Decimal(CType(objResults, Double))
                            Else
                                objValue = Convert.ToDecimal(objResults.ToString)
                            End If
                            ' Code 8 writes the Decimal only when the late-bound comparison
                            ' reports a difference.
                            If ResultsFieldDescriptor.GetValue(CurrentCompany) <> objValue Then
                                ResultsFieldDescriptor.SetValue(CurrentCompany, objValue)
                            Else
                                'Do nothing, Values are equal
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(9, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Decimal = 0
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                objValue = CType(objResults, Decimal)
                            Else
                                objValue = Convert.ToDecimal(objResults.ToString)
                            End If
                            ' For code 9 an empty company value reads as 0, so a 0 result is not
                            ' written.
                            If Convert.ToDecimal(ResultsFieldDescriptor.GetValue(CurrentCompany)).CompareTo(Convert.ToDecimal(objValue)) = 0 Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentCompany, objValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(7, FieldDataType)
                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            ' Code 7 rounds half to even before storing: 4.5 stores 4 and 5.5
                            ' stores 6.
                            Dim objValue As Integer = Convert.ToInt32(Decimal.Round(Convert.ToDecimal(objResults)))
                            If Convert.ToInt32(ResultsFieldDescriptor.GetValue(CurrentCompany)) = objValue Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentCompany, objValue)
                            End If
                        Else
                            ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)

                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(0, FieldDataType)
                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Boolean = False
                            If objResults.GetType().ToString = "System.String" Then
                                Dim sValue As String = objResults.ToString.ToUpper
                                ' Yes, true and 1 map to True, and no, false and 0 map to False,
                                ' before Convert.ToBoolean is tried.
                                Select Case sValue
                                    Case "YES", "TRUE", "1"
                                        objValue = True
                                    Case "NO", "FALSE", "0"
                                        objValue = False
                                    Case Else
                                        objValue = Convert.ToBoolean(objResults.ToString)
                                End Select

                            ElseIf objResults.GetType().ToString = "System.Boolean" Then
                                objValue = CType(objResults, Boolean)
                            Else
                                objValue = Convert.ToBoolean(objResults.ToString)
                            End If

                            If Convert.ToBoolean(ResultsFieldDescriptor.GetValue(CurrentCompany)) = objValue Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentCompany, objValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)
                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(15, FieldDataType)
                    ' Code 15 fields are refused with a dialog and the company is not saved.
                    MessageBox.Show("Error in formula." & ControlChars.Cr & ControlChars.Cr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Case CType(14, FieldDataType)
                    Return False

            End Select
            ' Saved through the host's current company by a late-bound call.
            HostApplication.ApplicationState.CurrentCompany.Update()

        Catch ex As Exception
            Throw ex
        End Try
        Return True


    End Function

    ''' <summary>
    ''' Group counterpart of UpdateContact, ending with a save of the host's current group.
    ''' </summary>
    Public Shared Function UpdateGroup( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal CurrentGroup As Group, _
    ByVal ResultsFieldDescriptor As GroupFieldDescriptor, _
    ByVal cRow As DataRow, _
    ByVal objResults As Object, _
    ByVal isTxtExpressionGood As Boolean _
    ) As Boolean

        Try
            If ResultsFieldDescriptor Is Nothing Then Return False
            If objResults Is Nothing Then
            Else
                ' Text Infinity or NaN becomes "0" before any conversion.
                If objResults.ToString.ToUpper = "Infinity".ToUpper Then objResults = "0"
                If objResults.ToString.ToUpper = "NaN".ToUpper Then objResults = "0"
            End If

            Select Case ResultsFieldDescriptor.ACTFieldType
                Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As String = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = CType(objResults, String)
                            Else
                                objValue = CType(objResults, String)
                            End If
                            ' Text codes: the result is converted to a string and stored unless
                            ' the comparison reports it as equal.
                            If ResultsFieldDescriptor.GetValue(CurrentGroup) Is objValue Then
                                'Do Nothing.  Values are equal.
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentGroup, objValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try

                Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As DateTime = DateTime.MinValue
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDateTime(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.DateTime" Then
                                objValue = CType(objResults, DateTime)
                            Else
                                objValue = Convert.ToDateTime(objResults.ToString)
                            End If
                            ' Date codes: the comparison uses Convert.ToDateTime on both sides.
                            If Convert.ToDateTime(ResultsFieldDescriptor.GetValue(CurrentGroup)).CompareTo(Convert.ToDateTime(objValue)) = 0 Then
                                'Do Nothing, values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentGroup, objValue)
                            End If


                        Else
                            ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try

                Case CType(8, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Decimal = 0
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                objValue = CType(objResults, Decimal)
                            ElseIf objResults.GetType().ToString = "System.Double" Then
                                objValue = New Decimal(CType(objResults, Double))
                            Else
                                objValue = Convert.ToDecimal(objResults.ToString)
                            End If
                            ' Code 8 accepts String, Decimal and Double results, and anything else
                            ' by way of its text.
                            If ResultsFieldDescriptor.GetValue(CurrentGroup) <> objValue Then
                                ResultsFieldDescriptor.SetValue(CurrentGroup, objValue)
                            Else
                                'Do nothing, Values are equal
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(9, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Decimal = 0
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                objValue = CType(objResults, Decimal)
                            Else
                                objValue = Convert.ToDecimal(objResults.ToString)
                            End If
                            ' Code 9: an empty group value compares as 0.
                            If Convert.ToDecimal(ResultsFieldDescriptor.GetValue(CurrentGroup)).CompareTo(Convert.ToDecimal(objValue)) = 0 Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentGroup, objValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(7, FieldDataType)
                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            ' Code 7: the result is rounded half to even, and a value beyond the
                            ' Int32 range throws.
                            Dim objValue As Integer = Convert.ToInt32(Decimal.Round(Convert.ToDecimal(objResults)))
                            If Convert.ToInt32(ResultsFieldDescriptor.GetValue(CurrentGroup)) = objValue Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentGroup, objValue)
                            End If
                        Else
                            ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)

                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(0, FieldDataType)
                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Boolean = False
                            If objResults.GetType().ToString = "System.String" Then
                                Dim sValue As String = objResults.ToString.ToUpper
                                ' The accepted Boolean words are checked after upper-casing.
                                Select Case sValue
                                    Case "YES", "TRUE", "1"
                                        objValue = True
                                    Case "NO", "FALSE", "0"
                                        objValue = False
                                    Case Else
                                        objValue = Convert.ToBoolean(objResults.ToString)
                                End Select

                            ElseIf objResults.GetType().ToString = "System.Boolean" Then
                                objValue = CType(objResults, Boolean)
                            Else
                                objValue = Convert.ToBoolean(objResults.ToString)
                            End If

                            If Convert.ToBoolean(ResultsFieldDescriptor.GetValue(CurrentGroup)) = objValue Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentGroup, objValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)
                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(15, FieldDataType)
                    ' Code 15 is refused with a dialog, and the group is not saved.
                    MessageBox.Show("Error in formula." & ControlChars.Cr & ControlChars.Cr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Case CType(14, FieldDataType)
                    Return False

            End Select
            ' Saved through the host's current group, late-bound.
            HostApplication.ApplicationState.CurrentGroup.Update()

        Catch ex As Exception
            Throw ex
        End Try
        Return True


    End Function

    ''' <summary>
    ''' Opportunity counterpart of UpdateContact, using MutableEntityFieldDescriptor. For text
    ''' results it has a special path: when the result field's alias is STAGE, the opportunity's
    ''' Stage is set instead of calling SetValue. It ends with a save of the host's current
    ''' opportunity.
    ''' </summary>
    Public Shared Function UpdateOpportunity( _
      ByVal HostApplication As Object, _
      ByVal HostFramework As ActFramework, _
      ByVal CurrentOpportunity As Opportunity, _
      ByVal ResultsFieldDescriptor As MutableEntityFieldDescriptor, _
      ByVal cRow As DataRow, _
      ByVal objResults As Object, _
      ByVal isTxtExpressionGood As Boolean _
      ) As Boolean

        Try
            If ResultsFieldDescriptor Is Nothing Then Return False
            If objResults Is Nothing Then
            Else
                ' Infinity and NaN texts become "0".
                If objResults.ToString.ToUpper = "Infinity".ToUpper Then objResults = "0"
                If objResults.ToString.ToUpper = "NaN".ToUpper Then objResults = "0"
            End If


            Select Case ResultsFieldDescriptor.ACTFieldType
                Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType), CType(5, FieldDataType), CType(6, FieldDataType), CType(16, FieldDataType), CType(17, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As String = Nothing
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = CType(objResults, String)
                            Else
                                ' If CType cannot turn the result into a string, its ToString text
                                ' is used instead of failing.
                                Try
                                    objValue = CType(objResults, String)
                                Catch ex1 As Exception
                                    objValue = objResults.ToString
                                End Try
                            End If
                            ' Special case for the Opportunity.Stage property
                            If ResultsFieldDescriptor.GetValue(CurrentOpportunity) Is objValue Then
                                'Do Nothing.  Values are equal.
                            Else
                                ' For a field whose alias upper-cases to STAGE, the text is looked
                                ' up through a StageManager, and the first stage returned is
                                ' assigned to CurrentOpportunity.Stage. When GetStages returns no
                                ' stages, the stage stays as it was.
                                If ResultsFieldDescriptor.Alias.ToString.ToUpper = "STAGE" Then
                                    Dim SM As New Act.Framework.Opportunities.StageManager(HostFramework)
                                    Dim sa() As Stage = SM.GetStages(objValue)
                                    If sa IsNot Nothing AndAlso sa.Length > 0 Then CurrentOpportunity.Stage = sa(0)

                                Else
                                    ' Every other text field is written through the descriptor.
                                    ResultsFieldDescriptor.SetValue(CurrentOpportunity, objValue)
                                End If

                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(10, FieldDataType), CType(11, FieldDataType), CType(12, FieldDataType), CType(13, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As DateTime = DateTime.MinValue
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDateTime(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.DateTime" Then
                                objValue = CType(objResults, DateTime)
                            Else
                                objValue = Convert.ToDateTime(objResults.ToString)
                            End If
                            ' Date codes convert both sides with Convert.ToDateTime before
                            ' comparing.
                            If Convert.ToDateTime(ResultsFieldDescriptor.GetValue(CurrentOpportunity)).CompareTo(Convert.ToDateTime(objValue)) = 0 Then
                                'Do Nothing, values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentOpportunity, objValue)
                            End If
                        Else
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try

                Case CType(8, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Decimal = 0
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                objValue = CType(objResults, Decimal)
                            ElseIf objResults.GetType().ToString = "System.Double" Then
                                objValue = New Decimal(CType(objResults, Double))
                            Else
                                objValue = Convert.ToDecimal(objResults.ToString)
                            End If
                            ' Code 8 writes when the late-bound comparison finds a difference.
                            If ResultsFieldDescriptor.GetValue(CurrentOpportunity) <> objValue Then
                                ResultsFieldDescriptor.SetValue(CurrentOpportunity, objValue)
                            Else
                                'Do nothing, Values are equal
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(9, FieldDataType)

                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Decimal = 0
                            If objResults.GetType().ToString = "System.String" Then
                                objValue = Convert.ToDecimal(objResults.ToString)
                            ElseIf objResults.GetType().ToString = "System.Decimal" Then
                                objValue = CType(objResults, Decimal)
                            Else
                                objValue = Convert.ToDecimal(objResults.ToString)
                            End If
                            ' Code 9: an empty value compares as 0.
                            If Convert.ToDecimal(ResultsFieldDescriptor.GetValue(CurrentOpportunity)).CompareTo(Convert.ToDecimal(objValue)) = 0 Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentOpportunity, objValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)
                        End If

                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(7, FieldDataType)
                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            ' Code 7: rounding is half to even, so 0.5 stores 0 and 1.5 stores 2.
                            Dim objValue As Integer = Convert.ToInt32(Decimal.Round(Convert.ToDecimal(objResults)))
                            If Convert.ToInt32(ResultsFieldDescriptor.GetValue(CurrentOpportunity)) = objValue Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentOpportunity, objValue)
                            End If
                        Else
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)

                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(0, FieldDataType)
                    Try
                        If isTxtExpressionGood = True And Not objResults Is Nothing Then
                            Dim objValue As Boolean = False
                            If objResults.GetType().ToString = "System.String" Then
                                Dim sValue As String = objResults.ToString.ToUpper
                                ' Boolean words are accepted in any case; other text goes to
                                ' Convert.ToBoolean.
                                Select Case sValue
                                    Case "YES", "TRUE", "1"
                                        objValue = True
                                    Case "NO", "FALSE", "0"
                                        objValue = False
                                    Case Else
                                        objValue = Convert.ToBoolean(objResults.ToString)
                                End Select

                            ElseIf objResults.GetType().ToString = "System.Boolean" Then
                                objValue = CType(objResults, Boolean)
                            Else
                                objValue = Convert.ToBoolean(objResults.ToString)
                            End If

                            If Convert.ToBoolean(ResultsFieldDescriptor.GetValue(CurrentOpportunity)) = objValue Then
                                'Do nothing, Values are equal
                            Else
                                ResultsFieldDescriptor.SetValue(CurrentOpportunity, objValue)
                            End If

                        Else
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)
                        End If
                    Catch ex As Exception
                        Throw ex
                    End Try
                Case CType(15, FieldDataType)
                    ' Code 15 is refused with a dialog; code 14 is refused silently.
                    MessageBox.Show("Error in formula." & ControlChars.Cr & ControlChars.Cr & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Case CType(14, FieldDataType)
                    Return False

            End Select
            ' Saved through the host's current opportunity, late-bound.
            HostApplication.ApplicationState.CurrentOpportunity.Update()

        Catch ex As Exception
            Throw ex
        End Try
        Return True


    End Function

#Region " Colorize Functions "

    ''' <summary>
    ''' Tints the field controls of the open detail view. CurrentViewName selects which named
    ''' control is searched and which field-type lookup applies. Each direct child of that control
    ''' is handed to AddBackgroundColor, which recurses from there. Unknown view names do nothing.
    ''' </summary>
    Public Shared Sub ColorizeFields( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal ColorFormula As Color, _
    ByVal ColorResult As Color,
    ByVal CurrentViewName As String)
        Try
            Select Case CurrentViewName
                Case "Act.UI.IContactDetailView"
                    ' FindControl locates the detail view by control name. If it is not found, no
                    ' control is touched.
                    Dim uiParent As Control = ACTAPPFunctions.FindControl("ContactDetailView", HostApplication)
                    If Not uiParent Is Nothing Then
                        Dim ui As Control
                        For Each ui In uiParent.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, ui, ColorFormula, ColorResult)
                        Next ui
                    End If
                Case "Act.UI.ICompanyDetailView"
                    Dim uiParent As Control = ACTAPPFunctions.FindControl("CompanyDetailView", HostApplication)
                    If Not uiParent Is Nothing Then
                        Dim ui As Control
                        For Each ui In uiParent.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, ui, ColorFormula, ColorResult)
                        Next ui
                    End If

                Case "Act.UI.IGroupDetailView"
                    Dim uiParent As Control = ACTAPPFunctions.FindControl("GroupDetailView", HostApplication)
                    If Not uiParent Is Nothing Then
                        Dim ui As Control
                        For Each ui In uiParent.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, ui, ColorFormula, ColorResult)
                        Next ui
                    End If
                Case "Act.UI.IOpportunityDetailView"
                    Dim uiParent As Control = ACTAPPFunctions.FindControl("OpportunityDetailView", HostApplication)
                    If Not uiParent Is Nothing Then
                        Dim ui As Control
                        For Each ui In uiParent.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, ui, ColorFormula, ColorResult)
                        Next ui
                    End If

            End Select

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Examines the children of uiControl, not uiControl itself. For each child that exposes a
    ''' field descriptor, it classifies the field against the formula rows and sets the child's
    ''' BackColor, then descends into the child's own controls. A code of 0 (the field is some
    ''' active row's result) takes ColorFormula, and 1 (the field appears in an active formula)
    ''' takes ColorResult.
    ''' </summary>
    Public Shared Function AddBackgroundColor( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal CurrentViewName As String, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal uiControl As Control, _
    ByVal ColorFormula As Color, _
    ByVal ColorResult As Color _
    ) As Boolean

        Try
            Dim uiChild As Control
            For Each uiChild In uiControl.Controls
                Dim ok As Boolean = False
                Dim mefd As String = String.Empty
                Try
                    ' TypeDescriptor checks that a property of that name exists before the
                    ' late-bound read, so controls without it are skipped instead of throwing.
                    If System.ComponentModel.TypeDescriptor.GetProperties(uiChild)("MutableEntityFieldDescriptor") IsNot Nothing Then
                        If CObj(uiChild).MutableEntityFieldDescriptor IsNot Nothing Then
                            ok = True
                            mefd = CObj(uiChild).MutableEntityFieldDescriptor.DisplayName
                        End If
                    End If

                    ' When a control exposes both properties, the FieldDescriptor display name is
                    ' the one used, because it is read last.
                    If System.ComponentModel.TypeDescriptor.GetProperties(uiChild)("FieldDescriptor") IsNot Nothing Then
                        If CObj(uiChild).FieldDescriptor IsNot Nothing Then
                            ok = True
                            mefd = CObj(uiChild).FieldDescriptor.DisplayName
                        End If
                    End If
                Catch ex As Exception
                    ' Any failure while reading the descriptors is ignored, and ok keeps whatever
                    ' value it had reached.
                    Dim sd As String = ""
                End Try
                If ok = True Then
                    ' The starting value 5 matches no colour case, so an unrecognised view name
                    ' leaves the control uncoloured.
                    Dim iFieldCalculationType As Integer = 5
                    Select Case CurrentViewName
                        Case "Act.UI.IContactDetailView"
                            iFieldCalculationType = GetContactFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, mefd)
                        Case "Act.UI.ICompanyDetailView"
                            iFieldCalculationType = GetCompanyFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, mefd)
                        Case "Act.UI.IGroupDetailView"
                            iFieldCalculationType = GetGroupFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, mefd)
                        Case "Act.UI.IOpportunityDetailView"
                            iFieldCalculationType = GetOpportunityFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, mefd)
                    End Select

                    Dim uiChild2 As Control
                    ' Colour is applied inside the loop over the child's own controls, so a field
                    ' control with no child controls is not tinted.
                    For Each uiChild2 In uiChild.Controls
                        Select Case iFieldCalculationType
                            Case 0
                                ' Nothing for a Color is Color.Empty, so passing Color.Empty
                                ' leaves that category untouched.
                                If ColorFormula <> Nothing Then
                                    uiChild.BackColor = ColorFormula
                                End If
                            Case 1
                                If ColorResult <> Nothing Then
                                    uiChild.BackColor = ColorResult
                                End If
                            Case -1
                        End Select
                        If uiChild.HasChildren Then
                            ' This recursion inside the loop, together with the one after it,
                            ' visits a field control's subtree more than once. Setting the same
                            ' BackColor again changes nothing.
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, uiChild, ColorFormula, ColorResult)
                        End If
                    Next

                End If

                ' Controls that are not fields are still searched for nested field controls.
                If uiChild.HasChildren Then
                    AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, uiChild, ColorFormula, ColorResult)
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Classifies a contact field for colouring by scanning every formula row in table order, not
    ''' OrderID. The result is 1 when an active row's Formula contains ".NAME", and 0 when an active
    ''' row's ResultField contains "[NAME]". It is -9 or -8 for the same matches found only in
    ''' inactive rows, and -1 when nothing matched, the field is unknown, or an exception occurred.
    ''' </summary>
    Public Shared Function GetContactFieldCalculationType( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal sFieldName As String) As Integer
        Try
            Dim mef As ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(sFieldName, HostFramework)
            If Not mef Is Nothing Then
                Dim iResult As Integer = -1 ' No results and No Formula
                Dim cRow As DataRow
                ' Later rows overwrite earlier ones. With an active row whose formula reads Total
                ' followed by an active row whose result is Total, the answer is 0. In the
                ' opposite order it is 1.
                For Each cRow In oDSMathFunctions.Tables(0).Rows
                    If System.Convert.ToBoolean(cRow.Item("Active")) Then
                        ' In VB, comparing a string with Nothing is also true for an empty string,
                        ' so an empty alias is treated as having no alias.
                        If mef.Alias = Nothing Then
                            ' This is a plain substring test without the closing "]" that
                            ' Calculate requires. ".TOTAL" also matches "[CONTACT.TOTAL DUE]", so
                            ' a field can be coloured even though Calculate would not react to it.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.ColumnName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If

                            ' Within one row the ResultField checks come after the Formula checks,
                            ' so a field that is both read and written by the same row ends as 0.
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                        Else

                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.Alias.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.ColumnName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.Alias.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                        End If
                    Else
                        ' Inactive rows only mark a field that has no mark yet, and only by
                        ' display name. A later active match still replaces -9 or -8.
                        If iResult = -1 Then
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = -9 ' Pattern of field in Formula
                            End If

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = -8
                            End If

                        End If
                    End If

                Next
                Return iResult

            End If
        Catch ex As Exception
        End Try
        ' Reached when the descriptor is not found or any exception was swallowed.
        Return -1

    End Function


    ''' <summary>
    ''' Company version of the field classification, with the same codes and row-order precedence,
    ''' using the company field lookup.
    ''' </summary>
    Public Shared Function GetCompanyFieldCalculationType( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal sFieldName As String) As Integer
        Try
            Dim mef As CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(sFieldName, HostFramework)
            If Not mef Is Nothing Then
                Dim iResult As Integer = -1 ' No results and No Formula
                Dim cRow As DataRow
                ' Rows are taken in table order, and the last matching active row decides.
                For Each cRow In oDSMathFunctions.Tables(0).Rows
                    If System.Convert.ToBoolean(cRow.Item("Active")) Then
                        ' A missing or empty alias limits matching to display and column names.
                        If mef.Alias = Nothing Then
                            ' Matches ".NAME" anywhere in the upper-cased formula, so a shorter
                            ' name can match inside a longer one.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.ColumnName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If

                            ' A result-field match on the same row overrides a formula match from
                            ' that row.
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                        Else

                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.Alias.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.ColumnName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.Alias.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                        End If
                    Else
                        ' Inactive rows contribute -9 or -8 only while the field is still
                        ' unmarked.
                        If iResult = -1 Then
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = -9 ' Pattern of field in Formula
                            End If

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = -8
                            End If

                        End If
                    End If

                Next
                Return iResult

            End If
        Catch ex As Exception
        End Try
        ' An unknown field or any error gives -1.
        Return -1

    End Function

    ''' <summary>
    ''' Group version of the field classification, using the group field lookup and the same codes.
    ''' </summary>
    Public Shared Function GetGroupFieldCalculationType( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal sFieldName As String) As Integer

        Try
            Dim mef As GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY(sFieldName, HostFramework)
            If Not mef Is Nothing Then
                Dim iResult As Integer = -1 ' No results and No Formula
                Dim cRow As DataRow
                ' The last active row that mentions the field sets the final code.
                For Each cRow In oDSMathFunctions.Tables(0).Rows
                    If System.Convert.ToBoolean(cRow.Item("Active")) Then

                        If mef.Alias = Nothing Then
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.ColumnName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If

                        Else

                            ' With an alias present, the alias, display name and column name are
                            ' all tried.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.Alias.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.ColumnName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If

                            ' ResultField must contain the exact bracketed name, so
                            ' "[Group.Total]" does not match "[TOTAL]".
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.Alias.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                        End If
                    Else
                        ' Inactive-row codes are set only when the field is still unmarked.
                        If iResult = -1 Then
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = -9 ' Pattern of field in Formula
                            End If

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = -8
                            End If

                        End If
                    End If

                Next
                Return iResult

            End If
        Catch ex As Exception
        End Try
        ' Failures and unknown fields give -1.
        Return -1

    End Function

    ''' <summary>
    ''' Opportunity version of the field classification, using the mutable opportunity field lookup,
    ''' which takes the framework first and the name second.
    ''' </summary>
    Public Shared Function GetOpportunityFieldCalculationType( _
    ByVal HostApplication As Object, _
    ByVal HostFramework As ActFramework, _
    ByVal oDSMathFunctions As DataSet, _
    ByVal sFieldName As String) As Integer

        Try
            Dim mef As MutableEntityFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldName)
            If Not mef Is Nothing Then
                Dim iResult As Integer = -1 ' No results and No Formula
                Dim cRow As DataRow
                ' The rows are scanned in table order, and later active matches overwrite earlier
                ' ones.
                For Each cRow In oDSMathFunctions.Tables(0).Rows
                    If System.Convert.ToBoolean(cRow.Item("Active")) Then
                        If mef.Alias = Nothing Then
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.ColumnName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                        Else

                            ' An aliased opportunity field is matched by alias, display name or
                            ' column name.
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.Alias.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.ColumnName.ToUpper.Trim) <> -1 Then
                                iResult = 1 ' Pattern of field in Formula
                            End If

                            ' A bracketed ResultField match sets 0 and outranks a formula match
                            ' from the same row.
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.Alias.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iResult = 0
                            End If
                        End If
                    Else
                        ' Inactive rows only mark an unmarked field, by display name.
                        If iResult = -1 Then
                            If cRow.Item("Formula").ToString.ToUpper.IndexOf("." & mef.DisplayName.ToUpper.Trim) <> -1 Then
                                iResult = -9 ' Pattern of field in Formula
                            End If

                            If cRow.Item("ResultField").ToString.ToUpper.IndexOf("[" & mef.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iResult = -8
                            End If

                        End If
                    End If

                Next
                Return iResult

            End If
        Catch ex As Exception
        End Try
        ' Unknown fields and swallowed exceptions give -1.
        Return -1

    End Function
#End Region

End Class
