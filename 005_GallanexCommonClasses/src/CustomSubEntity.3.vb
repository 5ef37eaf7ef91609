' Provides two shared routines on the partial CustomSubEntity class that load external definitions
' into the host ActFramework. ImportPickLists reads description and value pairs from an XML file
' and adds any value not yet in a named pick list. If the list does not exist, it creates it
' first, and then it saves the list. UpdatedSubEntity walks a DataTable of field definitions, maps
' each row's type name to a field data type with default length and precision, and overrides those
' from the row's other columns. It creates one field per row on the sub-entity while a progress
' form advances. Field notification is suspended and the database locked before that work, and the
' Finally block resumes, unlocks and refreshes the schema on every exit path.
Imports System.Data

Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Imports Act.Shared
Imports Act.Shared.Enums
Imports Act.Shared.Interfaces
Imports Act.Shared.Services
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.Documents
Imports Act.Framework.Messaging
Imports Act.Framework.CustomEntities
Imports Act.Framework.PickLists
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

Partial Public Class CustomSubEntity

#Region "Import Lookups"
       ''' <summary>
       ''' Reads an XML file of pick list items and merges it into the named pick list. Any
       ''' exception is caught and thrown again to the caller, so one bad value stops the whole
       ''' import before UpdatePickList is reached.
       ''' </summary>
       Public Shared Sub ImportPickLists(ByVal HostFramework As ActFramework, ByVal PickListName As String, ByVal PickListFile As String)
           Try

               Dim pl As PickList = HostFramework.PickLists.GetPickList(PickListName)
               If pl Is Nothing Then
                   ' A missing list is created as FreeText, so on a first import every value goes
                   ' through the FreeText branch below and is stored as text.
                   pl = HostFramework.PickLists.CreatePickList(PickListType.FreeText, PickListName, PickListName, True, True)
               End If

               ' ReadXml fills this table by matching elements to the table name PickListItems and
               ' to the column names Description and Value, so the file must use those names.
               Dim dt As DataTable = New DataTable("PickListItems")
               dt.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
               ' Value is typed as Object so no conversion happens on load; each value is
               ' converted to the list's own type inside the loop.
               dt.Columns.Add(New DataColumn("Value", Type.GetType("System.Object")))
               dt.AcceptChanges()
               dt.ReadXml(PickListFile)

               For Each Row As DataRow In dt.Rows
                   ' Only rows whose raw value IndexOf does not find are added. The check uses the
                   ' unconverted row value, before the type-specific conversion below.
                   If pl.Items.IndexOf(Row("Value")) = -1 Then
                       Select Case pl.Type
                           Case PickListType.FreeText
                               pl.Items.Add(New PickListItem(Row("Value").ToString, Row("Description").ToString))
                           Case PickListType.Decimal, PickListType.HotFix
                               ' Decimal and HotFix lists take a decimal value. Text that is not
                               ' numeric makes Convert.ToDecimal throw, which ends the import with
                               ' nothing saved.
                               pl.Items.Add(New PickListItem(Convert.ToDecimal(Row("Value")), Row("Description").ToString))
                           Case PickListType.Integer
                               pl.Items.Add(New PickListItem(Convert.ToInt32(Row("Value")), Row("Description").ToString))
                           Case Else
                               pl.Items.Add(New PickListItem(Row("Value").ToString, Row("Description").ToString))
                       End Select

                   End If
               Next

               ' Save the changes
               HostFramework.PickLists.UpdatePickList(pl)


           Catch ex As Exception
               Throw ex
           End Try
       End Sub

#End Region
       ''' <summary>
       ''' Creates one field on the named sub-entity for each row of dt and returns its descriptor.
       ''' It returns Nothing when the user may not modify the database. Each row must supply the
       ''' columns ACTFieldType, PickList, Length, DecimalPrecisionLeft, DecimalPrecisionRight,
       ''' AllowEmpty, DefaultValue, Mask and Alias.
       ''' </summary>
       Public Shared Function UpdatedSubEntity(ByVal HostFramework As ActFramework, ByVal sEntityName As String, _
                                               ByVal sDisplayName As String, ByVal parentEntities As ParentEntity, ByVal isDefineField As Boolean, _
                                               ByVal sDescription As String, ByVal dt As DataTable) As CustomEntityDescriptor
           Dim ProgressBar As New frmProgressBarwithTitle
           Dim TotalRows As Integer
           ' Records whether SuspendNotification actually ran, so the Finally block resumes
           ' notification only in that case.
           Dim bNotificationSuspended As Boolean = False
           Try
               If ACTData.CanUserModifyDatabase(HostFramework) Then
                   HostFramework.Fields.SuspendNotification()
                   bNotificationSuspended = True

                   ProgressBar.Text = "Impact Suite"
                   ProgressBar.lblTitle.Text = "Creating table: " & sDisplayName
                   ' The bar's maximum is three plus one per definition row; for example, a table
                   ' of five rows gives a maximum of 8.
                   TotalRows = 3
                   If Not dt Is Nothing Then
                       TotalRows = 3 + dt.Rows.Count
                   End If
                   ProgressBar.ProgressBar1.Maximum = TotalRows
                   ProgressBar.ProgressBar1.Value = 1
                   ProgressBar.Visible = True
                   ProgressBar.Show()
                   ProgressBar.Refresh()
                   ProgressBar.Opacity = 1.0
                   ProgressBar.Focus()
                   ProgressBar.Enabled = True
                   ProgressBar.Invalidate()
                   ' DoEvents lets the progress form paint before the database lock and the long
                   ' field loop start.
                   Application.DoEvents()

                   ' The lock stays held for the whole field loop and is released only in the
                   ' Finally block.
                   HostFramework.Database.LockDatabase(DatabaseLockReason.Other)

                   ProgressBar.ProgressBar1.PerformStep()

                   Dim sub_entity As CustomEntityDescriptor
                   sub_entity = HostFramework.CustomEntities.GetCustomEntityDescriptor(sEntityName)
                   If sub_entity Is Nothing Then
                       ' When the framework has no descriptor under this name, the field schema is
                       ' refreshed and the lookup is retried through the class's own
                       ' GetCustomEntityDescriptor.
                       HostFramework.Fields.RefreshSchema()
                       sub_entity = GetCustomEntityDescriptor(HostFramework, sEntityName)
                   End If
                   If Not dt Is Nothing Then
                       For Each row As DataRow In dt.Rows

                           ' Each row has its own Try, so a row that fails is logged and the loop
                           ' moves on to the next definition.
                           Try
                               ProgressBar.TopMost = True
                               Application.DoEvents()
                               Dim oPickList As PickList = Nothing
                               Dim ACTFieldType As FieldDataType = FieldDataType.Character
                               Dim iDataLength As Integer = 0
                               Dim iPrecisionLeft As Integer = 0
                               Dim iPrecisionRight As Integer = 0
                               Dim bAllowEmpty As Boolean = True
                               Dim oDefaultValue As Object = Nothing
                               Dim sMask As String = String.Empty

                               ' Sets the type, length and precision defaults for each type name.
                               ' Calculated, Email and Phone map to Character, and any unknown
                               ' name falls back to Character with length 128. For example,
                               ' "Currency" gives length 12 with precision 10 left and 2 right.
                               Select Case row("ACTFieldType").ToString
                                   Case "AnnualEvent"
                                       ACTFieldType = FieldDataType.AnnualEvent
                                       iDataLength = 8
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Calculated"
                                       ACTFieldType = FieldDataType.Character
                                       iDataLength = 128
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Character"
                                       ACTFieldType = FieldDataType.Character
                                       iDataLength = 128
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Currency"
                                       ACTFieldType = FieldDataType.Currency
                                       iDataLength = 12
                                       iPrecisionLeft = 10
                                       iPrecisionRight = 2
                                   Case "Date"
                                       ACTFieldType = FieldDataType.Date
                                       iDataLength = 8
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "DateTime"
                                       ACTFieldType = FieldDataType.DateTime
                                       iDataLength = 8
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Decimal"
                                       ACTFieldType = FieldDataType.Decimal
                                       iDataLength = 8
                                       iPrecisionLeft = 12
                                       iPrecisionRight = 2
                                   Case "Email"
                                       ACTFieldType = FieldDataType.Character
                                       iDataLength = 128
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "InitialCaps"
                                       ACTFieldType = FieldDataType.InitCaps
                                       iDataLength = 128
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Lowercase"
                                       ACTFieldType = FieldDataType.Lowercase
                                       iDataLength = 128
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Memo"
                                       ACTFieldType = FieldDataType.Memo
                                       iDataLength = 128
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Number"
                                       ACTFieldType = FieldDataType.Number
                                       iDataLength = 12
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Phone"
                                       ACTFieldType = FieldDataType.Character
                                       iDataLength = 64
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Picture"
                                       ACTFieldType = FieldDataType.Picture
                                       iDataLength = 20
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                       oDefaultValue = Nothing
                                   Case "Time"
                                       ACTFieldType = FieldDataType.Time
                                       iDataLength = 20
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Uppercase"
                                       ACTFieldType = FieldDataType.Uppercase
                                       iDataLength = 128
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "Url"
                                       ACTFieldType = FieldDataType.Url
                                       iDataLength = 128
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                   Case "YesNo"
                                       ACTFieldType = FieldDataType.YesNo
                                       iDataLength = 1
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                                       ' YesNo is the only type given a default value here. A
                                       ' DefaultValue column on the row still replaces it below.
                                       oDefaultValue = False
                                   Case Else
                                       ACTFieldType = FieldDataType.Character
                                       iDataLength = 128
                                       iPrecisionLeft = 0
                                       iPrecisionRight = 0
                               End Select

                               If Not row("PickList") Is DBNull.Value Then
                                   ' The PickList column holds a key into the framework's pick
                                   ' list collection; a DBNull cell leaves the field without a
                                   ' pick list.
                                   oPickList = HostFramework.PickLists.GetPickLists.Item(row("PickList"))
                               End If
                               If Not row("Length") Is DBNull.Value Then
                                   ' The Length values "NUMBER" and "STRING", in any case, keep
                                   ' the type's default length. Other text that cannot be
                                   ' converted is ignored silently. For example, "50" on a
                                   ' Character row gives length 50, while "string" keeps 128.
                                   If row("Length").ToString.ToUpper() <> "NUMBER" And row("Length").ToString.ToUpper() <> "STRING" Then
                                       Try
                                           iDataLength = Convert.ToInt32(row("Length"))
                                       Catch ex As Exception
                                       End Try
                                   End If
                               End If
                               If Not row("DecimalPrecisionLeft") Is DBNull.Value Then
                                   Try
                                       iPrecisionLeft = Convert.ToInt32(row("DecimalPrecisionLeft"))
                                   Catch ex As Exception
                                   End Try
                               End If
                               If Not row("DecimalPrecisionRight") Is DBNull.Value Then
                                   Try
                                       iPrecisionRight = Convert.ToInt32(row("DecimalPrecisionRight"))
                                   Catch ex As Exception
                                   End Try
                               End If
                               If Not row("AllowEmpty") Is DBNull.Value Then
                                   Try
                                       ' Only the text "false", in any case, turns AllowEmpty off.
                                       ' Values such as "No" or "0" leave it True.
                                       bAllowEmpty = IIf(row("AllowEmpty").ToString.ToUpper = "FALSE", False, True)
                                   Catch ex As Exception
                                   End Try
                               End If
                               If Not row("DefaultValue") Is DBNull.Value Then
                                   Try
                                       ' The default is always passed as a string, whatever the
                                       ' field type, and it replaces the False set for YesNo.
                                       oDefaultValue = row("DefaultValue").ToString
                                   Catch ex As Exception
                                   End Try
                               End If
                               If Not row("Mask") Is DBNull.Value Then
                                   Try
                                       sMask = row("Mask").ToString
                                   Catch ex As Exception
                                   End Try
                               End If

                               Dim strAlias As String = String.Empty

                               ' A DBNull Alias makes CType throw, so that row is logged and
                               ' skipped by the per-row Catch.
                               strAlias = CType(row("Alias"), String)
                               strAlias = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(strAlias, "_")

                               ProgressBar.lblTitle.Text = "User field: " & strAlias
                               ProgressBar.ProgressBar1.PerformStep()
                               ' The cleaned alias is passed as both the field name and the
                               ' display name. The remaining arguments come from the defaults and
                               ' overrides worked out above.
                               SubEntityFieldCreate(HostFramework, sub_entity, strAlias, strAlias, _
                                                    ACTFieldType, _
                                                    iDataLength, _
                                                    iPrecisionLeft, _
                                                    iPrecisionRight, _
                                                    bAllowEmpty, _
                                                    False, _
                                                    oDefaultValue, sMask, _
                                                    oPickList)

                           Catch omu As Exception
                               ' Logs the failure and keeps going, so the returned descriptor may
                               ' hold only some of the requested fields.
                               LogError.Write(omu, "CustomSubEntity:SubEntityFieldCreate")
                           End Try
                       Next

                   End If

                   ' The form is only hidden here; the Finally block closes it on every exit path.
                   ProgressBar.Hide()

                   Return sub_entity
               Else
                   ' On the denied path, neither the lock nor notification suspension has
                   ' happened. The message differs for a subscriber database and for missing
                   ' privileges, and the method returns Nothing.
                   If HostFramework.ActDatabase.IsSubscriber Then
                       MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
                   Else
                       MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                   End If

                   Return Nothing
               End If
           Catch ex As Exception
               ' Failures outside the per-row handler, such as the lock or the descriptor lookup,
               ' reach the caller after the Finally block has run.
               Throw ex
           Finally
               ' Errors while resuming are swallowed, so the unlock and close steps below still
               ' run.
               Try
                   If bNotificationSuspended Then
                       HostFramework.Fields.ResumeNotification()
                   End If
               Catch
               End Try
               Try
                   ' Runs even when the lock was never taken, for example on the denied path; any
                   ' error is swallowed. If UnlockDatabase throws, RefreshSchema is skipped.
                   HostFramework.Database.UnlockDatabase()
                   HostFramework.Fields.RefreshSchema()
               Catch
               End Try
               ' Closing here releases the progress form after success, refusal or an exception
               ' alike.
               ProgressBar.Close()
           End Try

       End Function

   End Class
