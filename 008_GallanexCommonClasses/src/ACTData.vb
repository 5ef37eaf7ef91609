' Maps entries of a fixed set of ACT! tables to internal table-name strings and user-facing
' labels, and checks whether the current user may change the database schema. It can also add
' three numeric geocoding fields (Longitude, Latitude, UniversalTimeCoordinate) when they are
' missing. The field installer depends on the permission check: it locks the database, suspends
' descriptor notifications, saves only the absent fields, and then releases everything and
' refreshes the schema whether or not the saves succeed.
Option Strict On
Option Explicit On

Imports Act.Framework
Imports Gallanex.Common.Utilities

Public Class ACTData
      ''' <summary>
      ''' NONE is set to -1 so that it lies outside the run of real tables, which count up from
      ''' TBL_CONTACT = 0 in declaration order; reordering members changes their numeric values.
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
          ' order of data types from ACT!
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
      ''' These are Shared fields rather than constants, so any caller can reassign them at run
      ''' time, and the change is visible to all later readers.
      ''' </summary>
      Public Shared GALLANEX_RELATION_ENTITY_NAME As String = "GALLANEX_RELATION"
      Public Shared GALLANEX_EXTENDED As String = "TOOLKITEXTENDED_"
      Public Shared GALLANEX_EXTENDED_ACTIVITY As String = "TOOLKITEXTENDED_ACTV"
      Public Shared GALLANEX_EXTENDED_OPPORTUNITY As String = "TOOLKITEXTENDED_OPPOR"

      ''' <summary>
      ''' Returns the internal name for a table, or an empty string when there is none.
      ''' </summary>
      Public Shared Function GetTableName(ByVal ACTDatabasesType As ACTTableName) As String
          Try
              Select Case ACTDatabasesType
                  ' The activity name carries a trailing space, so callers comparing or
                  ' concatenating it get "ACTIVITY " with the space included.
                  Case ACTTableName.TBL_ACTIVITY

                      Return ("ACTIVITY ")

                  Case ACTTableName.TBL_ASSOCIATIONS

                      Return ("TBL_ASSOCIATIONS")

                  Case ACTTableName.TBL_ATTACHMENT

                      Return ("TBL_ATTACHMENT")

                  Case ACTTableName.TBL_COMPANY

                      Return ("TBL_COMPANY")
                  Case ACTTableName.TBL_CONTACT

                      Return ("TBL_CONTACT")
                  Case ACTTableName.TBL_CUSTOM

                      Return ("TBL_CUSTOM")

                  Case ACTTableName.TBL_GROUP

                      Return ("TBL_GROUP")

                  Case ACTTableName.TBL_HISTORY

                      Return ("TBL_HISTORY")

                  Case ACTTableName.TBL_NOTE

                      Return ("TBL_NOTE")

                  Case ACTTableName.TBL_OPPORTUNITY

                      Return ("TBL_OPPORTUNITY")

                  Case ACTTableName.TBL_PRODUCTS

                      Return ("TBL_PRODUCTS")
                  ' Only NONE and TBL_CONTACT_CONTACT produce an empty string here.
                  Case ACTTableName.NONE, ACTTableName.TBL_CONTACT_CONTACT
                      Return String.Empty
                  ' TBL_CONTACT_GROUPS, TBL_CONTACT_COMPANIES, TBL_SECONDARY_CONTACT and
                  ' TBL_DOCUMENTS fall through to this branch and get the activity name; for
                  ' example, TBL_DOCUMENTS returns "ACTIVITY ".
                  Case Else
                      Return ("ACTIVITY ")
              End Select

          Catch ex As Exception
              LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")
          End Try
          ' Reached only when the Select throws, because every branch above returns.
          Return String.Empty
      End Function

      ''' <summary>
      ''' Gives the label shown to users for a table, using the same cases as GetTableName but with
      ''' a different default.
      ''' </summary>
      Public Shared Function GetTableDisplayName(ByVal ACTDatabasesType As ACTTableName) As String
          Try
              Select Case ACTDatabasesType
                  Case ACTTableName.TBL_ACTIVITY

                      Return ("ACT! - Activities")

                  Case ACTTableName.TBL_ASSOCIATIONS

                      Return ("Gallanex - Associations")

                  Case ACTTableName.TBL_ATTACHMENT

                      Return ("ACT! - Attachment")

                  Case ACTTableName.TBL_COMPANY

                      Return ("ACT! - Company")
                  Case ACTTableName.TBL_CONTACT

                      Return ("ACT! - Contact")
                  Case ACTTableName.TBL_CUSTOM

                      Return ("ACT! - Custom")

                  Case ACTTableName.TBL_GROUP

                      Return ("ACT! - Group")

                  Case ACTTableName.TBL_HISTORY

                      Return ("ACT! - History")

                  Case ACTTableName.TBL_NOTE

                      Return ("ACT! - Notes")

                  Case ACTTableName.TBL_OPPORTUNITY

                      Return ("ACT! - Opportunities")

                  Case ACTTableName.TBL_PRODUCTS

                      Return ("ACT! - Products")
                  ' NONE and every table not listed get the plural "ACT! - Contacts", while
                  ' TBL_CONTACT itself gets the singular "ACT! - Contact".
                  Case Else
                      Return ("ACT! - Contacts")
              End Select

          Catch ex As Exception
              LogError.Write(ex, "frmSelectColumnsParentChild:GetTableName")
          End Try
          Return String.Empty
      End Function

      ''' <summary>
      ''' Returns True only when the Database_DefineFields feature is allowed and the database is
      ''' not a subscriber copy; any other combination returns False.
      ''' </summary>
      Public Shared Function CanUserModifyDatabase(ByVal HostFramework As ActFramework) As Boolean

          ' And does not short-circuit, so the subscriber flag is read even when the feature check
          ' already fails; a null HostFramework throws here, since this method has no handler.
          If HostFramework.Features.IsAllowed(Act.Framework.Features.FeatureManager.Database_DefineFields) = True And HostFramework.ActDatabase.IsSubscriber = False Then
              Return True
          End If
          Return False
      End Function


      ''' <summary>
      ''' Returns True when all three geocoding fields already exist, or when InstallFields is True
      ''' and the missing ones were created; otherwise returns False. Any exception is logged and
      ''' also yields False.
      ''' </summary>
      Public Shared Function IsGeocodingFieldsInstalled(ByVal HostFramework As ActFramework, ByVal InstallFields As Boolean) As Boolean
          Try
              Dim FieldLongitude As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Longitude", HostFramework)
              Dim FieldLatitude As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("Latitude", HostFramework)
              Dim FieldUTC As Act.Framework.Contacts.ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("UniversalTimeCoordinate", HostFramework)
              ' If even one field is missing, the install path runs, but only the missing fields
              ' are created later.
              If (FieldLongitude Is Nothing) Or (FieldLatitude Is Nothing) Or (FieldUTC Is Nothing) Then
                  ' With InstallFields False, the method only reports that fields are missing and
                  ' makes no changes.
                  If InstallFields = True Then
                      ' Without schema rights the method returns False instead of trying to lock
                      ' the database.
                      If CanUserModifyDatabase(HostFramework) = True Then
                          System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                          ' DoEvents lets the wait cursor and the progress form repaint before the
                          ' long lock and save calls block the UI thread.
                          System.Windows.Forms.Application.DoEvents()

                          Dim ProgressBar1 As New Gallanex.Common.Utilities.frmProgressBarwithTitle
                          ProgressBar1.TopMost = True
                          ProgressBar1.Text = "Geocoding"
                          ProgressBar1.lblTitle.Text = "Locking Database"
                          ProgressBar1.ProgressBar1.Maximum = 5
                          ProgressBar1.ProgressBar1.Value = 1
                          ProgressBar1.Visible = True
                          ProgressBar1.Show()
                          ProgressBar1.Refresh()
                          ProgressBar1.Opacity = 1.0
                          ProgressBar1.Focus()
                          ProgressBar1.Enabled = True
                          ProgressBar1.Invalidate()

                          Dim DatabaseLocked As Boolean = False
                          ' Notifications are suspended before the lock, and the Finally block
                          ' resumes them. Every exit from this Try, including Return True and
                          ' exceptions, therefore restores notifications and refreshes the schema.
                          Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                          Try
                          HostFramework.Database.LockDatabase(DatabaseLockReason.Toolkit)
                          ' The flag is set only after LockDatabase succeeds, so the Finally block
                          ' never unlocks a database this method failed to lock.
                          DatabaseLocked = True

                          ProgressBar1.lblTitle.Text = "Field: Longitude"
                          ProgressBar1.ProgressBar1.PerformStep()
                          System.Windows.Forms.Application.DoEvents()
                          If FieldLongitude Is Nothing Then
                              ' The descriptor is built with display and column names that are
                              ' both "Longitude", a RecordType cast from 0, and a Numeric data
                              ' type; Latitude and UTC below use the same pattern.
                              Dim FieldLongitude1 As New Act.Framework.Database.FieldDescriptor("Longitude", "Longitude", CType(0, Act.Framework.RecordType), Act.Framework.Database.FieldDataType.Numeric)
                              HostFramework.Fields.Save(FieldLongitude1)
                          End If


                          ProgressBar1.lblTitle.Text = "Field: Latitude"
                          ProgressBar1.ProgressBar1.PerformStep()
                          System.Windows.Forms.Application.DoEvents()
                          If FieldLatitude Is Nothing Then
                              Dim FieldLatitude1 As New Act.Framework.Database.FieldDescriptor("Latitude", "Latitude", CType(0, Act.Framework.RecordType), Act.Framework.Database.FieldDataType.Numeric)
                              HostFramework.Fields.Save(FieldLatitude1)
                          End If

                          ProgressBar1.lblTitle.Text = "Field: UniversalTimeCoordinate (UTC)"
                          ProgressBar1.ProgressBar1.PerformStep()
                          System.Windows.Forms.Application.DoEvents()
                          If FieldUTC Is Nothing Then
                              Dim FieldUTC1 As New Act.Framework.Database.FieldDescriptor("UniversalTimeCoordinate", "UniversalTimeCoordinate", CType(0, Act.Framework.RecordType), Act.Framework.Database.FieldDataType.Numeric)
                              HostFramework.Fields.Save(FieldUTC1)
                          End If

                          ProgressBar1.lblTitle.Text = "Unlocking Database"
                          ProgressBar1.ProgressBar1.PerformStep()
                          System.Windows.Forms.Application.DoEvents()
                          HostFramework.Database.UnlockDatabase()
                          ' Clearing the flag after the explicit unlock stops the Finally block
                          ' from unlocking a second time.
                          DatabaseLocked = False
                          ProgressBar1.Dispose()
                          ' Setting the variable to Nothing after Dispose stops the Finally block
                          ' from disposing the form again.
                          ProgressBar1 = Nothing


                          System.Windows.Forms.Application.DoEvents()

                          ' Finally still runs before this value reaches the caller, so the schema
                          ' refresh happens first.
                          Return True
                          Finally
                              If DatabaseLocked Then HostFramework.Database.UnlockDatabase()
                              If ProgressBar1 IsNot Nothing Then ProgressBar1.Dispose()
                              Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
                              ' The schema refresh runs on success and on failure, so later
                              ' lookups by GetContactFieldDescriptorByANY can see any field that
                              ' was saved before an error.
                              HostFramework.Fields.RefreshSchema()
                          End Try
                      Else
                          Return False
                      End If
                  Else
                      Return False
                  End If
              End If
              ' Reached when all three descriptors were found, so nothing needed installing.
              Return True
          Catch ex As Exception
              ' Exceptions from the lock, the saves or the Finally cleanup end up here after the
              ' Finally block has run, and the method falls through to return False.
              LogError.Write(ex, "IsGeocodingFieldsInstalled")
          End Try
          Return False
      End Function


  End Class
