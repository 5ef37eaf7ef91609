' Adds user fields to a custom sub-entity table from a DataTable that describes one field per row,
' while showing a progress window and holding the database lock. The method checks modify rights,
' suspends descriptor notifications, locks the database and finds the entity descriptor,
' refreshing the schema if the first lookup fails. It then maps each row's type name to an Act
' field type with a default length and precision, applies any overrides from the row, and hands
' the result to SubEntityFieldCreate. The Finally block resumes notifications, unlocks, refreshes
' the field schema and closes the window on every exit path.
Imports System.Data.SqlClient
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Security
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Framework.PickLists
Imports Act.Utilities
Imports Gallanex.Common.Data
Imports Act.UI.Core
Imports Act.UI.Core.Editor


Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Returns the entity descriptor after fields are added, or Nothing when the user may not
    ''' change the database. Each row of dt must carry the columns ACTFieldType, PickList, Length,
    ''' DecimalPrecisionLeft, DecimalPrecisionRight, AllowEmpty, DefaultValue, Mask and Alias. A
    ''' missing column or bad value only makes that row fail and be logged, and other rows still go
    ''' through. A Nothing dt returns the descriptor with no fields added.
    ''' </summary>
    Public Shared Function UpdatedSubEntity(ByVal HostFramework As Act.Framework.ActFramework, _
          ByVal sEntityName As String, _
          ByVal sDisplayName As String, _
          ByVal parentEntities As Act.Framework.CustomEntities.ParentEntity, _
          ByVal isDefineField As Boolean, _
          ByVal sDescription As String, _
          ByVal dt As DataTable) As Act.Framework.CustomEntities.CustomEntityDescriptor

        ' Created before the Try so the Finally block can close it on every path, including the
        ' rejected-rights path where it is never shown.
        Dim c As New Utilities.frmProgressBarwithTitle
        ' Set only once SuspendNotification has run, so the Finally block resumes notifications
        ' just when they were actually suspended, even if a later step throws.
        Dim bNotificationSuspended As Boolean = False
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) = True Then

                ' Suspend the event handlers in the descriptor collection to improve performance
                DescriptorBaseManager.SuspendNotification()
                bNotificationSuspended = True

                c.Text = "Impact Suite"
                c.lblTitle.Text = "Creating table: " & sDisplayName
                ' Three fixed steps plus one per field row; for example, a table of 4 rows gives a
                ' Maximum of 7.
                Dim numOfColumns As Integer = 3
                If dt IsNot Nothing Then
                    numOfColumns = numOfColumns + dt.Rows.Count

                End If
                ' Value starts at 1, the lock adds one step and each row adds one more, so 4 rows
                ' end at 6 of 7 before the window is hidden.
                c.ProgressBar1.Maximum = numOfColumns
                c.ProgressBar1.Value = 1
                c.Visible = True
                c.Show()
                c.Refresh()
                c.Opacity = 1
                c.Focus()
                c.Enabled = True
                c.Invalidate()
                ' Pumps pending window messages so the progress window paints before the lock and
                ' field work keep the UI thread busy.
                Application.DoEvents()
                ' Lock the database to prevent users entering the system while update is applied
                HostFramework.Database.LockDatabase(DatabaseLockReason.DatabaseSchemaUpdate)
                c.ProgressBar1.PerformStep()

                Dim entity As Act.Framework.CustomEntities.CustomEntityDescriptor

                entity = HostFramework.CustomEntities.GetCustomEntityDescriptor(sEntityName)
                If entity Is Nothing Then
                    '!!!This should fix the problem of missing user fields after table is created
                    HostFramework.Fields.RefreshSchema()
                    ' After the field schema is reloaded, the class's own lookup is the second
                    ' attempt. If it still yields Nothing, that value is passed on to
                    ' SubEntityFieldCreate for each row.
                    entity = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, sEntityName)

                End If

                If dt IsNot Nothing Then
                    For Each fieldrow As DataRow In dt.Rows
                        ' The per-row Try means one bad field definition is logged and skipped
                        ' without stopping the other rows or skipping the cleanup in Finally.
                        Try
                            ' Kept on top and pumped for each row so the progress window stays
                            ' visible and repaints while fields are created one at a time.
                            c.TopMost = True
                            Application.DoEvents()
                            Dim selectedPickList As PickList = Nothing
                            Dim iLength As Integer = 0
                            Dim iDecimalPrecisionLeft As Integer = 0
                            Dim iDecimalPrecisionRight As Integer = 0
                            Dim bAllowEmpty As Boolean = True
                            Dim objDefaultValue As Object = Nothing
                            Dim sMask As String = String.Empty

                            ' Defaults set here apply when the row gives no override; for example,
                            ' "Currency" gives length 12 with 10 digits left and 2 right of the
                            ' decimal point.
                            Dim actFieldType As FieldDataType = FieldDataType.String
                            Select Case fieldrow("ACTFieldType").ToString
                                Case "AnnualEvent"

                                    actFieldType = FieldDataType.AnnualEvent
                                    iLength = 8
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0

                                ' Calculated, Character, Email and Phone all become plain string
                                ' fields; only Phone gets the shorter default length of 64.
                                Case "Calculated"

                                    actFieldType = FieldDataType.String
                                    iLength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Character"

                                    actFieldType = FieldDataType.String
                                    iLength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Currency"

                                    actFieldType = FieldDataType.Currency
                                    iLength = 12
                                    iDecimalPrecisionLeft = 10
                                    iDecimalPrecisionRight = 2
                                Case "Date"

                                    actFieldType = FieldDataType.Date
                                    iLength = 8
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "DateTime"

                                    actFieldType = FieldDataType.DateTime
                                    iLength = 8
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Decimal"

                                    actFieldType = FieldDataType.Decimal

                                    iLength = 8
                                    iDecimalPrecisionLeft = 12
                                    iDecimalPrecisionRight = 2
                                Case "Email"

                                    actFieldType = FieldDataType.String
                                    iLength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "InitialCaps"

                                    actFieldType = FieldDataType.StringWithInitialCaps
                                    iLength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Lowercase"

                                    actFieldType = FieldDataType.StringLowerCase
                                    iLength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Memo"

                                    actFieldType = FieldDataType.Memo
                                    iLength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Number"

                                    actFieldType = FieldDataType.Integer
                                    iLength = 12
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Phone"

                                    actFieldType = FieldDataType.String
                                    iLength = 64
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Picture"

                                    actFieldType = FieldDataType.Picture
                                    iLength = 20
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                    objDefaultValue = Nothing
                                Case "Time"

                                    actFieldType = FieldDataType.Time
                                    iLength = 20
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Uppercase"

                                    actFieldType = FieldDataType.StringUpperCase
                                    iLength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Url"

                                    actFieldType = FieldDataType.Url
                                    iLength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                ' YesNo is the only type whose default value starts as False; a
                                ' DefaultValue cell in the row replaces it with its text.
                                Case "YesNo"

                                    actFieldType = FieldDataType.YesNo
                                    iLength = 1
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                    objDefaultValue = False


                                ' Any unrecognised or empty type name falls back to a
                                ' 128-character string field.
                                Case Else
                                    actFieldType = FieldDataType.String
                                    iLength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                            End Select
                            ' The cell value is used as the key into the framework's pick list
                            ' collection.
                            If Not fieldrow("PickList") Is System.DBNull.Value Then
                                selectedPickList = HostFramework.PickLists.GetPickLists.Item(fieldrow("PickList"))
                            End If

                            If Not fieldrow("Length") Is System.DBNull.Value Then
                                ' The literal words NUMBER or STRING in the Length cell, in any
                                ' letter case, are ignored so the type's default length stays.
                                ' Other text that fails to convert is also ignored by the empty
                                ' Catch.
                                If fieldrow("Length").ToString.ToUpper <> "NUMBER" And fieldrow("Length").ToString.ToUpper <> "STRING" Then
                                    Try
                                        iLength = Convert.ToInt32(fieldrow("Length"))
                                    Catch exp As Exception

                                    End Try
                                End If
                            End If
                            ' Precision overrides follow the same rule: a value that does not
                            ' convert to an integer leaves the type default in place.
                            If Not fieldrow("DecimalPrecisionLeft") Is System.DBNull.Value Then
                                Try
                                    iDecimalPrecisionLeft = Convert.ToInt32(fieldrow("DecimalPrecisionLeft"))
                                Catch exp As Exception

                                End Try
                            End If
                            If Not fieldrow("DecimalPrecisionRight") Is System.DBNull.Value Then
                                Try
                                    iDecimalPrecisionRight = Convert.ToInt32(fieldrow("DecimalPrecisionRight"))
                                Catch exp As Exception

                                End Try
                            End If
                            If Not fieldrow("AllowEmpty") Is System.DBNull.Value Then
                                Try
                                    ' Only the text "false", in any letter case, disables empty
                                    ' values. Every other non-null value, such as "0" or "No",
                                    ' leaves the field allowing empty.
                                    bAllowEmpty = IIf(fieldrow("AllowEmpty").ToString.ToUpper = "FALSE", False, True)
                                Catch exp As Exception

                                End Try
                            End If
                            If Not fieldrow("DefaultValue") Is System.DBNull.Value Then
                                Try
                                    ' Stored as a string whatever the field type, so it replaces
                                    ' the Boolean default that YesNo fields start with.
                                    objDefaultValue = fieldrow("DefaultValue").ToString
                                Catch exp As Exception

                                End Try
                            End If
                            If Not fieldrow("Mask") Is System.DBNull.Value Then
                                Try
                                    sMask = fieldrow("Mask").ToString
                                Catch exp As Exception

                                End Try
                            End If
                            Dim sFieldName As String
                            sFieldName = String.Empty

                            ' CStr throws on a DBNull alias; the per-row Catch logs it and no
                            ' field is made for that row.
                            sFieldName = CStr(fieldrow("Alias"))
                            ' The cleaned alias is used as both the field name and the display
                            ' name in the create call.
                            sFieldName = Strings.StripInvalidCharacters(sFieldName, "_")
                            c.lblTitle.Text = "User field: " & sFieldName
                            ' The step happens before creation, so the bar advances even for a row
                            ' whose create call then fails.
                            c.ProgressBar1.PerformStep()
                            ' The False argument is the same in every call; all other settings
                            ' come from the mapping and overrides above.
                            SubEntityFieldCreate(HostFramework, entity, sFieldName, sFieldName, actFieldType, iLength, iDecimalPrecisionLeft, iDecimalPrecisionRight, bAllowEmpty, False, objDefaultValue, sMask, selectedPickList)

                        Catch ex As Exception
                            ' Logged under one fixed tag whichever step of the row failed,
                            ' including the type mapping and override steps.
                            LogError.Write(ex, "CustomSubEntity:SubEntityFieldCreate")
                        End Try

                    Next

                End If

                ' Hidden before returning; Finally still runs afterward to unlock, refresh and
                ' close.
                c.Hide()
                Return entity
            Else
                ' Rights were refused, so the message depends on whether the database is a
                ' subscriber copy. Nothing is returned and no lock was taken.
                If HostFramework.ActDatabase.IsSubscriber = True Then
                    MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else
                    MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                End If
                Return Nothing
            End If

        Catch ex As Exception
            ' Rethrown to the caller after Finally has done its cleanup.
            Throw ex
        Finally
            ' Runs before the unlock and schema refresh and outside their Try, so a failure there
            ' cannot stop notifications from resuming.
            If bNotificationSuspended Then DescriptorBaseManager.ResumeNotification()
            ' Runs on every exit, including the path where rights were refused and LockDatabase
            ' was never called. Any error from unlocking or refreshing is swallowed so the window
            ' still closes.
            Try
                ' Now unlock the database for use
                HostFramework.Database.UnlockDatabase()

                ' Reload the table schema, just to be sure...
                HostFramework.Fields.RefreshSchema()
            Catch exp As Exception

            End Try
            ' Closes the window created at the start, whether the method returned a descriptor,
            ' returned Nothing or threw.
            c.Close()

        End Try
    End Function

End Class
