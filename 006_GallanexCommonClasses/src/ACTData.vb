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

''' <summary>
''' Shared helpers for table names, schema-change rights and the geocoding fields on contacts
''' and companies.
''' </summary>
Public Class ACTData
    ''' <summary>
    ''' These are Shared fields, not constants, so any caller can reassign them for the whole
    ''' process.
    ''' </summary>
    Public Shared GALLANEX_RELATION_ENTITY_NAME As String = "GALLANEX_RELATION"
    Public Shared GALLANEX_EXTENDED As String = "TOOLKITEXTENDED_"
    Public Shared GALLANEX_EXTENDED_ACTIVITY As String = "TOOLKITEXTENDED_ACTV"
    Public Shared GALLANEX_EXTENDED_OPPORTUNITY As String = "TOOLKITEXTENDED_OPPOR"

    Public Shared GALLANEX_CAMPAIGN_HISTORY_DISPLAY As String = "Campaigns"
    Public Shared GALLANEX_CAMPAIGN_HISTORY_ENTITY As String = "CampaignHistory"
    Public Shared GALLANEX_CAMPAIGN_NOTIFICATION_DISPLAY As String = "Notifications"
    Public Shared GALLANEX_CAMPAIGN_NOTIFICATION_ENTITY As String = "NotificationHistory"

    ''' <summary>
    ''' Each code is set explicitly, so reordering or inserting members leaves the stored
    ''' numbers unchanged.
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

    ''' <summary>
    ''' Only NONE has an explicit value; the rest count up from 0. For example, TBL_CONTACT = 0,
    ''' TBL_COMPANY = 3 and TBL_CUSTOMPARENT = 21. Inserting a member shifts every later value.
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
        ActProgram = 103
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
    End Enum

    ''' <summary>
    ''' Returns the internal name for a table type. Only eleven members have their own case.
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
                ' NONE, the link tables, the lists and TBL_CUSTOMPARENT all get the same text
                ' as TBL_ACTIVITY, trailing space included.
                Case Else : Return "ACTIVITY "
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")
        End Try
        ' This line is reached only when the Try block throws.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the text shown to the user for a table type. It covers the same eleven members
    ''' as GetTableName.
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
                ' Unmatched members, NONE included, get "ACT! - Contacts". This differs from
                ' the TBL_CONTACT text "ACT! - Contact".
                Case Else : Return "ACT! - Contacts"
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' True only when the define-fields feature is allowed and the database is not a
    ''' subscriber. And does not short-circuit, so both checks always run.
    ''' </summary>
    Public Shared Function CanUserModifyDatabase(ByVal HostFramework As Act.Framework.ActFramework) As Boolean
        If HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.Database_DefineFields) = True And HostFramework.ActDatabase.IsSubscriber = False Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns True when Longitude, Latitude and UniversalTimeCoordinate all exist on contacts,
    ''' or once they have been created. It returns False when any is missing and InstallFields
    ''' is False or the user may not change the schema.
    ''' </summary>
    Public Shared Function IsGeocodingFieldsInstalledContact(ByVal HostFramework As Act.Framework.ActFramework, ByVal InstallFields As Boolean) As Boolean
        Try
            Dim LongitudeFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
            Dim LatitudeFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
            Dim UTC As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)
            ' A Nothing from the lookup counts as a missing field. If even one is missing, the
            ' install path runs, but it creates only the missing ones.
            If LongitudeFieldDescriptor Is Nothing Or LatitudeFieldDescriptor Is Nothing Or UTC Is Nothing Then
                If InstallFields = True Then
                    If CanUserModifyDatabase(HostFramework) = True Then
                        ' DoEvents lets the cursor and the progress form repaint, since the UI
                        ' thread stays busy until the fields are saved.
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        Application.DoEvents()
                        Dim frmProgress As New frmProgressBarwithTitle
                        frmProgress.TopMost = True
                        frmProgress.Text = "Geocoding : Contacts"
                        frmProgress.lblTitle.Text = "Locking Database"
                        ' The bar starts at 1 of 5. Four PerformStep calls with the default
                        ' step of 1 bring it to 5 at "Unlocking Database".
                        frmProgress.ProgressBar1.Maximum = 5
                        frmProgress.ProgressBar1.Value = 1
                        frmProgress.Visible = True
                        frmProgress.Show()
                        frmProgress.Refresh()
                        frmProgress.Opacity = 1
                        frmProgress.Focus()
                        frmProgress.Enabled = True
                        frmProgress.Invalidate()
                        Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                        ' The lock is taken before any Save, so all three field definitions
                        ' are written under one lock.
                        HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.CustomerDataAdmin)
                        frmProgress.lblTitle.Text = "Field: Longitude"
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' Existing fields are left untouched. A new field uses the same text
                        ' for its name and display name and has the Decimal type.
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

                        ' The UTC field is also stored as Decimal, like the coordinates.
                        If UTC Is Nothing Then
                            Dim UTCDescriptor As New Act.Framework.Database.FieldDescriptor("UniversalTimeCoordinate", "UniversalTimeCoordinate", Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.Decimal)
                            HostFramework.Fields.Save(UTCDescriptor)
                        End If

                        frmProgress.lblTitle.Text = "Unlocking Database"
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

                        ' The unlock and schema refresh happen once, after all three saves.
                        HostFramework.Database.UnlockDatabase()
                        HostFramework.Fields.RefreshSchema()
                        frmProgress.Hide()
                        frmProgress = Nothing
                        Application.DoEvents()

                        Return True
                    Else

                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                ' When all three fields already exist, nothing is locked and no form is shown.
                Return True
            End If
        Catch ex As System.Exception
            LogError.Write(ex, "IsGeocodingFieldsInstalledContact")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Same steps as the contact version, but with RecordType.Company and the company field
    ''' lookup.
    ''' </summary>
    Public Shared Function IsGeocodingFieldsInstalledCompany(ByVal HostFramework As Act.Framework.ActFramework, ByVal InstallFields As Boolean) As Boolean
        Try
            Dim LongitudeFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("Longitude", HostFramework)
            Dim LatitudeFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("Latitude", HostFramework)
            Dim UTC As Act.Framework.Companies.CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)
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
                        Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                        HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.CustomerDataAdmin)
                        frmProgress.lblTitle.Text = "Field: Longitude"
                        frmProgress.ProgressBar1.PerformStep()
                        Application.DoEvents()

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
                        HostFramework.Fields.RefreshSchema()
                        frmProgress.Hide()
                        frmProgress = Nothing
                        Application.DoEvents()

                        Return True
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
