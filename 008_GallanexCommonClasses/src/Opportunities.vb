' Shared helpers for Act! opportunities. They cover a bulk editor that writes values chosen in a
' dialog onto many opportunities, a reader that turns one opportunity field into display text, and
' lookups of the contacts, companies and groups linked to a set of opportunities (or of all those
' not linked). They also cover an OLE DB read of the OPPORTUNITY table's column layout, navigation
' to an opportunity's contacts, and deletion. Each method here is Shared, takes the ActFramework
' it works against and shares no fields with the others. Every delete overload ends in the one
' that hands the entity to the framework, and the ID-based routines first fetch a fresh copy
' through GetOpportunityByGuid.
#Region "**** Imports **** "

Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Act.Shared
Imports Act.Shared.Collections
Imports Act.Framework.Opportunities
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Companies
Imports System.Data.OleDb

Imports Act.UI
Imports Act.UI.UILookupManager
Imports System.Runtime.CompilerServices
Imports Gallanex.Common.Classes.DateHandler

Imports Gallanex.Common.Utilities

#End Region

Partial Public Class Opportunities

#Region "**** Change Values **** "

    ''' <summary>
    ''' Shows the update dialog once for the whole list and, on OK, copies each field whose update
    ''' flag the user set onto every opportunity, leaving unflagged fields as they were. Any
    ''' exception is passed to LogError.Write and the method returns normally.
    ''' </summary>
    Public Shared Sub ChangeValues(ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityList As OpportunityList, ByVal sType As String)
        Try
            Using vu As New Gallanex.Common.Views.UpdateOpportunities(HostFramework, Nothing)
            ' The prompt counts the list as given, so an empty list still opens the dialog with
            ' "Update 0 opportunities?" and then changes nothing.
            vu.SetLblText("Update " & OpportunityList.Count.ToString & " opportunities?")
            vu.SetbtnText("Update Now")
            If vu.ShowDialog = DialogResult.OK Then
                ' The dialog's getters are called again for each opportunity inside this loop,
                ' after the dialog has closed but before Using disposes it.
                For Each oppRow As Act.Framework.Opportunities.Opportunity In OpportunityList
                    If vu.UpdateStatus Then
                        oppRow.Status = vu.GetOppStatus()
                    End If

                    If vu.UpdateProbability Then
                        oppRow.Probability = vu.GetOppProbability()
                    End If

                    If vu.UpdateOpenDate Then
                        oppRow.OpenDate = vu.GetOppOpenDate()
                    End If

                    If vu.UpdateEstCloseDate Then
                        oppRow.EstimatedCloseDate = vu.GetOppEstCloseDate()
                    End If

                    If vu.UpdateActualDate Then
                        oppRow.ActualCloseDate = vu.GetOppActualCloseDate()
                    End If

                    If vu.UpdateProcessStage Then
                        oppRow.Stage = vu.GetOppStage()
                    End If
                    ' The record manager is set through SetRecordManager rather than by a property
                    ' assignment like the other fields.
                    If vu.UpdateRecordManager Then
                        oppRow.SetRecordManager(vu.GetOppRecordManager())
                    End If

                    ' Each opportunity is saved on its own, so if a save or getter throws, the
                    ' ones earlier in the list stay saved and the rest are left untouched.
                    oppRow.Update()
                Next 'End of FOR LOOP
            End If
            End Using
        Catch ex As Exception
            ' Logged under the method's name; nothing is rethrown.
            LogError.Write(ex, "ChangeValues")
        End Try
    End Sub
#End Region

#Region "**** Table Values ****"
    ''' <summary>
    ''' Reads one opportunity field named by FieldName and returns it as text, choosing a format by
    ''' the descriptor's ACTFieldType. A value that reads as empty or zero, or that fails to
    ''' convert, gives sEmptyReturnStringValue instead, and a value held as RTF comes back as its
    ''' plain text. Every failure, including an unknown field name, surfaces as
    ''' ExceptionCustom.ACTFieldNotFound.
    ''' </summary>
    Public Shared Function GetTableValue(ByVal HostFramework As Act.Framework.ActFramework, ByVal FieldName As String, _
                                    ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity, ByVal sEmptyReturnStringValue As String) As String
        Dim m_ContactFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
        Dim sReturnValue As String = String.Empty

        Try
            Try
                ' Any error from the lookup helper is reported as a missing field, the same as a
                ' lookup that returns Nothing below.
                m_ContactFieldDescriptor = GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)
            Catch ex As Exception
                Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_OPPORTUNITY.ToString)
            End Try

            ' A lookup that returns Nothing without throwing gets the same exception, naming the
            ' field and the opportunity table.
            If m_ContactFieldDescriptor Is Nothing Then Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, ACTData.ACTTableName.TBL_OPPORTUNITY.ToString)

            Dim sTemp As String = Nothing
            Dim dTemp As Date
            Dim iTemp As Integer = 0
            Dim lBooleanval As Boolean = False
            ' Each case has its own Try with an empty Catch, so a value that cannot be converted
            ' leaves sReturnValue empty and the empty-value default takes over at the end.
            Select Case m_ContactFieldDescriptor.ACTFieldType
                Case CType(13, FieldDataType)
                    Try
                        ' Date.MinValue is treated as no date; any other value keeps only its date
                        ' part, in the current culture's long date form, with the time of day
                        ' dropped.
                        dTemp = CDate(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        If dTemp = Date.MinValue Then
                            sReturnValue = "" ' empty date imported
                        Else
                            sReturnValue = dTemp.ToLongDateString ' NOTE WE LOSE TIME BUT ALL WE WANT IS DATE
                        End If
                    Catch ex As Exception
                    End Try

                Case CType(10, FieldDataType)
                    Try
                        ' Same handling as the case above: Date.MinValue gives empty, anything
                        ' else its long date string without the time.
                        dTemp = CDate(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))

                        If dTemp = Date.MinValue Then
                            sReturnValue = "" ' empty date imported
                        Else
                            sReturnValue = dTemp.ToLongDateString ' NOTE WE LOSE TIME BUT ALL WE WANT IS DATE
                        End If
                    Catch ex As Exception
                    End Try

                    '------------------------------ DATETIME FIELD

                Case CType(12, FieldDataType)
                    Try
                        ' Unlike the date cases, the value is shifted to UTC and CStr formats it
                        ' with the current culture, so date and time are both kept; a value whose
                        ' Kind is Local or Unspecified is treated as local time before the shift.
                        dTemp = CDate(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))

                        If dTemp = Date.MinValue Then
                            sReturnValue = "" ' empty date imported
                        Else
                            sReturnValue = CStr(dTemp.ToUniversalTime)
                        End If
                    Catch ex As Exception
                    End Try
                    '------------------------------ TIME FIELD
                Case CType(11, FieldDataType)
                    Try
                        ' Only the time of day is kept, in the current culture's long time form;
                        ' Date.MinValue still counts as empty.
                        dTemp = CDate(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))

                        If dTemp = Date.MinValue Then
                            sReturnValue = "" ' empty date imported
                        Else
                            sReturnValue = dTemp.ToLongTimeString()
                        End If
                    Catch ex As Exception
                    End Try
                    '------------------------------ TEXT FIELD
                Case CType(1, FieldDataType), CType(2, FieldDataType), CType(3, FieldDataType), CType(4, FieldDataType)
                    Try
                        sTemp = CStr(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        ' In VB, comparing a string to Nothing with = is also true for "", so both
                        ' a missing and an empty text leave sReturnValue empty and end up as the
                        ' default.
                        If sTemp = Nothing Then
                            sTemp = ""
                        Else
                            sReturnValue = sTemp
                        End If
                    Catch ex As Exception

                    End Try


                ' Handled like text: the value goes through CStr, and an empty or missing string
                ' ends up as the default.
                Case CType(17, FieldDataType)
                    Try
                        sTemp = CStr(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        If sTemp = Nothing Then
                            sReturnValue = "" 'had to set to empty string to change value
                        Else
                            sReturnValue = sTemp
                        End If
                    Catch ex As Exception

                    End Try

                Case CType(5, FieldDataType)
                    Try
                        sTemp = CStr(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        If sTemp = Nothing Then
                            sReturnValue = "" 'had to set to empty string to change value
                        Else
                            sReturnValue = sTemp
                        End If
                    Catch ex As Exception

                    End Try

                ' A stored 0 cannot be told apart from an empty value here, since both return the
                ' default. CInt rounds fractions to the nearest even integer, so 2.5 gives 2 and
                ' 3.5 gives 4, and a value outside the Integer range throws and is swallowed.
                Case CType(15, FieldDataType)
                    Try
                        iTemp = CInt(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        If iTemp = 0 Then
                            sReturnValue = "" 'had to set to empty string to change value
                        Else
                            sReturnValue = iTemp.ToString
                        End If
                    Catch ex As Exception

                    End Try

                ' Zero is returned as the default rather than as a formatted zero amount.
                Case CType(8, FieldDataType)
                    Try
                        Dim dCurrency As Decimal = CDec(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        If dCurrency = 0 Then
                            sReturnValue = "" 'had to set to empty string to change value
                        Else
                            ' "c" gives the current culture's currency text with the cents kept,
                            ' for example "$1,234.56" under en-US.
                            sReturnValue = dCurrency.ToString("c")
                        End If
                    Catch ex As Exception

                    End Try

                ' "d" gives plain digits with a leading minus for negatives and no group
                ' separators, so 12345 gives "12345" and -42 gives "-42"; zero again gives the
                ' default.
                Case CType(9, FieldDataType)
                    Try
                        iTemp = CInt(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        If iTemp = 0 Then
                            sReturnValue = "" 'had to set to empty string to change value
                        Else
                            sReturnValue = iTemp.ToString("d") ' best format
                        End If
                    Catch ex As Exception

                    End Try

                Case CType(7, FieldDataType)
                    Try
                        iTemp = CInt(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        If iTemp = 0 Then
                            sReturnValue = "" 'had to set to empty string to change value
                        Else
                            sReturnValue = iTemp.ToString("d") ' best format
                        End If
                    Catch ex As Exception

                    End Try

                ' No value is read for this type, so the method returns the default for it.
                Case CType(14, FieldDataType)

                Case CType(6, FieldDataType)
                    Try
                        sTemp = CStr(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        If sTemp = Nothing Then
                            sReturnValue = "" 'had to set to empty string to change value
                        Else
                            sReturnValue = sTemp
                        End If
                    Catch ex As Exception

                    End Try

                Case CType(16, FieldDataType)
                    Try
                        sTemp = CStr(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        If sTemp = Nothing Then
                            sReturnValue = "" 'had to set to empty string to change value
                        Else
                            sReturnValue = sTemp
                        End If
                    Catch ex As Exception

                    End Try
                    '------------------------------ BOOLEAN FIELD

                Case CType(0, FieldDataType)
                    ' A value that converts always gives text, "False" or "True", so it never
                    ' falls back to the default; only a failed conversion does.
                    Try
                        lBooleanval = CBool(m_ContactFieldDescriptor.GetValue(CurrentOpportunity))
                        If lBooleanval = False Then
                            sReturnValue = "False"
                        Else
                            sReturnValue = lBooleanval.ToString()
                        End If
                    Catch ex As Exception

                    End Try

                    '------------------------------ UNKNOWN FIELD

                Case Else
                    ' Any type not listed reads nothing and so returns the default.
                    Try

                    Catch ex As Exception

                    End Try

            End Select

            ' Because the default is substituted before the RTF check, a default that is itself
            ' RTF is converted too.
            If sReturnValue = String.Empty Then sReturnValue = sEmptyReturnStringValue

            ' Only text at least five characters long can carry the five-character "{\rtf" marker;
            ' shorter text is left as it is.
            If sReturnValue.Length >= 5 Then
                If sReturnValue.StartsWith("{\rtf") Then
                    Using myDecRTB As New System.Windows.Forms.RichTextBox
                        ' Loading RTF into a RichTextBox and reading Text strips the control words
                        ' and groups, leaving only the visible characters.
                        myDecRTB.Rtf = sReturnValue
                        sReturnValue = myDecRTB.Text
                    End Using

                Else
                    sReturnValue = sReturnValue
                End If
            End If
            ' Applied again because RTF holding no visible text becomes an empty string after
            ' conversion.
            If sReturnValue = String.Empty Then sReturnValue = sEmptyReturnStringValue

            Return sReturnValue
        Catch ex As Exception
            ' Any other failure, such as an error from the RichTextBox, is also reported as a
            ' missing field, with the table given as the literal "TBL_Opportunity".
            Throw New ExceptionCustom.ACTFieldNotFound("ACT field was not found: ", FieldName, "TBL_Opportunity")
        End Try
    End Function

#End Region

#Region "**** Related Records ****"

    ''' <summary>
    ''' Collects the IDs of the contacts linked to the opportunities in the list. With
    ''' lReverseLookup False it returns those contacts; with True it returns the contacts in the
    ''' database that are not among them. Exceptions are rethrown to the caller.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As Act.Framework.ActFramework, ByVal opportunityList As OpportunityList, ByVal lReverseLookup As Boolean) As ContactList
        Try
            ' The array starts with one slot and grows by one for each link found, so a contact
            ' linked to several opportunities is stored once per link; if none are linked it keeps
            ' its single unwritten slot.
            Dim GuidString(0) As Guid
            Dim GuidCount As Integer = 0

            For Each OpportuityRow As Act.Framework.Opportunities.Opportunity In opportunityList
                ' GetContacts is called twice per opportunity: once to test for Nothing and again
                ' to enumerate.
                If Not OpportuityRow.GetContacts(Nothing) Is Nothing Then
                    For Each cnt As Act.Framework.Contacts.Contact In OpportuityRow.GetContacts(Nothing)
                        ReDim Preserve GuidString(GuidCount)
                        GuidString(GuidCount) = cnt.ID
                        GuidCount = GuidCount + 1
                    Next
                End If
            Next

            ' The forward case passes the collected IDs, duplicates included, to
            ' Contacts.GetContactListByIDs.
            If Not lReverseLookup Then 'Existing ones
                Dim contactList As ContactList = Contacts.GetContactListByIDs(HostFramework, Nothing, GuidString)
                Return contactList

            Else 'reserve lookup - NOT IN LIST
                ' The reverse lookup loads every contact and compares each ID with the collected
                ' array one entry at a time, so the work grows with the product of the two counts.
                Dim cntlist As ContactList = HostFramework.Contacts.GetContacts(Nothing)
                ' Room for every contact; the array is cut to the filled slots below.
                Dim NewGuidString(cntlist.Count - 1) As Guid
                Dim counter As Integer = 0
                For Each c As Contact In cntlist

                    'Is it already IN list
                    Dim bFoundinList As Boolean = False
                    ' Elements come back as Object and are unboxed with CType, so the Guids are
                    ' compared by value.
                    For Each s As Object In GuidString
                        If CType(s, Guid) = c.ID Then
                            bFoundinList = True
                            Exit For
                        End If
                    Next

                    If Not bFoundinList Then
                        Try
                            NewGuidString(counter) = c.ID
                            counter = counter + 1
                        Catch ex As Exception
                            Dim s As String = "SS"
                        End Try
                    End If
                Next
                ' Shrinks the array to the filled slots but never below one slot, so when every
                ' contact is linked it stays one slot long with nothing written to it.
                ReDim Preserve NewGuidString(System.Math.Max(counter, 1) - 1)

                ' Unlike the forward case, the reverse case asks the framework directly through
                ' Contacts.GetContactsByID.
                Dim contactList As ContactList = HostFramework.Contacts.GetContactsByID(Nothing, NewGuidString)
                Return contactList
            End If 'reverse lookup

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Follows the same pattern as GetContacts for the companies linked to the opportunities. Here
    ''' the reverse case grows its array one slot at a time and tests membership with
    ''' ArrayList.Contains.
    ''' </summary>
    Public Shared Function GetCompanies(ByVal HostFramework As Act.Framework.ActFramework, ByVal opportunityList As OpportunityList, ByVal lReverseLookup As Boolean) As CompanyList
        Try
            Dim GuidString(0) As Guid
            Dim GuidCount As Integer = 0

            For Each OpportuityRow As Act.Framework.Opportunities.Opportunity In opportunityList
                If Not OpportuityRow.GetCompanies(Nothing) Is Nothing Then
                    For Each cnt As Act.Framework.Companies.Company In OpportuityRow.GetCompanies(Nothing)
                        ReDim Preserve GuidString(GuidCount)
                        GuidString(GuidCount) = cnt.ID
                        GuidCount = GuidCount + 1
                    Next
                End If
            Next

            ' Companies.GetCompanyListByIDs is given the collected IDs, one per link, so
            ' duplicates are passed on as they are.
            If Not lReverseLookup Then
                Return Companies.GetCompanyListByIDs(HostFramework, Nothing, GuidString)

            Else 'reserve lookup - NOT IN LIST
                ' AddRange boxes each Guid, and Contains compares with Equals, so matching is by
                ' value.
                Dim cList As New ArrayList
                cList.AddRange(GuidString)

                ' Starts with one slot and grows for each unmatched company; if every company is
                ' linked, it stays one slot long with nothing written to it.
                Dim NewGuidString(0) As Guid
                Dim counter As Integer = 0
                For Each cnt As Company In HostFramework.Companies.GetCompanies(Nothing)

                    'Is it already IN list
                    If Not cList.Contains(cnt.ID) Then
                        ' ReDim Preserve copies the array on every addition, so building it costs
                        ' time proportional to the square of the result size.
                        ReDim Preserve NewGuidString(counter)
                        NewGuidString(counter) = cnt.ID
                        counter = counter + 1
                    End If
                Next

                Dim contactList As CompanyList = Companies.GetCompanyListByIDs(HostFramework, Nothing, NewGuidString)
                Return contactList
            End If 'reverse lookup

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same as GetCompanies, for groups, with Groups.GetGroupListByIDs building both the forward
    ''' and the reverse result.
    ''' </summary>
    Public Shared Function GetGroups(ByVal HostFramework As Act.Framework.ActFramework, ByVal opportunityList As OpportunityList, ByVal lReverseLookup As Boolean) As GroupList
        Try
            Dim GuidString(0) As Guid
            Dim GuidCount As Integer = 0

            For Each OpportuityRow As Act.Framework.Opportunities.Opportunity In opportunityList
                If Not OpportuityRow.GetGroups(Nothing) Is Nothing Then
                    For Each cnt As Act.Framework.Groups.Group In OpportuityRow.GetGroups(Nothing)
                        ReDim Preserve GuidString(GuidCount)
                        GuidString(GuidCount) = cnt.ID
                        GuidCount = GuidCount + 1
                    Next
                End If
            Next

            If Not lReverseLookup Then
                Return Groups.GetGroupListByIDs(HostFramework, Nothing, GuidString)

            Else 'reserve lookup - NOT IN LIST
                Dim cList As New ArrayList
                cList.AddRange(GuidString)

                Dim NewGuidString(0) As Guid
                Dim counter As Integer = 0
                ' Each group in the database is checked against the IDs linked to the
                ' opportunities, and only those not found are kept.
                For Each cnt As Group In HostFramework.Groups.GetGroups(Nothing)

                    'Is it already IN list
                    If Not cList.Contains(cnt.ID) Then
                        ReDim Preserve NewGuidString(counter)
                        NewGuidString(counter) = cnt.ID
                        counter = counter + 1
                    End If
                Next

                Dim contactList As GroupList = Groups.GetGroupListByIDs(HostFramework, Nothing, NewGuidString)
                Return contactList
            End If 'reverse lookup

        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region

#Region "**** DATA *******"

    '*****************************************************************************
    'Routine :      GetDataTableSchemaOnly
    '
    'Inputs : 
    '           CurrentConnectionString
    'Outputs : 
    '           Datatable
    'Comment : Gets the DataTable based on Column Headings INCLUDES DataTypes as well 
    '*****************************************************************************
    Public Shared Function GetDataTableSchemaOnly(ByVal CurrentConnectionString As String) As DataTable
        ' Declared outside the Try so that Finally can close them whether the read succeeds or
        ' throws.
        Dim connection As OleDbConnection = Nothing
        Dim dreader As OleDbDataReader = Nothing
        Try

            Dim command As OleDbCommand = Nothing

            Dim dtWork As DataTable = Nothing

            connection = New OleDbConnection
            command = New OleDbCommand
            connection.ConnectionString = CurrentConnectionString
            connection.Open()

            command.Connection = connection
            ' The whole table is selected, but CommandBehavior.SchemaOnly below means only column
            ' information comes back and no rows are read.
            command.CommandText = "SELECT * FROM OPPORTUNITY"


            dreader = command.ExecuteReader(CommandBehavior.SchemaOnly)

            ' Retrieve the column information from the data reader
            ' using the GetSchemaTable() method. The GetSchemaTable
            ' method returns the schema information in a DataTable.
            Dim myTable As DataTable = dreader.GetSchemaTable()

            ' The returned table gets columns only and never any rows.
            dtWork = New DataTable("OPPORTUNITY")

            Dim MyColumnsCollection As List(Of DataColumn) = New List(Of DataColumn)

            If Not myTable Is Nothing Then
                ' To retrieve the information for each column, step
                ' through each DataRow in the DataTable and the
                ' DataColumns in each DataRow.
                For Each r As DataRow In myTable.Rows
                    Dim columnName As String = Convert.ToString(r("ColumnName"))
                    ' Each schema row describes one result column; its DataType entry is the .NET
                    ' type the provider maps that column to.
                    Dim dc As DataColumn = New DataColumn(columnName, CType(r("DataType"), Type))
                    dc.Unique = CBool(r("IsUnique"))
                    dc.AllowDBNull = CBool(r("AllowDBNull"))
                    dc.AutoIncrement = CBool(r("IsAutoIncrement"))

                    MyColumnsCollection.Add(dc)
                    ' If two result columns share a name, only the first is added, since
                    ' DataColumnCollection rejects duplicate names.
                    If dtWork.Columns(columnName) Is Nothing Then
                        dtWork.Columns.Add(dc)
                    End If

                Next
            End If
            ' Close is called again in Finally; on a reader or connection that is already closed
            ' it has no effect.
            dreader.Close()
            connection.Close()

            Return dtWork

        Catch ex As Exception
            Throw ex
        Finally
            If dreader IsNot Nothing Then dreader.Close()
            If connection IsNot Nothing Then connection.Close()
        End Try

    End Function


#End Region

#Region "**** Goto CONTACT ****"
    ''' <summary>
    ''' Reloads the opportunity by ID so its current contact links are used, then opens a single
    ''' contact directly or loads several into the contact list view. Returns False when there are
    ''' no contacts or anything throws, including an ID that yields no opportunity.
    ''' </summary>
    Public Shared Function GotoOpportunityContact(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal OpportunityGuid As Guid) As Boolean
        Try
            'need to pull opportunity again as may have changed test
            Dim CurrentOpportunity As Act.Framework.Opportunities.Opportunity = GetOpportunityByGuid(HostFramework, OpportunityGuid)
            Dim CurrentContactsList As Act.Framework.Contacts.ContactList = CurrentOpportunity.GetContacts(Nothing)

            If CurrentContactsList.Count = 0 Then
                Return False
            ElseIf CurrentContactsList.Count = 1 Then
                ACTAPPFunctions.ShowContact(HostApplication, CurrentContactsList.Item(0))
            Else
                ' HostApplication is typed Object, so this call and the one below are bound at run
                ' time; a host lacking these members throws and the method returns False.
                HostApplication.UIContactManager.ShowListView()

                ' Installs the contacts as the current contact list together with a
                ' SimpleContactQuery built from query type 3.
                HostApplication.ApplicationState.SetCurrentContactList(CurrentContactsList, New Act.UI.UILookupManager.SimpleContactQuery(Nothing, CType(3, Act.UI.UILookupManager.SimpleContactQuery.ContactQueryType)), _
                                                                    False)
            End If
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "**** DELETE ****"
    ''' <summary>
    ''' Deletes one opportunity through DeleteMutableEntity, invoked by name with CallByName so the
    ''' method is looked up at run time on the Opportunities manager. Returns False only for
    ''' Nothing, and any error from the delete is rethrown.
    ''' </summary>
    Public Shared Function DeleteOpportunityMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunity As Act.Framework.Opportunities.Opportunity) As Boolean
        Try
            If Not cOpportunity Is Nothing Then
                CallByName(HostFramework.Opportunities, "DeleteMutableEntity", CallType.Method, cOpportunity)

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Looks the opportunity up by ID first and returns False when none comes back; otherwise the
    ''' entity overload does the delete.
    ''' </summary>
    Public Shared Function DeleteOpportunityMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityGuid As Guid) As Boolean
        Try
            Dim cOpportunity As Act.Framework.Opportunities.Opportunity = GetOpportunityByGuid(HostFramework, cOpportunityGuid)
            If Not cOpportunity Is Nothing Then
                DeleteOpportunityMutable(HostFramework, cOpportunity)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex

        End Try

    End Function


    ''' <summary>
    ''' Deletes by ID, so each opportunity is fetched again before deletion. The first exception
    ''' stops the loop, and those already deleted stay deleted. Returns True once the whole list is
    ''' processed, even if some IDs found nothing.
    ''' </summary>
    Public Shared Function DeleteOpportunitiesMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityList As OpportunityList) As Boolean

        Try
            For Each cont As Act.Framework.Opportunities.Opportunity In cOpportunityList
                DeleteOpportunityMutable(HostFramework, cont.ID)
            Next
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Same steps as the ID overload of DeleteOpportunityMutable: fetch by ID, delete through the
    ''' entity overload, and return False when nothing is found.
    ''' </summary>
    Public Shared Function DeleteOpportunity(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityGuid As Guid) As Boolean
        Try
            Dim cOpportunity As Act.Framework.Opportunities.Opportunity = GetOpportunityByGuid(HostFramework, cOpportunityGuid)
            If Not cOpportunity Is Nothing Then
                DeleteOpportunityMutable(HostFramework, cOpportunity)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Unlike DeleteOpportunitiesMutable, hands each entity in the list straight to the delete
    ''' without fetching it again; the first exception stops the loop and is rethrown.
    ''' </summary>
    Public Shared Function DeleteOpportunities(ByVal HostFramework As Act.Framework.ActFramework, ByVal cOpportunityList As OpportunityList) As Boolean

        Try
            For Each cont As Act.Framework.Opportunities.Opportunity In cOpportunityList
                DeleteOpportunityMutable(HostFramework, cont)
            Next
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class
