' Shared helpers on the partial CustomSubEntity class that work against an Act! framework instance
' passed into every call. They open a field-security dialog for one field, create or resynchronise
' pick lists (a fixed email-status list, a list of user display names and one list per team), and
' import pick list items from an XML file. They also add fields to a custom sub-entity from the
' rows of a DataTable, behind a progress form. That last path suspends descriptor notification and
' locks the schema first, creates each field through SubEntityFieldCreate, then resumes
' notification, unlocks and refreshes the schema in its Finally block.
#Region " Imports "

Imports Microsoft
Imports System.Data.SqlClient
Imports System.Resources

Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.Database
Imports Gallanex.Common.Utilities

#End Region


Partial Public Class CustomSubEntity


#Region "SubEntityFieldSecurity"

   ''' <summary>
   ''' Returns Cancel after an error box when no descriptor is given, otherwise whatever the
   ''' security dialog returns. If anything throws, the error is logged and the function falls
   ''' through without a Return, so the caller gets the default DialogResult (None).
   ''' </summary>
   Public Shared Function SubEntityFieldSecurity(ByVal HostFramework As ActFramework, ByVal cFieldDescriptor As Act.Framework.Database.FieldDescriptor) As DialogResult
      Try
         If cFieldDescriptor Is Nothing Then
            ' Chr(13) twice puts a blank line between the database name and the advice text.
            MessageBox.Show("Could not edit the field in the current database: " + HostFramework.CurrentDatabase + Chr(13) + Chr(13) + _
                            "It could be a system field, if not please rebuilds the database schema using the ACTDiag.exe tool.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Windows.Forms.DialogResult.Cancel
         End If

         ' A new descriptor manager is built on each call and handed to the dialog together with
         ' the field being edited.
         Dim cDescriptorManager As New Act.Framework.Database.FieldDescriptorManager(HostFramework)
         ' Using disposes the dialog once ShowDialog returns, including when it throws.
         Using dlg As New frmSubEntityFieldsSecurityGallanex(HostFramework, cDescriptorManager, cFieldDescriptor)
            Return dlg.ShowDialog
         End Using

      Catch ex As Exception

         LogError.Write(ex, "SubEntityFieldSecurity")

      End Try

   End Function


#End Region

#Region "CreateDefaultPickLists"

   ''' <summary>
   ''' The HostApplication argument is not used; this overload only forwards to the one that takes
   ''' the framework.
   ''' </summary>
   Public Shared Sub CreateDefaultPickLists(ByVal HostApplication As Object, ByVal HostFramework As ActFramework)
      Try

         CreateDefaultPickLists(HostFramework)

      Catch ex As Exception

         Throw ex

      End Try
   End Sub
   ''' <summary>
   ''' Safe to call repeatedly: each list is created only when GetPickList returns Nothing, and the
   ''' user and team lists are rebuilt from current data when they already exist.
   ''' </summary>
   Public Shared Sub CreateDefaultPickLists(ByVal HostFramework As ActFramework)

      Try

         Dim cPickList As PickLists.PickList

         ' An existing "Email status" list is left exactly as found, so the ten values below are
         ' only written the first time.
         cPickList = HostFramework.PickLists.GetPickList("Email status")
         If cPickList Is Nothing Then
            ' Items are added to the in-memory list and only persisted by the UpdatePickList call
            ' that follows.
            cPickList = HostFramework.PickLists.CreatePickList(PickLists.PickListType.Text, "Email status", "Email status", False, False)

            cPickList.Items.Add(New Act.Framework.PickLists.PickListItem("abuse", "abuse"))
            cPickList.Items.Add(New Act.Framework.PickLists.PickListItem("bounced", "bounced"))
            cPickList.Items.Add(New Act.Framework.PickLists.PickListItem("catch-all", "catch-all"))
            cPickList.Items.Add(New Act.Framework.PickLists.PickListItem("do_not_mail", "do_not_mail"))
            cPickList.Items.Add(New Act.Framework.PickLists.PickListItem("duplicate", "duplicate"))
            cPickList.Items.Add(New Act.Framework.PickLists.PickListItem("invalid", "invalid"))
            cPickList.Items.Add(New Act.Framework.PickLists.PickListItem("spamtrap", "spamtrap"))
            cPickList.Items.Add(New Act.Framework.PickLists.PickListItem("unknown", "unknown"))
            cPickList.Items.Add(New Act.Framework.PickLists.PickListItem("unsubscribed", "unsubscribed"))
            cPickList.Items.Add(New Act.Framework.PickLists.PickListItem("valid", "valid"))

            HostFramework.PickLists.UpdatePickList(cPickList)

         End If

         cPickList = HostFramework.PickLists.GetPickList("Employees/User")
         If cPickList Is Nothing Then

            cPickList = HostFramework.PickLists.CreatePickList(PickLists.PickListType.Text, "Employees/User", "Employees/User", False, False)
            ' On first creation every user is added, whatever their status, unlike the team lists
            ' below, which take only Active users.
            For Each cUsers As Act.Framework.Users.User In HostFramework.Users.Users
               cPickList.Items.Add(New PickLists.PickListItem(cUsers.DisplayName, cUsers.DisplayName))
            Next
            HostFramework.PickLists.UpdatePickList(cPickList)

         Else

            ' Rebuilt only when the item count differs from the number of users and the database
            ' is not a subscriber (remote) copy. For example, 5 items and 6 users means the list
            ' is cleared and refilled with 6 names. A change that keeps the counts equal leaves
            ' the list as it is. `And` evaluates both operands.
            If cPickList.Items.Count <> HostFramework.Users.Users.GetLength(0) And Not HostFramework.ActDatabase.IsSubscriber Then
               cPickList.Items.Clear()

               For Each cUsers As Act.Framework.Users.User In HostFramework.Users.Users
                  ' Each add has its own Try, so a failing display name is skipped and the
                  ' remaining users are still added.
                  Try
                     cPickList.Items.Add(New PickLists.PickListItem(cUsers.DisplayName, cUsers.DisplayName))
                  Catch ex As Exception
                  End Try
               Next
               HostFramework.PickLists.UpdatePickList(cPickList)
            End If

         End If

         ''Add Teams PickLists''

         For Each cTeam As Teams.Team In HostFramework.Teams.Teams
            ' Team lists are keyed by the name "Team " followed by the team name, so renaming a
            ' team produces a new list rather than updating the old one.
            If HostFramework.PickLists.GetPickList("Team " & cTeam.Name) Is Nothing Then

               Dim cActPickList As PickLists.PickList = HostFramework.PickLists.CreatePickList(Act.Framework.PickLists.PickListType.Text, "Team " & cTeam.Name, "Team " & cTeam.Name, False, False)
               For Each cUsers As Act.Framework.Users.User In cTeam.Roster
                  If cUsers.Status = Act.Framework.Users.Status.Active Then
                     cActPickList.Items.Add(New Act.Framework.PickLists.PickListItem(cUsers.DisplayName, cUsers.DisplayName))
                  End If
               Next
               HostFramework.PickLists.UpdatePickList(cActPickList)

            Else

               Dim nCount As Integer = 0
               For Each cUsers As Act.Framework.Users.User In cTeam.Roster
                  If cUsers.Status = Act.Framework.Users.Status.Active Then
                     nCount += 1
                  End If
               Next

               ' Subscriber databases keep their existing team lists untouched; only the main
               ' database rebuilds them.
               If Not HostFramework.ActDatabase.IsSubscriber Then
                  Dim i As Integer = 0
                  ' Each pass re-reads the list by name, clears it, saves it and refreshes every
                  ' pick list, then checks again whether it still reports items. The 1000 cap
                  ' stops the loop if the count never reaches zero.
                  While (HostFramework.PickLists.GetPickList("Team " & cTeam.Name).Items.Count <> 0) And (i < 1000)
                     HostFramework.PickLists.GetPickList("Team " & cTeam.Name).Items.Clear()
                     HostFramework.PickLists.UpdatePickList(HostFramework.PickLists.GetPickList("Team " & cTeam.Name))
                     HostFramework.PickLists.RefreshAllPickLists()
                     i = i + 1
                  End While

                  ' Only Active roster members are written back. Each add is wrapped so that one
                  ' failure does not stop the rest.
                  For Each cUsers As Act.Framework.Users.User In cTeam.Roster
                     Try
                        If cUsers.Status = Act.Framework.Users.Status.Active Then
                           Dim cActPickListItem As New Act.Framework.PickLists.PickListItem(cUsers.DisplayName, cUsers.DisplayName)
                           HostFramework.PickLists.GetPickList("Team " & cTeam.Name).Items.Add(cActPickListItem)
                        End If
                     Catch ex As Exception

                     End Try
                  Next

                  ' The list is fetched again by name before saving, so the saved object is the
                  ' one the items were just added to.
                  HostFramework.PickLists.UpdatePickList(HostFramework.PickLists.GetPickList("Team " & cTeam.Name))
               End If
            End If
         Next

         ' A final refresh after all creates and updates so later GetPickList calls see the saved
         ' state.
         HostFramework.PickLists.RefreshAllPickLists()
      Catch ex As Exception
         'Dont log the error that might bocause by concurrading add pick_list.
         Throw ex
      End Try
   End Sub

   ''' <summary>
   ''' Merges items from an XML file into the named pick list. A missing list is created as a Text
   ''' list. Conversion errors propagate and leave the list unsaved, because UpdatePickList is only
   ''' reached after every row succeeds.
   ''' </summary>
   Public Shared Sub ImportPickLists(ByVal HostFramework As ActFramework, ByVal PickListName As String, ByVal PickListFile As String)
      Try

         Dim PickList As PickLists.PickList = HostFramework.PickLists.GetPickList(PickListName)

         If PickList Is Nothing Then
            PickList = HostFramework.PickLists.CreatePickList(PickLists.PickListType.Text, PickListName, PickListName, True, True)
         End If

         ' The two columns are defined before ReadXml so the table already has a schema for the
         ' file's rows to load into. Value is typed Object so the conversion below can follow the
         ' list's type.
         Dim dsPickListItems As DataTable = New DataTable("PickListItems")
         dsPickListItems.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
         dsPickListItems.Columns.Add(New DataColumn("Value", Type.GetType("System.Object")))
         dsPickListItems.AcceptChanges()

         dsPickListItems.ReadXml(PickListFile)

         For Each PickListItemrow As System.Data.DataRow In dsPickListItems.Rows
            ' A row is added only when Items.IndexOf returns -1 for its Value, so values already
            ' in the list are not added again.
            If PickList.Items.IndexOf(PickListItemrow("Value")) = -1 Then
               ' The value is converted to match the list type: Currency and Percentage become
               ' Decimal, and Numeric becomes Int32. For example, "12" becomes 12 in a Numeric
               ' list, while "12.5" makes Convert.ToInt32 throw and aborts the import. Text and
               ' any other type keep the string.
               Select Case PickList.Type
                  Case PickLists.PickListType.Text
                     PickList.Items.Add(New PickLists.PickListItem(CStr(PickListItemrow("Value").ToString), CStr(PickListItemrow("Description").ToString)))

                  Case PickLists.PickListType.Currency, _
                       PickLists.PickListType.Percentage
                     PickList.Items.Add(New PickLists.PickListItem(Convert.ToDecimal(PickListItemrow("Value")), CStr(PickListItemrow("Description").ToString)))

                  Case PickLists.PickListType.Numeric
                     PickList.Items.Add(New PickLists.PickListItem(Convert.ToInt32(PickListItemrow("Value")), CStr(PickListItemrow("Description").ToString)))

                  Case Else
                     PickList.Items.Add(New PickLists.PickListItem(CStr(PickListItemrow("Value").ToString), CStr(PickListItemrow("Description").ToString)))

               End Select
            End If
         Next

         HostFramework.PickLists.UpdatePickList(PickList)


      Catch ex As Exception
         Throw ex
      End Try
   End Sub

#End Region

#Region "UpdatedSubEntity"

   ''' <summary>
   ''' Adds one field per DataTable row to the custom entity named sEntityName and returns its
   ''' descriptor. It returns Nothing after a message when the user may not modify the database. A
   ''' null dt only locks, looks up and returns the descriptor.
   ''' </summary>
   Public Shared Function UpdatedSubEntity(ByVal HostFramework As ActFramework, ByVal sEntityName As String, ByVal sDisplayName As String, _
                                                ByVal parentEntities As Act.Framework.CustomEntities.ParentEntity, ByVal isDefineField As Boolean, _
                                                ByVal sDescription As String, ByVal dt As DataTable) As Act.Framework.CustomEntities.CustomEntityDescriptor

      ' The progress form is created before the Try so the Finally block can close it on every
      ' path.
      Dim cProgressBar As New Gallanex.Common.Utilities.frmProgressBarwithTitle
      ' Records whether notification was actually suspended, so the Finally block resumes it only
      ' in that case.
      Dim bNotificationSuspended As Boolean = False
      Try

         If ACTData.CanUserModifyDatabase(HostFramework) = True Then

            Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
            bNotificationSuspended = True

            cProgressBar.Text = "Impact Suite"
            cProgressBar.lblTitle.Text = "Creating: " & sDisplayName
            ' Maximum is 3 plus one per row. For example, 5 rows give a Maximum of 8, with steps
            ' performed after the lock and once per row.
            Dim count As Integer = 3

            If Not dt Is Nothing Then
               count += dt.Rows.Count
            End If
            cProgressBar.ProgressBar1.Maximum = count
            cProgressBar.ProgressBar1.Value = 1

            ' The repeated show, refresh and focus calls plus DoEvents get the form painted before
            ' the blocking schema work starts on this thread.
            cProgressBar.Visible = True
            cProgressBar.Show()
            cProgressBar.Refresh()
            cProgressBar.Opacity = 1
            cProgressBar.Focus()
            cProgressBar.Enabled = True
            cProgressBar.Invalidate()
            System.Windows.Forms.Application.DoEvents()

            ' The schema lock is held for the whole field loop and released in the Finally block.
            HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.EditSchema)
            cProgressBar.ProgressBar1.PerformStep()

            ' If the first lookup fails, the schema is refreshed and the descriptor is fetched
            ' again through CustomSubEntity.GetCustomEntityDescriptor. Whatever comes back, even
            ' Nothing, is passed to each field create.
            Dim CustomEntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomEntityDescriptor(sEntityName)

            If CustomEntityDescriptor Is Nothing Then
               HostFramework.Fields.RefreshSchema()
               CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityName)
            End If

            If Not dt Is Nothing Then
               ' Every row runs in its own Try. A failure is logged under SubEntityFieldCreate and
               ' the loop moves on to the next row.
               For Each ddrow As DataRow In dt.Rows
                  Try
                     ' Keeps the progress form above other windows and pumps messages once per row
                     ' so it stays responsive during a long loop.
                     cProgressBar.TopMost = True
                     System.Windows.Forms.Application.DoEvents()

                     Dim pl As PickLists.PickList = Nothing
                     Dim nLength As Integer = 0
                     Dim nDecimalPrecisionLeft As Integer = 0
                     Dim nDecimalPrecisionRight As Integer = 0
                     Dim bAllowEmpty As Boolean = True
                     Dim sDefaultValue As Object = Nothing
                     Dim sMask As String = String.Empty
                     Dim eActFieldtype As FieldDataType = FieldDataType.CharacterString

                     ' Maps the row's type text to an Act field type with a default length and
                     ' precision. Calculated, Email and Phone become plain character strings, with
                     ' Phone at 64 characters. Any unrecognised text falls back to a 128-character
                     ' string.
                     Select Case ddrow("ACTFieldType").ToString
                        Case "AnnualEvent"
                           eActFieldtype = FieldDataType.AnnualEvent
                           nLength = 8
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Calculated"
                           eActFieldtype = FieldDataType.CharacterString
                           nLength = 128
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Character"
                           eActFieldtype = FieldDataType.CharacterString
                           nLength = 128
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Currency"
                           eActFieldtype = FieldDataType.Currency
                           nLength = 12
                           nDecimalPrecisionLeft = 10
                           nDecimalPrecisionRight = 2
                        Case "Date"
                           eActFieldtype = FieldDataType.Date
                           nLength = 8
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "DateTime"
                           eActFieldtype = FieldDataType.DateTime
                           nLength = 8
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Decimal"
                           eActFieldtype = FieldDataType.Decimal
                           nLength = 8
                           nDecimalPrecisionLeft = 12
                           nDecimalPrecisionRight = 2
                        Case "Email"
                           eActFieldtype = FieldDataType.CharacterString
                           nLength = 128
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "InitialCaps"
                           eActFieldtype = FieldDataType.CapitalCharacterString
                           nLength = 128
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Lowercase"
                           eActFieldtype = FieldDataType.LowerCaseCharacterString
                           nLength = 128
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Memo"
                           eActFieldtype = FieldDataType.Memo
                           nLength = 128
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Number"
                           eActFieldtype = FieldDataType.Number
                           nLength = 12
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Phone"
                           eActFieldtype = FieldDataType.CharacterString
                           nLength = 64
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Picture"
                           eActFieldtype = FieldDataType.Picture
                           nLength = 20
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                           sDefaultValue = Nothing
                        Case "Time"
                           eActFieldtype = FieldDataType.Time
                           nLength = 20
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Uppercase"
                           eActFieldtype = FieldDataType.UpperCaseCharacterString
                           nLength = 128
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "Url"
                           eActFieldtype = FieldDataType.URL
                           nLength = 128
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                        Case "YesNo"
                           eActFieldtype = FieldDataType.Boolean
                           nLength = 1
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0
                           sDefaultValue = False
                        Case Else
                           eActFieldtype = FieldDataType.CharacterString
                           nLength = 128
                           nDecimalPrecisionLeft = 0
                           nDecimalPrecisionRight = 0

                     End Select


                     ' The PickList column holds a name used to index the framework's pick list
                     ' collection; a DBNull leaves the field without a pick list.
                     If Not ddrow("PickList") Is DBNull.Value Then
                        pl = HostFramework.PickLists.GetPickLists()(ddrow("PickList"))
                     End If

                     If Not ddrow("Length") Is DBNull.Value Then
                        ' A numeric Length overrides the type default unless the text is "NUMBER"
                        ' or "STRING" in any case. For example, "50" on a Character row gives 50,
                        ' while "String" keeps 128. Unparseable text is ignored and the default
                        ' stays.
                        If ddrow("Length").ToString.ToUpper <> "NUMBER" And ddrow("Length").ToString.ToUpper <> "STRING" Then
                           Try
                              nLength = Convert.ToInt32(ddrow("Length"))
                           Catch ex As Exception
                           End Try
                        End If
                     End If

                     If Not ddrow("DecimalPrecisionLeft") Is DBNull.Value Then
                        Try
                           nDecimalPrecisionLeft = Convert.ToInt32(ddrow("DecimalPrecisionLeft"))
                        Catch ex As Exception
                        End Try
                     End If

                     If Not ddrow("DecimalPrecisionRight") Is DBNull.Value Then
                        Try
                           nDecimalPrecisionRight = Convert.ToInt32(ddrow("DecimalPrecisionRight"))
                        Catch ex As Exception
                        End Try
                     End If

                     If Not ddrow("AllowEmpty") Is DBNull.Value Then
                        Try
                           ' Only the text "false", in any case, disables empty values; any other
                           ' non-null value allows them.
                           bAllowEmpty = IIf(ddrow("AllowEmpty").ToString.ToUpper = "FALSE", False, True)
                        Catch ex As Exception
                        End Try
                     End If

                     If Not ddrow("DefaultValue") Is DBNull.Value Then
                        Try
                           ' A DefaultValue column replaces the type default with its string form,
                           ' including the False set for YesNo fields.
                           sDefaultValue = ddrow("DefaultValue").ToString
                        Catch ex As Exception
                        End Try
                     End If

                     If Not ddrow("Mask") Is DBNull.Value Then
                        Try
                           sMask = ddrow("Mask").ToString
                        Catch ex As Exception
                        End Try
                     End If

                     Dim myStrAlias As String = String.Empty
                     ' Alias is required: CStr on a DBNull throws, which the row's Catch logs, so
                     ' the row is skipped. Characters rejected by StripInvalidCharacters are
                     ' replaced with "_", and the result is used for both name arguments.
                     myStrAlias = CStr(ddrow("Alias"))
                     myStrAlias = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(myStrAlias, "_")

                     cProgressBar.lblTitle.Text = "User field: " & myStrAlias

                     cProgressBar.ProgressBar1.PerformStep()
                     CustomSubEntity.SubEntityFieldCreate(HostFramework, CustomEntityDescriptor, myStrAlias, myStrAlias, eActFieldtype, _
                                                nLength, nDecimalPrecisionLeft, nDecimalPrecisionRight, _
                                                bAllowEmpty, False, sDefaultValue, sMask, pl)

                  Catch ex As Exception
                     LogError.Write(ex, "CustomSubEntity:SubEntityFieldCreate")
                  End Try
               Next

            End If

            ' Only hides the form; the Finally block still runs after this Return and closes it.
            cProgressBar.Hide()

            Return CustomEntityDescriptor

         Else
            ' The same permission check fails for subscriber copies and for users without rights,
            ' so the message distinguishes the two cases.
            If HostFramework.ActDatabase.IsSubscriber Then
               System.Windows.Forms.MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Else
               System.Windows.Forms.MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            End If
            Return Nothing
         End If

      Catch ex As Exception
         Throw ex
      Finally
         ' Notification is resumed before the refresh below, so the refresh reports the new fields.
         If bNotificationSuspended Then Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
         ' This block runs on every path, including the no-permission branch where no lock was
         ' taken. Errors from unlocking or refreshing are swallowed so they cannot replace the
         ' returned value or an exception already in flight.
         Try

            HostFramework.Database.UnlockDatabase()
            HostFramework.Fields.RefreshSchema()

         Catch ex As Exception

         End Try

         ' Closed last, after the unlock and schema refresh have finished.
         cProgressBar.Close()
      End Try
   End Function

#End Region

End Class
