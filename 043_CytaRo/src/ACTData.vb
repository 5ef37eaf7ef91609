' Turns table enum values into physical table names and readable labels, and runs a SELECT through
' OleDb into a named DataTable. The two name lookups are separate switches with different
' fallbacks and never touch the database. GetDataTable is the single query path that both
' merge-field builders call for their column-catalog rows. The shared string fields hold view and
' entity names that other code matches as literals.
Imports System.Data.OleDb

Public Class ACTData

    ''' <summary>
    ''' NONE is -1, so TBL_CONTACT is 0 and every later member counts up by one in declaration
    ''' order; inserting a member renumbers all members after it.
    ''' </summary>
    Public Enum ACTTableName
        NONE = -1
        TBL_CONTACT
        TBL_ACTIVITY
        TBL_OPPORTUNITY
        TBL_COMPANY
        TBL_GROUP
        TBL_NOTE
        TBL_HISTORY
        TBL_ATTACHMENT
        TBL_PRODUCTS
        TBL_ASSOCIATIONS
        TBL_CUSTOM
        TBL_CONTACT_CONTACT
        TBL_CONTACT_GROUPS
        TBL_CONTACT_COMPANIES
        TBL_SECONDARY_CONTACT
        TBL_DOCUMENTS
    End Enum

    Public Enum ACTFieldDataType
        ACTYesNo
        ACTTextCharacter
        ACTTextInitialCaps
        ACTTextLowercase
        ACTTextUpperCase
        ACTTextMemo
        ACTTextUrl
        ACTNumber
        ACTCurrency
        ACTDecimal
        ACTDate
        ACTTime
        ACTDateTime
        ACTAnnualEvent
        ACTPicture
        ACTCalculated
        ACTTextEmail
        ACTTextPhone
    End Enum

    ''' <summary>
    ''' These are Shared fields rather than constants, so any code can reassign them and every later
    ''' reader sees the new value. GALLANEX_EXTENDED is the common prefix of the next two values,
    ''' for example "TOOLKITEXTENDED_" plus "ACTV".
    ''' </summary>
    Public Shared GALLANEX_RELATION_ENTITY_NAME As String = "GALLANEX_RELATION"
    Public Shared GALLANEX_EXTENDED As String = "TOOLKITEXTENDED_"
    Public Shared GALLANEX_EXTENDED_ACTIVITY As String = "TOOLKITEXTENDED_ACTV"
    Public Shared GALLANEX_EXTENDED_OPPORTUNITY As String = "TOOLKITEXTENDED_OPPOR"

    ''' <summary>
    ''' NONE and TBL_CONTACT_CONTACT give an empty name. Other types without a case, such as
    ''' TBL_CONTACT_GROUPS and TBL_DOCUMENTS, fall back to the activity table name.
    ''' </summary>
    Public Shared Function GetTableName(ByVal ACTDatabasesType As ACTTableName) As String
        Try
            Select Case ACTDatabasesType
                Case ACTTableName.TBL_ACTIVITY : Return "ACTIVITY "
                Case ACTTableName.TBL_ASSOCIATIONS : Return "TBL_ASSOCIATIONS"
                Case ACTTableName.TBL_ATTACHMENT : Return "TBL_ATTACHMENT"
                Case ACTTableName.TBL_COMPANY : Return "TBL_COMPANY"
                Case ACTTableName.TBL_CONTACT : Return "TBL_CONTACT"
                Case ACTTableName.TBL_CUSTOM : Return "TBL_CUSTOM"
                Case ACTTableName.TBL_GROUP : Return "TBL_GROUP"
                Case ACTTableName.TBL_HISTORY : Return "TBL_HISTORY"
                Case ACTTableName.TBL_NOTE : Return "TBL_NOTE"
                Case ACTTableName.TBL_OPPORTUNITY : Return "TBL_OPPORTUNITY"
                Case ACTTableName.TBL_PRODUCTS : Return "TBL_PRODUCTS"
                Case ACTTableName.NONE, ACTTableName.TBL_CONTACT_CONTACT : Return String.Empty
                Case Else : Return "ACTIVITY "
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")
        End Try

        ' Every Select branch returns, so this line is reached only after the Catch has logged an
        ' exception.
        Return String.Empty

    End Function

    ''' <summary>
    ''' Types without a case, including NONE, get the contacts display name, whereas GetTableName
    ''' falls back to the activity name (or an empty name for NONE and TBL_CONTACT_CONTACT).
    ''' </summary>
    Public Shared Function GetTableDisplayName(ByVal ACTDatabasesType As ACTTableName) As String
        Try
            Select Case ACTDatabasesType
                Case ACTTableName.TBL_ACTIVITY : Return "ACT! - Activities"
                Case ACTTableName.TBL_ASSOCIATIONS : Return "Gallanex - Associations"
                Case ACTTableName.TBL_ATTACHMENT : Return "ACT! - Attachment"
                Case ACTTableName.TBL_COMPANY : Return "ACT! - Company"
                Case ACTTableName.TBL_CONTACT : Return "ACT! - Contact"
                Case ACTTableName.TBL_CUSTOM : Return "ACT! - Custom"
                Case ACTTableName.TBL_GROUP : Return "ACT! - Group"
                Case ACTTableName.TBL_HISTORY : Return "ACT! - History"
                Case ACTTableName.TBL_NOTE : Return "ACT! - Notes"
                Case ACTTableName.TBL_OPPORTUNITY : Return "ACT! - Opportunities"
                Case ACTTableName.TBL_PRODUCTS : Return "ACT! - Products"
                Case Else : Return "ACT! - Contacts"
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")
        End Try

        ' As in GetTableName, this runs only after the Catch block has logged an exception.
        Return String.Empty

    End Function

    ''' <summary>
    ''' Any connection, command or fill error leaves through the Catch to the caller. A query
    ''' matching nothing still yields a table that has the result's columns but zero rows.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal CurrentConnectionString As String, ByVal SelectCommand As String, ByVal TableName As String) As DataTable

        Try
            ' Create Connection and Command
            Using connection As New OleDbConnection(CurrentConnectionString), command As New OleDbCommand(SelectCommand, connection)
            ' CommandTimeout is in seconds, so 300 allows five minutes, ten times OleDb's default
            ' of 30.
            command.CommandTimeout = 300

            ' Create DataAdapter
            Using adapter As New OleDbDataAdapter(command)

                ' Fill DataTable.
                Dim oDTData As New DataTable(TableName)
                ' Fill opens the closed connection itself and closes it again when it finishes,
                ' which is why the code never calls Open.
                adapter.Fill(oDTData)

                ' Returning inside the Using blocks still disposes the adapter, command and
                ' connection. The DataTable is disconnected, so it stays usable afterward.
                Return oDTData

            End Using
            End Using

        Catch ex As System.Exception
            Throw ex
        Finally

        End Try

    End Function


End Class
