' Creates custom child sub-entities and their fields in the host framework's database, and looks
' up existing entities and fields. NewSubEntity checks that the user may change the database and
' that no entity with that name or display name exists. It then suspends field notifications,
' locks the database and shows a progress form. Next it creates the entity, adds seven fixed
' fields and adds one field per row of a definition DataTable. Each field goes through
' SubEntityFieldCreate, which saves a field only when the entity has no field with that alias.
' GetCustomEntityDescriptor backs the existence check, and the last two helpers filter
' sub-entities and match fields by column name.
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports Act.Framework.Collections
Imports Act.Framework.Views
Imports Act.Core
Imports Act.Framework.PickLists
Imports Gallanex.Common.Utilities

Partial Public Class CustomSubEntity
    'This will manage the creation of the child entities
    Public Shared Function NewSubEntity(ByVal HostFramework As Act.Framework.ActFramework, _
                                      ByVal sEntityName As String, _
                                      ByVal sDisplayName As String, _
                                      ByVal parentEntities As ParentEntity, _
                                      ByVal isDefineField As Boolean, _
                                      ByVal sDescription As String, _
                                        ByVal dt As DataTable) As Act.Framework.CustomEntities.CustomEntityDescriptor

        ' The progress form is created before the Try so that the Finally block can close it on
        ' every exit path, including the early return for an existing entity.
        Dim formSubEntityProgress As New Gallanex.Common.Utilities.frmProgressBarwithTitle
        Dim oCustomEntityDescriptor As CustomEntityDescriptor
        formSubEntityProgress.TopMost = True
        ' This flag records whether SuspendNotification was actually reached, so the Finally block
        ' resumes notifications only after they were suspended.
        Dim bNotificationSuspended As Boolean = False

        Try

            ' If the permission check fails, nothing is locked or created; the Else branch shows a
            ' message and returns Nothing.
            If Gallanex.Common.Data.ACTData.CanUserModifyDatabase(HostFramework) Then 'verified for the account level

                ' GetCustomEntityDescriptor matches on the entity name and also on any
                ' sub-entity's display name, ignoring case. A name clash of either kind makes this
                ' function return Nothing without creating anything. The Finally block still runs;
                ' its unlock and refresh calls sit in a Try that swallows errors.
                If (GetCustomEntityDescriptor(HostFramework, sEntityName) IsNot Nothing) Then
                    Return Nothing
                End If


                ' Field notifications stay suspended for the whole batch of field saves. The
                ' Finally block resumes them, guarded by bNotificationSuspended.
                HostFramework.Fields.SuspendNotification()
                bNotificationSuspended = True

                formSubEntityProgress.Text = "Impact Suite"
                formSubEntityProgress.lblTitle.Text = "Creating table: " & sDisplayName

                ' Maximum is 9 (the starting value of 1 plus the eight steps before the rows) plus
                ' one per definition row, so 5 rows give 14. PerformStep never
                ' moves Value past Maximum.
                Dim iStepsToPerform As Integer = 9
                ' A null table adds no row steps, so the bar's maximum stays at 9.
                If Not dt Is Nothing Then iStepsToPerform += dt.Rows.Count
                formSubEntityProgress.ProgressBar1.Maximum = iStepsToPerform ''Setup progress bar
                formSubEntityProgress.ProgressBar1.Value = 1

                ' The form is shown modelessly on the calling thread. The DoEvents calls that
                ' follow each step let it repaint while the long-running framework calls block the
                ' message loop.
                formSubEntityProgress.Visible = True
                formSubEntityProgress.Show()
                formSubEntityProgress.Refresh()
                formSubEntityProgress.Opacity = 1.0
                formSubEntityProgress.Focus()
                formSubEntityProgress.Enabled = True
                formSubEntityProgress.Invalidate()

                ' The database stays locked through every entity and field creation below. The
                ' Finally block unlocks it.
                HostFramework.Database.LockDatabase(CType(6, Act.Framework.DatabaseLockReason))

                formSubEntityProgress.ProgressBar1.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                ' The parent entities, define-field flag and description are passed straight to
                ' the framework. This method does not validate or alter them.
                oCustomEntityDescriptor = HostFramework.CustomEntities.CreateCustomSubEntity(sEntityName, sDisplayName, parentEntities, isDefineField, sDescription)

                ' If creation returns no descriptor, the schema is refreshed and the entity is
                ' looked up by name. That lookup can also return Nothing. In that case every
                ' SubEntityFieldCreate call below returns Nothing without saving anything, and
                ' this function returns Nothing.
                If oCustomEntityDescriptor Is Nothing Then 'something went wrong
                    HostFramework.Fields.RefreshSchema()
                    oCustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, sEntityName)
                End If

                formSubEntityProgress.lblTitle.Text = "Required field: Position"
                formSubEntityProgress.ProgressBar1.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                ' The seven required fields are created in a fixed order before any user field.
                ' Each passes a raw integer that is converted to FieldDataType, along with a
                ' length (8, 1, 36 or 56). The precision arguments are Nothing, so they arrive as
                ' 0. Change history stays off because Nothing converts to False.
                SubEntityFieldCreate(HostFramework, oCustomEntityDescriptor, "PositionInList", "PositionInList", 7, 8, Nothing, Nothing, True, Nothing, 0, Nothing, Nothing)

                formSubEntityProgress.lblTitle.Text = "Required field: Color"
                formSubEntityProgress.ProgressBar1.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                SubEntityFieldCreate(HostFramework, oCustomEntityDescriptor, "ColorInList", "ColorInList", 7, 8, Nothing, Nothing, True, Nothing, 0, Nothing, Nothing)

                formSubEntityProgress.lblTitle.Text = "Required field: Completed"
                formSubEntityProgress.ProgressBar1.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                ' Unlike the text-style required fields, this one passes the integer 0 as its
                ' default value. SubEntityFieldCreate stores it as a default only if the field
                ' type carries a DefaultValue attribute.
                SubEntityFieldCreate(HostFramework, oCustomEntityDescriptor, "Completed", "Completed", 0, 1, Nothing, Nothing, True, Nothing, 0, Nothing, Nothing)

                formSubEntityProgress.lblTitle.Text = "Required field: ParentEntityID"
                formSubEntityProgress.ProgressBar1.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                ' The ParentEntity and ChildEntity ID and name fields pass an empty string as
                ' their default value. For a non-Bit type this becomes a DefaultValueAttribute
                ' holding "".
                SubEntityFieldCreate(HostFramework, oCustomEntityDescriptor, "ParentEntityID", "ParentEntityID", 1, 36, Nothing, Nothing, True, Nothing, "", Nothing, Nothing)

                formSubEntityProgress.lblTitle.Text = "Required field: ParentEntityName"
                formSubEntityProgress.ProgressBar1.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                SubEntityFieldCreate(HostFramework, oCustomEntityDescriptor, "ParentEntityName", "ParentEntityName", 1, 56, Nothing, Nothing, True, Nothing, "", Nothing, Nothing)

                formSubEntityProgress.lblTitle.Text = "Required field: ChildEntityID"
                formSubEntityProgress.ProgressBar1.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                SubEntityFieldCreate(HostFramework, oCustomEntityDescriptor, "ChildEntityID", "ChildEntityID", 1, 36, Nothing, Nothing, True, Nothing, "", Nothing, Nothing)


                formSubEntityProgress.lblTitle.Text = "Required field: ChildEntityName"
                formSubEntityProgress.ProgressBar1.PerformStep()
                System.Windows.Forms.Application.DoEvents()
                SubEntityFieldCreate(HostFramework, oCustomEntityDescriptor, "ChildEntityName", "ChildEntityName", 1, 56, Nothing, Nothing, True, Nothing, "", Nothing, Nothing)

                ' Each definition row needs the columns Alias, ACTFieldType, PickList, Length,
                ' DecimalPrecisionLeft, DecimalPrecisionRight, AllowEmpty, DefaultValue and Mask.
                ' A missing column makes the indexer throw: inside the row's inner Try, that row
                ' is logged and skipped; for Alias, read outside the inner Try, the whole function
                ' fails.
                If Not dt Is Nothing Then

                    For Each dr As DataRow In dt.Rows
                        ' The empty Case branches skip rows whose alias names one of the seven
                        ' required fields, so those fields are never created twice. Skipped rows
                        ' do not call PerformStep, so the bar can stop short of its maximum.
                        Select Case dr("Alias").ToString
                            Case "ChildEntityName"
                            Case "ChildEntityID"
                            Case "ParentEntityName"
                            Case "ParentEntityID"
                            Case "Completed"
                            Case "ColorInList"
                            Case "PositionInList"
                            Case Else
                                ' Errors in one row are logged and the loop moves on to the next
                                ' row, so a bad definition does not stop the remaining fields from
                                ' being created.
                                Try
                                    formSubEntityProgress.TopMost = True
                                    System.Windows.Forms.Application.DoEvents()

                                    Dim PickList As PickList = Nothing
                                    ' Assigning Nothing to an Integer gives 0, so fieldLength and
                                    ' both precisions start at 0. The Select below then overwrites
                                    ' fieldLength for every case.
                                    Dim fieldLength As Integer = Nothing
                                    Dim DecimalPrecisionLeft As Integer = Nothing
                                    Dim DecimalPrecisionRight As Integer = Nothing
                                    Dim AllowEmpty As Boolean = True
                                    Dim DefaultValue As Object = Nothing
                                    Dim Mask As String = String.Empty

                                    Dim fldFieldType As Act.Framework.Database.FieldDataType = FieldDataType.Text

                                    ' Maps the row's type name to a FieldDataType, a default
                                    ' length and precisions. For example, "Currency" becomes
                                    ' Decimal with length 12 and precision 10 left, 2 right, while
                                    ' "Decimal" becomes Float with length 8 and precision 12, 2.
                                    ' Any name not listed, including an empty one, falls to the
                                    ' Case Else branch: Text with length 128.
                                    Select Case dr("ACTFieldType").ToString
                                        Case "AnnualEvent"
                                            fldFieldType = FieldDataType.ANNIVERSARY
                                            fieldLength = 8
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Calculated"
                                            fldFieldType = FieldDataType.Text
                                            fieldLength = 128
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Character"
                                            fldFieldType = FieldDataType.Text
                                            fieldLength = 128
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Currency"
                                            fldFieldType = FieldDataType.Decimal
                                            fieldLength = 12
                                            DecimalPrecisionLeft = 10
                                            DecimalPrecisionRight = 2
                                        Case "Date"
                                            fldFieldType = FieldDataType.Date
                                            fieldLength = 8
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "DateTime"
                                            fldFieldType = FieldDataType.DateTime
                                            fieldLength = 8
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Decimal"
                                            fldFieldType = FieldDataType.Float
                                            fieldLength = 8
                                            DecimalPrecisionLeft = 12
                                            DecimalPrecisionRight = 2
                                        Case "Email"
                                            fldFieldType = FieldDataType.Text
                                            fieldLength = 128
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "InitialCaps"
                                            fldFieldType = FieldDataType.TextInitialUpper
                                            fieldLength = 128
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Lowercase"
                                            fldFieldType = FieldDataType.TextAllLower
                                            fieldLength = 128
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Memo"
                                            fldFieldType = FieldDataType.Memo
                                            fieldLength = 128
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Number"
                                            fldFieldType = FieldDataType.Number
                                            fieldLength = 12
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Phone"
                                            fldFieldType = FieldDataType.Text
                                            fieldLength = 64
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Picture"
                                            fldFieldType = FieldDataType.Picture
                                            fieldLength = 20
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                            DefaultValue = Nothing
                                        Case "Time"
                                            fldFieldType = FieldDataType.Time
                                            fieldLength = 20
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Uppercase"
                                            fldFieldType = FieldDataType.TextAllUpper
                                            fieldLength = 128
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "Url"
                                            fldFieldType = FieldDataType.TextNoProofing
                                            fieldLength = 128
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                        Case "YesNo"
                                            fldFieldType = FieldDataType.Bit
                                            fieldLength = 1
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                            ' For YesNo rows the default starts as False. A
                                            ' non-null DefaultValue column replaces it below with
                                            ' the column's text.
                                            DefaultValue = CBool(False)
                                        Case Else
                                            fldFieldType = FieldDataType.Text
                                            fieldLength = 128
                                            DecimalPrecisionLeft = Nothing
                                            DecimalPrecisionRight = Nothing
                                    End Select

                                    If Not dr("PickList") Is DBNull.Value Then
                                        ' The picklist column value is used directly as the key
                                        ' into the framework's picklist collection. A key that is
                                        ' not found throws, and that row is then logged and
                                        ' skipped.
                                        PickList = HostFramework.PickLists.GetPickLists.Item(dr("PickList"))
                                    End If

                                    If Not dr("Length") Is DBNull.Value Then
                                        ' A Length of "NUMBER" or "STRING" (any case) keeps the
                                        ' type's default length. A numeric value overrides it, so
                                        ' a Character row with Length "50" gets length 50. A value
                                        ' that cannot be converted is ignored, so "abc" leaves
                                        ' 128.
                                        If dr("Length").ToString.ToUpper <> "NUMBER" And dr("Length").ToString.ToUpper <> "STRING" Then
                                            Try
                                                fieldLength = Convert.ToInt32(dr("Length"))
                                            Catch ex As Exception
                                            End Try
                                        End If
                                    End If

                                    If Not dr("DecimalPrecisionLeft") Is DBNull.Value Then
                                        Try
                                            ' A precision that cannot be converted to Int32 is
                                            ' silently ignored, and the type's default from the
                                            ' Select stays in place.
                                            DecimalPrecisionLeft = Convert.ToInt32(dr("DecimalPrecisionLeft"))
                                        Catch ex As Exception

                                        End Try
                                    End If

                                    If Not dr("DecimalPrecisionRight") Is DBNull.Value Then
                                        Try
                                            DecimalPrecisionRight = Convert.ToInt32(dr("DecimalPrecisionRight"))
                                        Catch ex As Exception
                                        End Try
                                    End If

                                    If Not dr("AllowEmpty") Is DBNull.Value Then
                                        Try
                                            ' AllowEmpty becomes False only when the text is
                                            ' exactly "FALSE", ignoring case. Any other non-null
                                            ' value, such as "0" or "no", leaves it True.
                                            AllowEmpty = CBool(IIf(dr("AllowEmpty").ToString.ToUpper = "FALSE", False, True))
                                        Catch ex As Exception
                                        End Try
                                    End If


                                    If Not dr("DefaultValue") Is DBNull.Value Then
                                        Try
                                            ' The default value is always passed on as text.
                                            ' SubEntityFieldCreate later compares it with "TRUE"
                                            ' for Bit fields and stores it as a string for every
                                            ' other type.
                                            DefaultValue = dr("DefaultValue").ToString
                                        Catch ex As Exception
                                        End Try
                                    End If

                                    If Not dr("Mask") Is DBNull.Value Then
                                        Try
                                            ' The mask is read and passed on, but
                                            ' SubEntityFieldCreate never applies sMask to the
                                            ' descriptor.
                                            Mask = dr("Mask").ToString
                                        Catch ex As Exception
                                        End Try
                                    End If

                                    Dim fName As String = String.Empty
                                    ' The same cleaned string is used as both the field name and
                                    ' its alias. The cleaning replaces characters with "_" through
                                    ' StripInvalidCharacters.
                                    fName = dr("Alias")
                                    fName = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(fName, "_")

                                    formSubEntityProgress.lblTitle.Text = "User field: " & fName
                                    formSubEntityProgress.ProgressBar1.PerformStep()
                                    ' User fields are created with change history off (False) and
                                    ' with the precisions and picklist resolved above.
                                    SubEntityFieldCreate(HostFramework, oCustomEntityDescriptor, fName, fName, fldFieldType, fieldLength, DecimalPrecisionLeft, DecimalPrecisionRight, AllowEmpty, False, DefaultValue, Mask, PickList)

                                Catch ex As Exception
                                    LogError.Write(ex, "CustomSubEntity:SubEntityFieldCreate")
                                    'move onto the next field
                                End Try
                        End Select
                    Next dr

                End If

                ' The form is only hidden here. The Finally block closes it after the unlock,
                ' resume and schema refresh have run.
                formSubEntityProgress.Hide()


                Return oCustomEntityDescriptor

            Else
                ' Subscriber databases and users without privileges get different messages. In
                ' both cases nothing is locked or created, and Nothing is returned.
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If
                Return Nothing
            End If

        Catch ex As Exception
            ' The exception is rethrown unchanged, and the Finally block still releases the lock
            ' and closes the form first.
            Throw
        Finally

            ' Notifications are resumed before unlocking and refreshing. The unlock and refresh
            ' share a Try that swallows errors, so a failure there does not stop the form from
            ' closing.
            If bNotificationSuspended Then HostFramework.Fields.ResumeNotification()
            Try
                HostFramework.Database.UnlockDatabase()
                HostFramework.Fields.RefreshSchema()
            Catch ex As Exception

            End Try

            formSubEntityProgress.Close()


        End Try

    End Function

    '========================================================================
    '   Function: SubEntityFieldCreate
    'Create a field on the subentity
    '
    '========================================================================
    Public Shared Function SubEntityFieldCreate(ByVal HostFramework As Act.Framework.ActFramework, _
                                ByVal EntityDescriptor As CustomEntityDescriptor, _
                                ByVal sName As String, _
                                ByVal sAlias As String, _
                                ByVal FieldType As FieldDataType, _
                                ByVal iLength As Integer, _
                                ByVal iLeftPrecision As Integer, _
                                ByVal iRightPrecision As Integer, _
                                ByVal lAllowEmpty As Boolean, _
                                ByVal lCreateHistory As Boolean, _
                                ByVal oDefaultValue As Object, _
                                ByVal sMask As String, _
                                ByVal pickList As Act.Framework.PickLists.PickList) As Act.Framework.Database.FieldDescriptor

        ' Builds a field descriptor in memory, sets its attributes and saves it unless the entity
        ' already has a field matching the alias. When EntityDescriptor is Nothing, no branch
        ' returns a value, so the function returns Nothing.
        Try

            ' The permission check runs again for each field, even when the caller has already
            ' checked it. A denied user sees the message once per call.
            If Gallanex.Common.Data.ACTData.CanUserModifyDatabase(HostFramework) Then 'verified for the account level

                If Not EntityDescriptor Is Nothing Then
                    ' The new descriptor is tied to the given entity and type. The attribute
                    ' blocks below replace only the attributes that this field type already
                    ' carries, which they test by checking for Nothing.
                    Dim FieldDescriptor As New FieldDescriptor(sName, sAlias, EntityDescriptor, FieldType)

                    FieldDescriptor.AllowEmpty = lAllowEmpty
                    ' Every field made here is marked restricted, whatever the caller passes.
                    FieldDescriptor.IsRestricted = True
                    FieldDescriptor.IsTracked = lCreateHistory

                    If Not FieldDescriptor.Attributes(FieldProperty.Length) Is Nothing Then
                        ' The length and precision are applied only if the type supports them. For
                        ' types without a DecimalPrecision attribute, values such as 10 and 2 are
                        ' dropped.
                        FieldDescriptor.Attributes(FieldProperty.Length) = New LengthAttribute(iLength)
                    End If

                    If Not FieldDescriptor.Attributes(FieldProperty.DecimalPrecision) Is Nothing Then
                        FieldDescriptor.Attributes(FieldProperty.DecimalPrecision) = New DecimalPrecisionAttribute(iLeftPrecision, iRightPrecision)
                    End If

                    If Not FieldDescriptor.Attributes(FieldProperty.DefaultValue) Is Nothing Then

                        If FieldType = FieldDataType.Bit Then
                            ' For Bit fields the default is True only when the value's text is
                            ' "TRUE", ignoring case. For example, a YesNo row with no DefaultValue
                            ' arrives as CBool(False), whose text "False" gives a default of
                            ' False.
                            If oDefaultValue.ToString.ToUpper = "TRUE" Then FieldDescriptor.Attributes(FieldProperty.DefaultValue) = New DefaultValueAttribute(True) Else FieldDescriptor.Attributes(FieldProperty.DefaultValue) = New DefaultValueAttribute(False)
                        Else
                            If Not oDefaultValue Is Nothing Then
                                ' For non-Bit types a null default leaves the type's own default
                                ' attribute untouched. Any other value is stored as its string
                                ' form, so the integer 0 becomes "0".
                                FieldDescriptor.Attributes(FieldProperty.DefaultValue) = New DefaultValueAttribute(oDefaultValue.ToString())
                            End If
                        End If
                    End If

                    If Not FieldDescriptor.Attributes(FieldProperty.Change) Is Nothing Then
                        ' The Change, GotFocus and LostFocus triggers are all set to AlwaysRun
                        ' with Nothing as their second argument, replacing whatever the type
                        ' carried.
                        FieldDescriptor.Attributes(FieldProperty.Change) = New ChangeAttribute(TriggerType.AlwaysRun, Nothing)
                    End If

                    If Not FieldDescriptor.Attributes(FieldProperty.GotFocus) Is Nothing Then
                        FieldDescriptor.Attributes(FieldProperty.GotFocus) = New FocusAttribute(TriggerType.AlwaysRun, Nothing)
                    End If

                    If Not FieldDescriptor.Attributes(FieldProperty.LostFocus) Is Nothing Then
                        FieldDescriptor.Attributes(FieldProperty.LostFocus) = New LostFocusAttribute(TriggerType.AlwaysRun, Nothing)
                    End If

                    If Not FieldDescriptor.Attributes(FieldProperty.Mask) Is Nothing Then
                    End If

                    If Not FieldDescriptor.Attributes(FieldProperty.PickList) Is Nothing Then
                        If Not pickList Is Nothing Then
                            ' The picklist attribute is set only when a picklist was resolved and
                            ' the field type supports one. The four Boolean flags are fixed for
                            ' every field.
                            FieldDescriptor.Attributes(FieldProperty.PickList) = New PickListAttribute(pickList, True, False, True, False)
                        End If

                    End If

                    ' The sub-entity manager for this entity is used only to look for existing
                    ' fields. The save itself goes through HostFramework.Fields.
                    Dim oEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
                    ' The field is saved only when neither the alias lookup nor the broader
                    ' any-string lookup finds an existing field, so repeated calls with the same
                    ' alias do not create duplicates.
                    Dim CustomFieldDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(FieldDescriptor.Alias, oEntityManager)

                    'test to see if a field is there
                    If CustomFieldDescriptor Is Nothing Then
                        If GetFieldDescriptorByANYString(FieldDescriptor.Alias, oEntityManager) Is Nothing Then
                            HostFramework.Fields.Save(FieldDescriptor)
                        End If
                    End If

                    ' The in-memory descriptor is returned whether it was saved or skipped as a
                    ' duplicate. A non-null result therefore does not prove that a new field was
                    ' written.
                    Return FieldDescriptor


                End If

            Else
                If HostFramework.ActDatabase.IsSubscriber Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If
                ' A denied user gets Nothing after the message, and no field is built or saved.
                Return Nothing
            End If


        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Resolves an entity first by its name through the framework, then by the display name of any
    ''' sub-entity.
    ''' </summary>
    Public Shared Function GetCustomEntityDescriptor(ByVal HostFramework As Act.Framework.ActFramework, ByVal sEntityName As String) As CustomEntityDescriptor

        Try

            ' A null or empty name returns Nothing before any framework call is made.
            If sEntityName Is Nothing Then Return Nothing
            If sEntityName = String.Empty Then Return Nothing

            Dim oCustomEntityDescriptor As CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomEntityDescriptor(sEntityName)
            If oCustomEntityDescriptor Is Nothing Then
                For Each oChildCustomEntityDescriptor As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                    ' The display name is compared case-insensitively, and the first match in
                    ' enumeration order wins. For example, "orders" matches a sub-entity displayed
                    ' as "Orders" even when its internal name is different.
                    If oChildCustomEntityDescriptor.DisplayName.ToUpper = sEntityName.ToUpper Then
                        Return oChildCustomEntityDescriptor 'return the duplicated entity name
                    End If
                Next
            End If

            Return oCustomEntityDescriptor

        Catch ex As Exception
            Throw
        End Try

    End Function


    'This function will check to see if we also have the table in memory since the framework lags in refreshing the tables 
    Public Shared Function GetCustomSubEntities(ByVal HostFramework As Act.Framework.ActFramework, ByVal lSystemTables As Boolean) As List(Of Object)

        Try
            ' The list is typed as Object, so callers must cast each item back to
            ' CustomEntityDescriptor.
            Dim oCustomSubEntityList = New List(Of Object)

            For Each oCustomEntityDescriptor As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities

                Dim lSystemTable As Boolean = False

                ' When the file named by LogError.DisplayErrorsFileName exists, no entity is
                ' treated as a system table, so every sub-entity is listed. Otherwise an entity
                ' counts as a system table when its upper-cased name contains either constant.
                ' Contains is case-sensitive, so the constants match only as written.
                If System.IO.File.Exists(LogError.DisplayErrorsFileName) Then
                    lSystemTable = False
                Else
                    If oCustomEntityDescriptor.Name.ToUpper.Contains(Gallanex.Common.Data.ACTData.GALLANEX_RELATION_ENTITY_NAME) Then lSystemTable = True
                    If oCustomEntityDescriptor.Name.ToUpper.Contains(Gallanex.Common.Data.ACTData.GALLANEX_EXTENDED) Then lSystemTable = True
                End If

                ' An entity is included when it is not a system table, or when the caller asked
                ' for system tables. For example, a system-named entity with lSystemTables False
                ' is left out, but with True it is listed.
                If Not lSystemTable Or lSystemTables Then
                    oCustomSubEntityList.Add(oCustomEntityDescriptor)
                End If
            Next

            Return oCustomSubEntityList
        Catch ex As Exception
            ' Unlike the other helpers, errors here are logged rather than rethrown, and the
            ' function returns Nothing. Callers must handle a null list.
            LogError.Write(ex, "GetCustomSubEntities")
        End Try

        Return Nothing
    End Function


    Public Shared Function GetFieldDescriptorFromCustomFieldDescriptor(ByVal HostFramework As Act.Framework.ActFramework, _
                                                                       ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                                                       ByVal CustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor) As FieldDescriptor

        Try
            ' The entity is resolved again from the manager's entity name, through the same
            ' name-then-display-name lookup used by NewSubEntity.
            Dim oCustomEntityDescriptor As CustomEntityDescriptor = GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)

            For Each oFieldDescriptor As FieldDescriptor In HostFramework.Fields.GetFields(oCustomEntityDescriptor)

                ' Column names are compared case-insensitively, and the first match is returned.
                ' If no field's column matches, the loop ends and the function returns Nothing.
                If oFieldDescriptor.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then
                    Return oFieldDescriptor
                End If
            Next

            Return Nothing

        Catch ex As Exception
            ' Errors from resolving the entity or listing its fields are rethrown unchanged to the
            ' caller.
            Throw
        End Try


    End Function

End Class
