' Evaluates formula rows from the first table of a DataSet against a contact, company, group or
' opportunity record, and stores each result in a field of that record. CalculateOnNavigation runs
' every active row when a record is shown, and Calculate runs only the rows whose formula mentions
' a field that has just changed. Both turn each bracketed TABLE.FIELD token into VB literal text
' taken from the record, pass the finished expression to GetResults to be compiled and run, and
' give the result to the matching Update method. The Update methods convert the result to the
' target field's type, set it when it differs, and save through the host application's current
' record. ColorizeFields, AddBackgroundColor and the four Get...FieldCalculationType functions
' read the same rows to colour detail-view controls whose fields are formula inputs or results.
' Every member is Shared and the class keeps no state between calls, so the DataSet, framework and
' host application arrive as arguments each time.
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.Database
Imports System.ComponentModel
Imports System.Windows.Forms
Public Class Math

    ''' <summary>
    ''' Runs when a contact record is shown. Rows are taken in ascending OrderID order, and only
    ''' rows with both ActiveFormOpen and Active true are considered. Each such row that is not
    ''' overridden is evaluated in turn. If a row's evaluation throws, a message box is shown and the
    ''' loop moves on to the next row. Returns the last result evaluated while bError stayed True,
    ''' otherwise Nothing.
    ''' </summary>
    Public Shared Function CalculateOnNavigation(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal CurrentContact As Contacts.Contact) As Object
        ' One handler wraps the whole pass, so a throw that no inner Try catches abandons every
        ' row that has not yet run. Writes already saved by earlier rows stay in place.
        Try
            Dim isActive() As DataRow
            Dim ds As DataSet
            Dim bRowChanged As Boolean = False
            ds = New DataSet
            ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' An empty filter selects every row, and the sort string orders them by OrderID so
            ' lower values run first.
            isActive = oDSMathFunctions.Tables(0).Select("", "OrderID")

            ' Rows are handled one at a time in the sorted order. When two rows target the same
            ' field, the row with the higher OrderID writes last, and its value is the one that
            ' remains.
            For i As Integer = 0 To isActive.Length - 1
                ' Every column read below comes from this row: ResultField, OverRideField and
                ' Formula, after the two flags.
                Dim row As DataRow = isActive(i)
                Dim bCanSet As Boolean = False

                ' row.Item returns an Object, so these tests are late-bound. A DBNull in
                ' ActiveFormOpen or Active has no = operator with Boolean and throws, which sends
                ' the pass to the outer handler.
                If row.Item("ActiveFormOpen") = True Then bCanSet = True
                ' Both flags must be True here. A row with Active True and ActiveFormOpen False is
                ' still run by Calculate, which looks only at Active.
                If row.Item("Active") = True And bCanSet = True Then

                    Dim OverRideField As ContactFieldDescriptor = Nothing
                    Dim sResultField As String = row.Item("ResultField").ToString
                    ' Takes the text between the first "[" and the first "]", so "[Contact.Total]"
                    ' gives "Contact.Total". An empty value, or one with no "]" after its "[",
                    ' gives a negative length. Substring then throws, and the outer handler logs
                    ' the error and ends the whole pass.
                    sResultField = sResultField.Substring(sResultField.IndexOf("[") + 1, sResultField.IndexOf("]") - sResultField.IndexOf("[") - 1)
                    ' This descriptor is the field that UpdateContact writes the result into.
                    OverRideField = Classes.Contacts.GetContactFieldDescriptorByANY(sResultField, HostFramework)

                    Dim bOVerRideVal As Boolean = False
                    ' ToString on a DBNull column gives an empty string, so a row without an
                    ' override field reaches the Substring below with "". Substring throws, and
                    ' the empty Catch leaves the tail empty.
                    Dim sOverRideField As String = row.Item("OverRideField").ToString
                    ' The tail stays empty when the override text cannot be cut, and the
                    ' descriptor lookup below is then made with empty text.
                    Dim sOVerRideFieldTail As String = String.Empty
                    ' This Try covers only the cut of the override text. The lookup and the CBool
                    ' conversion below run outside it.
                    Try
                        If Not sOverRideField Is Nothing Then
                            ' Example: "[Contact.Hold]" gives the tail "Contact.Hold", and that
                            ' whole text, prefix included, is what the lookup receives.
                            sOVerRideFieldTail = sOverRideField.Substring(sOverRideField.IndexOf("[") + 1, sOverRideField.IndexOf("]") - sOverRideField.IndexOf("[") - 1)
                        End If
                    Catch ex As Exception
                    End Try
                    Dim fd2 As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sOVerRideFieldTail, HostFramework)
                    ' CBool accepts Boolean values and numeric or True/False text. Any other
                    ' stored text throws here, and the outer handler ends the whole pass, not just
                    ' this row.
                    If Not fd2 Is Nothing Then
                        ' A true override value on the record skips this row and leaves the stored
                        ' result as it is. CBool of Nothing is False, so an empty override field
                        ' never blocks the formula.
                        bOVerRideVal = CBool(fd2.GetValue(CurrentContact))
                    End If

                    If bOVerRideVal = False Then

                        ' The formula is upper-cased before substitution, so table prefixes
                        ' compare in upper case and any quoted literal written in the formula
                        ' becomes upper case too. Values substituted afterwards keep their own
                        ' case.
                        Dim sWork As String = row.Item("Formula").ToUpper
                        ' bError starts True and is set False whenever a token cannot be resolved.
                        ' The result is written back only while it is still True.
                        Dim bError As Boolean = True

                        Dim cntBkt As Integer = 0

                        ' Each pass handles the first "[" still present and replaces every copy of
                        ' that token, so the loop runs once per distinct token. "[CONTACT.A] +
                        ' [CONTACT.B] * [CONTACT.A]" takes two passes, A then B. Both brackets are
                        ' found from the start of the text, so the first "]" has to come after the
                        ' first "[".
                        While sWork.IndexOf("[") <> -1
                            ' NewValue is reset for each token, so text built for one token never
                            ' carries over to the next.
                            Dim NewValue As String = String.Empty
                            Dim objNewValue As Object = Nothing
                            Dim FieldName As String = String.Empty

                            ' This Try only reads the token text. The table and field parts are
                            ' cut from fresh copies of the same text further down.
                            Try
                                ' Worked example for the token "[CONTACT.TOTAL]": FieldName
                                ' becomes "TOTAL" (the text after the first "."), TName becomes
                                ' "CONTACT" (the text before the last "."), and ofname keeps
                                ' "CONTACT.TOTAL" for the Replace. With three parts the split
                                ' differs: "A.B.C" gives FieldName "B.C" and TName "A.B".
                                FieldName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                            Catch ex As Exception
                                ' A failure here shows a box but does not stop the row. FieldName
                                ' keeps its empty start value, and the following steps run with
                                ' it.
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & Chr(13) & Chr(13) & sWork, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Try
                                ' With no "." IndexOf returns -1, and Substring(0) keeps the whole
                                ' token as the field name.
                                FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)
                            Catch ex As Exception
                                ' When FieldName is empty this step cannot fail: IndexOf gives -1,
                                ' and Substring(0) returns the empty text again.
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_002: " & ex.Message & Chr(13) & Chr(13) & FieldName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try


                            ' TName is cut from the token text on its own, independently of
                            ' FieldName, and it alone decides which Case below handles the token.
                            Dim TName As String = String.Empty
                            ' The outer Try reads the token and the inner one cuts the table part,
                            ' so the two kinds of failure raise separate boxes.
                            Try
                                TName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                Try
                                    ' A token with no "." makes LastIndexOf return -1, and
                                    ' Substring throws. The message is shown and TName keeps the
                                    ' full token text, which matches only if it equals the table
                                    ' name itself.
                                    TName = TName.Substring(0, TName.LastIndexOf("."))
                                Catch ex As Exception
                                    System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & Chr(13) & Chr(13) & TName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                ' Only a failure of the first Substring reaches this outer box. A
                                ' failure of the inner cut is caught and reported inside.
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & Chr(13) & Chr(13) & TName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim ofname As String = String.Empty
                            Try
                                ' ofname is the exact token text, so Replace removes every copy of
                                ' this token in one pass.
                                ofname = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                            Catch ex As Exception
                                ' If ofname cannot be read it stays empty, and the Replace below
                                ' then searches for "[]" instead of the token.
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & Chr(13) & Chr(13) & ofname, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            ' Only tokens whose prefix equals the contact table name are read from
                            ' the record. Any other token is replaced by an empty string and
                            ' clears bError, so the expression still runs but nothing is written.
                            Select Case TName.ToUpper
                                ' TName is compared in upper case, and the formula was upper-cased
                                ' first. The Case therefore matches when TName equals the value
                                ' GetTableName returns for the contact table.
                                Case Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Contact)
                                    Dim fieldDescriptor As ContactFieldDescriptor = Nothing

                                    fieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)

                                    If Not fieldDescriptor Is Nothing Then

                                        ' The test is Is Nothing, so a text field holding an empty
                                        ' string takes this branch. It becomes the two-character
                                        ' literal "", which keeps bError True.
                                        If Not fieldDescriptor.GetValue(CurrentContact) Is Nothing Then
                                            ' Date and time values go in as bare ToString text in
                                            ' the current culture's format, so the formula must
                                            ' supply any "#" delimiters itself. Every other type
                                            ' becomes a quoted VB string literal: a stored 12.5 is
                                            ' inserted as "12.5" including the quote marks.
                                            If fieldDescriptor.ACTFieldType = FieldDataType.Date Or fieldDescriptor.ACTFieldType = FieldDataType.DateTime Or fieldDescriptor.ACTFieldType = FieldDataType.[Time] Then
                                                NewValue = fieldDescriptor.GetValue(CurrentContact).ToString
                                            Else
                                                NewValue = VbStringLiteral(fieldDescriptor.GetValue(CurrentContact).ToString)
                                            End If
                                        Else
                                            ' A null stored value gets a type default. Date-like
                                            ' fields get a bare "12:00:00 PM", numeric and
                                            ' Calculated fields get "0", and anything else gets an
                                            ' empty string literal made of two quote marks.
                                            Select Case fieldDescriptor.ACTFieldType
                                                ' TimeInterval appears in this null list but not in
                                                ' the date test above. A non-null TimeInterval value
                                                ' therefore goes through VbStringLiteral and is
                                                ' inserted quoted.
                                                Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                                                    NewValue = "12:00:00 PM"
                                                ' Calculated likewise appears only here. A non-null
                                                ' Calculated value is quoted like text, while a null
                                                ' one becomes the bare number 0.
                                                Case FieldDataType.Decimal2, FieldDataType.Double2, FieldDataType.Integer2, FieldDataType.Calculated
                                                    NewValue = "0"
                                                Case Else
                                                    NewValue = """"""
                                            End Select
                                        End If

                                        ' In VB, comparing a String with Nothing is also true for
                                        ' an empty string. An empty substitution becomes "0" but
                                        ' still clears bError, so the expression is evaluated
                                        ' without writing the result.
                                        If NewValue = Nothing Or NewValue = String.Empty Then
                                            NewValue = "0"
                                            bError = False
                                        End If
                                    Else
                                        ' A field name that resolves to no descriptor clears
                                        ' bError, and the token is then replaced by an empty
                                        ' string.
                                        bError = False
                                    End If
                                    ' The substituted text goes into sWork unchanged, so a stored
                                    ' value that contains "[" and "]" is read as a further token
                                    ' on a later pass.
                                    sWork = sWork.Replace("[" & ofname & "]", NewValue)

                                ' Every prefix other than the contact table name lands here. That
                                ' includes tables starting with CUST_CONTACTTABLE, which Calculate
                                ' reads but this pass does not.
                                Case Else
                                    ' NewValue is still empty in this branch, so the token simply
                                    ' disappears: "[OTHER.X] + 1" is evaluated as " + 1".
                                    bError = False
                                    sWork = sWork.Replace("[" & ofname & "]", NewValue)
                            End Select
                        End While

                        ' GetResults runs before bError is tested. Any exception from evaluating a
                        ' row with an unresolved token still produces the Error in formula box,
                        ' although nothing would be written.
                        Try
                            Dim objResults As Object = Nothing
                            ' Every "##" is collapsed into one "#" just before evaluation. This
                            ' also changes any "##" inside quoted text.
                            sWork = sWork.Replace("##", "#")
                            ' There is no changed value on navigation, so Nothing is passed for
                            ' NewValue.
                            objResults = GetResults(HostApplication, HostFramework, row, sWork, Nothing)
                            ' The write needs every token resolved and a non-null result. The
                            ' result is kept while bError is True even when UpdateContact
                            ' declined to store it, for example for a Calculated field.
                            If bError = True Then
                                ' bError, True on this path, goes in as isTxtExpressionGood, so
                                ' UpdateContact takes its writing branch for every type it
                                ' handles.
                                If Not objResults Is Nothing Then UpdateContact(HostApplication, HostFramework, CurrentContact, OverRideField, row, objResults, bError)
                            Else
                                ' Continue For skips the assignment below, so a row with an
                                ' unresolved token leaves the return value as an earlier row set
                                ' it.
                                Continue For
                            End If
                            ' Assigning to the function name sets the return value without leaving
                            ' the loop, so later rows replace it. If rows with OrderID 1 and 2
                            ' both resolve, the call returns row 2's result.
                            CalculateOnNavigation = objResults

                        Catch ex As Exception
                            ' Evaluation and write-back errors are shown to the user, and the loop
                            ' carries on with the next row.
                            System.Windows.Forms.MessageBox.Show("Error in formula." & Chr(13) & Chr(13) & "Formula   :    " & row.Item("Formula").ToString & Chr(13) & Chr(13) & "Expression:    " & sWork, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End If
            Next
        Catch ex As Exception
            ' Anything thrown outside the per-step handlers, such as a malformed ResultField or a
            ' failed override lookup, is logged and ends the pass without a message.
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions:CurrentContact")
        End Try
    End Function

    ''' <summary>
    ''' Company counterpart of the contact navigation overload, with the same row selection, token
    ''' parsing and write-back rules. Tokens resolve only against the company table, and results go
    ''' through UpdateCompany.
    ''' </summary>
    Public Shared Function CalculateOnNavigation(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal CurrentCompany As Companies.Company) As Object
        ' The company pass has its own outer handler and its own tag in the error log, kept apart
        ' from the contact pass.
        Try


            Dim isActive() As DataRow
            Dim ds As DataSet
            Dim bRowChanged As Boolean = False
            ds = New DataSet
            ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            isActive = oDSMathFunctions.Tables(0).Select("", "OrderID")

            ' A row whose formula fails only shows a message, and the loop goes on. A row whose
            ' ResultField cannot be cut throws to the outer handler and ends the pass.
            For i As Integer = 0 To isActive.Length - 1
                Dim row As DataRow = isActive(i)
                Dim bCanSet As Boolean = False

                ' ActiveFormOpen gates only the navigation passes. The company Calculate checks
                ' Active alone.
                If row.Item("ActiveFormOpen") = True Then bCanSet = True
                If row.Item("Active") = True And bCanSet = True Then

                    Dim OverRideField As CompanyFieldDescriptor = Nothing
                    Dim sResultField As String = row.Item("ResultField").ToString
                    ' Same precondition as the contact overload: an empty ResultField, or one with
                    ' no "]" after its "[", throws and ends the pass through the logging handler.
                    sResultField = sResultField.Substring(sResultField.IndexOf("[") + 1, sResultField.IndexOf("]") - sResultField.IndexOf("[") - 1)
                    ' If the company lookup finds no field for ResultField, OverRideField is
                    ' Nothing. The formula still runs, UpdateCompany returns False without
                    ' writing, and the result is still returned.
                    OverRideField = Classes.Companies.GetCompanyFieldDescriptorByANY(sResultField, HostFramework)

                    Dim bOVerRideVal As Boolean = False
                    Dim sOverRideField As String = row.Item("OverRideField").ToString
                    Dim sOVerRideFieldTail As String = String.Empty
                    Try
                        If Not sOverRideField Is Nothing Then
                            sOVerRideFieldTail = sOverRideField.Substring(sOverRideField.IndexOf("[") + 1, sOverRideField.IndexOf("]") - sOverRideField.IndexOf("[") - 1)
                        End If
                    Catch ex As Exception
                    End Try
                    ' The override flag is looked up with the company helper, so it has to be a
                    ' company field for the row to be skippable.
                    Dim fd2 As Act.Framework.Companies.CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(sOVerRideFieldTail, HostFramework)
                    If Not fd2 Is Nothing Then
                        ' A true override value skips the row, and CBool of Nothing is False.
                        bOVerRideVal = CBool(fd2.GetValue(CurrentCompany))
                    End If

                    If bOVerRideVal = False Then

                        ' Upper-cased as in the contact overload, so table prefixes compare in
                        ' upper case.
                        Dim sWork As String = row.Item("Formula").ToUpper
                        ' bError is declared per row, so an unresolved token in one formula does
                        ' not keep the next row from writing.
                        Dim bError As Boolean = True

                        Dim cntBkt As Integer = 0

                        ' Ends only when every "[" has been replaced, so each "[" needs a "]"
                        ' after it.
                        While sWork.IndexOf("[") <> -1
                            Dim NewValue As String = String.Empty
                            Dim objNewValue As Object = Nothing
                            Dim FieldName As String = String.Empty
                            Try
                                FieldName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                            Catch ex As Exception
                                ' The box shows the whole working expression, so the text that
                                ' could not be cut is visible to the user.
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & Chr(13) & Chr(13) & sWork, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Try
                                FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_002: " & ex.Message & Chr(13) & Chr(13) & FieldName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try


                            Dim TName As String = String.Empty
                            Try
                                TName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                Try
                                    TName = TName.Substring(0, TName.LastIndexOf("."))
                                Catch ex As Exception
                                    System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & Chr(13) & Chr(13) & TName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                ' This outer box appears only when the first cut of the token
                                ' fails. The FieldName and ofname cuts use the same positions and
                                ' fail for the same token.
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & Chr(13) & Chr(13) & TName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim ofname As String = String.Empty
                            Try
                                ofname = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & Chr(13) & Chr(13) & ofname, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Select Case TName.ToUpper
                                ' Only tokens prefixed with the company table name are read. Any
                                ' other token is blanked and blocks the write.
                                Case Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Company)
                                    Dim fieldDescriptor As CompanyFieldDescriptor = Nothing

                                    ' Values are read from CurrentCompany, the record passed in,
                                    ' although UpdateCompany later saves the application's current
                                    ' company.
                                    fieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(FieldName, HostFramework)

                                    If Not fieldDescriptor Is Nothing Then

                                        ' GetValue is called once for this null test and again to
                                        ' build the text, so the field is read twice per token.
                                        If Not fieldDescriptor.GetValue(CurrentCompany) Is Nothing Then
                                            If fieldDescriptor.ACTFieldType = FieldDataType.Date Or fieldDescriptor.ACTFieldType = FieldDataType.DateTime Or fieldDescriptor.ACTFieldType = FieldDataType.[Time] Then
                                                ' The formula supplies its own "#" marks around a
                                                ' date token, so a token written as #[...]# holding
                                                ' 3:30:00 PM becomes #3:30:00 PM#.
                                                NewValue = fieldDescriptor.GetValue(CurrentCompany).ToString
                                            Else
                                                ' Numbers take this path too, so a stored 12.5 in
                                                ' "[...] * 2" gives "12.5" * 2, with the quote marks
                                                ' kept.
                                                NewValue = VbStringLiteral(fieldDescriptor.GetValue(CurrentCompany).ToString)
                                            End If
                                        Else
                                            ' The null defaults follow the company field's own
                                            ' type, not the type of the row's target.
                                            Select Case fieldDescriptor.ACTFieldType
                                                Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                                                    ' The noon default goes in without "#", so it forms
                                                    ' a time literal only when the formula wraps the
                                                    ' token in "#" itself.
                                                    NewValue = "12:00:00 PM"
                                                Case FieldDataType.Decimal2, FieldDataType.Double2, FieldDataType.Integer2, FieldDataType.Calculated
                                                    ' Zero keeps arithmetic valid over an empty numeric
                                                    ' field: a token in "[...] + 5" with no value gives
                                                    ' "0 + 5".
                                                    NewValue = "0"
                                                Case Else
                                                    ' An empty text field becomes an empty literal, so
                                                    ' string joins in the formula still have an operand.
                                                    NewValue = """"""
                                            End Select
                                        End If

                                        ' Every default above and every quoted literal is
                                        ' non-empty. This test can therefore fire only when the
                                        ' bare date branch gives empty text.
                                        If NewValue = Nothing Or NewValue = String.Empty Then
                                            NewValue = "0"
                                            bError = False
                                        End If
                                    Else
                                        bError = False
                                    End If
                                    ' The company value, or its default, replaces every copy of
                                    ' the token at once.
                                    sWork = sWork.Replace("[" & ofname & "]", NewValue)
                                ' Case Else also takes tables starting with CUST_COMPANYTABLE,
                                ' which only the company Calculate reads.
                                Case Else
                                    bError = False
                                    ' NewValue is still empty, so a token from any other table
                                    ' vanishes from the company expression while bError blocks the
                                    ' write.
                                    sWork = sWork.Replace("[" & ofname & "]", NewValue)
                            End Select
                        End While

                        Try
                            Dim objResults As Object = Nothing
                            ' Every "##" becomes "#" before evaluation, including inside quoted
                            ' text.
                            sWork = sWork.Replace("##", "#")
                            objResults = GetResults(HostApplication, HostFramework, row, sWork, Nothing)
                            If bError = True Then
                                ' The write needs every token resolved and a non-null result.
                                If Not objResults Is Nothing Then UpdateCompany(HostApplication, HostFramework, CurrentCompany, OverRideField, row, objResults, bError)
                            Else
                                ' For a row with an unresolved token, neither UpdateCompany nor
                                ' the return value is touched.
                                Continue For
                            End If
                            ' The value the caller receives is the result of the last company row
                            ' that got this far.
                            CalculateOnNavigation = objResults

                        Catch ex As Exception
                            ' This box uses its own caption and shows both the stored formula and
                            ' the substituted expression, unlike the per-token boxes above.
                            System.Windows.Forms.MessageBox.Show("Error in formula." & Chr(13) & Chr(13) & "Formula   :    " & row.Item("Formula").ToString & Chr(13) & Chr(13) & "Expression:    " & sWork, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End If
            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions:Compamy")
        End Try
    End Function

    ''' <summary>
    ''' Group counterpart of the contact navigation overload, with the same row selection, token
    ''' parsing and write-back rules. Tokens resolve only against the group table, and results go
    ''' through UpdateGroup.
    ''' </summary>
    Public Shared Function CalculateOnNavigation(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal CurrentGroup As Groups.Group) As Object
        ' The group pass repeats the contact pass step for step, reading and writing group fields
        ' through the group helpers.
        Try


            Dim isActive() As DataRow
            Dim ds As DataSet
            Dim bRowChanged As Boolean = False
            ds = New DataSet
            ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            ' Rows run lowest OrderID first, the same sort as in the other passes.
            isActive = oDSMathFunctions.Tables(0).Select("", "OrderID")

            ' Each group row either runs to the end, skips through Continue For, or shows a box
            ' and lets the loop continue.
            For i As Integer = 0 To isActive.Length - 1
                Dim row As DataRow = isActive(i)
                Dim bCanSet As Boolean = False

                ' A DBNull in either flag throws in this late-bound test and ends the group pass.
                If row.Item("ActiveFormOpen") = True Then bCanSet = True
                If row.Item("Active") = True And bCanSet = True Then

                    Dim OverRideField As GroupFieldDescriptor = Nothing
                    Dim sResultField As String = row.Item("ResultField").ToString
                    ' Same bracket precondition on ResultField as in the contact overload.
                    sResultField = sResultField.Substring(sResultField.IndexOf("[") + 1, sResultField.IndexOf("]") - sResultField.IndexOf("[") - 1)
                    ' If no group field is found for ResultField, the target is Nothing and
                    ' UpdateGroup then declines to write.
                    OverRideField = Classes.Groups.GetGroupFieldDescriptorByANY(sResultField, HostFramework)

                    Dim bOVerRideVal As Boolean = False
                    Dim sOverRideField As String = row.Item("OverRideField").ToString
                    Dim sOVerRideFieldTail As String = String.Empty
                    Try
                        If Not sOverRideField Is Nothing Then
                            sOVerRideFieldTail = sOverRideField.Substring(sOverRideField.IndexOf("[") + 1, sOverRideField.IndexOf("]") - sOverRideField.IndexOf("[") - 1)
                        End If
                    Catch ex As Exception
                    End Try
                    ' The override field is resolved with the group helper and read from
                    ' CurrentGroup.
                    Dim fd2 As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(sOVerRideFieldTail, HostFramework)
                    If Not fd2 Is Nothing Then
                        ' A true override value skips the row, and CBool of Nothing is False.
                        bOVerRideVal = CBool(fd2.GetValue(CurrentGroup))
                    End If

                    If bOVerRideVal = False Then

                        ' Upper-casing before the cut means that FieldName, TName and ofname all
                        ' come out in upper case for every group token.
                        Dim sWork As String = row.Item("Formula").ToUpper
                        ' bError starts True for each group row, and only an unresolved or foreign
                        ' token clears it.
                        Dim bError As Boolean = True

                        Dim cntBkt As Integer = 0

                        ' Ends only when every "[" has been replaced, so each "[" needs a "]"
                        ' after it.
                        While sWork.IndexOf("[") <> -1
                            Dim NewValue As String = String.Empty
                            Dim objNewValue As Object = Nothing
                            Dim FieldName As String = String.Empty

                            Try
                                ' The token is the text between the first "[" and the first "]" of
                                ' the working expression.
                                FieldName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & Chr(13) & Chr(13) & sWork, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Try
                                ' FieldName keeps everything after the first ".", and that is the
                                ' part later given to the group helper.
                                FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_002: " & ex.Message & Chr(13) & Chr(13) & FieldName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try


                            Dim TName As String = String.Empty
                            Try
                                TName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                Try
                                    TName = TName.Substring(0, TName.LastIndexOf("."))
                                Catch ex As Exception
                                    System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & Chr(13) & Chr(13) & TName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & Chr(13) & Chr(13) & TName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim ofname As String = String.Empty
                            Try
                                ' ofname is the upper-case token text, the same case as sWork, so
                                ' the Replace below finds it.
                                ofname = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & Chr(13) & Chr(13) & ofname, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                            Select Case TName.ToUpper
                                ' Only tokens prefixed with the group table name are read. Any
                                ' other token is blanked and blocks the write.
                                Case Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Group)
                                    Dim fieldDescriptor As GroupFieldDescriptor = Nothing

                                    ' The group field is looked up by the part after the first
                                    ' ".", read from CurrentGroup below.
                                    fieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(FieldName, HostFramework)
                                    If Not fieldDescriptor Is Nothing Then


                                        ' The null test decides between the stored group value and
                                        ' a type default.
                                        If Not fieldDescriptor.GetValue(CurrentGroup) Is Nothing Then
                                            If fieldDescriptor.ACTFieldType = FieldDataType.Date Or fieldDescriptor.ACTFieldType = FieldDataType.DateTime Or fieldDescriptor.ACTFieldType = FieldDataType.[Time] Then
                                                NewValue = fieldDescriptor.GetValue(CurrentGroup).ToString
                                            Else
                                                ' Other non-null group values go in quoted, with any
                                                ' inner quote marks doubled.
                                                NewValue = VbStringLiteral(fieldDescriptor.GetValue(CurrentGroup).ToString)
                                            End If
                                        Else
                                            ' Null group values are replaced by a default chosen
                                            ' by the group field's own type.
                                            Select Case fieldDescriptor.ACTFieldType
                                                Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                                                    NewValue = "12:00:00 PM"
                                                Case FieldDataType.Decimal2, FieldDataType.Double2, FieldDataType.Integer2, FieldDataType.Calculated
                                                    NewValue = "0"
                                                Case Else
                                                    NewValue = """"""
                                            End Select
                                        End If

                                        If NewValue = Nothing Or NewValue = String.Empty Then
                                            NewValue = "0"
                                            bError = False
                                        End If
                                    Else
                                        bError = False
                                    End If
                                    ' The group value replaces every copy of the token at once.
                                    sWork = sWork.Replace("[" & ofname & "]", NewValue)

                                ' Case Else takes tables starting with CUST_GROUPTABLE as well,
                                ' which only the group Calculate reads.
                                Case Else
                                    bError = False
                                    sWork = sWork.Replace("[" & ofname & "]", NewValue)
                            End Select
                        End While

                        Try
                            Dim objResults As Object = Nothing
                            ' Doubled "#" is collapsed once, after every token has been replaced,
                            ' so a "##" formed where a substituted value meets a "#" in the
                            ' formula is collapsed too.
                            sWork = sWork.Replace("##", "#")
                            objResults = GetResults(HostApplication, HostFramework, row, sWork, Nothing)
                            If bError = True Then
                                ' The write needs every token resolved and a non-null result.
                                If Not objResults Is Nothing Then UpdateGroup(HostApplication, HostFramework, CurrentGroup, OverRideField, row, objResults, bError)
                            Else
                                Continue For
                            End If
                            ' A later group row that reaches this point replaces the value the
                            ' caller receives.
                            CalculateOnNavigation = objResults

                        Catch ex As Exception
                            ' The box shows the formula as stored, in its original case, next to
                            ' the upper-cased expression.
                            System.Windows.Forms.MessageBox.Show("Error in formula." & Chr(13) & Chr(13) & "Formula   :    " & row.Item("Formula").ToString & Chr(13) & Chr(13) & "Expression:    " & sWork, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End If
            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions:Group")
        End Try
    End Function
    ''' <summary>
    ''' Opportunity counterpart of the contact navigation overload, with the same row selection,
    ''' token parsing and write-back rules. Results go through UpdateOpportunity.
    ''' </summary>
    Public Shared Function CalculateOnNavigation(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal CurrentOpportunity As Opportunities.Opportunity) As Object
        ' The opportunity pass uses MutableEntityFieldDescriptor throughout and follows the same
        ' flow as the contact pass.
        Try


            Dim isActive() As DataRow
            Dim ds As DataSet
            Dim bRowChanged As Boolean = False
            ds = New DataSet
            ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

            isActive = oDSMathFunctions.Tables(0).Select("", "OrderID")

            For i As Integer = 0 To isActive.Length - 1
                Dim row As DataRow = isActive(i)
                Dim bCanSet As Boolean = False

                ' ActiveFormOpen is required here, unlike the opportunity Calculate, which checks
                ' Active only.
                If row.Item("ActiveFormOpen") = True Then bCanSet = True
                If row.Item("Active") = True And bCanSet = True Then
                    ' The target is held as a mutable-entity descriptor, the type that
                    ' UpdateOpportunity takes.
                    Dim OverRideField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                    Dim sResultField As String = row.Item("ResultField").ToString
                    ' A malformed opportunity ResultField throws here and ends the whole pass
                    ' through the outer handler.
                    sResultField = sResultField.Substring(sResultField.IndexOf("[") + 1, sResultField.IndexOf("]") - sResultField.IndexOf("[") - 1)

                    ' The opportunity lookup takes the framework first and the field name second,
                    ' the reverse of the contact, company and group helpers.
                    OverRideField = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sResultField)
                    Dim bOVerRideVal As Boolean = False
                    Dim sOverRideField As String = row.Item("OverRideField").ToString
                    Dim sOVerRideFieldTail As String = String.Empty
                    Try
                        If Not sOverRideField Is Nothing Then
                            sOVerRideFieldTail = sOverRideField.Substring(sOverRideField.IndexOf("[") + 1, sOverRideField.IndexOf("]") - sOverRideField.IndexOf("[") - 1)
                        End If
                    Catch ex As Exception
                    End Try
                    Dim fd2 As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sOVerRideFieldTail)

                    If Not fd2 Is Nothing Then
                        ' A true override value skips the row, and CBool of Nothing is False.
                        bOVerRideVal = CBool(fd2.GetValue(CurrentOpportunity))
                    End If

                    If bOVerRideVal = False Then

                        Dim sWork As String = row.Item("Formula").ToUpper
                        Dim bError As Boolean = True

                        Dim cntBkt As Integer = 0

                        ' Ends only when every "[" has been replaced, so each "[" needs a "]"
                        ' after it.
                        While sWork.IndexOf("[") <> -1
                            Dim NewValue As String = String.Empty
                            Dim objNewValue As Object = Nothing
                            Dim FieldName As String = String.Empty
                            Try
                                FieldName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_001: " & ex.Message & Chr(13) & Chr(13) & sWork, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Try
                                FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_002: " & ex.Message & Chr(13) & Chr(13) & FieldName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try


                            Dim TName As String = String.Empty
                            Try
                                TName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                Try
                                    TName = TName.Substring(0, TName.LastIndexOf("."))
                                Catch ex As Exception
                                    System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & Chr(13) & Chr(13) & TName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Try
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_003: " & ex.Message & Chr(13) & Chr(13) & TName, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Dim ofname As String = String.Empty
                            Try
                                ofname = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                            Catch ex As Exception
                                System.Windows.Forms.MessageBox.Show("An error occurred calculating this math function_004: " & ex.Message & Chr(13) & Chr(13) & ofname, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                            Select Case TName.ToUpper
                                ' Only tokens prefixed with the opportunity table name are read.
                                ' Any other token is blanked and blocks the write.
                                Case Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Opportunity)
                                    Dim fieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing

                                    ' Opportunity fields are resolved by the field part only, and
                                    ' GetValue reads them from CurrentOpportunity.
                                    fieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)
                                    If Not fieldDescriptor Is Nothing Then


                                        ' A null opportunity value falls to the type defaults
                                        ' below. A non-null one is inserted bare for the three
                                        ' date types, or quoted otherwise.
                                        If Not fieldDescriptor.GetValue(CurrentOpportunity) Is Nothing Then
                                            If fieldDescriptor.ACTFieldType = FieldDataType.Date Or fieldDescriptor.ACTFieldType = FieldDataType.DateTime Or fieldDescriptor.ACTFieldType = FieldDataType.[Time] Then
                                                NewValue = fieldDescriptor.GetValue(CurrentOpportunity).ToString
                                            Else
                                                ' A non-null TimeInterval or Logical opportunity
                                                ' value is quoted here, because neither is in the
                                                ' date test.
                                                NewValue = VbStringLiteral(fieldDescriptor.GetValue(CurrentOpportunity).ToString)
                                            End If
                                        Else
                                            ' Logical is not listed here, so a null Logical
                                            ' opportunity field falls to the empty literal. The
                                            ' opportunity Calculate gives it False instead.
                                            Select Case fieldDescriptor.ACTFieldType
                                                Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                                                    NewValue = "12:00:00 PM"
                                                Case FieldDataType.Decimal2, FieldDataType.Double2, FieldDataType.Integer2, FieldDataType.Calculated
                                                    NewValue = "0"
                                                Case Else
                                                    NewValue = """"""
                                            End Select
                                        End If

                                        If NewValue = Nothing Or NewValue = String.Empty Then
                                            NewValue = "0"
                                            bError = False
                                        End If
                                    Else
                                        bError = False
                                    End If
                                    sWork = sWork.Replace("[" & ofname & "]", NewValue)

                                ' Case Else takes tables starting with CUST_OPPORTUNITYTABLE too.
                                ' Only the opportunity Calculate reads those.
                                Case Else
                                    bError = False
                                    sWork = sWork.Replace("[" & ofname & "]", NewValue)
                            End Select
                        End While

                        Try
                            Dim objResults As Object = Nothing
                            ' Doubled "#" is collapsed after every token is in, so the change also
                            ' reaches any "##" that came from stored text.
                            sWork = sWork.Replace("##", "#")
                            objResults = GetResults(HostApplication, HostFramework, row, sWork, Nothing)
                            If bError = True Then
                                ' The write needs every token resolved and a non-null result.
                                If Not objResults Is Nothing Then UpdateOpportunity(HostApplication, HostFramework, CurrentOpportunity, OverRideField, row, objResults, bError)
                            Else
                                Continue For
                            End If
                            ' The caller receives the result of the last opportunity row that
                            ' reached this point.
                            CalculateOnNavigation = objResults

                        Catch ex As Exception
                            System.Windows.Forms.MessageBox.Show("Error in formula." & Chr(13) & Chr(13) & "Formula   :    " & row.Item("Formula").ToString & Chr(13) & Chr(13) & "Expression:    " & sWork, "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End If
            Next

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "CalculateMathFunctions:Opportunity")
        End Try
    End Function

    ''' <summary>
    ''' Runs when FieldName on a contact changes to NewValue. Unlike the navigation overload, it
    ''' ignores ActiveFormOpen and considers only Active rows whose formula mentions the changed
    ''' field. Errors are rethrown to the caller rather than shown. The first qualifying row that is
    ''' evaluated ends the call.
    ''' </summary>
    Public Shared Function Calculate(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal FieldName As String, ByVal CurrentContact As Contacts.Contact, ByVal NewValue As Object) As Object
        ' Any exception inside the row loop ends the whole call. One malformed row therefore keeps
        ' later rows from running, even rows that do not mention the changed field.
        Try

            ' An unknown field name skips every row, and the method returns Nothing.
            Dim fd As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)
            If Not fd Is Nothing Then


                ' The three names are upper-cased once here, because every test below upper-cases
                ' the formula before searching it.
                Dim ColumnName As String = fd.ColumnName.ToUpper
                Dim DisplayName As String = fd.DisplayName.ToUpper
                Dim [Alias] As String = String.Empty

                If Not fd Is Nothing Then

                    ' Alias falls back to the column name when it is absent, so the alias test
                    ' below then repeats the column test in ".NAME]" form.
                    If Not fd.Alias Is Nothing Then
                        [Alias] = fd.Alias.ToUpper
                    Else
                        [Alias] = fd.ColumnName.ToUpper
                    End If

                End If

                Dim isActive() As DataRow
                Dim ds As DataSet
                ds = New DataSet
                ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                ' The first qualifying row returns, so only the lowest-OrderID active row that
                ' mentions the changed field and has no override is evaluated.
                isActive = oDSMathFunctions.Tables(0).Select("", "OrderID")

                For i As Integer = 0 To isActive.Length - 1
                    ' Each row is tested in turn. A DBNull Active value throws in the late-bound
                    ' test below and leaves the call.
                    Dim row As DataRow = isActive(i)
                    Dim bCanSet As Boolean = True

                    ' bCanSet is always True here, so Active alone decides.
                    If bCanSet = True AndAlso row.Item("Active") = True Then

                        Dim bOVerRideVal As Boolean = False
                        Dim sOverRideField As String = row.Item("OverRideField").ToString
                        Dim sOVerRideFieldTail As String = String.Empty
                        ' There is no Try around this Substring. A row with an empty or
                        ' bracket-less OverRideField throws here, and the exception goes to the
                        ' caller.
                        If Not sOverRideField Is Nothing Then
                            sOVerRideFieldTail = sOverRideField.Substring(sOverRideField.IndexOf("[") + 1, sOverRideField.IndexOf("]") - sOverRideField.IndexOf("[") - 1)
                        End If
                        ' The override is looked up for every active row before the formula is
                        ' tested for the changed field. Rows that would not match still need
                        ' readable override text.
                        Dim fd2 As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sOVerRideFieldTail, HostFramework)

                        If Not fd2 Is Nothing Then
                            ' CBool accepts Boolean values and numeric or True/False text. Other
                            ' stored text throws out of the call.
                            bOVerRideVal = CBool(fd2.GetValue(CurrentContact))
                        End If

                        ' An overridden row is passed over without its formula being read, and the
                        ' loop moves on to the next row.
                        If bOVerRideVal = False Then
                            ' The column name is matched anywhere in the formula, without
                            ' brackets, so it also matches inside a longer name: column "TOTAL"
                            ' matches "[CONTACT.SUBTOTAL]". Alias and display name must appear as
                            ' ".NAME]", that is, as the field part of a token.
                            If ((row.Item("Formula").ToString.ToUpper.IndexOf(ColumnName) <> -1) Or _
                            (row.Item("Formula").ToString.ToUpper.IndexOf("." & [Alias] & "]") <> -1) Or _
                            (row.Item("Formula").ToString.ToUpper.IndexOf("." & DisplayName & "]") <> -1)) Then

                                ' Unlike the navigation overload, the formula keeps its original
                                ' case here. TName is upper-cased only for the comparison, and
                                ' ofname is taken from the same text, so Replace still finds the
                                ' token.
                                Dim sWork As String = row.Item("Formula").ToString
                                ' bError is both the write gate and the return gate below: it
                                ' stays True only while every token resolves.
                                Dim bError As Boolean = True
                                Dim ResultsField As Contacts.ContactFieldDescriptor = Nothing
                                ' ResultField is cut only for rows whose formula mentions the
                                ' changed field, so a malformed ResultField on other rows never
                                ' matters here.
                                Dim sResultField As String = row.Item("ResultField").ToString
                                ' ResultField must resolve to a field. The type tests below read
                                ' ResultsField.ACTFieldType as soon as a token has a non-null
                                ' stored value.
                                sResultField = sResultField.Substring(sResultField.IndexOf("[") + 1, sResultField.IndexOf("]") - sResultField.IndexOf("[") - 1)
                                ' A formula whose tokens all hold null values never reads
                                ' ResultsField's type. It reaches UpdateContact, which returns
                                ' False for a missing target.
                                ResultsField = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sResultField, HostFramework)

                                Dim cntBkt As Integer = 0

                                ' The original case is kept, and Replace matches case exactly. The
                                ' same token written as [Contact.A] and [CONTACT.A] is therefore
                                ' replaced in two separate passes.
                                While sWork.IndexOf("[") <> -1
                                    ' sNewValue is reset per token and stays empty for any token
                                    ' outside the contact tables, so such a token vanishes from
                                    ' the expression.
                                    Dim sNewValue As String = String.Empty

                                    ' FieldName, the method's parameter, is reused from here on to
                                    ' hold the token's own field. The name of the changed field is
                                    ' used only before the loop.
                                    FieldName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)

                                    Dim TName As String = String.Empty
                                    TName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    ' Here TName is the text before the first ".", and a token
                                    ' without "." is kept whole. "A.B.C" gives TName "A" and
                                    ' FieldName "B.C".
                                    If TName.IndexOf(".") <> -1 Then TName = TName.Substring(0, TName.IndexOf("."))

                                    Dim ofname As String = String.Empty
                                    ofname = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    ' Custom contact tables whose name starts with
                                    ' CUST_CONTACTTABLE are accepted as well as the contact table
                                    ' itself.
                                    If TName.ToUpper = Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Contact) Or TName.ToString.ToUpper.StartsWith("CUST_CONTACTTABLE") Then

                                        Dim fieldDescriptor As Contacts.ContactFieldDescriptor = Nothing

                                        ' Tokens from custom contact tables are looked up with the
                                        ' same contact helper, so their field part must resolve
                                        ' through it to be read.
                                        fieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(FieldName, HostFramework)

                                        If Not fieldDescriptor Is Nothing Then

                                            ' The non-null branch chooses by the result field's
                                            ' type and the null branch by the token's own type, so
                                            ' one formula can mix the two rules.
                                            If Not fieldDescriptor.GetValue(CurrentContact) Is Nothing Then
                                                ' How the stored value is inserted depends on the
                                                ' type of the result field, not the source field.
                                                ' Numeric results take the stripped number, date
                                                ' results a "#...#" literal, and all others a quoted
                                                ' string.
                                                If ResultsField.ACTFieldType = FieldDataType.Decimal2 Or
                                               ResultsField.ACTFieldType = FieldDataType.Double2 Or
                                               ResultsField.ACTFieldType = FieldDataType.Integer2 Then
                                                    ' A date-like source feeding a numeric result goes
                                                    ' in as bare ToString text, without passing through
                                                    ' StripNonNumeric.
                                                    If fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.[Date] Or fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Or fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time Then
                                                        sNewValue = fieldDescriptor.GetValue(CurrentContact).ToString
                                                    Else
                                                        ' Here the stored text passes through
                                                        ' StripNonNumeric and is inserted without quote
                                                        ' marks, unlike the text branch further down.
                                                        sNewValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(fieldDescriptor.GetValue(CurrentContact).ToString)
                                                    End If
                                                    ' NewValue is normalised for the type of the result
                                                    ' field and handed to GetResults. In this overload
                                                    ' the token itself always receives the stored value
                                                    ' held in sNewValue.
                                                    If NewValue = Nothing Then NewValue = 0
                                                    ' NewValue is an Object, so the Nothing test above
                                                    ' is also true for "" and for the number 0. All
                                                    ' three end up as 0 before stripping.
                                                    If NewValue.ToString = String.Empty Then NewValue = "0"

                                                    NewValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                ElseIf ResultsField.ACTFieldType = FieldDataType.Date Or
                                                        ResultsField.ACTFieldType = FieldDataType.DateTime Or
                                                         ResultsField.ACTFieldType = FieldDataType.Time Or
                                                         ResultsField.ACTFieldType = FieldDataType.TimeInterval Then
                                                    ' A stored time whose text is 3:30:00 PM becomes
                                                    ' #3:30:00 PM#, and any "#" already in the text is
                                                    ' dropped first.
                                                    sNewValue = VbDateLiteral(fieldDescriptor.GetValue(CurrentContact).ToString)
                                                    ' When NewValue is set to "#12:00:00 PM#" here, the
                                                    ' next line wraps it again into "##12:00:00 PM##".
                                                    ' The "##" collapse before evaluation turns it back
                                                    ' into "#12:00:00 PM#".
                                                    If NewValue = Nothing Then NewValue = Chr(35) & "12:00:00 PM" & Chr(35)
                                                    ' An empty changed value also takes the delimited
                                                    ' noon default, which the next line wraps a second
                                                    ' time, as in the Nothing case.
                                                    If NewValue.ToString = String.Empty Then NewValue = Chr(35) & "12:00:00 PM" & Chr(35)

                                                    ' Example: a changed value of 3:30:00 PM becomes
                                                    ' #3:30:00 PM# here, and a value already written as
                                                    ' #3:30:00 PM# becomes ##3:30:00 PM##.
                                                    NewValue = Chr(35) & NewValue.ToString & Chr(35)
                                                Else
                                                    ' For other result types, a missing changed value
                                                    ' becomes two quote marks, and the wrap below makes
                                                    ' four: a VB literal holding one quote character.
                                                    If NewValue = Nothing Then NewValue = Chr(34) & Chr(34)
                                                    ' The stored text goes through VbStringLiteral, so
                                                    ' its inner quote marks are doubled and the literal
                                                    ' stays closed.
                                                    sNewValue = VbStringLiteral(fieldDescriptor.GetValue(CurrentContact).ToString)
                                                    NewValue = Chr(34) & NewValue.ToString & Chr(34)
                                                End If
                                            Else
                                                ' A null stored value gets a default. Date-like
                                                ' fields get "#12:00:00 PM#", numeric fields get "0"
                                                ' through the empty check below, and other fields
                                                ' get an empty string literal.
                                                Select Case fieldDescriptor.ACTFieldType
                                                    Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                                                        ' The date-like default here is already delimited,
                                                        ' unlike the navigation pass, which inserts it bare.
                                                        sNewValue = Chr(35) & "12:00:00 PM" & Chr(35)
                                                    Case FieldDataType.Decimal2, FieldDataType.Double2, FieldDataType.Integer2
                                                        If NewValue = Nothing Then NewValue = "0"
                                                        If NewValue.ToString = String.Empty Then NewValue = "0"
                                                        NewValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                    Case Else
                                                        ' A null text token becomes an empty literal, and a
                                                        ' missing changed value receives the same two quote
                                                        ' marks.
                                                        sNewValue = """"""
                                                        If NewValue = Nothing Then NewValue = """"""
                                                        NewValue = NewValue.ToString
                                                End Select
                                            End If

                                            ' An empty substitution becomes "0" here. Unlike the
                                            ' navigation overload, it does not clear bError.
                                            If sNewValue = Nothing Or sNewValue = String.Empty Then
                                                sNewValue = "0"
                                            End If
                                            ' Checked again after the type branches, this catches
                                            ' any branch that left NewValue empty. From here on
                                            ' NewValue is not Nothing while this token is handled.
                                            If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                NewValue = "0"
                                            End If
                                        Else
                                            ' A token field with no descriptor clears bError, and
                                            ' the token is replaced by an empty string.
                                            bError = False
                                        End If
                                        sWork = sWork.Replace("[" & ofname & "]", sNewValue)
                                    Else
                                        ' Company tokens get the same handling as the branch
                                        ' below: they are removed from the expression and bError
                                        ' is cleared.
                                        If TName.ToUpper = Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Company) Or TName.ToString.StartsWith("CUST_COMPANYTABLE") Then
                                            bError = False
                                            ' sNewValue is still empty here, so the company token
                                            ' is removed from the expression.
                                            sWork = sWork.Replace("[" & ofname & "]", sNewValue)
                                        Else
                                            ' A token from any table other than contact or company
                                            ' is blanked and stops the write.
                                            bError = False
                                            sWork = sWork.Replace("[" & ofname & "]", sNewValue)
                                        End If

                                    End If

                                End While

                                ' Everything after the token loop is rethrown unchanged, so
                                ' evaluation or conversion failures leave the method.
                                Try
                                    Dim objResults As Object = Nothing
                                    ' Example: the formula "#[CONTACT.DUE]#" with a date result
                                    ' field becomes "##3:30:00 PM##" after substitution, and this
                                    ' step turns it into "#3:30:00 PM#". Doubled hashes inside
                                    ' quoted text are collapsed as well.
                                    sWork = sWork.Replace("##", "#")
                                    NewValue = NewValue.ToString.Replace("##", "#")
                                    ' The row is passed along, but the expression text alone
                                    ' determines the evaluation.
                                    objResults = GetResults(HostApplication, HostFramework, row, sWork, NewValue)
                                    If bError = True Then
                                        ' The write needs every token resolved and a non-null
                                        ' result. While bError is True, the result is returned
                                        ' either way.
                                        If Not objResults Is Nothing Then UpdateContact(HostApplication, HostFramework, CurrentContact, ResultsField, row, objResults, bError)
                                    Else
                                        ' Return Nothing ends the whole call, so rows later in
                                        ' OrderID order are not tried, even if they would resolve.
                                        Return Nothing
                                    End If
                                    If bError = True Then
                                        ' Because the method returns right after the write, this
                                        ' overload evaluates and writes at most one row per call.
                                        Return objResults
                                    End If

                                    Return Nothing
                                Catch ex As Exception
                                    Throw ex
                                End Try
                            End If
                        End If
                    End If

                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
        ' Reached when the changed field has no descriptor or no active row qualifies.
        Return Nothing
    End Function

    ''' <summary>
    ''' Company counterpart of the contact Calculate. Tokens with no table prefix, or with the
    ''' prefix "TBL_COMPANY.", receive NewValue instead of the stored value. NewValue literals are
    ''' built with VbDateLiteral and VbStringLiteral.
    ''' </summary>
    Public Shared Function Calculate(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal FieldName As String, ByVal CurrentCompany As Companies.Company, ByVal NewValue As Object) As Object
        ' Unlike the contact overload, a token whose field part names the changed field receives
        ' the prepared NewValue text rather than the stored value.
        Try

            ' The changed field is resolved first. Its three upper-case names drive both the row
            ' filter and the choice of substitution further down.
            Dim fd As CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(FieldName, HostFramework)
            If Not fd Is Nothing Then
                Dim ColumnName As String = fd.ColumnName.ToUpper
                Dim DisplayName As String = fd.DisplayName.ToUpper
                Dim [Alias] As String = String.Empty

                If Not fd Is Nothing Then

                    If Not fd.Alias Is Nothing Then
                        [Alias] = fd.Alias.ToUpper
                    Else
                        [Alias] = fd.ColumnName.ToUpper
                    End If

                End If

                Dim isActive() As DataRow
                Dim ds As DataSet
                ds = New DataSet
                ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                ' Rows run lowest OrderID first, and the first qualifying row ends the call, as in
                ' the contact overload.
                isActive = oDSMathFunctions.Tables(0).Select("", "OrderID")

                For i As Integer = 0 To isActive.Length - 1
                    Dim row As DataRow = isActive(i)
                    Dim bCanSet As Boolean = True

                    If bCanSet = True AndAlso row.Item("Active") = True Then

                        Dim bOVerRideVal As Boolean = False
                        Dim sOverRideField As String = row.Item("OverRideField").ToString
                        Dim sOVerRideFieldTail As String = String.Empty
                        If Not sOverRideField Is Nothing Then
                            ' An empty override cell reaches this cut as empty text. IndexOf gives
                            ' -1 for both brackets, the length comes out -1, and the call throws.
                            sOVerRideFieldTail = sOverRideField.Substring(sOverRideField.IndexOf("[") + 1, sOverRideField.IndexOf("]") - sOverRideField.IndexOf("[") - 1)
                        End If
                        Dim fd2 As Act.Framework.Companies.CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(sOVerRideFieldTail, HostFramework)

                        If Not fd2 Is Nothing Then
                            bOVerRideVal = CBool(fd2.GetValue(CurrentCompany))
                        End If

                        If bOVerRideVal = False Then
                            ' Example: the changed column is PRICE with no alias, so Alias is
                            ' PRICE too. The formula "[X.PRICE] * [X.QTY]" passes the column test
                            ' and the alias test at once.
                            If ((row.Item("Formula").ToString.ToUpper.IndexOf(ColumnName) <> -1) Or _
                            (row.Item("Formula").ToString.ToUpper.IndexOf("." & [Alias] & "]") <> -1) Or _
                            (row.Item("Formula").ToString.ToUpper.IndexOf("." & DisplayName & "]") <> -1)) Then

                                ' The original case is kept, so the company and custom-table tests
                                ' below upper-case TName before comparing.
                                Dim sWork As String = row.Item("Formula").ToString
                                ' bError starts True for the row, and any unresolved or foreign
                                ' token clears it.
                                Dim bError As Boolean = True
                                Dim ResultsField As Companies.CompanyFieldDescriptor = Nothing
                                Dim sResultField As String = row.Item("ResultField").ToString
                                ' ResultField is cut only for rows that mention the changed field.
                                sResultField = sResultField.Substring(sResultField.IndexOf("[") + 1, sResultField.IndexOf("]") - sResultField.IndexOf("[") - 1)
                                ResultsField = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(sResultField, HostFramework)

                                Dim cntBkt As Integer = 0

                                ' Each pass handles the first remaining token and replaces every
                                ' copy of it.
                                While sWork.IndexOf("[") <> -1
                                    Dim sNewValue As String = String.Empty

                                    ' From here on the FieldName parameter holds each token's own
                                    ' field. ColumnName, Alias and DisplayName still hold the
                                    ' changed field's names for the test further down.
                                    FieldName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)

                                    Dim TName As String = String.Empty
                                    TName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    ' Cutting at the first "." gives "[CUST_COMPANYTABLE1.X]" the
                                    ' TName "CUST_COMPANYTABLE1", which passes the StartsWith test
                                    ' below.
                                    If TName.IndexOf(".") <> -1 Then TName = TName.Substring(0, TName.IndexOf("."))

                                    Dim ofname As String = String.Empty
                                    ofname = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    ' Custom company tables whose name starts with
                                    ' CUST_COMPANYTABLE are read like the company table.
                                    If TName.ToUpper = Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Company) Or TName.ToString.ToUpper.StartsWith("CUST_COMPANYTABLE") Then

                                        Dim fieldDescriptor As Companies.CompanyFieldDescriptor = Nothing

                                        ' Only the field part is looked up, so a custom-table
                                        ' field has to be reachable by that name through the
                                        ' company helper.
                                        fieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(FieldName, HostFramework)

                                        If Not fieldDescriptor Is Nothing Then

                                            If Not fieldDescriptor.GetValue(CurrentCompany) Is Nothing Then
                                                If ResultsField.ACTFieldType = FieldDataType.Decimal2 Or
                                                    ResultsField.ACTFieldType = FieldDataType.Double2 Or
                                                    ResultsField.ACTFieldType = FieldDataType.Integer2 Then
                                                    If fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.[Date] Or fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Or fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time Then
                                                        sNewValue = fieldDescriptor.GetValue(CurrentCompany).ToString
                                                    Else
                                                        sNewValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(fieldDescriptor.GetValue(CurrentCompany).ToString)
                                                    End If
                                                    ' OrElse skips the ToString when NewValue is
                                                    ' Nothing, so the empty test never runs on a null
                                                    ' value.
                                                    If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then NewValue = "0"
                                                    NewValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                ElseIf ResultsField.ACTFieldType = FieldDataType.Date Or
                                                        ResultsField.ACTFieldType = FieldDataType.DateTime Or
                                                         ResultsField.ACTFieldType = FieldDataType.Time Or
                                                         ResultsField.ACTFieldType = FieldDataType.TimeInterval Then
                                                    sNewValue = VbDateLiteral(fieldDescriptor.GetValue(CurrentCompany).ToString)
                                                    If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then NewValue = Chr(35) & "12:00:00 PM" & Chr(35)
                                                    ' VbDateLiteral strips "#" first, so a default that
                                                    ' is already delimited stays "#12:00:00 PM#".
                                                    NewValue = VbDateLiteral(NewValue.ToString)
                                                Else
                                                    sNewValue = VbStringLiteral(fieldDescriptor.GetValue(CurrentCompany).ToString)
                                                    ' For text result fields both values become quoted
                                                    ' literals, with inner quote marks doubled.
                                                    NewValue = VbStringLiteral(Convert.ToString(NewValue))
                                                End If
                                            Else
                                                ' The null branch follows the token's own type, and
                                                ' NewValue is prepared only for numeric and text
                                                ' tokens. A date-like token leaves it as passed,
                                                ' apart from the empty check below.
                                                Select Case fieldDescriptor.ACTFieldType
                                                    Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                                                        sNewValue = Chr(35) & "12:00:00 PM" & Chr(35)
                                                    Case FieldDataType.Decimal2, FieldDataType.Double2, FieldDataType.Integer2
                                                        If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then NewValue = "0"
                                                        NewValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                    Case Else
                                                        sNewValue = """"""
                                                        ' A missing changed value becomes an empty literal.
                                                        ' Any other value is quoted, with inner quote marks
                                                        ' doubled.
                                                        If NewValue = Nothing Then NewValue = """""" Else NewValue = VbStringLiteral(NewValue.ToString)
                                                End Select
                                            End If

                                            If sNewValue = Nothing Or sNewValue = String.Empty Then
                                                sNewValue = "0"
                                            End If
                                            If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                ' After this step NewValue is neither Nothing nor
                                                ' empty for the rest of this token's handling.
                                                NewValue = "0"
                                            End If
                                        Else
                                            bError = False
                                        End If


                                        ' The token takes the changed value when its field is the changed field.
                                        If FieldName.ToUpper = ColumnName Or FieldName.ToUpper = [Alias] Or FieldName.ToUpper = DisplayName Then
                                            ' FieldName, the part after the first ".", is compared
                                            ' in upper case with the changed field's three names.
                                            ' For a formula that multiplies QTY by PRICE after QTY
                                            ' changed, the QTY token gets the text made from
                                            ' NewValue and the PRICE token gets its stored text.
                                            sWork = sWork.Replace("[" & ofname & "]", NewValue.ToString)
                                        Else
                                            ' Every other company token takes its stored text from
                                            ' sNewValue.
                                            sWork = sWork.Replace("[" & ofname & "]", sNewValue)
                                        End If

                                    Else
                                        If TName.ToUpper = Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Company) Or TName.ToString.StartsWith("CUST_COMPANYTABLE") Then

                                        Else
                                            ' Any token outside the company tables is removed and
                                            ' clears bError, so the result is computed but neither
                                            ' written nor returned.
                                            bError = False
                                            sWork = sWork.Replace("[" & ofname & "]", sNewValue)
                                        End If

                                    End If

                                End While

                                Try
                                    Dim objResults As Object = Nothing
                                    ' Collapses doubled "#" in both the expression and NewValue,
                                    ' as in the contact overload.
                                    sWork = sWork.Replace("##", "#")
                                    NewValue = NewValue.ToString.Replace("##", "#")
                                    objResults = GetResults(HostApplication, HostFramework, row, sWork, NewValue)
                                    If bError = True Then
                                        If Not objResults Is Nothing Then UpdateCompany(HostApplication, HostFramework, CurrentCompany, ResultsField, row, objResults, bError)
                                    Else
                                        ' The first matching row with an unresolved token ends the
                                        ' call with Nothing.
                                        Return Nothing
                                    End If
                                    If bError = True Then
                                        Return objResults
                                    End If

                                    Return Nothing
                                Catch ex As Exception
                                    Throw ex
                                End Try
                            End If
                        End If
                    End If

                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Group counterpart of the company Calculate. Tokens with no table prefix, or with the prefix
    ''' "TBL_GROUP.", receive NewValue. Tables starting with CUST_GROUPTABLE are read like the group
    ''' table.
    ''' </summary>
    Public Shared Function Calculate(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal FieldName As String, ByVal CurrentGroup As Groups.Group, ByVal NewValue As Object) As Object
        ' The group field-change path follows the company overload step for step, using the group
        ' helpers and the group record.
        Try

            ' A changed-field name with no group descriptor skips every row, and the method
            ' returns Nothing.
            Dim fd As GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(FieldName, HostFramework)
            If Not fd Is Nothing Then
                Dim ColumnName As String = fd.ColumnName.ToUpper
                Dim DisplayName As String = fd.DisplayName.ToUpper
                Dim [Alias] As String = String.Empty

                If Not fd Is Nothing Then

                    If Not fd.Alias Is Nothing Then
                        [Alias] = fd.Alias.ToUpper
                    Else
                        [Alias] = fd.ColumnName.ToUpper
                    End If

                End If

                Dim isActive() As DataRow
                Dim ds As DataSet
                ds = New DataSet
                ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                isActive = oDSMathFunctions.Tables(0).Select("", "OrderID")

                ' Rows are visited lowest OrderID first. The first one that mentions the changed
                ' field and has no override ends the call.
                For i As Integer = 0 To isActive.Length - 1
                    Dim row As DataRow = isActive(i)
                    Dim bCanSet As Boolean = True

                    If bCanSet = True AndAlso row.Item("Active") = True Then

                        Dim bOVerRideVal As Boolean = False
                        Dim sOverRideField As String = row.Item("OverRideField").ToString
                        Dim sOVerRideFieldTail As String = String.Empty
                        If Not sOverRideField Is Nothing Then
                            ' No Try surrounds this cut, so an empty or bracket-less OverRideField
                            ' on any active group row throws out of the call.
                            sOVerRideFieldTail = sOverRideField.Substring(sOverRideField.IndexOf("[") + 1, sOverRideField.IndexOf("]") - sOverRideField.IndexOf("[") - 1)
                        End If
                        Dim fd2 As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(sOVerRideFieldTail, HostFramework)

                        If Not fd2 Is Nothing Then
                            bOVerRideVal = CBool(fd2.GetValue(CurrentGroup))
                        End If

                        If bOVerRideVal = False Then
                            If ((row.Item("Formula").ToString.ToUpper.IndexOf(ColumnName) <> -1) Or _
                            (row.Item("Formula").ToString.ToUpper.IndexOf("." & [Alias] & "]") <> -1) Or _
                            (row.Item("Formula").ToString.ToUpper.IndexOf("." & DisplayName & "]") <> -1)) Then

                                Dim sWork As String = row.Item("Formula").ToString
                                Dim bError As Boolean = True
                                Dim ResultsField As Groups.GroupFieldDescriptor = Nothing
                                Dim sResultField As String = row.Item("ResultField").ToString
                                sResultField = sResultField.Substring(sResultField.IndexOf("[") + 1, sResultField.IndexOf("]") - sResultField.IndexOf("[") - 1)
                                ResultsField = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(sResultField, HostFramework)

                                Dim cntBkt As Integer = 0

                                While sWork.IndexOf("[") <> -1
                                    Dim sNewValue As String = String.Empty

                                    FieldName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)

                                    Dim TName As String = String.Empty
                                    TName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    ' TName is everything before the first ".", or the whole token
                                    ' when there is no ".".
                                    If TName.IndexOf(".") <> -1 Then TName = TName.Substring(0, TName.IndexOf("."))

                                    Dim ofname As String = String.Empty
                                    ofname = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    ' Group tokens, and tokens of tables starting with
                                    ' CUST_GROUPTABLE, take the value path. TName is upper-cased
                                    ' because the formula keeps its case.
                                    If TName.ToUpper = Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Groups) Or TName.ToString.ToUpper.StartsWith("CUST_GROUPTABLE") Then

                                        Dim fieldDescriptor As Groups.GroupFieldDescriptor = Nothing

                                        ' Group fields, including those of custom group tables,
                                        ' are resolved by the field part through the group helper.
                                        fieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(FieldName, HostFramework)

                                        If Not fieldDescriptor Is Nothing Then

                                            If Not fieldDescriptor.GetValue(CurrentGroup) Is Nothing Then
                                                If ResultsField.ACTFieldType = FieldDataType.Decimal2 Or
                                                    ResultsField.ACTFieldType = FieldDataType.Double2 Or
                                                    ResultsField.ACTFieldType = FieldDataType.Integer2 Then
                                                    If fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.[Date] Or fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Or fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time Then
                                                        sNewValue = fieldDescriptor.GetValue(CurrentGroup).ToString
                                                    Else
                                                        sNewValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(fieldDescriptor.GetValue(CurrentGroup).ToString)
                                                    End If
                                                    If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then NewValue = "0"
                                                    NewValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                ElseIf ResultsField.ACTFieldType = FieldDataType.Date Or
                                                        ResultsField.ACTFieldType = FieldDataType.DateTime Or
                                                         ResultsField.ACTFieldType = FieldDataType.Time Or
                                                         ResultsField.ACTFieldType = FieldDataType.TimeInterval Then
                                                    sNewValue = VbDateLiteral(fieldDescriptor.GetValue(CurrentGroup).ToString)
                                                    If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then NewValue = Chr(35) & "12:00:00 PM" & Chr(35)
                                                    NewValue = VbDateLiteral(NewValue.ToString)
                                                Else
                                                    sNewValue = VbStringLiteral(fieldDescriptor.GetValue(CurrentGroup).ToString)
                                                    ' Convert.ToString turns a Nothing NewValue into
                                                    ' empty text, which VbStringLiteral makes the
                                                    ' two-character literal "".
                                                    NewValue = VbStringLiteral(Convert.ToString(NewValue))
                                                End If
                                            Else
                                                Select Case fieldDescriptor.ACTFieldType
                                                    Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                                                        sNewValue = Chr(35) & "12:00:00 PM" & Chr(35)
                                                    Case FieldDataType.Decimal2, FieldDataType.Double2, FieldDataType.Integer2
                                                        If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then NewValue = "0"
                                                        NewValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(NewValue.ToString)
                                                    Case Else
                                                        sNewValue = """"""
                                                        If NewValue = Nothing Then NewValue = """""" Else NewValue = VbStringLiteral(NewValue.ToString)
                                                End Select
                                            End If

                                            If sNewValue = Nothing Or sNewValue = String.Empty Then
                                                sNewValue = "0"
                                            End If
                                            If NewValue Is Nothing OrElse NewValue.ToString = String.Empty Then
                                                NewValue = "0"
                                            End If
                                        Else
                                            ' A group token whose field has no descriptor clears
                                            ' bError. The Replace below still removes it, or gives
                                            ' it NewValue if it names the changed field.
                                            bError = False
                                        End If


                                        ' The token takes the changed value when its field is the changed field.
                                        If FieldName.ToUpper = ColumnName Or FieldName.ToUpper = [Alias] Or FieldName.ToUpper = DisplayName Then
                                            ' A group token that names the changed field gets
                                            ' NewValue's text, prepared above for the result type
                                            ' when the token's field was found.
                                            sWork = sWork.Replace("[" & ofname & "]", NewValue.ToString)
                                        Else
                                            ' Other group tokens take their stored text.
                                            sWork = sWork.Replace("[" & ofname & "]", sNewValue)
                                        End If

                                    Else
                                        If TName.ToUpper = Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Group) Or TName.ToString.StartsWith("CUST_GROUPTABLE") Then

                                        Else
                                            bError = False
                                            ' Tokens from outside the group tables are removed and
                                            ' block both the write and the returned value.
                                            sWork = sWork.Replace("[" & ofname & "]", sNewValue)
                                        End If

                                    End If

                                End While

                                Try
                                    Dim objResults As Object = Nothing
                                    sWork = sWork.Replace("##", "#")
                                    NewValue = NewValue.ToString.Replace("##", "#")
                                    objResults = GetResults(HostApplication, HostFramework, row, sWork, NewValue)
                                    If bError = True Then
                                        If Not objResults Is Nothing Then UpdateGroup(HostApplication, HostFramework, CurrentGroup, ResultsField, row, objResults, bError)
                                    Else
                                        Return Nothing
                                    End If
                                    If bError = True Then
                                        Return objResults
                                    End If

                                    Return Nothing
                                Catch ex As Exception
                                    Throw ex
                                End Try
                            End If
                        End If
                    End If

                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs when FieldName on an opportunity changes. The changed value is not substituted: every
    ''' token takes the value stored on the opportunity, and Nothing goes to GetResults. Unlike the
    ''' other Calculate overloads, this one keeps going after a write (see below).
    ''' </summary>
    Public Shared Function Calculate(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal FieldName As String, ByVal CurrentOpportunity As Opportunities.Opportunity, ByVal NewValue As Object) As Object
        Try

            Dim fd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)
            If Not fd Is Nothing Then


                Dim ColumnName As String = fd.ColumnName.ToUpper
                Dim DisplayName As String = fd.DisplayName.ToUpper
                Dim [Alias] As String = String.Empty

                If Not fd Is Nothing Then

                    If Not fd.Alias Is Nothing Then
                        [Alias] = fd.Alias.ToUpper
                    Else
                        [Alias] = fd.ColumnName.ToUpper
                    End If

                End If

                Dim isActive() As DataRow
                Dim ds As DataSet
                ds = New DataSet
                ds.Tables.Add(oDSMathFunctions.Tables(0).Clone)

                isActive = oDSMathFunctions.Tables(0).Select("", "OrderID")

                For i As Integer = 0 To isActive.Length - 1
                    Dim row As DataRow = isActive(i)
                    Dim bCanSet As Boolean = True

                    ' Only Active is checked. ActiveFormOpen plays no part on this path.
                    If bCanSet = True AndAlso row.Item("Active") = True Then

                        Dim bOVerRideVal As Boolean = False
                        Dim sOverRideField As String = row.Item("OverRideField").ToString
                        Dim sOVerRideFieldTail As String = String.Empty
                        If Not sOverRideField Is Nothing Then
                            ' An active opportunity row with an empty or bracket-less
                            ' OverRideField throws here and ends the call.
                            sOVerRideFieldTail = sOverRideField.Substring(sOverRideField.IndexOf("[") + 1, sOverRideField.IndexOf("]") - sOverRideField.IndexOf("[") - 1)
                        End If
                        Dim fd2 As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sOVerRideFieldTail)

                        If Not fd2 Is Nothing Then
                            bOVerRideVal = CBool(fd2.GetValue(CurrentOpportunity))
                        End If

                        If bOVerRideVal = False Then
                            If ((row.Item("Formula").ToString.ToUpper.IndexOf(ColumnName) <> -1) Or _
                            (row.Item("Formula").ToString.ToUpper.IndexOf("." & [Alias] & "]") <> -1) Or _
                            (row.Item("Formula").ToString.ToUpper.IndexOf("." & DisplayName & "]") <> -1)) Then

                                ' The opportunity formula keeps its original case. The table tests
                                ' upper-case TName, and Replace uses token text in that same case.
                                Dim sWork As String = row.Item("Formula").ToString
                                Dim bError As Boolean = True
                                Dim ResultsField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                                Dim sResultField As String = row.Item("ResultField").ToString
                                sResultField = sResultField.Substring(sResultField.IndexOf("[") + 1, sResultField.IndexOf("]") - sResultField.IndexOf("[") - 1)
                                ResultsField = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sResultField)

                                Dim cntBkt As Integer = 0

                                ' Tokens are replaced in text order, one distinct token per pass,
                                ' until no "[" remains.
                                While sWork.IndexOf("[") <> -1
                                    ' sNewValue is the only value this overload puts into the
                                    ' expression, one per token.
                                    Dim sNewValue As String = String.Empty

                                    FieldName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    FieldName = FieldName.Substring(FieldName.IndexOf(".") + 1)

                                    Dim TName As String = String.Empty
                                    TName = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    If TName.IndexOf(".") <> -1 Then TName = TName.Substring(0, TName.IndexOf("."))

                                    Dim ofname As String = String.Empty
                                    ofname = sWork.Substring(sWork.IndexOf("[") + 1, sWork.IndexOf("]") - sWork.IndexOf("[") - 1)
                                    ' Custom opportunity tables whose name starts with
                                    ' CUST_OPPORTUNITYTABLE are read like the opportunity table.
                                    If TName.ToUpper = Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Opportunity) Or TName.ToString.ToUpper.StartsWith("CUST_OPPORTUNITYTABLE") Then

                                        Dim fieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing

                                        ' Custom-table tokens are resolved through the opportunity
                                        ' helper, the same way as standard ones.
                                        fieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)

                                        If Not fieldDescriptor Is Nothing Then

                                            If Not fieldDescriptor.GetValue(CurrentOpportunity) Is Nothing Then
                                                ' The form of the literal follows the result field's
                                                ' type, so ResultsField has to resolve whenever a
                                                ' token holds a value.
                                                If ResultsField.ACTFieldType = FieldDataType.Decimal2 Or
                                                    ResultsField.ACTFieldType = FieldDataType.Double2 Or
                                                    ResultsField.ACTFieldType = FieldDataType.Integer2 Then
                                                    ' A date-like source for a numeric result goes in as
                                                    ' bare text, without stripping.
                                                    If fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.[Date] Or fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Or fieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Time Then
                                                        sNewValue = fieldDescriptor.GetValue(CurrentOpportunity).ToString
                                                    Else
                                                        ' Other sources for a numeric result are stripped
                                                        ' and inserted without quote marks.
                                                        sNewValue = Gallanex.Common.Utilities.Strings.StripNonNumeric(fieldDescriptor.GetValue(CurrentOpportunity).ToString)
                                                    End If
                                                ElseIf ResultsField.ACTFieldType = FieldDataType.Date Or
                                                        ResultsField.ACTFieldType = FieldDataType.DateTime Or
                                                         ResultsField.ACTFieldType = FieldDataType.Time Or
                                                         ResultsField.ACTFieldType = FieldDataType.TimeInterval Then
                                                    sNewValue = VbDateLiteral(fieldDescriptor.GetValue(CurrentOpportunity).ToString)
                                                    ' An empty stored date text gives "##" from
                                                    ' VbDateLiteral, and that is replaced by the noon
                                                    ' default.
                                                    If sNewValue.ToString = "##" Then sNewValue = Chr(35) & "12:00:00 PM" & Chr(35)
                                                Else
                                                    ' Text-like results take the stored value as a
                                                    ' quoted literal, with inner quote marks doubled.
                                                    sNewValue = VbStringLiteral(fieldDescriptor.GetValue(CurrentOpportunity).ToString)
                                                End If
                                            Else
                                                ' The null default follows the token's own type, not
                                                ' the type of the result.
                                                Select Case fieldDescriptor.ACTFieldType
                                                    Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                                                        ' A null date-like token gets the delimited noon
                                                        ' default, ready for a date result.
                                                        sNewValue = Chr(35) & "12:00:00 PM" & Chr(35)
                                                    Case FieldDataType.Decimal2, FieldDataType.Double2, FieldDataType.Integer2
                                                        ' A null numeric token gives 0 directly, so the
                                                        ' empty check below is not needed for it.
                                                        sNewValue = "0"
                                                    ' A null logical field becomes False, so boolean
                                                    ' expressions still evaluate.
                                                    Case FieldDataType.Logical
                                                        sNewValue = "False"
                                                    Case Else
                                                        sNewValue = """"""
                                                End Select
                                            End If

                                            If sNewValue = Nothing Or sNewValue = String.Empty Then
                                                ' Only a numeric or bare date value whose text comes
                                                ' out empty reaches this default.
                                                sNewValue = "0"
                                            End If
                                        Else
                                            ' An opportunity token with no descriptor clears
                                            ' bError and is removed by the Replace below.
                                            bError = False
                                        End If

                                        ' Every copy of the token is replaced with its stored or
                                        ' default text.
                                        sWork = sWork.Replace("[" & ofname & "]", sNewValue)
                                    Else
                                        ' Company tokens, like all other tokens from outside the
                                        ' opportunity tables, are removed and clear bError.
                                        If TName.ToUpper = Classes.ACTData.GetTableName(Classes.ACTData.ACTTableName.Company) Or TName.ToString.StartsWith("CUST_COMPANYTABLE") Then
                                            bError = False
                                            sWork = sWork.Replace("[" & ofname & "]", sNewValue)
                                        Else
                                            bError = False
                                            sWork = sWork.Replace("[" & ofname & "]", sNewValue)
                                        End If

                                    End If

                                End While

                                Try
                                    Dim objResults As Object = Nothing
                                    ' For a null date token written as #[...]#, the expression
                                    ' holds ##12:00:00 PM##, and this step turns it into #12:00:00
                                    ' PM#.
                                    sWork = sWork.Replace("##", "#")
                                    objResults = GetResults(HostApplication, HostFramework, row, sWork, Nothing)
                                    ' This overload does not return after a write, so every
                                    ' matching row is evaluated in OrderID order. The call stops
                                    ' only at the first row with an unresolved token, and it
                                    ' always returns Nothing.
                                    If bError = True Then
                                        ' UpdateOpportunity saves the application's current
                                        ' opportunity after each write, so a call that matches
                                        ' several rows can save several times.
                                        If Not objResults Is Nothing Then UpdateOpportunity(HostApplication, HostFramework, CurrentOpportunity, ResultsField, row, objResults, bError)
                                    Else
                                        ' The first matching row with an unresolved token ends the
                                        ' call, and later rows are not tried. Writes from earlier
                                        ' rows have already been made.
                                        Return Nothing
                                    End If
                                Catch ex As Exception
                                    Throw ex
                                End Try
                            End If
                        End If
                    End If

                Next
            End If
        Catch ex As Exception
            Throw ex
        End Try
        ' The call ends here with Nothing, whether or not any row wrote.
        Return Nothing
    End Function
    ''' <summary>
    ''' Compiles and runs the expression as VB code through CompilerDynamicVB and returns whatever
    ''' that produces. Exceptions go to the caller.
    ''' </summary>
    Public Shared Function GetResults(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal cRow As DataRow, ByVal txtexpression As String, ByVal NewValue As Object) As Object
        ' Exceptions from the compiler reach the caller. In the navigation passes that is the
        ' per-row Error in formula box, and in Calculate they leave the method.
        Try
            Dim IsBad As Boolean

            Dim Results As Object = Nothing

            ' A new CompilerDynamicVB is built for every expression, so each evaluation compiles
            ' and runs its own code. Nothing is reused between rows here.
            Dim Compiler As New Gallanex.Common.Utilities.CompilerDynamicVB(HostApplication, HostFramework, Nothing)
            IsBad = True
            ' Only a spaced " X " or " x " is read as multiplication, so "2 x 3" becomes "2 * 3"
            ' while "2x3" stays as written. The replacement also applies inside quoted text in the
            ' expression.
            Results = Compiler.CompileAndRunCode("VB", txtexpression.Replace(" X ", " * ").Replace(" x ", " * "), Nothing, Nothing)

            ' The value comes back as the compiler produced it, and the Update methods do every
            ' conversion to the target field's type.
            Return Results
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Wraps value in double quotes and doubles each quote character inside it, so the text cannot
    ''' end the literal early. Example: He said "hi" becomes "He said ""hi""". value must not be
    ''' Nothing, because its Length is read first.
    ''' </summary>
    Private Shared Function VbStringLiteral(ByVal value As String) As String
        ' The initial capacity fits the text and its two outer quotes. Each doubled quote grows
        ' the builder beyond that.
        Dim sb As New System.Text.StringBuilder(value.Length + 2)
        sb.Append(Chr(34))
        For Each c As Char In value
            ' VB also treats the typographic quotes U+201C and U+201D as quote characters inside a
            ' string literal, so each of them is doubled as itself.
            If c = Chr(34) OrElse c = ChrW(&H201C) OrElse c = ChrW(&H201D) Then sb.Append(c)
            ' Every character is appended once here, so a quote mark ends up twice: a"b, three
            ' characters, becomes "a""b", six characters.
            sb.Append(c)
        Next
        sb.Append(Chr(34))
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Removes every "#" and wraps the rest in a single pair, so delimited input is not delimited
    ''' twice. "#3:30 PM#" and "3:30 PM" both give "#3:30 PM#", and an empty value gives "##".
    ''' </summary>
    Private Shared Function VbDateLiteral(ByVal value As String) As String
        ' "#" is removed anywhere in the text, not only at the ends, so 3#30 becomes #330#.
        Return Chr(35) & value.Replace("#", String.Empty) & Chr(35)
    End Function



    ''' <summary>
    ''' Converts objResults to the type of the target field, writes it when it differs from the
    ''' stored value, and saves the current contact. Returns False when there is no target field,
    ''' for a Calculated field, and for a CharacterList field, where Exit Function leaves the
    ''' default False.
    ''' </summary>
    Public Shared Function UpdateContact(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal CurrentContact As Act.Framework.Contacts.Contact, ByVal ResultsFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor, ByVal cRow As DataRow, ByVal objResults As Object, ByVal isTxtExpressionGood As Boolean) As Boolean
        If ResultsFieldDescriptor Is Nothing Then
            Return False
        End If
        If Not objResults Is Nothing Then
            ' A result whose text reads Infinity or NaN, in any case, is replaced by "0", so the
            ' numeric conversions below receive a number.
            If objResults.ToString.ToUpper = "Infinity".ToUpper Then objResults = "0"
            If objResults.ToString.ToUpper = "NaN".ToUpper Then objResults = "0"
        End If
        ' The target's field type alone picks the conversion. The type of objResults only decides
        ' how it is parsed within that branch.
        Select Case ResultsFieldDescriptor.ACTFieldType

            ' Text-like types, and also Boolean and Currency, are written as a string.
            Case FieldDataType.Boolean, FieldDataType.Character, FieldDataType.CharacterLarge, FieldDataType.CharacterLargest, FieldDataType.CharacterSmall, FieldDataType.CharacterTiny, FieldDataType.Currency, FieldDataType.EncryptedString
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then

                        Dim newVal As String = Nothing
                        ' The runtime type is tested by its full name, so only a System.String
                        ' takes the first branch.
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = CType(objResults.ToString, String)
                        Else
                            ' Other types convert through CType: an Integer 5 becomes "5", and a
                            ' Boolean True becomes "True".
                            newVal = CType(objResults, String)
                        End If

                        ' IsNot compares references, not text, so an equal string held in a
                        ' different instance is still written.
                        If ResultsFieldDescriptor.GetValue(CurrentContact) IsNot newVal Then
                            ' The value is set here, and the record is saved by the Update call
                            ' after the Select.
                            ResultsFieldDescriptor.SetValue(CurrentContact, newVal)
                        End If
                    Else
                        ' Reached only when the flag is False or the result is Nothing, which the
                        ' calls in this class never pass.
                        ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)

                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        ' Starting from Nothing gives DateTime.MinValue, which every branch below
                        ' overwrites.
                        Dim newVal As DateTime = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            ' String results are parsed with Convert.ToDateTime under the current
                            ' culture.
                            newVal = Convert.ToDateTime(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.DateTime" Then
                            ' A DateTime result is used as it is, with no text round trip.
                            newVal = CType(objResults, DateTime)
                        Else
                            ' Any other result type is parsed from its ToString text under the
                            ' current culture.
                            newVal = Convert.ToDateTime(objResults.ToString)
                        End If
                        ' A null stored value converts to DateTime.MinValue, so any computed date
                        ' counts as a change.
                        If Convert.ToDateTime(ResultsFieldDescriptor.GetValue(CurrentContact)) <> Convert.ToDateTime(newVal) Then
                            ResultsFieldDescriptor.SetValue(CurrentContact, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)
                    End If


                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Decimal2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Decimal = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            ' Text results are parsed under the current culture. Text that is not
                            ' a number throws FormatException, which is rethrown.
                            newVal = Convert.ToDecimal(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.Decimal" Then
                            newVal = CType(objResults, Decimal)
                        ElseIf objResults.GetType().ToString = "System.Double" Then
                            ' Double results become Decimal through the Decimal(Double)
                            ' constructor.
                            newVal = New Decimal(CType(objResults, Double))
                        Else
                            ' Other types, such as Integer or Single, are converted through their
                            ' ToString text.
                            newVal = Convert.ToDecimal(objResults.ToString)
                        End If

                        ' This is a late-bound comparison between the stored Object and the
                        ' Decimal, in which a Nothing stored value counts as 0. A result of 0 over
                        ' an empty field is therefore not written.
                        If ResultsFieldDescriptor.GetValue(CurrentContact) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentContact, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Double2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        ' The Double2 branch also builds a Decimal. A Double result has no branch
                        ' of its own and goes through its ToString text.
                        Dim newVal As Decimal = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = Convert.ToDecimal(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.Decimal" Then
                            newVal = CType(objResults, Decimal)
                        Else
                            newVal = Convert.ToDecimal(objResults.ToString)
                        End If
                        ' Convert.ToDecimal of a null stored value gives 0, so a result of 0 over
                        ' an empty field is not written.
                        If Convert.ToDecimal(ResultsFieldDescriptor.GetValue(CurrentContact)) <> Convert.ToDecimal(newVal) Then
                            ResultsFieldDescriptor.SetValue(CurrentContact, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Integer2
                Try
                    ' A result outside the Int32 range after rounding makes Convert.ToInt32 throw
                    ' OverflowException, which is rethrown.
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        ' Results go through Decimal and Math.Round, which rounds
                        ' halves to the even neighbour: "2.5" stores 2 and "3.5" stores 4.
                        Dim newVal As Int32 = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults)))
                        ' A null stored value converts to 0, so a result of 0 over an empty field
                        ' is not written.
                        If Convert.ToInt32(ResultsFieldDescriptor.GetValue(CurrentContact)) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentContact, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Logical
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Boolean = False
                        If objResults.GetType().ToString = "System.String" Then
                            ' "YES", "TRUE" and "1" map to True, and "NO", "FALSE" and "0" map to
                            ' False, in any case. Any other text goes to Convert.ToBoolean, which
                            ' accepts only true or false and otherwise throws to the caller.
                            Select Case objResults.ToString.ToUpper
                                ' Example: a formula returning "Yes" stores True, and one
                                ' returning "0" stores False.
                                Case "YES", "TRUE", "1"
                                    newVal = True
                                Case "NO", "FALSE", "0"
                                    newVal = False
                                Case Else
                                    newVal = Convert.ToBoolean(objResults.ToString)
                            End Select
                        ElseIf objResults.GetType().ToString = "System.Boolean" Then
                            newVal = CType(objResults, Boolean)
                        Else
                            ' Results that are neither String nor Boolean are parsed from their
                            ' ToString text, where only the texts True and False, in any case,
                            ' convert.
                            newVal = Convert.ToBoolean(objResults.ToString)
                        End If
                        ' A null stored value converts to False, so a False result over an empty
                        ' field is not written.
                        If Convert.ToBoolean(ResultsFieldDescriptor.GetValue(CurrentContact)) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentContact, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentContact, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            Case FieldDataType.Calculated
                ' A Calculated field cannot be set this way. The user is told, and the record is
                ' not saved.
                MessageBox.Show("Error in formula." & Chr(13) & Chr(13) & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            Case FieldDataType.CharacterList
                ' A CharacterList target is left untouched, and the record is not saved.
                Exit Function
            ' Any other type skips the write, but the contact is still saved below.
            Case Else

        End Select
        Try
            ' Update is called late-bound on the application's current contact, not on the
            ' CurrentContact parameter. Callers must pass the application's current contact for
            ' the value written above to be the one saved.
            HostApplication.ApplicationState.CurrentContact.Update()
        Catch ex As Exception
            Throw ex
        End Try
        ' True is returned whenever the save was reached, including for types that fall to Case
        ' Else and were not written.
        Return True

    End Function
    ''' <summary>
    ''' Company version of UpdateContact, with the same conversions, change tests and return values.
    ''' </summary>
    Public Shared Function UpdateCompany(ByVal HostApplication As Object,
                                           ByVal HostFramework As ActFramework,
                                           ByVal CurrentCompany As Act.Framework.Companies.Company,
                                           ByVal ResultsFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor,
                                           ByVal cRow As DataRow,
                                           ByVal objResults As Object,
                                           ByVal isTxtExpressionGood As Boolean) As Boolean
        ' With no target descriptor, nothing is converted or saved, and False comes back.
        If ResultsFieldDescriptor Is Nothing Then
            Return False
        End If
        If Not objResults Is Nothing Then
            If objResults.ToString.ToUpper = "Infinity".ToUpper Then objResults = "0"
            If objResults.ToString.ToUpper = "NaN".ToUpper Then objResults = "0"
        End If

        ' The branches and conversions match UpdateContact. Only the change test for text-like
        ' targets differs.
        Select Case ResultsFieldDescriptor.ACTFieldType
            Case FieldDataType.Boolean, FieldDataType.Character, FieldDataType.CharacterLarge, FieldDataType.CharacterLargest, FieldDataType.CharacterSmall, FieldDataType.CharacterTiny, FieldDataType.Currency, FieldDataType.EncryptedString
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then

                        Dim newVal As String = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = CType(objResults.ToString, String)
                        Else
                            newVal = CType(objResults, String)
                        End If

                        ' Written whenever the stored value is Nothing or a different string
                        ' instance.
                        If ResultsFieldDescriptor.GetValue(CurrentCompany) Is Nothing Or ResultsFieldDescriptor.GetValue(CurrentCompany) IsNot newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentCompany, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)

                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As DateTime = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = Convert.ToDateTime(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.DateTime" Then
                            newVal = CType(objResults, DateTime)
                        Else
                            newVal = Convert.ToDateTime(objResults.ToString)
                        End If
                        If Convert.ToDateTime(ResultsFieldDescriptor.GetValue(CurrentCompany)) <> Convert.ToDateTime(newVal) Then
                            ResultsFieldDescriptor.SetValue(CurrentCompany, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)
                    End If


                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Decimal2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Decimal = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = Convert.ToDecimal(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.Decimal" Then
                            newVal = CType(objResults, Decimal)
                        ElseIf objResults.GetType().ToString = "System.Double" Then
                            ' The Decimal(Double) constructor keeps at most 15 significant digits,
                            ' so a result of 0.1 + 0.2, held as 0.30000000000000004, is stored as
                            ' 0.3.
                            newVal = New Decimal(CType(objResults, Double))
                        Else
                            newVal = Convert.ToDecimal(objResults.ToString)
                        End If

                        If ResultsFieldDescriptor.GetValue(CurrentCompany) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentCompany, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Double2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Decimal = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            ' Text results for a Double2 target are parsed as Decimal under the
                            ' current culture.
                            newVal = Convert.ToDecimal(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.Decimal" Then
                            newVal = CType(objResults, Decimal)
                        Else
                            newVal = Convert.ToDecimal(objResults.ToString)
                        End If
                        If Convert.ToDecimal(ResultsFieldDescriptor.GetValue(CurrentCompany)) <> Convert.ToDecimal(newVal) Then
                            ResultsFieldDescriptor.SetValue(CurrentCompany, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Integer2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        ' Convert.ToDecimal receives the result itself, so both a Double and a
                        ' numeric string work. Text that is not a number throws.
                        Dim newVal As Int32 = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults)))
                        If Convert.ToInt32(ResultsFieldDescriptor.GetValue(CurrentCompany)) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentCompany, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            Case FieldDataType.Logical
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Boolean = False
                        If objResults.GetType().ToString = "System.String" Then
                            ' Yes/No and 1/0 texts are mapped here before Convert.ToBoolean sees
                            ' anything.
                            Select Case objResults.ToString.ToUpper
                                Case "YES", "TRUE", "1"
                                    newVal = True
                                Case "NO", "FALSE", "0"
                                    newVal = False
                                Case Else
                                    newVal = Convert.ToBoolean(objResults.ToString)
                            End Select
                        ElseIf objResults.GetType().ToString = "System.Boolean" Then
                            newVal = CType(objResults, Boolean)
                        Else
                            newVal = Convert.ToBoolean(objResults.ToString)
                        End If
                        If Convert.ToBoolean(ResultsFieldDescriptor.GetValue(CurrentCompany)) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentCompany, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentCompany, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            Case FieldDataType.Calculated
                MessageBox.Show("Error in formula." & Chr(13) & Chr(13) & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            Case FieldDataType.CharacterList
                Exit Function
            Case Else

        End Select
        ' HostApplication is an Object, so ApplicationState is found at run time. A host without
        ' that member throws MissingMemberException, which is rethrown.
        Try
            ' Saves through the application's current company, not the CurrentCompany parameter.
            HostApplication.ApplicationState.CurrentCompany.Update()
        Catch ex As Exception
            Throw ex
        End Try
        ' True means the save ran, not that a value changed.
        Return True

    End Function
    ''' <summary>
    ''' Group version of UpdateContact, with the same conversions, change tests and return values.
    ''' </summary>
    Public Shared Function UpdateGroup(ByVal HostApplication As Object,
                                           ByVal HostFramework As ActFramework,
                                           ByVal CurrentGroup As Act.Framework.Groups.Group,
                                           ByVal ResultsFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor,
                                           ByVal cRow As DataRow,
                                           ByVal objResults As Object,
                                           ByVal isTxtExpressionGood As Boolean) As Boolean
        ' Group writes need a resolved target. Without one, the method returns False at once.
        If ResultsFieldDescriptor Is Nothing Then
            Return False
        End If
        If Not objResults Is Nothing Then
            If objResults.ToString.ToUpper = "Infinity".ToUpper Then objResults = "0"
            If objResults.ToString.ToUpper = "NaN".ToUpper Then objResults = "0"
        End If

        ' The Select mirrors UpdateContact, with the Nothing-or-reference test for text targets
        ' used in UpdateCompany.
        Select Case ResultsFieldDescriptor.ACTFieldType
            Case FieldDataType.Boolean, FieldDataType.Character, FieldDataType.CharacterLarge, FieldDataType.CharacterLargest, FieldDataType.CharacterSmall, FieldDataType.CharacterTiny, FieldDataType.Currency, FieldDataType.EncryptedString
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then

                        Dim newVal As String = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = CType(objResults.ToString, String)
                        Else
                            newVal = CType(objResults, String)
                        End If

                        ' Written whenever the stored value is Nothing or a different string
                        ' instance.
                        If ResultsFieldDescriptor.GetValue(CurrentGroup) Is Nothing Or ResultsFieldDescriptor.GetValue(CurrentGroup) IsNot newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentGroup, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)

                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As DateTime = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = Convert.ToDateTime(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.DateTime" Then
                            newVal = CType(objResults, DateTime)
                        Else
                            newVal = Convert.ToDateTime(objResults.ToString)
                        End If
                        If Convert.ToDateTime(ResultsFieldDescriptor.GetValue(CurrentGroup)) <> Convert.ToDateTime(newVal) Then
                            ResultsFieldDescriptor.SetValue(CurrentGroup, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)
                    End If


                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Decimal2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Decimal = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = Convert.ToDecimal(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.Decimal" Then
                            newVal = CType(objResults, Decimal)
                        ElseIf objResults.GetType().ToString = "System.Double" Then
                            newVal = New Decimal(CType(objResults, Double))
                        Else
                            newVal = Convert.ToDecimal(objResults.ToString)
                        End If

                        ' This is a late-bound <> between the stored Object and the Decimal, in
                        ' which a Nothing stored value counts as 0.
                        If ResultsFieldDescriptor.GetValue(CurrentGroup) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentGroup, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Double2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Decimal = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = Convert.ToDecimal(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.Decimal" Then
                            newVal = CType(objResults, Decimal)
                        Else
                            newVal = Convert.ToDecimal(objResults.ToString)
                        End If
                        If Convert.ToDecimal(ResultsFieldDescriptor.GetValue(CurrentGroup)) <> Convert.ToDecimal(newVal) Then
                            ResultsFieldDescriptor.SetValue(CurrentGroup, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Integer2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        ' Under a culture that uses "." for decimals, a text result "7.6" reaches
                        ' Convert.ToDecimal directly, rounds to 8 and stores 8.
                        Dim newVal As Int32 = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults)))
                        If Convert.ToInt32(ResultsFieldDescriptor.GetValue(CurrentGroup)) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentGroup, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            Case FieldDataType.Logical
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Boolean = False
                        If objResults.GetType().ToString = "System.String" Then
                            Select Case objResults.ToString.ToUpper
                                Case "YES", "TRUE", "1"
                                    newVal = True
                                Case "NO", "FALSE", "0"
                                    newVal = False
                                Case Else
                                    newVal = Convert.ToBoolean(objResults.ToString)
                            End Select
                        ElseIf objResults.GetType().ToString = "System.Boolean" Then
                            newVal = CType(objResults, Boolean)
                        Else
                            newVal = Convert.ToBoolean(objResults.ToString)
                        End If
                        If Convert.ToBoolean(ResultsFieldDescriptor.GetValue(CurrentGroup)) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentGroup, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentGroup, Nothing)
                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            Case FieldDataType.Calculated
                MessageBox.Show("Error in formula." & Chr(13) & Chr(13) & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            Case FieldDataType.CharacterList
                Exit Function
            Case Else

        End Select
        Try
            ' Saves through the application's current group, not the CurrentGroup parameter.
            HostApplication.ApplicationState.CurrentGroup.Update()
        Catch ex As Exception
            Throw ex
        End Try
        ' Reached after the save, so True means the save completed without an exception.
        Return True

    End Function
    ''' <summary>
    ''' Opportunity version of UpdateContact. It adds a fallback for string conversion and routes
    ''' the STAGE field through the stage manager.
    ''' </summary>
    Public Shared Function UpdateOpportunity(ByVal HostApplication As Object,
                                             ByVal HostFramework As ActFramework,
                                             ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity,
                                             ByVal ResultsFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor,
                                             ByVal cRow As DataRow,
                                             ByVal objResults As Object,
                                             ByVal isTxtExpressionGood As Boolean) As Boolean

        If ResultsFieldDescriptor Is Nothing Then
            Return False
        End If
        If Not objResults Is Nothing Then
            If objResults.ToString.ToUpper = "Infinity".ToUpper Then objResults = "0"
            If objResults.ToString.ToUpper = "NaN".ToUpper Then objResults = "0"
        End If

        ' These are the same type branches as UpdateContact. The text branch adds the conversion
        ' fallback and the STAGE route.
        Select Case ResultsFieldDescriptor.ACTFieldType
            Case FieldDataType.Boolean, FieldDataType.Character, FieldDataType.CharacterLarge, FieldDataType.CharacterLargest, FieldDataType.CharacterSmall, FieldDataType.CharacterTiny, FieldDataType.Currency, FieldDataType.EncryptedString
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then

                        Dim newVal As String = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = CType(objResults.ToString, String)
                        Else
                            ' If CType cannot make a String from the result, its ToString text is
                            ' used instead.
                            Try
                                newVal = CType(objResults, String)
                            Catch ex As Exception
                                newVal = objResults.ToString
                            End Try
                        End If

                        ' The alias is read with ToString below, so a text-like opportunity target
                        ' needs a non-null Alias whenever its value changes.
                        If ResultsFieldDescriptor.GetValue(CurrentOpportunity) IsNot newVal Then
                            ' A target whose alias is STAGE is set through the opportunity's Stage
                            ' property, using the first stage that GetStages returns for the
                            ' result text, not through SetValue. GetStages must return at least
                            ' one stage, or the indexing throws to the caller.
                            If ResultsFieldDescriptor.Alias.ToString.ToUpper = "STAGE" Then
                                ' A new StageManager is created for each stage write.
                                Dim sMgr As New StageManager(HostFramework)
                                ' GetStages receives the result text itself, so the formula has to
                                ' produce text that GetStages can resolve to a stage.
                                Dim stages() As Stage = sMgr.GetStages(newVal)
                                ' When several stages come back, only the first is used.
                                CurrentOpportunity.Stage = stages(0)
                            Else
                                ' Every other text-like target is written with SetValue.
                                ResultsFieldDescriptor.SetValue(CurrentOpportunity, newVal)
                            End If
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)

                    End If

                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.TimeInterval
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As DateTime = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = Convert.ToDateTime(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.DateTime" Then
                            newVal = CType(objResults, DateTime)
                        Else
                            newVal = Convert.ToDateTime(objResults.ToString)
                        End If
                        If Convert.ToDateTime(ResultsFieldDescriptor.GetValue(CurrentOpportunity)) <> Convert.ToDateTime(newVal) Then
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)
                    End If


                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Decimal2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Decimal = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = Convert.ToDecimal(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.Decimal" Then
                            newVal = CType(objResults, Decimal)
                        ElseIf objResults.GetType().ToString = "System.Double" Then
                            newVal = New Decimal(CType(objResults, Double))
                        Else
                            newVal = Convert.ToDecimal(objResults.ToString)
                        End If

                        If ResultsFieldDescriptor.GetValue(CurrentOpportunity) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)

                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Double2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Decimal = Nothing
                        If objResults.GetType().ToString = "System.String" Then
                            newVal = Convert.ToDecimal(objResults.ToString)
                        ElseIf objResults.GetType().ToString = "System.Decimal" Then
                            newVal = CType(objResults, Decimal)
                        Else
                            newVal = Convert.ToDecimal(objResults.ToString)
                        End If
                        If Convert.ToDecimal(ResultsFieldDescriptor.GetValue(CurrentOpportunity)) <> Convert.ToDecimal(newVal) Then
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)

                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Integer2
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        ' Rounding happens on the Decimal form of the result, before the Int32
                        ' conversion.
                        Dim newVal As Int32 = Convert.ToInt32(System.Math.Round(Convert.ToDecimal(objResults)))
                        If Convert.ToInt32(ResultsFieldDescriptor.GetValue(CurrentOpportunity)) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)

                    End If
                Catch ex As Exception
                    Throw ex
                End Try
            Case FieldDataType.Logical
                Try
                    If isTxtExpressionGood = True And Not objResults Is Nothing Then
                        Dim newVal As Boolean = False
                        If objResults.GetType().ToString = "System.String" Then
                            Select Case objResults.ToString.ToUpper
                                Case "YES", "TRUE", "1"
                                    newVal = True
                                Case "NO", "FALSE", "0"
                                    newVal = False
                                Case Else
                                    newVal = Convert.ToBoolean(objResults.ToString)
                            End Select
                        ElseIf objResults.GetType().ToString = "System.Boolean" Then
                            newVal = CType(objResults, Boolean)
                        Else
                            newVal = Convert.ToBoolean(objResults.ToString)
                        End If
                        If Convert.ToBoolean(ResultsFieldDescriptor.GetValue(CurrentOpportunity)) <> newVal Then
                            ResultsFieldDescriptor.SetValue(CurrentOpportunity, newVal)
                        End If
                    Else
                        ResultsFieldDescriptor.SetValue(CurrentOpportunity, Nothing)

                    End If
                Catch ex As Exception
                    Throw ex
                End Try

            Case FieldDataType.Calculated
                MessageBox.Show("Error in formula." & Chr(13) & Chr(13) & "Field Types: 'Calculated' are not supported", "Math", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            Case FieldDataType.CharacterList
                Exit Function
            Case Else

        End Select
        Try
            ' Saves through the application's current opportunity, not the CurrentOpportunity
            ' parameter.
            HostApplication.ApplicationState.CurrentOpportunity.Update()
        Catch ex As Exception
            Throw ex
        End Try
        Return True

    End Function


    ''' <summary>
    ''' Colours field controls on the detail view named by CurrentViewName. An unrecognised view
    ''' name does nothing, and a container that cannot be found is skipped.
    ''' </summary>
    Public Shared Sub ColorizeFields(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal ColorFormula As Drawing.Color, ByVal ColorResult As Drawing.Color, ByVal CurrentViewName As String)
        ' Errors from finding or colouring controls are rethrown to the caller.
        Try
            Select Case CurrentViewName
                Case "Act.UI.IContactDetailView"
                    ' The view name picks both the container searched for here and, inside
                    ' AddBackgroundColor, the classification function that rates each field.
                    Dim ctrlContainer As Control = Classes.ACTAPPFunctions.FindControl("ContactDetailView", HostApplication)

                    If Not ctrlContainer Is Nothing Then
                        ' Only the container's direct children are passed in, and
                        ' AddBackgroundColor walks the deeper levels itself.
                        For Each ctrl As Control In ctrlContainer.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, ctrl, ColorFormula, ColorResult)
                        Next
                    End If

                Case "Act.UI.ICompanyDetailView"
                    Dim ctrlContainer As Control = Classes.ACTAPPFunctions.FindControl("CompanyDetailView", HostApplication)

                    If Not ctrlContainer Is Nothing Then
                        For Each ctrl As Control In ctrlContainer.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, ctrl, ColorFormula, ColorResult)
                        Next
                    End If

                Case "Act.UI.IGroupDetailView"
                    Dim ctrlContainer As Control = Classes.ACTAPPFunctions.FindControl("GroupDetailView", HostApplication)

                    If Not ctrlContainer Is Nothing Then
                        For Each ctrl As Control In ctrlContainer.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, ctrl, ColorFormula, ColorResult)
                        Next
                    End If
                Case "Act.UI.IOpportunityDetailView"
                    Dim ctrlContainer As Control = Classes.ACTAPPFunctions.FindControl("OpportunityDetailView", HostApplication)

                    If Not ctrlContainer Is Nothing Then
                        For Each ctrl As Control In ctrlContainer.Controls
                            AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, ctrl, ColorFormula, ColorResult)
                        Next
                    End If


            End Select

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Walks uiControl's children recursively and colours each control bound to a field descriptor
    ''' according to how the active formulas use that field. No value is assigned, so it always
    ''' returns False.
    ''' </summary>
    Public Shared Function AddBackgroundColor(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal CurrentViewName As String, ByVal oDSMathFunctions As DataSet, ByVal uiControl As Control, ByVal ColorFormula As Drawing.Color, ByVal ColorResult As Drawing.Color) As Boolean
        ' Any exception in the walk outside the guarded property reads is rethrown to
        ' ColorizeFields.
        Try

            ' Only uiControl's children are examined. uiControl itself is coloured, if at all, by
            ' its parent's call.
            For Each ctrl As Control In uiControl.Controls
                ' isFieldDescriptor and DisplayName are reset for each child, so one control's
                ' field never colours another.
                Dim isFieldDescriptor As Boolean = False
                Dim DisplayName As String = String.Empty
                Try
                    ' Each property is checked through TypeDescriptor before the late-bound read,
                    ' so a control without it is not touched. When a control has both properties,
                    ' the FieldDescriptor name wins because it is read second. Any exception while
                    ' reading leaves the control uncoloured.
                    If Not TypeDescriptor.GetProperties(ctrl)("MutableEntityFieldDescriptor") Is Nothing Then
                        If Not CObj(ctrl).MutableEntityFieldDescriptor Is Nothing Then
                            isFieldDescriptor = True
                            DisplayName = CObj(ctrl).MutableEntityFieldDescriptor.DisplayName
                        End If


                    End If
                    If Not TypeDescriptor.GetProperties(ctrl)("FieldDescriptor") Is Nothing Then
                        If Not CObj(ctrl).FieldDescriptor Is Nothing Then
                            isFieldDescriptor = True
                            DisplayName = CObj(ctrl).FieldDescriptor.DisplayName
                        End If


                    End If
                Catch ex As Exception
                    Dim strr As String = ""
                End Try
                If isFieldDescriptor = True Then
                    ' 5 stays for a view name with no case below, and it matches no colour case.
                    Dim iCalcFieldResultFound As Integer = 5
                    ' Each field control starts a full scan of the formula rows, through the
                    ' classification function for the current view.
                    Select Case CurrentViewName
                        Case "Act.UI.IContactDetailView"
                            ' The contact function receives the descriptor's display name, not its
                            ' column name.
                            iCalcFieldResultFound = GetContactFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, DisplayName)
                        Case "Act.UI.ICompanyDetailView"
                            iCalcFieldResultFound = GetCompanyFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, DisplayName)
                        Case "Act.UI.IGroupDetailView"
                            iCalcFieldResultFound = GetGroupFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, DisplayName)
                        Case "Act.UI.IOpportunityDetailView"
                            iCalcFieldResultFound = GetOpportunityFieldCalculationType(HostApplication, HostFramework, oDSMathFunctions, DisplayName)
                    End Select
                    ' The colour is set inside the loop over the control's children, so a field
                    ' control with no children is not coloured.
                    For Each ctrlTxt As Control In ctrl.Controls

                        Select Case iCalcFieldResultFound
                            ' 0 means the field is the result of an active row, and it takes
                            ' ColorFormula.
                            Case 0
                                ' Comparing a Color with Nothing compares it with Color.Empty, so
                                ' an empty colour leaves the background as it is.
                                If ColorFormula <> Nothing Then
                                    ctrl.BackColor = ColorFormula
                                End If

                            ' 1 means an active row's formula refers to the field, and it takes
                            ' ColorResult.
                            Case 1
                                If ColorResult <> Nothing Then
                                    ctrl.BackColor = ColorResult

                                End If

                            ' -1, and the -8 and -9 values that come from inactive rows, leave the
                            ' colour unchanged.
                            Case -1

                        End Select

                        ' This call sits inside the loop over the same control's children. A field
                        ' control with three children therefore has its subtree walked three times
                        ' here and once more below, four in all. The colours set are the same each
                        ' time.
                        If ctrl.HasChildren Then AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, ctrl, ColorFormula, ColorResult)

                    Next
                End If
                ' Every child that has children is walked here, so field controls nested inside
                ' panels are reached.
                If ctrl.HasChildren Then AddBackgroundColor(HostApplication, HostFramework, CurrentViewName, oDSMathFunctions, ctrl, ColorFormula, ColorResult)

            Next


        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 if the field is the result of an active row, and 1 if an active row's formula
    ''' refers to it. Returns -9 or -8 if only inactive rows mention it, in a formula or as a
    ''' result. Returns -1 otherwise, for an unknown field, or on any error. Rows are read in table
    ''' order, not by OrderID, and a later matching active row overrides an earlier one.
    ''' </summary>
    Public Shared Function GetContactFieldCalculationType(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal sFieldName As String) As Integer
        Try
            ' The display name is resolved to a descriptor. Its alias, display and column names
            ' are then upper-cased and trimmed before every search, so " Total " is sought as
            ' ".TOTAL".
            Dim Field As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(sFieldName, HostFramework)

            If Not Field Is Nothing Then
                ' -1 is the starting answer, and it stays when no row mentions the field.
                Dim iCalcFieldResultFound As Integer = -1
                ' Example: a field that is the result of row 1 and an input of row 2, both active,
                ' ends as 1, because row 2 is read last.
                For Each row As DataRow In oDSMathFunctions.Tables(0).Rows
                    ' A null Active value throws in Convert.ToBoolean, and the Catch returns -1
                    ' for the field.
                    If Convert.ToBoolean(row.Item("Active")) = True Then

                        ' In VB, comparing a String with Nothing is also true for an empty alias,
                        ' so an empty alias counts as missing.
                        If Field.Alias = Nothing Then

                            ' Formula matches use ".NAME" with no closing bracket, so ".TOTAL"
                            ' also matches ".TOTALS". Result matches need the whole "[NAME]".
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            ' The column name is tested after the display name with the same
                            ' ".NAME" rule, so either name marks the field as an input.
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If

                            ' The result tests come after the formula tests, so within one row a
                            ' field that is both input and result gets 0.
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If

                        Else

                            ' With an alias present, the alias is tried first and then the display
                            ' and column names. Any one of them is enough.
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.Alias.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If

                            ' Result tests use the same three names, each wrapped as "[NAME]", so
                            ' a ResultField written as "[X.NAME]" does not match them.
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.Alias.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If

                        End If
                    ElseIf iCalcFieldResultFound = -1 Then
                        ' Inactive rows are consulted only while the value is still -1, and only
                        ' by display name. Within the same row, -8 (result) replaces -9 (formula).
                        ' An active row later in the table still overrides either.
                        If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                            iCalcFieldResultFound = -9
                        End If
                        If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                            iCalcFieldResultFound = -8
                        End If
                    End If

                Next
                ' The answer reflects every row in the table, because the scan never stops early.
                Return iCalcFieldResultFound


            End If
            ' A field name with no descriptor is reported as -1, which leaves the control
            ' uncoloured.
            Return -1
        Catch ex As Exception
            Return -1
        End Try
        Return -1

    End Function

    ''' <summary>
    ''' Same classification as GetContactFieldCalculationType, for company fields. Any exception
    ''' falls through to -1.
    ''' </summary>
    Public Shared Function GetCompanyFieldCalculationType(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal sFieldName As String) As Integer
        Try
            ' The company field is resolved from the name the control shows.
            Dim Field As CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(sFieldName, HostFramework)

            If Not Field Is Nothing Then
                Dim iCalcFieldResultFound As Integer = -1

                For Each row As DataRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(row.Item("Active")) = True Then

                        ' The two-name form is used when the alias is Nothing or empty, and the
                        ' three-name form otherwise.
                        If Field.Alias = Nothing Then

                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If

                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If

                        Else

                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.Alias.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If

                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.Alias.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If

                        End If
                    ElseIf iCalcFieldResultFound = -1 Then
                        If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                            iCalcFieldResultFound = -9
                        End If
                        If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                            iCalcFieldResultFound = -8
                        End If
                    End If
                Next
                Return iCalcFieldResultFound

            End If
            ' A display name that resolves to no company field gives -1.
            Return -1
        Catch ex As Exception

        End Try
        Return -1
    End Function
    ''' <summary>
    ''' Same classification as GetContactFieldCalculationType, for group fields. Any exception falls
    ''' through to -1.
    ''' </summary>
    Public Shared Function GetGroupFieldCalculationType(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal sFieldName As String) As Integer
        Try
            ' The group field is resolved from the control's display name with the group helper.
            Dim Field As GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(sFieldName, HostFramework)

            If Not Field Is Nothing Then
                Dim iCalcFieldResultFound As Integer = -1

                For Each row As DataRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(row.Item("Active")) = True Then

                        If Field.Alias = Nothing Then

                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If

                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If

                        Else

                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.Alias.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If

                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.Alias.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If

                        End If
                    ElseIf iCalcFieldResultFound = -1 Then
                        If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                            iCalcFieldResultFound = -9
                        End If
                        If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                            iCalcFieldResultFound = -8
                        End If
                    End If
                Next
                Return iCalcFieldResultFound

            End If
            Return -1
        Catch ex As Exception

        End Try
        Return -1
    End Function
    ''' <summary>
    ''' Same classification as GetContactFieldCalculationType, for opportunity fields. Any exception
    ''' falls through to -1.
    ''' </summary>
    Public Shared Function GetOpportunityFieldCalculationType(ByVal HostApplication As Object, ByVal HostFramework As ActFramework, ByVal oDSMathFunctions As DataSet, ByVal sFieldName As String) As Integer
        Try
            ' Opportunity fields come from the mutable-entity helper, with the framework passed
            ' first.
            Dim Field As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, sFieldName)

            If Not Field Is Nothing Then
                Dim iCalcFieldResultFound As Integer = -1

                For Each row As DataRow In oDSMathFunctions.Tables(0).Rows
                    If Convert.ToBoolean(row.Item("Active")) = True Then

                        If Field.Alias = Nothing Then

                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If

                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If

                        Else

                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.Alias.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If
                            If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.ColumnName.ToUpper.Trim) <> -1 Then
                                iCalcFieldResultFound = 1
                            End If

                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.Alias.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If
                            If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.ColumnName.ToUpper.Trim & "]") <> -1 Then
                                iCalcFieldResultFound = 0
                            End If

                        End If
                    ElseIf iCalcFieldResultFound = -1 Then
                        If row.Item("Formula").ToString.ToUpper.IndexOf("." & Field.DisplayName.ToUpper.Trim) <> -1 Then
                            iCalcFieldResultFound = -9
                        End If
                        If row.Item("ResultField").ToString.ToUpper.IndexOf("[" & Field.DisplayName.ToUpper.Trim & "]") <> -1 Then
                            iCalcFieldResultFound = -8
                        End If
                    End If
                Next
                Return iCalcFieldResultFound

            End If
            Return -1
        Catch ex As Exception

        End Try
        Return -1
    End Function


End Class
