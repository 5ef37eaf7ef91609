' Holds shared constants and numbered enumerations that name ACT! field types and the many table
' names callers pass around, plus helpers built on them. GetTableName and GetTableDisplayName turn
' an ACTTableName value into an internal table string or a label. The two geocoding functions
' check whether a record type has Longitude, Latitude and UniversalTimeCoordinate fields. If asked
' to, and if CanUserModifyDatabase allows it, they create any missing field under a database lock
' while a progress form is shown. Exceptions in these helpers are written through LogError.Write
' and turned into an empty string or False rather than passed on.
Option Compare Binary
Option Explicit On
Option Strict On
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Groups
Imports Act.Framework.CustomEntities

Public Class ACTData
    Public Shared GALLANEX_RELATION_ENTITY_NAME As String = "GALLANEX_RELATION"
    ''' <summary>
    ''' GALLANEX_EXTENDED is the common prefix of the two names below, so a prefix test against it
    ''' matches both the activity and the opportunity name; these are shared fields, not constants,
    ''' so any code can reassign them.
    ''' </summary>
    Public Shared GALLANEX_EXTENDED As String = "TOOLKITEXTENDED_"
    Public Shared GALLANEX_EXTENDED_ACTIVITY As String = "TOOLKITEXTENDED_ACTV"
    Public Shared GALLANEX_EXTENDED_OPPORTUNITY As String = "TOOLKITEXTENDED_OPPOR"

    ''' <summary>
    ''' Each display text is paired with the entity name below it: Campaigns with CampaignHistory,
    ''' and Notifications with NotificationHistory.
    ''' </summary>
    Public Shared GALLANEX_CAMPAIGN_HISTORY_DISPLAY As String = "Campaigns"
    Public Shared GALLANEX_CAMPAIGN_HISTORY_ENTITY As String = "CampaignHistory"
    Public Shared GALLANEX_CAMPAIGN_NOTIFICATION_DISPLAY As String = "Notifications"
    Public Shared GALLANEX_CAMPAIGN_NOTIFICATION_ENTITY As String = "NotificationHistory"

    ''' <summary>
    ''' Values are fixed from 0 to 17, so their meaning holds if stored as integers; the geocoding
    ''' functions in this class use the framework's own FieldDataType instead of this enum.
    ''' </summary>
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

    Public Enum ACTTableName
        NONE = -1
        ''' <summary>
        ''' Values here are implicit and continue from NONE, so TBL_CONTACT is 0 and each name adds
        ''' one up to TBL_CUSTOMPARENT at 21; inserting a name inside this block would shift every
        ''' later value in it.
        ''' </summary>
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
        TBL_QBUNUSED
        LST_CONTACT
        LST_COMPANY
        LST_GROUP
        LST_OPPORTUNITY
        TBL_CUSTOMPARENT
        ' Names the main plug-in's views (Gallanex.UI.Impact) pass that no folder declared; new values.
        ActContactContact = 100
        ActHistory = 101
        ActNote = 102
        Company = 104
        Contact = 105
        Contact_Contact = 106
        CustomTables = 107
        Group = 108
        History = 109
        Note = 110
        tCon_x_Con = 111
        tCustomSubEntity = 112
        tHistory = 113
        tNote = 114
        ' Names the other parts' callers pass (views, grids, data, components, toolkit, documents); new values.
        Opportunity = 115
        Activity = 116
        Contacts = 117
        Opportunities = 118
        Groups = 119
        Activities = 120
        Companies = 121
        Notes = 122
        ''' <summary>
        ''' CustomEntity, ActProgram and DataSubEntities all equal tCustomSubEntity (112), so at run
        ''' time they are one value: a Select Case on any of them matches the others too, and
        ''' turning the value back into a name gives only one of them.
        ''' </summary>
        CustomEntity = tCustomSubEntity ' the custom table of the plug-in's view (the view binds its records under this name)
        ActProgram = tCustomSubEntity ' the custom table of the plug-in's detail tab (usrTabControlGeneric passes this name; declared here, Mono still names 112 CustomEntity)
        ''' <summary>
        ''' Custom takes 124, so 123 has no name, just as 103 and 172 have none.
        ''' </summary>
        Custom = 124
        Histories = 125
        SubEntity = 126
        ACTContact = 127
        Current = 128
        CustomSubEntity = 129
        Task = 130
        CustomSubEntities = 131
        CS_EVENTLOG = 132
        ACTUALACTIVITY = 133
        Globals = 134
        Others = 135
        Attachment = 136
        Associations = 137
        Relationships = 138
        ACT_OPPORTUNITY = 139
        ContactProducts = 140
        ACTTableName_OpportunityProduct = 141
        Action = 142
        Products = 143
        TBL_CALENDAR_EVENT = 144
        NAN = 145
        TASKS = 146
        Project = 147
        Attachments = 148
        CustomEntities = 149
        Undefined = 150
        Calendar = 151
        ContactsCore = 152
        CompaniesCore = 153
        ActivitiesCore = 154
        Table_Custom_SubEntity = 155
        Documents = 156
        NotSet = 157
        SALES_EXTENSION = 158
        SecondaryCompany = 159
        TABLE_OPPORTUNITY = 160
        SalesOpportunity = 161
        Job = 162
        ACTV = 163
        Cmpy = 164
        ActivityParent = 165
        WelcomeGroupSelection = 166
        ContactInfo = 167
        OpportunityInfo = 168
        CompanyInfo = 169
        GroupInfo = 170
        blank = 171
        DataSubEntities = tCustomSubEntity ' the custom table of the plug-in's view (SubItemNew reads this name)
        Files = 173
        Users = 174
        ACTCompany = 175
        ACTGroup = 176
        ACTOpportunity = 177
        CUSTOM_TABLES = 178
        Association = 179
        Filter = 180
        Product = 181
        NULL = 182
        CustomTable = 183
        Item = 184
        NotInDatabase = 185
        Table = 186
        ActTable = 187
        TaskList = 188
        ContactUDF = 189
        CompanyUDF = 190
        GroupUDF = 191
        SubItem = 192
        ACTContactsTable = 193
        PRODUCT_LIST = 194
        Line_Items = 195
        LOOKUP_LIBRARY = 196
        MARKETING_LIST = 197
        USER_DEFINED_MARKETING_LIST = 198
        ACTACTIVITY = 199
        ACTPROJECTPHASE = 200
        ACT_History = 201
        ACT_Contact = 202
        ACT_SecondaryContact = 203
        ACT_Companies = 204
        ACT_Groups = 205
        ACT_Opportunities = 206
        ACT_BusinessLeads = 207
        TOOLKIT_ATTACHMENTS = 208
        SALES_Quotes = 209
        ACT_Activities = 210
        CUSTOM_ENTITY = 211
        SALES_ORDERS = 212
        ProjectCustomTables = 213
        CustomSubEntityGallanex = 214
        LineItems = 215
        SubProject = 216
        ACTIVITYTABLENAME = 217
        Other = 218
        Cont = 219
        primaryText = 220
        Grp = 221
        Opp = 222
        Actr = 223
        HResourceGroup = 224
        TKExActr = 225
        Relationship = 226
        TBL_ACT_SCHEDULE = 227
        Invoice = 228
        Print = 229
        Log = 230
        CompanyGroups = 231
        Members = 232
        CustomSub = 233
        CONTRACT = 234
        TimeSheet = 235
        Actions = 236
        DocumnetInfo = 237
        AccountInfo = 238
        ClosedOpportunityInfo = 239
        HistoriesInfo = 240
        SourceInfo = 241
        SalesTeam = 242
        Mailout = 243
        Emails = 244
        Community = 245
        Division = 246
        Personnel = 247
        CustomEntity1 = 248
        CustomSubs = 249
        ContactContact = 250
        Contact1 = 251
        DocumentLink = 252
        Link = 253
        LinkedContacts = 254
        FIELD_TRACKING = 255
        FOLLOWUP = 256
        NON_BUGGED_ASSOCIATIONS = 257
        Contact_UserTable = 258
        Company_UserTable = 259
        Group_UserTable = 260
        Opportunity_UserTable = 261
        ACTTableNameContacts = 262
        ACTTableNameCompany = 263
        ACTTableNameGroups = 264
        ACTTableNameOpportunities = 265
        Leads = 266
        Report2sCustom = 267
        Companiess = 268
        CustomTaskss = 269
        CustomCasess = 270
        CustomActivitys = 271
        Customss = 272
        Contacts_Custom = 273
        Company_Custom = 274
        Group_Custom = 275
        Opportunity_Custom = 276
        Document = 277
        SecondaryContact = 278
        CustomEntityFirst = 279
        CustomEntitySecond = 280
        CustomEntityThird = 281
        CustomEntityForth = 282
        ' Names the designer (034: its formula list, the quick-properties table choice) passes; new values.
        Templates = 283
        eCustomTable = 284
        ' Names 023's usrViewGeneric lookups test (leads, appointment opportunities); new values.
        Lead = 285
        AppointmentOpportunity = 286
    End Enum

    ''' <summary>
    ''' Returns the internal name for a table type.
    ''' </summary>
    Public Shared Function GetTableName(ByVal ACTDatabasesType As ACTTableName) As String
        Try
            ' Every branch returns at once, so the Return after the Catch is reached only once an
            ' exception has been logged. For example, Companies (121) hits the alias branch and
            ' yields TBL_COMPANY, while Lead (285), which no case names, falls to Case Else.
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
                ' The entity names other parts pass for the same tables (Toolkit's Math matches a
                ' formula field's table against them; without these its field loop found no table).
                Case ACTTableName.Contact, ACTTableName.Contacts, ACTTableName.ACTContact : Return "TBL_CONTACT"
                Case ACTTableName.Company, ACTTableName.Companies, ACTTableName.ACTCompany : Return "TBL_COMPANY"
                Case ACTTableName.Group, ACTTableName.Groups : Return "TBL_GROUP"
                Case ACTTableName.Opportunity, ACTTableName.Opportunities : Return "TBL_OPPORTUNITY"
                ' NONE and the contact-to-contact table have no table name of their own.
                Case ACTTableName.NONE, ACTTableName.TBL_CONTACT_CONTACT : Return String.Empty
                ' The other link tables, the lists and TBL_CUSTOMPARENT all get the same text
                ' as TBL_ACTIVITY, trailing space included.
                Case Else : Return "ACTIVITY "
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Only the eleven TBL_ names listed get their own label, and every other value gets the Else
    ''' label. That includes NONE and the aliases that GetTableName maps. For example, Companies
    ''' (121) yields ACT! - Contacts here, while TBL_COMPANY (3) yields ACT! - Company.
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
        Return String.Empty
    End Function

    Public Shared Function CanUserModifyDatabase(ByVal HostFramework As Act.Framework.ActFramework) As Boolean
        ' And does not short-circuit, so both checks run: the framework must allow
        ' Database_DefineFields and the database must not be a subscriber. A Nothing HostFramework
        ' throws here, and the geocoding callers catch that, log it and return False.
        If HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.Database_DefineFields) = True And HostFramework.ActDatabase.IsSubscriber = False Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True when the contact type already has all three fields or they were just created.
    ''' With InstallFields False, or without rights from CanUserModifyDatabase, any missing field
    ''' gives False and the schema is left as it is.
    ''' </summary>
    Public Shared Function IsGeocodingFieldsInstalledContact(ByVal HostFramework As Act.Framework.ActFramework, ByVal InstallFields As Boolean) As Boolean
        Try
            Dim LongitudeFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
            Dim LatitudeFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
            Dim UTC As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)
            ' One missing field is enough to enter the install path. For example, if Longitude and
            ' Latitude exist but UniversalTimeCoordinate does not, the whole locked sequence runs
            ' but only the UTC field is saved.
            If LongitudeFieldDescriptor Is Nothing Or LatitudeFieldDescriptor Is Nothing Or UTC Is Nothing Then
                If InstallFields = True Then
                    If CanUserModifyDatabase(HostFramework) = True Then
                        ' The wait cursor and DoEvents let the screen update before the schema
                        ' work starts; the form's label then names each stage, from locking to
                        ' unlocking, as it begins.
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        Application.DoEvents()
                        Dim frmProgress As New frmProgressBarwithTitle
                        frmProgress.TopMost = True
                        frmProgress.Text = "Geocoding : Contacts"
                        frmProgress.lblTitle.Text = "Locking Database"
                        frmProgress.ProgressBar1.Maximum = 5
                        frmProgress.ProgressBar1.Value = 1
                        frmProgress.Visible = True
                        frmProgress.Show()
                        frmProgress.Refresh()
                        frmProgress.Opacity = 1
                        frmProgress.Focus()
                        frmProgress.Enabled = True
                        frmProgress.Invalidate()
                        ' Tracks whether the lock is held, so Finally unlocks only when
                        ' LockDatabase succeeded and the normal unlock below has not already run.
                        Dim DatabaseLocked As Boolean = False
                        ' Suspending notification before the Try makes Finally always pair it with
                        ' ResumeNotification, even when LockDatabase itself throws.
                        Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                        Try
                        ' If this lock call throws, DatabaseLocked stays False, so Finally skips
                        ' the unlock and the exception goes on to the outer Catch, which logs it
                        ' and returns False.
                        HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.CustomerDataAdmin)
                        DatabaseLocked = True
                        frmProgress.lblTitle.Text = "Field: Longitude"
                        frmProgress.ProgressBar1.PerformStep()
                        ' DoEvents after each label change lets the progress form repaint while
                        ' this thread is busy saving fields.
                        Application.DoEvents()

                        ' Each field is saved only when its lookup returned Nothing, so existing
                        ' fields keep their definitions; a new field is a Decimal contact field
                        ' with the same text for both name arguments.
                        If LongitudeFieldDescriptor Is Nothing Then
                            Dim LongitudeFieldDescriptor1 As New Act.Framework.Database.FieldDescriptor("Longitude", "Longitude", Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.Decimal)
                            HostFramework.Fields.Save(LongitudeFieldDescriptor1)
                        End If


                        frmProgress.lblTitle.Text = "Field: Latitude"
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        If LatitudeFieldDescriptor Is Nothing Then
                            Dim LatitudeFieldDescriptor1 As New Act.Framework.Database.FieldDescriptor("Latitude", "Latitude", Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.Decimal)
                            HostFramework.Fields.Save(LatitudeFieldDescriptor1)
                        End If

                        frmProgress.lblTitle.Text = "Field: UniversalTimeCoordinate (UTC)"
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        If UTC Is Nothing Then
                            Dim UTCDescriptor As New Act.Framework.Database.FieldDescriptor("UniversalTimeCoordinate", "UniversalTimeCoordinate", Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.Decimal)
                            HostFramework.Fields.Save(UTCDescriptor)
                        End If

                        frmProgress.lblTitle.Text = "Unlocking Database"
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' On the normal path the lock is released and the form disposed here.
                        ' DatabaseLocked and frmProgress are then cleared so Finally does not
                        ' release or dispose them a second time.
                        HostFramework.Database.UnlockDatabase()
                        DatabaseLocked = False
                        frmProgress.Dispose()
                        frmProgress = Nothing
                        Application.DoEvents()

                        ' Finally still runs after this Return, resuming notification and
                        ' refreshing the field schema.
                        Return True
                        Finally
                            ' If any Save throws, these steps unlock the database and dispose the
                            ' form before the exception reaches the outer Catch. That Catch logs
                            ' it, and the function returns False.
                            If DatabaseLocked Then HostFramework.Database.UnlockDatabase()
                            If frmProgress IsNot Nothing Then frmProgress.Dispose()
                            Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                            HostFramework.Fields.RefreshSchema()
                        End Try
                    Else

                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "IsGeocodingFieldsInstalledContact")
        End Try
        ' Reached only after an exception has been logged, since every other path returns earlier.
        Return False
    End Function

    ''' <summary>
    ''' Follows the same steps as the contact version, but the lookups go through
    ''' Companies.GetCompanyFieldDescriptorByANY and new fields are saved with RecordType.Company.
    ''' The two record types are therefore checked and installed separately, each under its own
    ''' lock.
    ''' </summary>
    Public Shared Function IsGeocodingFieldsInstalledCompany(ByVal HostFramework As Act.Framework.ActFramework, ByVal InstallFields As Boolean) As Boolean
        Try
            Dim LongitudeFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("Longitude", HostFramework)
            Dim LatitudeFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("Latitude", HostFramework)
            Dim UTC As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)
            ' If all three company fields exist, the function returns True at once with no lock
            ' and no form; otherwise InstallFields and the user's rights decide whether anything
            ' is created.
            If LongitudeFieldDescriptor Is Nothing Or LatitudeFieldDescriptor Is Nothing Or UTC Is Nothing Then
                If InstallFields = True Then
                    If CanUserModifyDatabase(HostFramework) = True Then
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        Application.DoEvents()
                        Dim frmProgress As New frmProgressBarwithTitle
                        frmProgress.TopMost = True
                        frmProgress.Text = "Geocoding : Companies"
                        frmProgress.lblTitle.Text = "Locking Database"
                        frmProgress.ProgressBar1.Maximum = 5
                        frmProgress.ProgressBar1.Value = 1
                        frmProgress.Visible = True
                        frmProgress.Show()
                        frmProgress.Refresh()
                        frmProgress.Opacity = 1
                        frmProgress.Focus()
                        frmProgress.Enabled = True
                        frmProgress.Invalidate()
                        ' As in the contact version, this flag and the cleared frmProgress keep
                        ' Finally from unlocking or disposing twice on the normal path.
                        Dim DatabaseLocked As Boolean = False
                        Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                        Try
                        HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.CustomerDataAdmin)
                        DatabaseLocked = True
                        frmProgress.lblTitle.Text = "Field: Longitude"
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' Existing company fields are left untouched; only those whose lookup
                        ' returned Nothing are saved as Decimal fields.
                        If LongitudeFieldDescriptor Is Nothing Then
                            Dim LongitudeFieldDescriptor1 As New Act.Framework.Database.FieldDescriptor("Longitude", "Longitude", Act.Framework.RecordType.Company, Act.Framework.Database.FieldDataType.Decimal)
                            HostFramework.Fields.Save(LongitudeFieldDescriptor1)
                        End If


                        frmProgress.lblTitle.Text = "Field: Latitude"
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        If LatitudeFieldDescriptor Is Nothing Then
                            Dim LatitudeFieldDescriptor1 As New Act.Framework.Database.FieldDescriptor("Latitude", "Latitude", Act.Framework.RecordType.Company, Act.Framework.Database.FieldDataType.Decimal)
                            HostFramework.Fields.Save(LatitudeFieldDescriptor1)
                        End If

                        frmProgress.lblTitle.Text = "Field: UniversalTimeCoordinate (UTC)"
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        If UTC Is Nothing Then
                            Dim UTCDescriptor As New Act.Framework.Database.FieldDescriptor("UniversalTimeCoordinate", "UniversalTimeCoordinate", Act.Framework.RecordType.Company, Act.Framework.Database.FieldDataType.Decimal)
                            HostFramework.Fields.Save(UTCDescriptor)
                        End If

                        frmProgress.lblTitle.Text = "Unlocking Database"
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        HostFramework.Database.UnlockDatabase()
                        DatabaseLocked = False
                        frmProgress.Dispose()
                        frmProgress = Nothing
                        Application.DoEvents()

                        Return True
                        Finally
                            ' Runs on success and on failure, so notification is always resumed
                            ' and the schema refreshed once the Try is entered.
                            If DatabaseLocked Then HostFramework.Database.UnlockDatabase()
                            If frmProgress IsNot Nothing Then frmProgress.Dispose()
                            Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                            HostFramework.Fields.RefreshSchema()
                        End Try
                    Else

                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "IsGeocodingFieldsInstalledCompany")
        End Try
        Return False
    End Function
End Class
