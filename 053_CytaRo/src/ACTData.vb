' Maps record-type enum values to internal table names and to display labels, and runs a select
' statement over OLE DB into a named DataTable. The two name lookups are separate Select
' statements, so a new enum member must be added to each, and their fallbacks differ. GetDataTable
' never opens the connection itself; the adapter's Fill does, and the command and connection are
' disposed on every exit.
Option Explicit On
Option Strict On

Imports System.Data
Imports System.Data.OleDb


''' <summary>
''' All members are Shared, so callers use them through the class name without creating an instance.
''' </summary>
Public Class ACTData
    'Diffent Types of Records in ACT
    Public Enum ACTTableName
        ''' <summary>
        ''' Only NONE and the values 11 to 15 have no table of their own in the name lookups below;
        ''' GetTableName gives NONE and 11 an empty name.
        ''' </summary>
        [NONE] = -1
        TBL_CONTACT = 0
        TBL_ACTIVITY = 1
        TBL_OPPORTUNITY = 2
        TBL_COMPANY = 3
        TBL_GROUP = 4
        TBL_NOTE = 5
        TBL_HISTORY = 6
        TBL_ATTACHMENT = 7
        TBL_PRODUCTS = 8
        TBL_ASSOCIATIONS = 9
        TBL_CUSTOM = 10
        TBL_CONTACT_CONTACT = 11
        TBL_CONTACT_GROUPS = 12
        TBL_CONTACT_COMPANIES = 13
        TBL_SECONDARY_CONTACT = 14
        TBL_DOCUMENTS = 15
    End Enum

    Public Enum ACTFieldDataType
        ACTYesNo = 0
        ACTTextCharacter = 1
        ACTTextInitialCaps = 2
        ACTTextLowercase = 3
        ACTTextUpperCase = 4
        ACTTextMemo = 5
        ACTTextUrl = 6
        ACTNumber = 7
        ACTCurrency = 8
        ACTDecimal = 9
        ACTDate = 10
        ACTTime = 11
        ACTDateTime = 12
        ACTAnnualEvent = 13
        ACTPicture = 14
        ACTCalculated = 15
        ACTTextEmail = 16
        ACTTextPhone = 17
    End Enum

    ''' <summary>
    ''' NONE and TBL_CONTACT_CONTACT (11) return an empty name; any other unlisted value, such as
    ''' 12 to 15, returns the same string as TBL_ACTIVITY. The final empty return is otherwise
    ''' reached only if the Select throws.
    ''' </summary>
    Shared Function GetTableName(ByVal ACTDatabasesType As ACTTableName) As String

        Try

            Select Case ACTDatabasesType
                Case ACTTableName.TBL_ACTIVITY
                    ' The name carries a trailing space, and Case Else returns the same spaced
                    ' text, so callers comparing or joining it get that space too.
                    Return "ACTIVITY "
                Case ACTTableName.TBL_ASSOCIATIONS
                    Return "TBL_ASSOCIATIONS"
                Case ACTTableName.TBL_ATTACHMENT
                    Return "TBL_ATTACHMENT"
                Case ACTTableName.TBL_COMPANY
                    Return "TBL_COMPANY"
                Case ACTTableName.TBL_CONTACT
                    Return "TBL_CONTACT"
                Case ACTTableName.TBL_CUSTOM
                    Return "TBL_CUSTOM"
                Case ACTTableName.TBL_GROUP
                    Return "TBL_GROUP"
                Case ACTTableName.TBL_HISTORY
                    Return "TBL_HISTORY"
                Case ACTTableName.TBL_NOTE
                    Return "TBL_NOTE"
                Case ACTTableName.TBL_OPPORTUNITY
                    Return "TBL_OPPORTUNITY"
                Case ACTTableName.TBL_PRODUCTS
                    Return "TBL_PRODUCTS"
                Case ACTTableName.NONE, ACTTableName.TBL_CONTACT_CONTACT
                    Return String.Empty
                Case Else
                    Return "ACTIVITY "
            End Select
        Catch ex As Exception
            ' A failure is logged and control falls through to the empty return below instead of
            ' rethrowing.
            LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Unlike GetTableName, NONE and 11 to 15 all reach Case Else and get the contacts label, so an
    ''' empty string comes back only after a logged exception.
    ''' </summary>
    Shared Function GetTableDisplayName(ByVal ACTDatabasesType As ACTTableName) As String
        Try
            Select Case ACTDatabasesType
                Case ACTTableName.TBL_ACTIVITY
                    Return "ACT! - Activities"
                Case ACTTableName.TBL_ASSOCIATIONS
                    Return "Gallanex - Associations"
                Case ACTTableName.TBL_ATTACHMENT
                    Return "ACT! - Attachment"
                Case ACTTableName.TBL_COMPANY
                    Return "ACT! - Company"
                Case ACTTableName.TBL_CONTACT
                    Return "ACT! - Contact"
                Case ACTTableName.TBL_CUSTOM
                    Return "ACT! - Custom"
                Case ACTTableName.TBL_GROUP
                    Return "ACT! - Group"
                Case ACTTableName.TBL_HISTORY
                    Return "ACT! - History"
                Case ACTTableName.TBL_NOTE
                    Return "ACT! - Notes"
                Case ACTTableName.TBL_OPPORTUNITY
                    Return "ACT! - Opportunities"
                Case ACTTableName.TBL_PRODUCTS
                    Return "ACT! - Products"
                Case Else
                    Return "ACT! - Contacts"
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")
        End Try
        Return String.Empty
    End Function


    ''' <summary>
    ''' Runs SelectCommand unchanged and returns its rows in a DataTable named TableName; callers
    ''' must escape any values they build into the SQL, as GetCustomMergeFields does with quotes.
    ''' </summary>
    Shared Function GetDataTable(ByVal CurrentConnectionString As String, _
        ByVal SelectCommand As String, _
        ByVal TableName As String) As DataTable


        ' Declared outside the Try so Finally can reach them; if a constructor throws, whatever is
        ' still unassigned stays Nothing and the checks there skip it.
        Dim cmd As OleDbCommand
        Dim mDataTable As DataTable
        Dim connection As OleDbConnection
        Try
            connection = New OleDbConnection(CurrentConnectionString)
            cmd = New OleDbCommand(SelectCommand, connection)
            ' Raises the limit from the default 30 seconds to 300.
            cmd.CommandTimeout = 300
            Using DA As New OleDbDataAdapter(cmd)
                mDataTable = New DataTable(TableName)
                ' Fill opens the closed connection, reads every row and closes it again.
                DA.Fill(mDataTable)

                ' Returning here disposes the adapter and then runs Finally; the filled table is
                ' disconnected and stays usable afterwards.
                Return mDataTable
            End Using
        Catch ex As Exception
            Throw ex
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
            If connection IsNot Nothing Then connection.Dispose()
        End Try

    End Function


    ''' <summary>
    ''' Shared fields rather than constants, so any code can reassign them; the first value is the
    ''' common prefix of the next two.
    ''' </summary>
    Public Shared GALLANEX_EXTENDED As String = "TOOLKITEXTENDED_"
    Public Shared GALLANEX_EXTENDED_ACTIVITY As String = "TOOLKITEXTENDED_ACTV"
    Public Shared GALLANEX_EXTENDED_OPPORTUNITY As String = "TOOLKITEXTENDED_OPPOR"
    Public Shared GALLANEX_RELATION_ENTITY_NAME As String = "GALLANEX_RELATION"

End Class
