' Builds and fills pick lists and adds fields to an existing custom entity by reading their
' definitions from data rather than having a user enter them. ImportPickLists loads pick-list
' items from an XML file and adds only the values the list does not already hold. UpdatedSubEntity
' checks that the user may change the database, then suspends descriptor notifications and locks
' the database. It then turns each row of a definition table into field settings and passes them
' to SubEntityFieldCreate. Its Finally block always resumes notifications, unlocks, refreshes the
' schema and closes the progress form, whichever way the method exits.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.FileIO

Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Framework.PickLists
Imports Act.Shared.Collections
Imports Act.UI.Groupbox
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Data


Partial Public Class CustomSubEntity



    ''' <summary>
    ''' Merges the items in an XML file into the named pick list and persists the list once at the
    ''' end. Running it twice on the same file adds nothing the second time, because values already
    ''' in the list are skipped.
    ''' </summary>
    Public Shared Sub ImportPickLists(ByVal HostFramework As ActFramework, ByVal PickListName As String, ByVal PickListFile As String)

        Dim mPickList As Act.Framework.PickLists.PickList

        Try
            ' A list that already exists keeps its own type, and that type decides below how each
            ' value is converted.
            mPickList = HostFramework.PickLists.GetPickList(PickListName)
            If mPickList Is Nothing Then
                ' A list created here is always a String list, so all of its values are stored as
                ' text.
                mPickList = HostFramework.PickLists.CreatePickList(Act.Framework.PickLists.PickListType.String, PickListName, PickListName, True, True)
            End If


            ' The columns are defined before reading so that ReadXml maps the file's elements onto
            ' them by table and column name.
            Dim PickListDT As New DataTable("PickListItems")

            PickListDT.Columns.Add(New DataColumn("Description", Type.GetType("System.String")))
            PickListDT.Columns.Add(New DataColumn("Value", Type.GetType("System.Object")))
            PickListDT.AcceptChanges()

            PickListDT.ReadXml(PickListFile)

            For Each r As DataRow In PickListDT.Rows
                ' The lookup uses the raw value as read from the file. Only values that are not
                ' found are added, so duplicates within the file or against the list are not
                ' added.
                If mPickList.Items.IndexOf((r("Value"))) = -1 Then
                    'Value does not exist in list, add it
                    Select Case mPickList.Type
                        Case Act.Framework.PickLists.PickListType.String
                            mPickList.Items.Add(New Act.Framework.PickLists.PickListItem(r("Value").ToString, r("Description").ToString))
                        ' Numeric and Currency lists take the value as a Decimal. For example,
                        ' "12.5" becomes 12.5D, while a value that cannot be parsed throws and
                        ' ends the whole import.
                        Case Act.Framework.PickLists.PickListType.Numeric, Act.Framework.PickLists.PickListType.Currency
                            mPickList.Items.Add(New Act.Framework.PickLists.PickListItem(Convert.ToDecimal(r("Value")), r("Description").ToString))
                        ' LongNumeric values go through Convert.ToInt32, so "7" becomes 7, while a
                        ' string such as "7.5" throws a FormatException and UpdatePickList is
                        ' never reached.
                        Case Act.Framework.PickLists.PickListType.LongNumeric
                            mPickList.Items.Add(New Act.Framework.PickLists.PickListItem(Convert.ToInt32(r("Value")), r("Description").ToString))
                        Case Else
                            mPickList.Items.Add(New Act.Framework.PickLists.PickListItem(r("Value").ToString, r("Description").ToString))
                    End Select
                End If

            Next

            ' Items added above are written back in one call, after every row has been processed.
            HostFramework.PickLists.UpdatePickList(mPickList)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' Returns the entity descriptor after the fields are added, or Nothing when the user may not
    ''' modify the database. Rows that fail are logged and skipped, so a partial set of fields can
    ''' still be created.
    ''' </summary>
    Public Shared Function UpdatedSubEntity(ByVal HostFramework As ActFramework, _
                                                   ByVal sEntityName As String, _
                                                    ByVal sDisplayName As String, _
                                                    ByVal parentEntities As Act.Framework.CustomEntities.ParentEntity, _
                                                    ByVal isDefineField As Boolean, _
                                                   ByVal sDescription As String, _
                                                   ByVal dt As DataTable) As CustomEntityDescriptor

        '************************************************************************
        'Adds the fields described in the given table to an existing Custom 
        'Entity, so the same solution can be installed in each database 
        'without having to define the fields manually.
        '************************************************************************

        Dim frmclsProg As New frmProgressBarwithTitle()

        Dim ced As CustomEntityDescriptor
        Dim NumberOfSteps As Integer
        ' The flag tells the Finally block to resume notifications only when they were actually
        ' suspended, so the no-permission path does not resume notifications it never suspended.
        Dim bNotificationSuspended As Boolean = False



        Try
            ' The whole schema change runs only for users allowed to modify the database.
            ' Otherwise a message explains why nothing was done.
            If ACTData.CanUserModifyDatabase(HostFramework) = True Then
                Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                bNotificationSuspended = True

                'Progress Bar Kick off
                frmclsProg.Text = "Impact Suite"
                frmclsProg.lblTitle.Text = "Creating table: " & sDisplayName
                ' The bar has one step per row plus three fixed steps. For example, a table of 5
                ' rows gives a Maximum of 8, starting at Value 1.
                NumberOfSteps = 3
                If dt IsNot Nothing Then
                    NumberOfSteps = NumberOfSteps + dt.Rows.Count
                End If
                frmclsProg.ProgressBar1.Maximum = NumberOfSteps
                frmclsProg.ProgressBar1.Value = 1
                frmclsProg.Visible = True
                frmclsProg.Show()
                frmclsProg.Refresh()
                frmclsProg.Opacity = 1
                frmclsProg.Focus()
                frmclsProg.Enabled = True
                frmclsProg.Invalidate()

                Application.DoEvents()
                ' The lock is taken before any field is added and is released only in Finally, so
                ' it holds for the whole loop even when rows fail.
                HostFramework.Database.LockDatabase(DatabaseLockReason.TableChanges)

                '*****************************************
                'We get the Custom Entity 
                '*****************************************
                frmclsProg.ProgressBar1.PerformStep()

                ' If the first lookup finds nothing, the schema is refreshed and the shared
                ' GetCustomEntityDescriptor is tried instead. The result can still be Nothing.
                ced = HostFramework.CustomEntities.GetCustomEntityDescriptor(sEntityName)
                If ced Is Nothing Then
                    HostFramework.Fields.RefreshSchema()
                    ced = GetCustomEntityDescriptor(HostFramework, sEntityName)
                End If

                '*****************************************
                'We add Fields to the Custom Entity 
                '*****************************************


                If dt IsNot Nothing Then
                    For Each dr As DataRow In dt.Rows
                        ' Each row has its own Try, so a bad row is logged and the loop goes on to
                        ' the next one. Missing columns or a DBNull Alias end up here too.
                        Try

                            ' TopMost and DoEvents keep the progress form in front and repainted
                            ' while the long-running field creation blocks the UI thread.
                            frmclsProg.TopMost = True
                            Application.DoEvents()

                            Dim PickListkey As Act.Framework.PickLists.PickList = Nothing
                            Dim DefinedFieldLen As Int32 = 0
                            Dim DefinedPrecisionLeft As Int32 = 0
                            Dim DefinedPrecisionRight As Int32 = 0
                            Dim DefinedAllowEmpty As Boolean = True
                            Dim DefinedDefaultValue As Object = Nothing
                            Dim DefinedMask As String = String.Empty

                            Dim CurrentFieldDataType As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Character


                            ' This step maps the type name in the row to a framework data type
                            ' with a default length and precision. Later columns of the row can
                            ' override those defaults. An unrecognised name falls to Case Else and
                            ' becomes a 128-character Character field, as do Calculated and Email.
                            Select Case dr("ACTFieldType").ToString
                                Case "AnnualEvent"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.AnnualEvent
                                    DefinedFieldLen = 8
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "Calculated"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Character
                                    DefinedFieldLen = 128
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "Character"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Character
                                    DefinedFieldLen = 128
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                ' Currency defaults to a length of 12, with 10 digits left and 2
                                ' right of the decimal point.
                                Case "Currency"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Currency
                                    DefinedFieldLen = 12
                                    DefinedPrecisionLeft = 10
                                    DefinedPrecisionRight = 2

                                Case "Date"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Date
                                    DefinedFieldLen = 8
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "DateTime"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.DateTime
                                    DefinedFieldLen = 8
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                ' Decimal is stored as FloatingPoint with 12 digits left and 2
                                ' right of the decimal point.
                                Case "Decimal"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.FloatingPoint
                                    DefinedFieldLen = 8
                                    DefinedPrecisionLeft = 12
                                    DefinedPrecisionRight = 2

                                Case "Email"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Character
                                    DefinedFieldLen = 128
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "InitialCaps"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.InitialCaps
                                    DefinedFieldLen = 128
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "Lowercase"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.LowerCase
                                    DefinedFieldLen = 128
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "Memo"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Memo
                                    DefinedFieldLen = 128
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "Number"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Integer
                                    DefinedFieldLen = 12
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "Phone"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Character
                                    DefinedFieldLen = 64
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "Picture"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.OLE
                                    DefinedFieldLen = 20
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0
                                    DefinedDefaultValue = Nothing

                                Case "Time"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Time
                                    DefinedFieldLen = 20
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "Uppercase"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.UpperCase
                                    DefinedFieldLen = 128
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "Url"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.URL
                                    DefinedFieldLen = 128
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                                Case "YesNo"
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Bit
                                    DefinedFieldLen = 1
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0
                                    ' YesNo is the only type given a non-Nothing default here. A
                                    ' DefaultValue column on the row replaces it with text.
                                    DefinedDefaultValue = False

                                Case Else
                                    CurrentFieldDataType = Act.Framework.Database.FieldDataType.Character
                                    DefinedFieldLen = 128
                                    DefinedPrecisionLeft = 0
                                    DefinedPrecisionRight = 0

                            End Select

                            ' The PickList column is used as a key into the framework's pick-list
                            ' collection. A DBNull leaves the field without a pick list.
                            If dr("PickList") IsNot DBNull.Value Then
                                PickListkey = HostFramework.PickLists.GetPickLists.Item(dr("PickList"))

                            End If
                            If dr("Length") IsNot DBNull.Value Then
                                ' A Length of "NUMBER" or "STRING" (any case) is treated as a
                                ' placeholder, so the type's default length is kept. For example,
                                ' a Currency row with "string" keeps 12.
                                If dr("Length").ToString.ToUpper <> "NUMBER" And dr("Length").ToString.ToUpper <> "STRING" Then
                                    Try
                                        ' A length that cannot be converted is ignored silently
                                        ' and the default stays. The precision columns below
                                        ' follow the same rule.
                                        DefinedFieldLen = Convert.ToInt32(dr("Length"))
                                    Catch ex As Exception

                                    End Try

                                End If
                            End If
                            If dr("DecimalPrecisionLeft") IsNot DBNull.Value Then
                                Try
                                    DefinedPrecisionLeft = Convert.ToInt32(dr("DecimalPrecisionLeft"))
                                Catch ex As Exception

                                End Try

                            End If
                            If dr("DecimalPrecisionRight") IsNot DBNull.Value Then
                                Try
                                    DefinedPrecisionRight = Convert.ToInt32(dr("DecimalPrecisionRight"))
                                Catch ex As Exception

                                End Try

                            End If
                            If dr("AllowEmpty") IsNot DBNull.Value Then
                                Try
                                    ' Only the text "FALSE" (any case) turns AllowEmpty off. Any
                                    ' other value, such as "No" or "0", leaves empty values
                                    ' allowed.
                                    DefinedAllowEmpty = IIf(dr("AllowEmpty").ToString.ToUpper = "FALSE", False, True)
                                Catch ex As Exception

                                End Try

                            End If
                            ' The default value is always passed on as a string, so a YesNo row
                            ' with "True" sends the text "True", not a Boolean.
                            If dr("DefaultValue") IsNot DBNull.Value Then
                                Try
                                    DefinedDefaultValue = dr("DefaultValue").ToString
                                Catch ex As Exception

                                End Try

                            End If
                            If dr("Mask") IsNot DBNull.Value Then
                                Try
                                    DefinedMask = dr("Mask").ToString
                                Catch ex As Exception

                                End Try

                            End If


                            Dim sDesc As String = String.Empty
                            ' Assigning a DBNull Alias to a String throws, which the row's Catch
                            ' logs.
                            sDesc = dr("Alias")
                            ' Invalid characters in the alias are replaced with underscores. The
                            ' cleaned alias becomes both the field name and its display name
                            ' below.
                            sDesc = Strings.StripInvalidCharacters(sDesc, "_")




                            frmclsProg.lblTitle.Text = "User field: " & sDesc
                            frmclsProg.ProgressBar1.PerformStep()

                            ' The shared SubEntityFieldCreate does the actual field creation with
                            ' the settings gathered above. The False argument is passed the same
                            ' for every row.
                            SubEntityFieldCreate(HostFramework, ced, sDesc, sDesc, CurrentFieldDataType, _
                                            CInt(DefinedFieldLen), CInt(DefinedPrecisionLeft), CInt(DefinedPrecisionRight), _
                                            DefinedAllowEmpty, _
                                            False, _
                                            DefinedDefaultValue, DefinedMask, _
                                            PickListkey)

                        Catch ex As Exception
                            ' Failures are logged under one fixed label, so the log entry does not
                            ' name the row that failed.
                            LogError.Write(ex, "CustomSubEntity:SubEntityFieldCreate")
                        End Try

                    Next
                End If

                ' The form is only hidden here. Finally still runs after the Return and closes it,
                ' unlocks the database and resumes notifications.
                frmclsProg.Hide()


                Return ced
            Else

                ' A subscriber database gets an information message and any other refusal gets a
                ' warning. Both paths return Nothing.
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                Return Nothing
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' Cleanup order is resume notifications, then unlock and refresh the schema. The
            ' unlock also runs on the no-permission path, where no lock was taken.
            If bNotificationSuspended Then Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
            ' Errors from unlocking or refreshing are swallowed, so they cannot replace the
            ' method's own result or exception.
            Try
                HostFramework.Database.UnlockDatabase()
                HostFramework.Fields.RefreshSchema()
            Catch ex As Exception

            End Try
            ' Closing the form last releases it on every path, including when an exception is
            ' rethrown.
            frmclsProg.Close()

        End Try
    End Function


End Class
