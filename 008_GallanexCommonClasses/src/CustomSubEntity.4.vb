' Creates and inspects Act! custom sub-entities and their fields from a DataTable that describes
' the schema. NewSubEntity is the entry point. After a permission check it either returns an
' existing entity found by GetCustomEntityDescriptor, or it locks the database, creates the
' sub-entity, adds seven fixed fields and then one field per table row. Each field goes through
' SubEntityFieldCreate, and a progress form reports every step. SubEntityFieldCreate builds a
' FieldDescriptor, fills only the attributes the field type exposes, and saves it unless a field
' is already found for its alias. The remaining shared functions find entities and field
' descriptors by name, display name or column name, and list sub-entities sorted for display.
Imports System.Windows.Forms
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities


Partial Public Class CustomSubEntity


    ''' <summary>
    ''' Returns the descriptor of the named sub-entity, creating it and its fields when none exists,
    ''' or Nothing when the user may not modify the database. Every exit, including the early
    ''' returns, passes through the Finally block, which unlocks the database, refreshes the schema
    ''' and closes the progress form. Each row of dt is read by the columns Alias, ACTFieldType,
    ''' PickList, Length, DecimalPrecisionLeft, DecimalPrecisionRight, AllowEmpty, DefaultValue and
    ''' Mask. A missing Alias column ends the whole call; any other missing column only makes that
    ''' row be logged and skipped.
    ''' </summary>
    Public Shared Function NewSubEntity( _
                              ByVal HostFramework As Act.Framework.ActFramework, _
                              ByVal sEntityName As String, _
                                  ByVal sDisplayName As String, _
                                  ByVal parentEntities As Act.Framework.CustomEntities.ParentEntity, _
                                  ByVal isDefineField As Boolean, _
                                  ByVal sDescription As String, _
                                  ByVal dt As DataTable) As Act.Framework.CustomEntities.CustomEntityDescriptor
        ' The form is created before the Try so the Finally block can always close it, even on
        ' paths where it was never shown.
        Dim frm As New frmProgressBarwithTitle
        ' Records whether notifications were actually suspended, so the Finally block resumes them
        ' only on the path that suspended them; the early returns leave them alone.
        Dim bNotificationSuspended As Boolean = False
        frm.TopMost = True
        Try


            ' Permission is checked first; the Else branch explains the refusal with a message box
            ' and returns Nothing without touching the schema.
            If ACTData.CanUserModifyDatabase(HostFramework) = True Then
                ' An entity already found by name or display name is returned as it is, and no
                ' required or row fields are added to it. No lock is taken on this path, although
                ' the Finally block still calls UnlockDatabase and RefreshSchema and discards
                ' their errors.
                If GetCustomEntityDescriptor(HostFramework, sEntityName) IsNot Nothing Then Return GetCustomEntityDescriptor(HostFramework, sEntityName)

                ' Descriptor change notifications stay suspended for the whole creation and are
                ' resumed in Finally.
                Act.Framework.Database.DescriptorBaseManager.SuspendNotification()
                bNotificationSuspended = True
                frm.Text = "Impact Suite"
                frm.lblTitle.Text = "Creating table: " & sDisplayName
                Dim iCount As Integer
                ' The bar starts at 1 and there are eight fixed steps plus one per data row; with
                ' a 4-row table the maximum is 13.
                iCount = 9
                ' With no table the maximum stays 9 and the row loop below is skipped.
                If dt IsNot Nothing Then
                    iCount = iCount + dt.Rows.Count
                End If
                frm.ProgressBar1.Maximum = iCount
                frm.ProgressBar1.Value = 1
                frm.Visible = True
                ' The calls up to Invalidate make the form visible, opaque, enabled and painted
                ' before the long synchronous work starts on this thread.
                frm.Show()
                frm.Refresh()
                frm.Opacity = 1
                frm.Focus()
                frm.Enabled = True
                frm.Invalidate()


                ' The schema-change lock is taken only here, after the existence check, and
                ' released by UnlockDatabase in Finally.
                HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)

                frm.ProgressBar1.PerformStep()
                ' DoEvents pumps pending window messages so the label and bar repaint while the
                ' schema work blocks the UI thread; it is repeated after each step.
                Application.DoEvents()


                ' The sub-entity is attached to Contact, Company, Group and Opportunity in one
                ' call by combining the ParentEntity flags with Or.
                Dim oESD As CustomEntityDescriptor = HostFramework.CustomEntities.CreateCustomSubEntity(sEntityName, sDisplayName, _
                                            Act.Framework.CustomEntities.ParentEntity.Contact Or Act.Framework.CustomEntities.ParentEntity.Company Or _
                                            Act.Framework.CustomEntities.ParentEntity.Group Or Act.Framework.CustomEntities.ParentEntity.Opportunity, _
                                            isDefineField, sDescription)
                ' When creation returns no descriptor, the schema is reloaded and the entity is
                ' looked up again by name. If that also fails, oESD stays Nothing, each
                ' SubEntityFieldCreate call below returns Nothing without saving, and Nothing is
                ' returned to the caller.
                If oESD Is Nothing Then
                    HostFramework.Fields.RefreshSchema()
                    oESD = GetCustomEntityDescriptor(HostFramework, sEntityName)
                End If

                frm.lblTitle.Text = "Required field: Position"
                frm.ProgressBar1.PerformStep()
                Application.DoEvents()

                ' The seven required fields are created in a fixed order before any user field,
                ' and the loop below skips rows with these aliases so none is created twice.
                ' PositionInList and ColorInList are numbers of length 8 whose default 0 reaches
                ' SubEntityFieldCreate as the text "0" when the type has a default-value slot.
                SubEntityFieldCreate(HostFramework:=HostFramework, EntityDescriptor:=oESD, sName:="PositionInList", _
                                            sAlias:="PositionInList", FieldType:=Act.Framework.Database.FieldDataType.Number, _
                                            iLength:=8, iLeftPrecision:=0, iRightPrecision:=0, lAllowEmpty:=True, _
                                            lCreateHistory:=False, oDefaultValue:=0, sMask:=Nothing, pickList:=Nothing)

                frm.lblTitle.Text = "Required field: Color"
                frm.ProgressBar1.PerformStep()
                Application.DoEvents()

                SubEntityFieldCreate(HostFramework:=HostFramework, EntityDescriptor:=oESD, sName:="ColorInList", _
                                            sAlias:="ColorInList", FieldType:=Act.Framework.Database.FieldDataType.Number, _
                                            iLength:=8, iLeftPrecision:=0, iRightPrecision:=0, lAllowEmpty:=True, _
                                            lCreateHistory:=False, oDefaultValue:=0, sMask:=Nothing, pickList:=Nothing)

                frm.lblTitle.Text = "Required field: Completed"
                frm.ProgressBar1.PerformStep()
                Application.DoEvents()

                ' Completed is a YesNo field; its default 0 is not the text TRUE, so
                ' SubEntityFieldCreate stores a False default.
                SubEntityFieldCreate(HostFramework:=HostFramework, EntityDescriptor:=oESD, sName:="Completed", _
                                                 sAlias:="Completed", FieldType:=Act.Framework.Database.FieldDataType.YesNo, _
                                                 iLength:=1, iLeftPrecision:=0, iRightPrecision:=0, lAllowEmpty:=True, _
                                                 lCreateHistory:=False, oDefaultValue:=0, sMask:=Nothing, pickList:=Nothing)


                frm.lblTitle.Text = "Required field: ParentEntityID"
                frm.ProgressBar1.PerformStep()
                Application.DoEvents()

                ' ID fields are 36 characters long and name fields 56; their empty-string defaults
                ' are skipped by SubEntityFieldCreate, so no default is stored for them.
                SubEntityFieldCreate(HostFramework:=HostFramework, EntityDescriptor:=oESD, sName:="ParentEntityID", _
                                        sAlias:="ParentEntityID", FieldType:=Act.Framework.Database.FieldDataType.Character, _
                                        iLength:=36, iLeftPrecision:=0, iRightPrecision:=0, lAllowEmpty:=True, _
                                        lCreateHistory:=False, oDefaultValue:="", sMask:=Nothing, pickList:=Nothing)


                frm.lblTitle.Text = "Required field: ParentEntityName"
                frm.ProgressBar1.PerformStep()
                Application.DoEvents()

                SubEntityFieldCreate(HostFramework:=HostFramework, EntityDescriptor:=oESD, sName:="ParentEntityName", _
                                        sAlias:="ParentEntityName", FieldType:=Act.Framework.Database.FieldDataType.Character, _
                                        iLength:=56, iLeftPrecision:=0, iRightPrecision:=0, lAllowEmpty:=True, _
                                        lCreateHistory:=False, oDefaultValue:="", sMask:=Nothing, pickList:=Nothing)

                frm.lblTitle.Text = "Required field: ChildEntityID"
                frm.ProgressBar1.PerformStep()
                Application.DoEvents()

                SubEntityFieldCreate(HostFramework:=HostFramework, EntityDescriptor:=oESD, sName:="ChildEntityID", _
                                            sAlias:="ChildEntityID", FieldType:=Act.Framework.Database.FieldDataType.Character, _
                                            iLength:=36, iLeftPrecision:=0, iRightPrecision:=0, lAllowEmpty:=True, _
                                            lCreateHistory:=False, oDefaultValue:="", sMask:=Nothing, pickList:=Nothing)

                frm.lblTitle.Text = "Required field: ChildEntityName"
                frm.ProgressBar1.PerformStep()
                Application.DoEvents()

                SubEntityFieldCreate(HostFramework:=HostFramework, EntityDescriptor:=oESD, sName:="ChildEntityName", _
                                        sAlias:="ChildEntityName", FieldType:=Act.Framework.Database.FieldDataType.Character, _
                                        iLength:=56, iLeftPrecision:=0, iRightPrecision:=0, lAllowEmpty:=True, _
                                        lCreateHistory:=False, oDefaultValue:="", sMask:=Nothing, pickList:=Nothing)

                If dt IsNot Nothing Then


                    ' Each row describes one user field. A row whose Alias matches a required
                    ' field name falls into an empty Case and takes no progress step, so a 4-row
                    ' table with one such row ends one step short of its maximum.
                    For Each oRowV4 As DataRow In dt.Rows
                        Select Case oRowV4("Alias").ToString

                            Case "ChildEntityName"

                                'WE are adding dont ADD

                            Case "ChildEntityID"

                                'WE are adding dont ADD

                            Case "ParentEntityName"

                                'WE are adding dont ADD

                            Case "ParentEntityID"

                                'WE are adding dont ADD

                            Case "Completed"

                                'WE are adding dont ADD

                            Case "ColorInList"

                                'WE are adding dont ADD

                            Case "PositionInList"

                                'WE are adding dont ADD


                            Case Else

                                ' All work for one user field sits inside this Try, so a bad row
                                ' is logged at the Catch and the loop goes on with the next row;
                                ' the Alias read in the outer Select Case is outside it.
                                Try
                                    ' TopMost is set again for each row so the progress form stays
                                    ' above other windows during the loop.
                                    frm.TopMost = True
                                    Application.DoEvents()
                                    ' These locals hold what is used when the row supplies nothing
                                    ' better: a Character field that allows empty values, with no
                                    ' pick list, default or mask.
                                    Dim picklist As Act.Framework.PickLists.PickList = Nothing
                                    Dim LengthV4 As Integer = 0
                                    Dim LeftPrecisionV4 As Integer = 0
                                    Dim RightPrecisionV4 As Integer = 0
                                    Dim AllowEmptyV4 As Boolean = True
                                    Dim DefaultValueV4 As System.Object = Nothing
                                    Dim MaskV4 As String = String.Empty
                                    Dim FieldTypeV4 As Act.Framework.Database.FieldDataType = Act.Framework.Database.FieldDataType.Character

                                    ' ACTFieldType picks the Act data type and its default length
                                    ' and precision. Calculated, Email, Phone and any unknown text
                                    ' all map to Character, Phone with length 64 and the others
                                    ' with 128. The Length and precision columns read later
                                    ' override these numbers.
                                    Select Case oRowV4("ACTFieldType").ToString
                                        Case "AnnualEvent"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.AnnualEvent
                                            LengthV4 = 8
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "Calculated"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Character
                                            LengthV4 = 128
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "Character"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Character
                                            LengthV4 = 128
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        ' Currency defaults to length 12, with 10 digits left and
                                        ' 2 right of the decimal point.
                                        Case "Currency"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Currency
                                            LengthV4 = 12
                                            LeftPrecisionV4 = 10
                                            RightPrecisionV4 = 2
                                        Case "Date"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Date
                                            LengthV4 = 8
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "DateTime"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.DateTime
                                            LengthV4 = 8
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        ' Decimal defaults to length 8, with 12 left and 2 right
                                        ' precision digits.
                                        Case "Decimal"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Decimal
                                            LengthV4 = 8
                                            LeftPrecisionV4 = 12
                                            RightPrecisionV4 = 2
                                        Case "Email"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Character
                                            LengthV4 = 128
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "InitialCaps"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.InitialCaps
                                            LengthV4 = 128
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "Lowercase"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Lowercase
                                            LengthV4 = 128
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "Memo"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Memo
                                            LengthV4 = 128
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "Number"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Number
                                            LengthV4 = 12
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "Phone"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Character
                                            LengthV4 = 64
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "Picture"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Picture
                                            LengthV4 = 20
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                            DefaultValueV4 = Nothing
                                        Case "Time"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Time
                                            LengthV4 = 20
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "Uppercase"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Uppercase
                                            LengthV4 = 128
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        Case "Url"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Url
                                            LengthV4 = 128
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                        ' YesNo is the only type given a non-Nothing default here,
                                        ' False; a non-null DefaultValue cell replaces it below.
                                        Case "YesNo"
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.YesNo
                                            LengthV4 = 1
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                            DefaultValueV4 = False
                                        Case Else
                                            FieldTypeV4 = Act.Framework.Database.FieldDataType.Character
                                            LengthV4 = 128
                                            LeftPrecisionV4 = 0
                                            RightPrecisionV4 = 0
                                    End Select

                                    ' A non-null PickList cell is used as the key into the
                                    ' database's pick list collection.
                                    If oRowV4("PickList") IsNot System.DBNull.Value Then
                                        picklist = HostFramework.PickLists.GetPickLists().Item(oRowV4("PickList"))
                                    End If

                                    ' Length overrides the type default only when it converts to
                                    ' an integer. The words NUMBER and STRING in any case, or any
                                    ' text that fails conversion, keep the default. For example, a
                                    ' Number row with Length "20" gets 20, while "Number" or "abc"
                                    ' keeps 12.
                                    If oRowV4("Length") IsNot System.DBNull.Value Then
                                        If oRowV4("Length").ToString.ToUpper = "NUMBER" Or oRowV4("Length").ToString.ToUpper = "STRING" Then
                                        Else
                                            Try
                                                LengthV4 = Convert.ToInt32(oRowV4("Length"))
                                            Catch ex As Exception
                                            End Try
                                        End If
                                    End If

                                    ' Both precision cells follow the same rule: an integer
                                    ' replaces the default, and anything that fails conversion is
                                    ' silently ignored.
                                    If oRowV4("DecimalPrecisionLeft") IsNot System.DBNull.Value Then
                                        Try
                                            LeftPrecisionV4 = Convert.ToInt32(oRowV4("DecimalPrecisionLeft"))
                                        Catch ex As Exception
                                        End Try
                                    End If

                                    If oRowV4("DecimalPrecisionRight") IsNot System.DBNull.Value Then
                                        Try
                                            RightPrecisionV4 = Convert.ToInt32(oRowV4("DecimalPrecisionRight"))
                                        Catch ex As Exception
                                        End Try
                                    End If

                                    ' Only the text FALSE, in any case, makes the field required;
                                    ' every other value, such as "No" or "0", leaves empty values
                                    ' allowed.
                                    If oRowV4("AllowEmpty") IsNot System.DBNull.Value Then
                                        Try
                                            AllowEmptyV4 = IIf(oRowV4("AllowEmpty").ToString.ToUpper = "FALSE", False, True)
                                        Catch ex As Exception
                                        End Try
                                    End If

                                    ' The default is kept as text whatever the field type;
                                    ' SubEntityFieldCreate later compares it with TRUE for YesNo
                                    ' fields or stores it as text for other types.
                                    If oRowV4("DefaultValue") IsNot System.DBNull.Value Then
                                        Try
                                            DefaultValueV4 = oRowV4("DefaultValue").ToString
                                        Catch ex As Exception
                                        End Try
                                    End If

                                    If oRowV4("Mask") IsNot System.DBNull.Value Then
                                        Try
                                            MaskV4 = oRowV4("Mask").ToString
                                        Catch ex As Exception
                                        End Try
                                    End If

                                    Dim sAliasV4 As String = String.Empty
                                    sAliasV4 = oRowV4("Alias")
                                    ' The cleaned alias becomes both the field name and the alias,
                                    ' so the required-name check above compares the raw Alias
                                    ' while creation uses the cleaned one.
                                    sAliasV4 = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(sAliasV4, "_")
                                    frm.lblTitle.Text = "User field: " & sAliasV4
                                    ' The step is taken before the field is created, so a row that
                                    ' fails during creation still advances the bar, while a row
                                    ' that fails earlier in this Try does not.
                                    frm.ProgressBar1.PerformStep()

                                    SubEntityFieldCreate(HostFramework:=HostFramework, EntityDescriptor:=oESD, sName:=sAliasV4, _
                                                                    sAlias:=sAliasV4, FieldType:=FieldTypeV4, _
                                                                    iLength:=LengthV4, iLeftPrecision:=LeftPrecisionV4, iRightPrecision:=RightPrecisionV4, lAllowEmpty:=AllowEmptyV4, _
                                                                    lCreateHistory:=False, oDefaultValue:=DefaultValueV4, sMask:=MaskV4, pickList:=picklist)
                                Catch ex As Exception
                                    ' Logging here rather than rethrowing lets the remaining rows
                                    ' still be created.
                                    LogError.Write(ex, "CustomSubEntity:SubEntityFieldCreate")
                                End Try
                        End Select
                    Next
                End If



                ' The form is only hidden here; it is closed in Finally after the database is
                ' unlocked.
                frm.Hide()

                Return oESD

            Else

                ' A subscriber database gets the remote-database message; any other refusal is
                ' reported as missing privileges.
                If (HostFramework.ActDatabase.IsSubscriber) = True Then
                    MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                Return Nothing
            End If
        Catch ex As Exception
            ' Rethrowing passes the exception on unchanged while the Finally block still releases
            ' the lock and resumes notifications.
            Throw
        Finally
            ' Resuming comes first so it still happens if the unlock or schema refresh below
            ' fails.
            If bNotificationSuspended Then Act.Framework.Database.DescriptorBaseManager.ResumeNotification()
            ' UnlockDatabase and RefreshSchema run on every exit, including paths that never took
            ' the lock. Any exception from them is discarded so it cannot replace the method's
            ' result or the exception already propagating.
            Try
                HostFramework.Database.UnlockDatabase()
                HostFramework.Fields.RefreshSchema()
            Catch ex As Exception
            End Try
            frm.Close()

        End Try
    End Function


    ''' <summary>
    ''' Builds a field descriptor for the given entity, sets the attributes its type supports, and
    ''' saves it only if no field is found for the alias. Returns the built descriptor whether or
    ''' not it was saved, and Nothing when the entity is Nothing or the user may not modify the
    ''' database.
    ''' </summary>
    Public Shared Function SubEntityFieldCreate( _
                                ByVal HostFramework As Act.Framework.ActFramework, _
                                ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, _
                                ByVal sName As String, _
                                ByVal sAlias As String, _
                                ByVal FieldType As Act.Framework.Database.FieldDataType, _
                                ByVal iLength As Integer, _
                                ByVal iLeftPrecision As Integer, _
                                ByVal iRightPrecision As Integer, _
                                ByVal lAllowEmpty As Boolean, _
                                ByVal lCreateHistory As Boolean, _
                                ByVal oDefaultValue As System.Object, _
                                ByVal sMask As String, _
                               ByVal pickList As Act.Framework.PickLists.PickList) As Act.Framework.Database.FieldDescriptor
        Try

            If ACTData.CanUserModifyDatabase(HostFramework) = True Then
                If EntityDescriptor IsNot Nothing Then


                    ' Every field created here is restricted, and history tracking follows
                    ' lCreateHistory, which NewSubEntity always passes as False.
                    Dim fd As New Act.Framework.Database.FieldDescriptor(sName, sAlias, EntityDescriptor, FieldType)
                    fd.AllowEmpty = lAllowEmpty
                    fd.IsRestricted = True
                    fd.IsTracked = lCreateHistory


                    ' Each attribute is assigned only when the new descriptor already has a slot
                    ' for it, which depends on the field type; a type without a length slot
                    ' ignores iLength.
                    If fd.Attributes(Act.Framework.Database.FieldProperty.Length) IsNot Nothing Then
                        fd.Attributes(Act.Framework.Database.FieldProperty.Length) = New Act.Framework.Database.LengthAttribute(iLength)
                    End If

                    If fd.Attributes(Act.Framework.Database.FieldProperty.DecimalPrecision) IsNot Nothing Then
                        fd.Attributes(Act.Framework.Database.FieldProperty.DecimalPrecision) = New Act.Framework.Database.DecimalPrecisionAttribute(iLeftPrecision, iRightPrecision)
                    End If


                    ' For YesNo fields the default is True only when its text is TRUE in any case,
                    ' so 0, "No" or "" all give False. Other types store the default as text
                    ' unless it is Nothing or empty.
                    If fd.Attributes(Act.Framework.Database.FieldProperty.DefaultValue) IsNot Nothing Then
                        If FieldType = Act.Framework.Database.FieldDataType.YesNo Then
                            If oDefaultValue.ToString.ToUpper = "TRUE" Then
                                fd.Attributes(Act.Framework.Database.FieldProperty.DefaultValue) = New Act.Framework.Database.DefaultValueAttribute(True)
                            Else
                                fd.Attributes(Act.Framework.Database.FieldProperty.DefaultValue) = New Act.Framework.Database.DefaultValueAttribute(False)
                            End If
                        Else
                            If oDefaultValue IsNot Nothing Then
                                If oDefaultValue.ToString = String.Empty Then
                                Else
                                    fd.Attributes(Act.Framework.Database.FieldProperty.DefaultValue) = New Act.Framework.Database.DefaultValueAttribute(oDefaultValue.ToString)
                                End If
                            End If
                        End If
                    End If

                    ' The change, focus and lost-focus triggers are all set to the Alert trigger
                    ' type, with Nothing as the second argument.
                    If fd.Attributes(Act.Framework.Database.FieldProperty.Change) IsNot Nothing Then
                        fd.Attributes(Act.Framework.Database.FieldProperty.Change) = New Act.Framework.Database.ChangeAttribute(Act.Framework.Database.TriggerType.Alert, Nothing)
                    End If

                    If fd.Attributes(Act.Framework.Database.FieldProperty.Focus) IsNot Nothing Then
                        fd.Attributes(Act.Framework.Database.FieldProperty.Focus) = New Act.Framework.Database.FocusAttribute(Act.Framework.Database.TriggerType.Alert, Nothing)
                    End If

                    If fd.Attributes(Act.Framework.Database.FieldProperty.LostFocus) IsNot Nothing Then
                        fd.Attributes(Act.Framework.Database.FieldProperty.LostFocus) = New Act.Framework.Database.LostFocusAttribute(Act.Framework.Database.TriggerType.Alert, Nothing)
                    End If

                    If fd.Attributes(Act.Framework.Database.FieldProperty.Mask) IsNot Nothing Then
                    End If

                    ' A pick list is attached only when one was passed and the type has a
                    ' pick-list slot; the flag arguments are the same for every field.
                    If fd.Attributes(Act.Framework.Database.FieldProperty.PickList) IsNot Nothing Then
                        If pickList IsNot Nothing Then
                            fd.Attributes(Act.Framework.Database.FieldProperty.PickList) = New Act.Framework.Database.PickListAttribute(pickList, True, False, True, False)
                        End If
                    End If

                    ' The sub-entity manager is used to look for an existing field, first by alias
                    ' and then through the broader string lookup. Fields.Save runs only when both
                    ' find nothing, so two calls with the same alias save the field once.
                    Dim mgr As CustomSubEntityManager(Of CustomSubEntityGallanex) = _
           HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)

                    Dim fDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(fd.Alias, mgr)
                    If fDescriptor Is Nothing Then
                        Dim nDescriptor As CustomEntityFieldDescriptor = GetFieldDescriptorByANYString(fd.Alias, mgr)

                        If nDescriptor Is Nothing Then
                            HostFramework.Fields.Save(fd)
                        End If

                    End If
                    ' The returned descriptor is the newly built one even when an existing field
                    ' matched and nothing was saved.
                    Return fd
                End If
                Return Nothing
            Else
                ' The refusal message follows the same subscriber rule as in NewSubEntity.
                If (HostFramework.ActDatabase.IsSubscriber) = True Then
                    MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Else
                    MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v5", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return Nothing
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Finds a sub-entity by its name, or failing that by display name ignoring case; for example,
    ''' the text "projects" finds an entity displayed as Projects. Returns Nothing for a Nothing or
    ''' empty name, or when neither lookup matches.
    ''' </summary>
    Public Shared Function GetCustomEntityDescriptor(ByVal HostFramework As Act.Framework.ActFramework, _
                     ByVal sEntityName As String) As Act.Framework.CustomEntities.CustomEntityDescriptor
        Try
            If sEntityName Is Nothing Then Return Nothing
            If sEntityName = String.Empty Then Return Nothing

            Dim entityDa As Act.Framework.CustomEntities.CustomEntityDescriptor = _
                        HostFramework.CustomEntities.GetCustomEntityDescriptor(sEntityName)
            If entityDa Is Nothing Then
                Dim oDesc As Act.Framework.CustomEntities.CustomEntityDescriptor
                ' The display-name scan covers only custom sub-entities and returns the first
                ' match in enumeration order.
                For Each oDesc In HostFramework.CustomEntities.GetCustomSubEntities()
                    If oDesc.DisplayName.ToUpper = sEntityName.ToUpper Then Return oDesc
                Next
            End If
            Return entityDa
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Lists custom sub-entity descriptors sorted with the CustomEntityDescriptorDisplayNameSort
    ''' comparer. Any failure is logged and Nothing is returned, unlike the other lookups in this
    ''' class, which rethrow.
    ''' </summary>
    Public Shared Function GetCustomSubEntities(ByVal HostFramework As Act.Framework.ActFramework, _
                             ByVal lSystemTables As Boolean, _
                             ByVal IncludeExtenedActivity As Boolean) As List(Of Object)
        Try
            Dim oList As New List(Of Object)
            Dim oEDv5 As Act.Framework.CustomEntities.CustomEntityDescriptor
            For Each oEDv5 In HostFramework.CustomEntities.GetCustomSubEntities()
                Dim IsASystemTable As Boolean = False
                ' An entity counts as a system table when its uppercased name contains the
                ' relation-entity or extended constant; system tables are listed only when
                ' lSystemTables is True.
                If oEDv5.Name.ToUpper.Contains(Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME) Then IsASystemTable = True

                If oEDv5.Name.ToUpper.Contains(Classes.ACTData.GALLANEX_EXTENDED) Then IsASystemTable = True


                If IsASystemTable = False Or lSystemTables = True Then
                    oList.Add(oEDv5)
                End If

                ' Extended-activity entities are added when IncludeExtenedActivity is True even if
                ' they were filtered out as system tables; the Contains check prevents a second
                ' copy when the filter above already added one.
                If oEDv5.Name.ToUpper.Contains(Classes.ACTData.GALLANEX_EXTENDED_ACTIVITY) = True And IncludeExtenedActivity = True And Not oList.Contains(oEDv5) Then oList.Add(oEDv5)

            Next

            oList.Sort(New CustomEntityDescriptorDisplayNameSort)

            Return oList
        Catch ex As Exception
            LogError.Write(ex, "GetCustomSubEntities")
        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' Finds the database field whose column name matches the custom field's, ignoring case, and
    ''' returns Nothing when no column matches. With no manager it searches the Main record fields;
    ''' otherwise it searches the fields of the entity the manager manages.
    ''' </summary>
    Public Shared Function GetFieldDescriptorFromCustomFieldDescriptor(ByVal HostFramework As Act.Framework.ActFramework, _
                                 ByVal EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex), _
                                 ByVal CustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor) As Act.Framework.Database.FieldDescriptor
        Try
            Dim fd As Act.Framework.Database.FieldDescriptor
            If EntityManager Is Nothing Then
                For Each fd In HostFramework.Fields.GetFields(Act.Framework.RecordType.Main)
                    If fd.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then Return fd
                Next
            Else


                ' The managed entity's name is resolved through GetCustomEntityDescriptor, so its
                ' display-name fallback also applies here.
                Dim EntityDescriptor As CustomEntityDescriptor = _
                                            GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)

                For Each fd In HostFramework.Fields.GetFields(EntityDescriptor)
                    If fd.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then Return fd
                Next

            End If
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Does the same search as the manager overload but takes the entity descriptor directly, which
    ''' skips the name lookup; a Nothing descriptor searches the Main record fields.
    ''' </summary>
    Public Shared Function GetFieldDescriptorFromCustomFieldDescriptor(ByVal HostFramework As Act.Framework.ActFramework, _
                               ByVal EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor, _
                               ByVal CustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor) As Act.Framework.Database.FieldDescriptor
        Try

            If EntityDescriptor Is Nothing Then

                For Each fd As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(Act.Framework.RecordType.Main)
                    If fd.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then Return fd
                Next
            Else


                For Each fd As Act.Framework.Database.FieldDescriptor In HostFramework.Fields.GetFields(EntityDescriptor)
                    ' As in the Main branch and the other overload, case is ignored.
                    If fd.ColumnName.ToString.ToUpper = CustomFieldDescriptor.ColumnName.ToString.ToUpper Then Return fd
                Next

            End If
            Return Nothing
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Looks up a field of the managed sub-entity by name through the manager, passing True as the
    ''' second argument; any exception reaches the caller unchanged.
    ''' </summary>
    Public Shared Function GetFieldDescriptor( _
             ByVal sName As String, _
             ByVal manager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)) As CustomEntityFieldDescriptor
        Try

            Return manager.GetCustomEntityFieldDescriptor(sName, True)

        Catch ex As Exception
            Throw
        End Try

    End Function


End Class
