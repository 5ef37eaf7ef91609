Imports Gallanex.Common.Utilities

Public Class ACTData

#Region "Enums"

    ''' <summary>
    ''' Members take implicit values 0 to 17 in declaration order, so inserting or reordering
    ''' members changes the numbers noted beside them.
    ''' </summary>
    Public Enum ACTFieldDataType

        ACTYesNo '(0) = Yes/No value    Yes, No, Checked, Unchecked
        ACTTextCharacter '(1) = Character text format    abc
        ACTTextInitialCaps '(2) = Initial Caps text format    Abc
        ACTTextLowercase '(3) = Lowercase text format    abc
        ACTTextUpperCase '(4) = Uppercase text format    ABC
        ACTTextMemo '(5) = Memo text format (usually multiple lines)    Any text
        ACTTextUrl '(6) = URL format    www.Act.com
        ACTNumber '(7) = Number format (any kind of number)    9
        ACTCurrency '(8) = Currency format    $1,000
        ACTDecimal '(9) = Decimal format    10.5
        ACTDate '(10) = Date format    m/d/yyyy
        ACTTime '(11) = Date and time format    m/d/yyyy h:mm am/pm
        ACTDateTime '(12) = Time format    h:mm am/pm
        ACTAnnualEvent '(13) = Annual event format                     m/d
        ACTPicture '(14) = Pictures 
        ACTCalculated '(15) = Picture format 
        ACTTextEmail '(16) = Email format 
        ACTTextPhone '(17) = Phone format 


    End Enum

    'Note:  Enum is named after ACT field named
    Public Enum ACTTableName
        ''' <summary>
        ''' Values are explicit, so reordering members keeps their numbers; NONE is -1 to stay
        ''' outside the 0 to 11 table range.
        ''' </summary>
        NONE = -1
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

    End Enum

#End Region

    Public Shared GALLANEX_RELATION_ENTITY_NAME As String = "GALLANEX_RELATION" 'This is name that user define in Act Database -> Associations
    Public Shared GALLANEX_EXTENDED As String = "TOOLKITEXTENDED_"
    ''' <summary>
    ''' The next two names begin with GALLANEX_EXTENDED, so any test for that prefix also matches
    ''' them.
    ''' </summary>
    Public Shared GALLANEX_EXTENDED_ACTIVITY As String = "TOOLKITEXTENDED_ACTV"
    Public Shared GALLANEX_EXTENDED_OPPORTUNITY As String = "TOOLKITEXTENDED_OPPOR"
    
    Public Shared Function GetTableName(ByVal ACTDatabasesType As ACTTableName) As String
        Try
            Select Case ACTDatabasesType
                Case ACTTableName.TBL_CONTACT
                    Return "TBL_CONTACT"
                Case ACTTableName.TBL_ACTIVITY
                    Return "ACTIVITY "
                Case ACTTableName.TBL_OPPORTUNITY
                    Return "TBL_OPPORTUNITY"
                Case ACTTableName.TBL_COMPANY
                    Return "TBL_COMPANY"
                Case ACTTableName.TBL_GROUP
                    Return "TBL_GROUP"
                Case ACTTableName.TBL_NOTE
                    Return "TBL_NOTE"
                Case ACTTableName.TBL_HISTORY
                    Return "TBL_HISTORY"
                Case ACTTableName.TBL_ATTACHMENT
                    Return "TBL_ATTACHMENT"
                Case ACTTableName.TBL_PRODUCTS
                    Return "TBL_PRODUCTS"
                Case ACTTableName.TBL_ASSOCIATIONS
                    Return "TBL_ASSOCIATIONS"
                Case ACTTableName.TBL_CUSTOM
                    Return "TBL_CUSTOM"
                ' NONE and TBL_CONTACT_CONTACT have no case of their own and end here.
                Case Else
                    Return String.Empty
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")
           
        End Try
        ' Reached only when an exception was caught, since every branch of the Select returns.
        Return String.Empty
    End Function

    Public Shared Function GetTableDisplayName(ByVal ACTDatabasesType As ACTTableName) As String
        Try
            Select Case ACTDatabasesType
                Case ACTTableName.TBL_CONTACT
                    Return "ACT! - Contact"
                Case ACTTableName.TBL_ACTIVITY
                    Return "ACT! - Activities"
                Case ACTTableName.TBL_OPPORTUNITY
                    Return "ACT! - Opportunities"
                Case ACTTableName.TBL_COMPANY
                    Return "ACT! - Company"
                Case ACTTableName.TBL_GROUP
                    Return "ACT! - Group"
                Case ACTTableName.TBL_NOTE
                    Return "ACT! - Notes"
                Case ACTTableName.TBL_HISTORY
                    Return "ACT! - History"
                Case ACTTableName.TBL_ATTACHMENT
                    Return "ACT! - Attachment"
                Case ACTTableName.TBL_PRODUCTS
                    Return "ACT! - Products"
                Case ACTTableName.TBL_ASSOCIATIONS
                    Return "Gallanex - Associations"
                Case ACTTableName.TBL_CUSTOM
                    Return "ACT! - Custom"
                ' NONE and TBL_CONTACT_CONTACT have no case of their own and get this label.
                Case Else
                    Return "ACT! - Contacts"
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")

        End Try
        ' Reached only after a caught exception; every Select branch returns a label.
        Return String.Empty
    End Function


    ''' <summary>
    ''' Both tests are evaluated, because And does not short-circuit; an exception from either one
    ''' lands in the Catch, and the function then returns False.
    ''' </summary>
    Public Shared Function CanUserModifyDatabase(ByVal HostFramework As Act.Framework.ActFramework) As Boolean
        Try
            If (HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.Database_DefineFields) And (Not HostFramework.ActDatabase.IsSubscriber)) Then
                Return True
            End If

            Return False

        Catch ex As Exception
            LogError.Write(ex, "CanUserModifyDatabase")
            ' Leaving the Try falls through to End Function, so any failure returns the Boolean
            ' default, False, which denies modification.
            Exit Try
        End Try

    End Function

End Class
