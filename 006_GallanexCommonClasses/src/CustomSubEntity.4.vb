' Creates an Act custom sub-entity with seven fixed bookkeeping fields, then adds one user field
' for each usable row of a DataTable, while a topmost progress form reports each step.
' NewSubEntity checks permission, returns any entity already found by name, suspends descriptor
' notifications and locks the database before creating anything. It then calls
' SubEntityFieldCreate for every field. SubEntityFieldCreate fills a FieldDescriptor and saves it
' only when no existing field matches its alias. The two descriptor lookups resolve entities by
' name or display name, and GetCustomSubEntities returns a filtered, sorted list of sub-entities
' for callers to choose from.
Imports Act.Framework
Imports Act.Framework.Search
Imports Act.Framework.CustomEntities
Imports System
Imports Act.Framework.Database
Imports Act.Framework.Security
Imports Act.Framework.Logging
Imports Act.Framework.PickLists
Imports System.Windows.Forms
Imports Act.Framework.Events
Imports Act.Framework.Mail
Imports Act.Platform.Applicability
Imports Act.Framework.Sys
Imports Act.Framework.Workspace
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views

Partial Public Class CustomSubEntity

    ''' <summary>
    ''' Returns the existing descriptor, the newly created one, or Nothing when the user may not
    ''' change the database. Exceptions are rethrown, but the Finally always resumes notifications
    ''' if they were suspended, unlocks the database, refreshes the schema and closes the progress
    ''' form. That cleanup also runs on the early-return and no-permission paths, where no lock was
    ''' taken. Any error from the unlock or refresh is swallowed there, so it cannot hide the
    ''' original exception.
    ''' </summary>
    Public Shared Function NewSubEntity(HostFramework As ActFramework, sEntityName As String, sDisplayName As String,
                                          parentEntities As ParentEntity, isDefineField As Boolean,
                                          sDescription As String, ByVal dt As DataTable) As CustomEntityDescriptor

        ' The form is created before the Try so that the Finally can close it on every path, even
        ' when it was never shown.
        Dim progress As Gallanex.Common.Utilities.frmProgressBarwithTitle = New Gallanex.Common.Utilities.frmProgressBarwithTitle
        ' This flag makes ResumeNotification run only after SuspendNotification has actually been
        ' called.
        Dim bNotificationSuspended As Boolean = False
        progress.TopMost = True
        Try

            If ACTData.CanUserModifyDatabase(HostFramework) Then
                ' A match by name, or by display name through the fallback in
                ' GetCustomEntityDescriptor, returns at once. No fixed or DataTable fields are
                ' added to an entity that already exists, even when dt has rows.
                If Not GetCustomEntityDescriptor(HostFramework, sEntityName) Is Nothing Then
                    Return GetCustomEntityDescriptor(HostFramework, sEntityName)
                End If

                ' Notifications stay suspended during the whole schema change and are resumed only
                ' in the Finally.
                DescriptorBaseManager.SuspendNotification()
                bNotificationSuspended = True

                progress.Text = "Impact Suite"
                progress.lblTitle.Text = "Creating: " & sDisplayName
                ' Ten covers the starting value of 1 and the nine fixed steps, and each table row
                ' adds one. For example, a table of 5 rows gives a maximum of 15. Skipped rows take
                ' no step, and PerformStep never moves Value past Maximum.
                Dim MaxNum As Integer = 10
                If Not dt Is Nothing Then
                    MaxNum = MaxNum + dt.Rows.Count
                End If
                progress.ProgressBar1.Maximum = MaxNum
                progress.ProgressBar1.Value = 1
                progress.Visible = True
                progress.Show()
                progress.Refresh()
                progress.Opacity = 1
                progress.Focus()
                progress.Enabled = True
                progress.Invalidate()

                ' The lock is held during creation of the entity and all its fields, and is
                ' released in the Finally after notifications resume.
                HostFramework.Database.LockDatabase(DatabaseLockReason.CustomEntitySave)


                ' The first two steps come before any work. DoEvents lets the form paint, and the
                ' two-second Sleep then blocks the UI thread with the bar visible.
                progress.ProgressBar1.PerformStep()
                Application.DoEvents()
                Threading.Thread.Sleep(2000)

                progress.ProgressBar1.PerformStep()
                Application.DoEvents()

                ' The wait cursor is set here and is not reset anywhere in this method.
                Cursor.Current = Cursors.WaitCursor

                Dim EntityDescriptor As CustomEntityDescriptor = HostFramework.CustomEntities.CreateCustomSubEntity(sEntityName,
                                                    sDisplayName, parentEntities, isDefineField, sDescription)

                ' If CreateCustomSubEntity returns Nothing, the schema is refreshed and the entity
                ' is looked up by name. If it is still Nothing, every SubEntityFieldCreate call
                ' below returns Nothing without saving, and the method returns Nothing.
                If EntityDescriptor Is Nothing Then
                    HostFramework.Fields.RefreshSchema()
                    EntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityName)
                End If

                ' The seven fixed fields each take one progress step. With the two steps above,
                ' these make the nine fixed steps counted in MaxNum. Numbers use length 8, ID
                ' fields 36 characters and name fields 56.
                progress.lblTitle.Text = "Required field: Position"
                progress.ProgressBar1.PerformStep()
                Application.DoEvents()
                ' A default of 0 becomes the text "0", which is not empty, so the field gets a
                ' default value of "0" where the Number type carries a default slot.
                SubEntityFieldCreate(HostFramework, EntityDescriptor, "PositionInList", "PositionInList",
                            FieldDataType.Number, 8, 0, 0, True, False, 0, Nothing, Nothing)

                progress.lblTitle.Text = "Required field: Color"
                progress.ProgressBar1.PerformStep()
                Application.DoEvents()
                SubEntityFieldCreate(HostFramework, EntityDescriptor, "ColorInList", "ColorInList",
                            FieldDataType.Number, 8, 0, 0, True, False, 0, Nothing, Nothing)

                progress.lblTitle.Text = "Required field: Completed"
                progress.ProgressBar1.PerformStep()
                Application.DoEvents()
                ' For YesNo the default 0 reads as "0", not "TRUE", so Completed defaults to
                ' False.
                SubEntityFieldCreate(HostFramework, EntityDescriptor, "Completed", "Completed",
                            FieldDataType.YesNo, 1, 0, 0, True, False, 0, Nothing, Nothing)

                progress.lblTitle.Text = "Required field: ParentEntityID"
                progress.ProgressBar1.PerformStep()
                Application.DoEvents()
                ' An empty-string default sets no default attribute, because SubEntityFieldCreate
                ' skips empty text.
                SubEntityFieldCreate(HostFramework, EntityDescriptor, "ParentEntityID", "ParentEntityID",
                            FieldDataType.Character, 36, 0, 0, True, False, "", Nothing, Nothing)

                progress.lblTitle.Text = "Required field: ParentEntityName"
                progress.ProgressBar1.PerformStep()
                Application.DoEvents()
                SubEntityFieldCreate(HostFramework, EntityDescriptor, "ParentEntityName", "ParentEntityName",
                            FieldDataType.Character, 56, 0, 0, True, False, "", Nothing, Nothing)

                progress.lblTitle.Text = "Required field: ChildEntityID"
                progress.ProgressBar1.PerformStep()
                Application.DoEvents()
                SubEntityFieldCreate(HostFramework, EntityDescriptor, "ChildEntityID", "ChildEntityID",
                            FieldDataType.Character, 36, 0, 0, True, False, "", Nothing, Nothing)

                progress.lblTitle.Text = "Required field: ChildEntityName"
                progress.ProgressBar1.PerformStep()
                Application.DoEvents()
                SubEntityFieldCreate(HostFramework, EntityDescriptor, "ChildEntityName", "ChildEntityName",
                            FieldDataType.Character, 56, 0, 0, True, False, "", Nothing, Nothing)

                If Not dt Is Nothing Then
                    For Each dr As DataRow In dt.Rows
                        ' The match is exact and case-sensitive. A row whose Alias is "completed"
                        ' is not skipped here and goes on to SubEntityFieldCreate like any user
                        ' field.
                        Select Case dr("Alias").ToString
                            Case "ChildEntityName"
                                Continue For

                            Case "ChildEntityID"
                                Continue For
                            Case "ParentEntityName"
                                Continue For
                            Case "ParentEntityID"
                                Continue For
                            Case "Completed"
                                Continue For
                            Case "ColorInList"
                                Continue For
                            Case "PositionInList"
                                Continue For
                        End Select


                        ' Each row has its own Try. A failure in parsing, lookup or saving is
                        ' logged at the Catch and the loop moves on, so one bad row does not stop
                        ' the remaining fields.
                        Try
                            progress.TopMost = True
                            Application.DoEvents()
                            Dim PL As PickList = Nothing
                            Dim ilength As Integer = 0
                            Dim iDecimalPrecisionLeft As Integer = 0
                            Dim iDecimalPrecisionRight As Integer = 0
                            Dim lAllowEmpty As Boolean = True
                            Dim oDefault As Object = Nothing
                            Dim sMask As String = String.Empty


                            ' ACTFieldType picks the Act type and the default length and
                            ' precision. For example, "Currency" gives Currency, length 12 and
                            ' precision 10 left and 2 right. "Calculated", "Email", "Phone" and
                            ' any unknown text all become Character; Phone gets 64 and the others
                            ' 128.
                            Dim datatype As FieldDataType = FieldDataType.Character
                            Select Case dr("ACTFieldType").ToString
                                Case "AnnualEvent"
                                    datatype = FieldDataType.AnnualEvent
                                    ilength = 8
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Calculated"
                                    datatype = FieldDataType.Character
                                    ilength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Character"
                                    datatype = FieldDataType.Character
                                    ilength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Currency"
                                    datatype = FieldDataType.Currency
                                    ilength = 12
                                    iDecimalPrecisionLeft = 10
                                    iDecimalPrecisionRight = 2
                                Case "Date"
                                    datatype = FieldDataType.Date
                                    ilength = 8
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "DateTime"
                                    datatype = FieldDataType.DateTime
                                    ilength = 8
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Decimal"
                                    datatype = FieldDataType.Decimal
                                    ilength = 8
                                    iDecimalPrecisionLeft = 12
                                    iDecimalPrecisionRight = 2
                                Case "Email"
                                    datatype = FieldDataType.Character
                                    ilength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "InitialCaps"
                                    datatype = FieldDataType.InitialCaps
                                    ilength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Lowercase"
                                    datatype = FieldDataType.Lowercase
                                    ilength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Memo"
                                    datatype = FieldDataType.Memo
                                    ilength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Number"
                                    datatype = FieldDataType.Number
                                    ilength = 12
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Phone"
                                    datatype = FieldDataType.Character
                                    ilength = 64
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Picture"
                                    datatype = FieldDataType.Picture
                                    ilength = 20
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                    oDefault = Nothing
                                Case "Time"
                                    datatype = FieldDataType.Time
                                    ilength = 20
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Uppercase"
                                    datatype = FieldDataType.Uppercase
                                    ilength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "Url"
                                    datatype = FieldDataType.URL
                                    ilength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                Case "YesNo"
                                    datatype = FieldDataType.YesNo
                                    ilength = 1
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                                    oDefault = False
                                Case Else
                                    datatype = FieldDataType.Character
                                    ilength = 128
                                    iDecimalPrecisionLeft = 0
                                    iDecimalPrecisionRight = 0
                            End Select

                            ' The cell value is used as the key into the picklist collection. A
                            ' key with no match is handled by that collection, and any exception
                            ' it raises lands in this row's Catch.
                            If Not dr("PickList") Is DBNull.Value Then
                                PL = HostFramework.PickLists.GetPickLists.Item(dr("PickList"))
                            End If

                            ' "NUMBER" or "STRING" in any case keeps the type's default length.
                            ' Other text is converted, and a value that fails to convert also
                            ' keeps the default. For example, Currency with Length "20" gets 20,
                            ' while "abc" leaves 12.
                            If Not dr("Length") Is DBNull.Value Then
                                If dr("Length").ToString.ToUpper = "NUMBER" Or dr("Length").ToString.ToUpper = "STRING" Then

                                Else
                                    Try
                                        ilength = Convert.ToInt32(dr("Length"))
                                    Catch ex As Exception

                                    End Try
                                End If
                            End If


                            ' The precision columns override the type defaults the same way.
                            ' Values that are not numeric are ignored and leave the defaults in
                            ' place.
                            If Not dr("DecimalPrecisionLeft") Is DBNull.Value Then
                                Try
                                    iDecimalPrecisionLeft = Convert.ToInt32(dr("DecimalPrecisionLeft"))
                                Catch ex As Exception

                                End Try
                            End If

                            If Not dr("DecimalPrecisionRight") Is DBNull.Value Then
                                Try
                                    iDecimalPrecisionRight = Convert.ToInt32(dr("DecimalPrecisionRight"))
                                Catch ex As Exception

                                End Try
                            End If

                            If Not dr("AllowEmpty") Is DBNull.Value Then
                                Try
                                    ' Only the text "false", in any case, turns AllowEmpty off.
                                    ' "0", "No" or any other text leaves it True.
                                    lAllowEmpty = IIf(dr("AllowEmpty").ToString.ToUpper = "FALSE", False, True)
                                Catch ex As Exception

                                End Try
                            End If
                            If Not dr("DefaultValue") Is DBNull.Value Then
                                Try
                                    ' A DefaultValue cell replaces the type default with its text.
                                    ' For YesNo, the False set above becomes a string such as
                                    ' "True", which SubEntityFieldCreate compares without regard
                                    ' to case.
                                    oDefault = dr("DefaultValue").ToString
                                Catch ex As Exception

                                End Try
                            End If

                            If Not dr("Mask") Is DBNull.Value Then
                                Try
                                    sMask = dr("Mask").ToString
                                Catch ex As Exception

                                End Try
                            End If

                            Dim sFieldAlias As String = String.Empty
                            ' The Alias cell is assigned without a DBNull check. A null alias
                            ' throws here, is logged by this row's Catch, and the row is skipped
                            ' after its type has already been parsed.
                            sFieldAlias = dr("Alias")

                            ' The cleaned alias serves as both name and alias. Invalid characters
                            ' are replaced with underscores, so two aliases that differ only in
                            ' such characters map to the same field. The second one is then found
                            ' by the existence check and is not saved again.
                            sFieldAlias = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(sFieldAlias, "_")
                            progress.lblTitle.Text = "User field: " & sFieldAlias
                            ' A user row takes its step only here, after parsing succeeds. A row
                            ' that fails earlier takes no step.
                            progress.ProgressBar1.PerformStep()

                            SubEntityFieldCreate(HostFramework, EntityDescriptor, sFieldAlias, sFieldAlias,
                                        datatype, ilength, iDecimalPrecisionLeft, iDecimalPrecisionRight,
                                        lAllowEmpty, False, oDefault, sMask, PL)


                        Catch ex As Exception
                            LogError.Write(ex, "CustomSubEntity:SubEntityFieldCreate")
                        End Try

                    Next
                End If

                ' The form is hidden on success, and the Finally closes it afterwards.
                progress.Hide()
                Return EntityDescriptor
            Else

                ' A subscriber (remote) database gets an information message. Any other refusal
                ' gets a warning about privileges. In both cases the method returns Nothing.
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End If


            Return Nothing
        Catch ex As Exception
            ' Throw with no operand rethrows and keeps the original stack trace, while the Finally
            ' still cleans up.
            Throw
        Finally
            If bNotificationSuspended Then DescriptorBaseManager.ResumeNotification()
            Try
                HostFramework.Database.UnlockDatabase()
                HostFramework.Fields.RefreshSchema()
            Catch ex As Exception

            End Try
            progress.Close()

        End Try
    End Function


    ''' <summary>
    ''' Builds a field on the given entity and returns its descriptor. It returns Nothing when the
    ''' entity is Nothing or the user lacks permission. The field is always restricted, and history
    ''' tracking follows lCreateHistory. Each attribute is replaced only where the new descriptor
    ''' already holds a non-Nothing entry for that property, so attributes the field type does not
    ''' carry are never added.
    ''' </summary>
    Public Shared Function SubEntityFieldCreate(HostFramework As ActFramework,
                                    ByVal EntityDescriptor As CustomEntityDescriptor,
                                    ByVal sName As String, ByVal sAlias As String,
                                    ByVal FieldType As FieldDataType, ByVal iLength As Integer,
                                    ByVal iLeftPrecision As Integer, ByVal iRightPrecision As Integer,
                                    ByVal lAllowEmpty As Boolean, lCreateHistory As Boolean,
                                    ByVal oDefaultValue As Object, ByVal sMask As String,
                                    ByVal pickList As PickList) As FieldDescriptor
        Try
            If ACTData.CanUserModifyDatabase(HostFramework) Then

                If Not EntityDescriptor Is Nothing Then
                    Dim FieldDescriptor As New FieldDescriptor(sName, sAlias, EntityDescriptor, FieldType)
                    FieldDescriptor.AllowEmpty = lAllowEmpty
                    'Attributes
                    FieldDescriptor.IsRestricted = True
                    FieldDescriptor.IsTracked = lCreateHistory

                    ' For example, Length 12 is applied only when this field type already holds a
                    ' Length attribute.
                    If Not FieldDescriptor.Attributes(FieldProperty.Length) Is Nothing Then FieldDescriptor.Attributes(FieldProperty.Length) = New LengthAttribute(iLength)
                    If Not FieldDescriptor.Attributes(FieldProperty.DecimalPrecision) Is Nothing Then FieldDescriptor.Attributes(FieldProperty.DecimalPrecision) = New DecimalPrecisionAttribute(iLeftPrecision, iRightPrecision)

                    If Not FieldDescriptor.Attributes(FieldProperty.DefaultValue) Is Nothing Then
                        ' For YesNo, the text "TRUE" in any case gives a default of True. Anything
                        ' else, including "0" or an empty string, gives False.
                        If FieldType = FieldDataType.YesNo Then
                            If oDefaultValue.ToString.ToUpper = "TRUE" Then
                                FieldDescriptor.Attributes(FieldProperty.DefaultValue) = New Act.Framework.MutableEntities.DefaultFieldValueAttribute(True)
                            Else
                                FieldDescriptor.Attributes(FieldProperty.DefaultValue) = New Act.Framework.MutableEntities.DefaultFieldValueAttribute(False)
                            End If
                        Else
                            ' For other types, a default is set only when the value is not Nothing
                            ' and its text is not empty. It is always stored as text.
                            If Not oDefaultValue Is Nothing Then
                                If oDefaultValue.ToString <> String.Empty Then
                                    FieldDescriptor.Attributes(FieldProperty.DefaultValue) = New Act.Framework.MutableEntities.DefaultFieldValueAttribute(oDefaultValue.ToString)
                                End If
                            End If
                        End If
                    End If

                    ' The change, focus and lost-focus attributes are reset to TriggerType.None
                    ' with no target.
                    If Not FieldDescriptor.Attributes(FieldProperty.Change) Is Nothing Then FieldDescriptor.Attributes(FieldProperty.Change) = New ChangeAttribute(TriggerType.None, Nothing)
                    If Not FieldDescriptor.Attributes(FieldProperty.Focus) Is Nothing Then FieldDescriptor.Attributes(FieldProperty.Focus) = New FocusAttribute(TriggerType.None, Nothing)
                    If Not FieldDescriptor.Attributes(FieldProperty.LostFocus) Is Nothing Then FieldDescriptor.Attributes(FieldProperty.LostFocus) = New LostFocusAttribute(TriggerType.None, Nothing)

                    If Not FieldDescriptor.Attributes(FieldProperty.Mask) Is Nothing Then
                    End If
                    If Not FieldDescriptor.Attributes(FieldProperty.PickList) Is Nothing Then
                        ' A picklist is attached only when the caller passed one and this field
                        ' type has a picklist slot.
                        If Not pickList Is Nothing Then
                            FieldDescriptor.Attributes(FieldProperty.PickList) = New PickListAttribute(pickList, True, False, True, False)
                        End If
                    End If

                    ' The manager is used here only to look up existing fields on this entity.
                    Dim mgr As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
                    Dim fd As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(FieldDescriptor.Alias, mgr)

                    ' The field is saved only when both the alias lookup and the broader lookup
                    ' find no existing field. Calling this again for a field that already exists
                    ' saves nothing.
                    If fd Is Nothing Then
                        Dim fd2 As CustomEntityFieldDescriptor = GetFieldDescriptorByANYString(FieldDescriptor.Alias, mgr)
                        If fd2 Is Nothing Then
                            HostFramework.Fields.Save(FieldDescriptor)
                        End If
                    End If

                    ' The new descriptor is returned whether or not it was saved, so a non-Nothing
                    ' result does not prove a new field was written.
                    Return FieldDescriptor


                End If
                Return Nothing
            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return Nothing
            End If


        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Matches display names without regard to case and returns the first sub-entity that matches.
    ''' Nothing or an empty string returns Nothing without a search.
    ''' </summary>
    Public Shared Function GetCustomEntityDescriptorByDisplayName(HostFramework As ActFramework, sEntityDisplayName As String) As CustomEntityDescriptor
        Try
            If sEntityDisplayName Is Nothing Then Return Nothing
            If sEntityDisplayName = String.Empty Then Return Nothing
            For Each CED In HostFramework.CustomEntities.GetCustomSubEntities
                If CED.DisplayName.ToUpper = sEntityDisplayName.ToUpper Then
                    Return CED
                End If
            Next
            Return Nothing
        Catch ex As System.Exception
            Throw (ex)
        End Try
    End Function

    ''' <summary>
    ''' Tries the framework's own lookup by name first. Only when that gives Nothing does it fall
    ''' back to a display-name match among sub-entities, ignoring case. For example, "projects"
    ''' finds an entity whose display name is "Projects".
    ''' </summary>
    Public Shared Function GetCustomEntityDescriptor(HostFramework As ActFramework, sEntityName As String) As CustomEntityDescriptor
        Try
            If sEntityName Is Nothing Then Return Nothing
            If sEntityName = String.Empty Then Return Nothing

            Dim oCustomEntityDescriptor As CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomEntityDescriptor(sEntityName)

            If oCustomEntityDescriptor Is Nothing Then
                For Each CED In HostFramework.CustomEntities.GetCustomSubEntities
                    If CED.DisplayName.ToUpper = sEntityName.ToUpper Then
                        Return CED
                    End If
                Next
            End If
            Return oCustomEntityDescriptor
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Entities whose names contain the relation or extended markers are left out unless
    ''' lSystemTables is set. Extended-activity entities are added when IncludeExtenedActivity is
    ''' set, unless the first check has already added them.
    ''' </summary>
    Public Shared Function GetCustomSubEntities(HostFramework As Act.Framework.ActFramework, ByVal lSystemTables As Boolean, ByVal IncludeExtenedActivity As Boolean) As System.Collections.Generic.List(Of Object)
        Try
            Dim colCustomSubEntities As New List(Of Object)

            For Each CED In HostFramework.CustomEntities.GetCustomSubEntities
                Dim islookup As Boolean = False
                ' Only the entity name is upper-cased before the Contains test, so each marker
                ' matches only when its own text matches the upper-cased name.
                If CED.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) Then
                    islookup = True
                End If
                If CED.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED) Then
                    islookup = True
                End If
                If Not islookup Or lSystemTables Then
                    colCustomSubEntities.Add(CED)
                End If
                If CED.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED_ACTIVITY) And IncludeExtenedActivity And Not colCustomSubEntities.Contains(CED) Then
                    colCustomSubEntities.Add(CED)
                End If
            Next

            ' The list is sorted with the CustomEntityDescriptorDisplayNameSort comparer before it
            ' is returned, so its order does not depend on the framework's enumeration order.
            colCustomSubEntities.Sort(New CustomEntityDescriptorDisplayNameSort)

            Return colCustomSubEntities

        Catch ex As Exception
            ' Errors are logged, not thrown, and the method then returns Nothing. Callers must
            ' handle Nothing as well as an empty list.
            LogError.Write(ex, "GetCustomSubEntities")
        End Try
        Return Nothing
    End Function

End Class
