' Creates a custom sub-entity table in an Act! database and fills it with seven fixed fields, then
' one user field per row of a specification DataTable. NewSubEntity drives the work. It suspends
' field notification, locks the database, creates or looks up the entity, and calls
' SubEntityFieldCreate once per field while advancing a progress form. Its Finally block resumes
' notification, unlocks, refreshes the schema and closes the form on every exit path.
' SubEntityFieldCreate builds one FieldDescriptor and saves it only when no field with that alias
' exists yet. GetCustomEntityDescriptor finds an entity by name or by display name, and
' GetCustomSubEntities returns a filtered list of sub-entities sorted by display name.
Option Explicit On
Option Strict Off

Imports Act.Framework
Imports Act.Framework.FieldTriggers
Imports Act.Framework.Base
Imports Act.Framework.PickLists
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Database.EntityDescriptor
Imports Act.Framework.Database.DatabaseTools
Imports Act.Framework.Serialization
Imports System.Windows.Forms
Imports DevExpress.XtraRichEdit.API
Imports DevExpress.XtraRichEdit.API.Layout
Imports Act.Shared
Imports Gallanex.Common.Utilities


Imports Act.Framework.Base.Serialization.Descriptor
Imports Act.Framework.Database.DescriptorBaseManager


Partial Public Class CustomSubEntity


	''' <summary>
	''' This creates a new table and populates in with standard fields, and optional other fields.
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="sEntityName"></param>
	''' <param name="sDisplayName"></param>
	''' <param name="parentEntities"></param>
	''' <param name="isDefineField">Allows field definition for the entity.</param>
	''' <param name="sDescription"></param>
	''' <param name="dt"></param>
	''' <returns></returns>
	Public Shared Function NewSubEntity(HostFramework As ActFramework, sEntityName As String, sDisplayName As String, parentEntities As ParentEntity, isDefineField As Boolean, sDescription As String, dt As DataTable) As CustomEntityDescriptor
		' The form is created outside the Try, so the Finally block can close it on every path:
		' the early return of an existing entity, the permission-denied branch and an exception.
		Dim oProgressBar As New frmProgressBarwithTitle
		' This stays False when the user lacks rights or the entity already exists, so Finally
		' resumes notification only when SuspendNotification actually ran.
		Dim bNotificationSuspended As Boolean = False
		oProgressBar.TopMost = True
		Try
			' When the check fails, no schema change is made and a message box explains why.
			' Finally still calls UnlockDatabase and RefreshSchema even though no lock was taken
			' here.
			If (ACTData.CanUserModifyDatabase(HostFramework) = True) Then
				' If an entity already matches this name or display name, it is returned as is, so
				' a repeated call adds no fields.
				If GetCustomEntityDescriptor(HostFramework, sEntityName) IsNot Nothing Then
					Return GetCustomEntityDescriptor(HostFramework, sEntityName)
				End If

				'***************************************************
				'***************************************************
				HostFramework.Fields.SuspendNotification()
				' The flag is set right after the suspend call, so an exception in any later step
				' still leads Finally to ResumeNotification.
				bNotificationSuspended = True
				'***************************************************
				'***************************************************

				oProgressBar.Text = "Impact Suite"
				oProgressBar.lblTitle.Text = "Creating table: " & sDisplayName
				' The starting value of 1 and nine fixed steps plus one per specification row. For
				' example, 5 rows give a Maximum of 15.
				Dim iSteps As Integer = 10
				'***************************************************
				'	READ FIRST STEP SPECIFICATION INFO
				'***************************************************
				If dt IsNot Nothing Then
					' With dt set to Nothing, the Maximum stays at 10.
					iSteps = iSteps + dt.Rows.Count
				End If

				oProgressBar.ProgressBar1.Maximum = iSteps
				oProgressBar.ProgressBar1.Value = 1
				' The form is shown, refreshed, focused and invalidated before any schema work
				' starts. All later work runs on the UI thread, and these calls paint the form
				' first.
				oProgressBar.Visible = True
				oProgressBar.Show()
				oProgressBar.Refresh()
				oProgressBar.Opacity = 1
				oProgressBar.Focus()
				oProgressBar.Enabled = True
				oProgressBar.Invalidate()

				' The lock is taken before the entity is created and is released only by
				' UnlockDatabase in the Finally block.
				HostFramework.Database.LockDatabase(Act.Framework.DatabaseLockReason.EntityAdministration)

				oProgressBar.ProgressBar1.PerformStep()
				Application.DoEvents()
				' This blocks the UI thread for two seconds between the two opening progress
				' steps. DoEvents before and after it lets the form repaint.
				System.Threading.Thread.Sleep(2000)
				oProgressBar.ProgressBar1.PerformStep()
				Application.DoEvents()


				System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


				' If creation returns Nothing, the cached schema is refreshed and the entity is
				' looked up by name. If that also yields Nothing, every SubEntityFieldCreate call
				' below returns Nothing without saving anything.
				Dim oCustomSubEntity As CustomEntityDescriptor = HostFramework.CustomEntities.CreateCustomSubEntity(sEntityName, sDisplayName, parentEntities, isDefineField, sDescription)
				If oCustomSubEntity Is Nothing Then
					HostFramework.Fields.RefreshSchema()
					oCustomSubEntity = GetCustomEntityDescriptor(HostFramework, sEntityName)
				End If
				'********************************************************************************************************************************
				'	Required Fields per ACT!
				'********************************************************************************************************************************

				oProgressBar.lblTitle.Text = "Required field: Position"
				oProgressBar.ProgressBar1.PerformStep()
				Application.DoEvents()
				' Each fixed field is preceded by one progress step and passes AllowEmpty True and
				' history False, with no mask or pick list. Integer fields use length 8 and
				' default 0. The string fields use an empty-string default, which
				' SubEntityFieldCreate skips, so they get no stored default.
				SubEntityFieldCreate(HostFramework, oCustomSubEntity, "PositionInList", "PositionInList", Act.Framework.Database.FieldDataType.RegularInteger, 8, 0, 0, True, False, 0, Nothing, Nothing)

				oProgressBar.lblTitle.Text = "Required field: Color"
				oProgressBar.ProgressBar1.PerformStep()
				Application.DoEvents()
				SubEntityFieldCreate(HostFramework, oCustomSubEntity, "ColorInList", "ColorInList", Act.Framework.Database.FieldDataType.RegularInteger, 8, 0, 0, True, False, 0, Nothing, Nothing)

				oProgressBar.lblTitle.Text = "Required field: Completed"
				oProgressBar.ProgressBar1.PerformStep()
				Application.DoEvents()
				' The default 0 becomes "0", which does not equal "TRUE", so SubEntityFieldCreate
				' stores False as the default.
				SubEntityFieldCreate(HostFramework, oCustomSubEntity, "Completed", "Completed", Act.Framework.Database.FieldDataType.YesNo, 1, 0, 0, True, False, 0, Nothing, Nothing)

				oProgressBar.lblTitle.Text = "Required field: ParentEntityID"
				oProgressBar.ProgressBar1.PerformStep()
				Application.DoEvents()
				SubEntityFieldCreate(HostFramework, oCustomSubEntity, "ParentEntityID", "ParentEntityID", Act.Framework.Database.FieldDataType.String, 36, 0, 0, True, False, "", Nothing, Nothing)

				oProgressBar.lblTitle.Text = "Required field: ParentEntityName"
				oProgressBar.ProgressBar1.PerformStep()
				Application.DoEvents()
				SubEntityFieldCreate(HostFramework, oCustomSubEntity, "ParentEntityName", "ParentEntityName", Act.Framework.Database.FieldDataType.String, 56, 0, 0, True, False, "", Nothing, Nothing)

				oProgressBar.lblTitle.Text = "Required field: ChildEntityID"
				oProgressBar.ProgressBar1.PerformStep()
				Application.DoEvents()
				SubEntityFieldCreate(HostFramework, oCustomSubEntity, "ChildEntityID", "ChildEntityID", Act.Framework.Database.FieldDataType.String, 36, 0, 0, True, False, "", Nothing, Nothing)

				oProgressBar.lblTitle.Text = "Required field: ChildEntityName"
				oProgressBar.ProgressBar1.PerformStep()
				Application.DoEvents()
				SubEntityFieldCreate(HostFramework, oCustomSubEntity, "ChildEntityName", "ChildEntityName", Act.Framework.Database.FieldDataType.String, 56, 0, 0, True, False, "", Nothing, Nothing)


				'***************************************************
				'	READ FIRST STEP SPECIFICATION INFO
				'***************************************************
				If dt IsNot Nothing Then

					' Each row must provide the columns Alias, ACTFieldType, PickList, Length,
					' DecimalPrecisionLeft, DecimalPrecisionRight, AllowEmpty, DefaultValue and
					' Mask. A missing Alias column fails outside the per-row Try and ends the
					' whole method.
					For Each row As DataRow In dt.Rows
						' An exact, case-sensitive match on one of the seven fixed aliases falls
						' into an empty case, so a spec row cannot redefine a required field. Such
						' rows do not advance the progress bar.
						Select Case row("Alias").ToString
							Case "ChildEntityName"
							Case "ChildEntityID"
							Case "ParentEntityName"
							Case "ParentEntityID"
							Case "Completed"
							Case "ColorInList"
							Case "PositionInList"
							Case Else
								' Each row has its own Try, so a failing row is logged and skipped
								' while fields already saved remain and the loop goes on.
								Try

									oProgressBar.TopMost = True
									Application.DoEvents()

									Dim activeColumn As String
									Dim oPickList As PickList = Nothing
									Dim iLength As Integer = 0
									Dim iDecimalPrecisionLeft As Integer = 0
									Dim iDecimalPrecisionRight As Integer = 0
									Dim bAllowEmpty As Boolean = True
									Dim oDefaultValue As Object = Nothing
									Dim sMask As String = String.Empty
									' These starting values apply to every row. The row's own
									' Length, precision, AllowEmpty, DefaultValue and Mask columns
									' then override them when they are not DBNull.
									Dim oACTFieldType As FieldDataType = FieldDataType.String

									' The type text maps to an Act field type and a default size.
									' Calculated, Character, Email, Phone and any unknown name
									' become String; Memo becomes Text. For example, "Currency"
									' gives length 12 and precision 10,2; a row with Length 15
									' ends with 15 and keeps 10,2.
									Select Case row("ACTFieldType").ToString
										Case "AnnualEvent"
											oACTFieldType = FieldDataType.AnnualEvent
											iLength = 8
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Calculated"
											oACTFieldType = FieldDataType.String
											iLength = 128
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Character"
											oACTFieldType = FieldDataType.String
											iLength = 128
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Currency"
											oACTFieldType = FieldDataType.Currency
											iLength = 12
											iDecimalPrecisionLeft = 10
											iDecimalPrecisionRight = 2
										Case "Date"
											oACTFieldType = FieldDataType.Date
											iLength = 8
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "DateTime"
											oACTFieldType = FieldDataType.Date_Time
											iLength = 8
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Decimal"
											oACTFieldType = FieldDataType.Decimal
											iLength = 8
											iDecimalPrecisionLeft = 12
											iDecimalPrecisionRight = 2
										Case "Email"
											oACTFieldType = FieldDataType.String
											iLength = 128
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "InitialCaps"
											oACTFieldType = FieldDataType.InitialCaps
											iLength = 128
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Lowercase"
											oACTFieldType = FieldDataType.Lowercase
											iLength = 128
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Memo"
											oACTFieldType = FieldDataType.Text
											iLength = 128
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Number"
											oACTFieldType = FieldDataType.RegularInteger
											iLength = 12
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Phone"
											oACTFieldType = FieldDataType.String
											iLength = 64
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Picture"
											oACTFieldType = FieldDataType.Picture
											iLength = 20
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
											oDefaultValue = Nothing
										Case "Time"
											oACTFieldType = FieldDataType.TimeOnly
											iLength = 20
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Uppercase"
											oACTFieldType = FieldDataType.Uppercase
											iLength = 128
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "Url"
											oACTFieldType = FieldDataType.URL
											iLength = 128
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
										Case "YesNo"
											oACTFieldType = FieldDataType.YesNo
											iLength = 1
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
											' YesNo starts with a False default. A non-null
											' DefaultValue column later replaces it with the
											' column text.
											oDefaultValue = False
										Case Else
											oACTFieldType = FieldDataType.String
											iLength = 128
											iDecimalPrecisionLeft = 0
											iDecimalPrecisionRight = 0
									End Select
									'Picklist**********************************************************************************************************************************
									'*****************************************************************************************************************************************************
									If (row("PickList") Is DBNull.Value) = False Then
										' The column value is passed as the index to the pick-list
										' collection. The result is attached in
										' SubEntityFieldCreate only when it is not Nothing.
										oPickList = HostFramework.PickLists.GetPickLists.Item(row("PickList"))
									End If

									'Length**********************************************************************************************************************************
									'*****************************************************************************************************************************************************
									If (row("Length") Is DBNull.Value) = False Then
										' The texts NUMBER and STRING in any case are ignored, and
										' so is any value that fails to convert, because the Catch
										' is empty. In both cases the type's default length stays.
										' For example, "abc" on a Phone row keeps 64.
										If row("Length").ToString.ToUpper <> "NUMBER" And row("Length").ToString.ToUpper <> "STRING" Then
											Try
												iLength = Convert.ToInt32(row("Length"))
											Catch ex As Exception
											End Try
										End If
									End If

									'DecimalPrecisionLeft *******************************************************************************************************************
									'*****************************************************************************************************************************************************
									If (row("DecimalPrecisionLeft") Is DBNull.Value) = False Then
										Try
											' A value that cannot be converted leaves the type's
											' default precision in place.
											iDecimalPrecisionLeft = Convert.ToInt32(row("DecimalPrecisionLeft"))
										Catch ex As Exception
										End Try
									End If
									'DecimalPrecisionRight*******************************************************************************************************************
									'*****************************************************************************************************************************************************
									If (row("DecimalPrecisionRight") Is DBNull.Value) = False Then
										Try
											iDecimalPrecisionRight = Convert.ToInt32(row("DecimalPrecisionRight"))
										Catch ex As Exception
										End Try
									End If

									'Allow Empty*******************************************************************************************************************
									'*****************************************************************************************************************************************************
									If (row("AllowEmpty") Is DBNull.Value) = False Then
										Try
											' Only the text FALSE in any case gives False. Any
											' other value, such as "0" or "no", gives True.
											bAllowEmpty = IIf(row("AllowEmpty").ToString.ToUpper = "FALSE", False, True)
										Catch ex As Exception
										End Try
									End If

									'Default Value *******************************************************************************************************************
									'*****************************************************************************************************************************************************
									If (row("DefaultValue") Is DBNull.Value) = False Then
										Try
											' The default is always kept as text.
											' SubEntityFieldCreate turns it into a YesNo default
											' by comparing it to TRUE, and for other types it
											' skips an empty string. For example, "yes" on a YesNo
											' row gives a False default.
											oDefaultValue = row("DefaultValue").ToString
										Catch ex As Exception
										End Try
									End If

									'Mask***************************************************************************************************************************************
									'*****************************************************************************************************************************************************
									If (row("Mask") Is DBNull.Value) = False Then
										Try
											sMask = row("Mask").ToString
										Catch ex As Exception
										End Try
									End If
									activeColumn = String.Empty
									'-----------------------------------------------------------------------------------------------------
									'	FORCE UNDERLINES FOR PICKLIST NAMES AND ENTITY NAMES
									'    SINCE NO SPACES ALLOWED
									'-----------------------------------------------------------------------------------------------------
									activeColumn = row("Alias")
									' The cleaned text becomes both the field name and the alias.
									' The fixed-alias check above compares the raw Alias, not this
									' cleaned value.
									activeColumn = Gallanex.Common.Utilities.Strings.StripInvalidCharacters(activeColumn, "_")

									oProgressBar.lblTitle.Text = "User field: " & activeColumn
									oProgressBar.ProgressBar1.PerformStep()
									SubEntityFieldCreate(HostFramework,
																		 oCustomSubEntity,
																		 activeColumn,
																		 activeColumn,
																		 oACTFieldType,
																		 iLength,
																		 iDecimalPrecisionLeft,
																		 iDecimalPrecisionRight,
																		 bAllowEmpty,
																		 False,
																		 oDefaultValue,
																		 sMask,
																		 oPickList)
								Catch ex As Exception
									' The exception is logged and not rethrown, so one bad
									' specification row never aborts the table creation.
									Gallanex.Common.Utilities.LogError.Write(ex, "CustomSubEntity:SubEntityFieldCreate")
								End Try
						End Select
					Next
				End If
				' The form is only hidden here; the Close call in Finally releases it on every
				' path.
				oProgressBar.Hide()
				Return oCustomSubEntity
			Else
				' A subscriber database gets an information message, and any other denial gets a
				' warning. Both end with Nothing being returned.
				If HostFramework.ActDatabase.IsSubscriber = True Then
					MessageBox.Show("You cannot make changes to a remote database .", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Else
					MessageBox.Show("You do not have privileges to make changes to the database .", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				End If
			End If
			Return Nothing
		Catch ex As Exception
			' A bare Throw keeps the original stack trace, and the Finally block still runs before
			' the exception leaves the method.
			Throw
		Finally
			' Each cleanup step has its own Try with an empty Catch, so a failure while resuming
			' notification cannot stop the unlock, and no cleanup error replaces the exception
			' being thrown.
			Try
				If bNotificationSuspended Then
					HostFramework.Fields.ResumeNotification()
				End If
			Catch ex As Exception

			End Try
			Try
				' Unlock and schema refresh run on every exit path. The refresh reloads the schema
				' after all fields have been saved and notification has resumed.
				HostFramework.Database.UnlockDatabase()
				HostFramework.Fields.RefreshSchema()
			Catch ex As Exception

			End Try
			oProgressBar.Close()
		End Try
	End Function

	''' <summary>
	''' Builds one FieldDescriptor from the given settings and saves it only when no field with the
	''' same alias is found. It returns the built descriptor even when it was not saved. It returns
	''' Nothing when the entity is Nothing or the user may not change the database.
	''' </summary>
	Public Shared Function SubEntityFieldCreate(HostFramework As ActFramework,
															 EntityDescriptor As CustomEntityDescriptor,
															 sName As String,
															 sAlias As String,
															 FieldType As Act.Framework.Database.FieldDataType,
															 iLength As Integer,
															 iLeftPrecision As Integer,
															 iRightPrecision As Integer,
															 lAllowEmpty As Boolean,
															 lCreateHistory As Boolean,
															 oDefaultValue As Object,
															 sMask As String,
															 pickList As PickList) As Act.Framework.Database.FieldDescriptor
		Try
			' Under NewSubEntity this check has already passed once. A direct caller without
			' rights gets one message box per call.
			If (ACTData.CanUserModifyDatabase(HostFramework) = True) Then

				If (EntityDescriptor Is Nothing) = False Then
					Dim oField As New FieldDescriptor(sName, sAlias, EntityDescriptor, FieldType)
					oField.AllowEmpty = lAllowEmpty
					' Every field created here is restricted. History tracking follows
					' lCreateHistory, which NewSubEntity always passes as False.
					oField.IsRestricted = True
					oField.IsTracked = lCreateHistory

					'Set Length*******************************************************************************************************************************************
					'*****************************************************************************************************************************************************
					If (oField.Attributes.Item(FieldProperty.Length) Is Nothing) = False Then
						oField.Attributes(FieldProperty.Length) = New LengthAttribute(iLength)
					End If
					'Set Numeric Precision *******************************************************************************************************************************
					'*****************************************************************************************************************************************************
					If (oField.Attributes.Item(FieldProperty.DecimalPrecision) Is Nothing) = False Then
						oField.Attributes(FieldProperty.DecimalPrecision) = New Act.Framework.Database.DecimalPrecisionAttribute(iLeftPrecision, iRightPrecision)
					End If
					'Set Default Values***********************************************************************************************************************************
					'*****************************************************************************************************************************************************
					If (oField.Attributes.Item(FieldProperty.DefaultValue) Is Nothing) = False Then
						' A YesNo default is True only when its text is TRUE in any case. Any
						' other text, such as "0" or "yes", gives False.
						If FieldType = Act.Framework.Database.FieldDataType.YesNo Then
							If oDefaultValue.ToString.ToUpper = "TRUE" Then
								oField.Attributes(FieldProperty.DefaultValue) = New DefaultValueAttribute(True)
							Else
								oField.Attributes(FieldProperty.DefaultValue) = New DefaultValueAttribute(False)
							End If
						Else
							' For other types, Nothing or an empty string leaves the constructor's
							' default untouched. Any other value is stored as its text.
							If (oDefaultValue Is Nothing) = False Then
								If oDefaultValue.ToString = String.Empty Then
								Else
									oField.Attributes(FieldProperty.DefaultValue) = New DefaultValueAttribute(oDefaultValue.ToString)
								End If
							End If
						End If
					End If
					'Set Change ******************************************************************************************************************************************
					'*****************************************************************************************************************************************************
					If (oField.Attributes.Item(FieldProperty.Change) Is Nothing) = False Then
						' The change, focus and lost-focus triggers are each set to
						' TriggerType.None with no target.
						oField.Attributes(FieldProperty.Change) = New ChangeAttribute(TriggerType.None, Nothing)
					End If
					'Set Focus *******************************************************************************************************************************************
					'*****************************************************************************************************************************************************
					If (oField.Attributes.Item(FieldProperty.Focus) Is Nothing) = False Then
						oField.Attributes(FieldProperty.Focus) = New FocusAttribute(TriggerType.None, Nothing)
					End If
					'Set Lostfocus****************************************************************************************************************************************
					'*****************************************************************************************************************************************************
					If (oField.Attributes.Item(FieldProperty.LostFocus) Is Nothing) = False Then
						oField.Attributes(FieldProperty.LostFocus) = New LostFocusAttribute(TriggerType.None, Nothing)
					End If
					'Set Format ******************************************************************************************************************************************
					'*****************************************************************************************************************************************************
					If (oField.Attributes.Item(FieldProperty.Format) Is Nothing) = False Then
					End If

					'Set pickList *****************************************************************************************************************************************
					'*****************************************************************************************************************************************************

					If (oField.Attributes.Item(FieldProperty.PickList) Is Nothing) = False Then
						If (pickList Is Nothing) = False Then
							' A pick list is attached only when the caller passed one and the
							' field type carries a pick-list entry.
							oField.Attributes(FieldProperty.PickList) = New PickListAttribute(pickList, True, False, True, False)
						End If
					End If

					'Required *********************************************************************************************************************************************
					'*****************************************************************************************************************************************************

					Dim oCustomSubEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
					' Two lookups guard against duplicates: the alias is checked through the
					' sub-entity manager and then through the broader lookup, and the field is
					' saved only when both return Nothing. For example, if two spec rows clean to
					' the same alias, the second row is not saved.
					Dim vField As CustomEntityFieldDescriptor = GetFieldDescriptorByAlias(oField.Alias, oCustomSubEntityManager)

					If vField Is Nothing Then
						Dim aField As Act.Framework.Database.FieldDescriptor = GetFieldDescriptorByANYString(oField.Alias, oCustomSubEntityManager)
						If aField Is Nothing Then
							HostFramework.Fields.Save(oField)
						End If
					End If
					' The caller cannot tell from the return value whether the field was saved or
					' an existing one blocked the save.
					Return oField
				Else
					Return Nothing
				End If
			Else
				If HostFramework.ActDatabase.IsSubscriber = True Then
					MessageBox.Show("You cannot make changes to a remote database.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Else
					MessageBox.Show("You do not have privileges to make changes to the database.", "Gallanex.UI.Impact.v11", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				End If
			End If
			Return Nothing
		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Takes the custom entity with this name.
	''' Otherwise takes the sub-entity whose display name equals this name, ignoring case.
	''' </summary>
	''' <param name="HostFramework"></param>
	''' <param name="sEntityName"></param>
	''' <returns></returns>
	Public Shared Function GetCustomEntityDescriptor(HostFramework As ActFramework,
																	 sEntityName As String) As CustomEntityDescriptor
		Try
			' A Nothing or empty name returns Nothing before any framework lookup is made.
			If sEntityName Is Nothing Then
				Return Nothing
			End If
			If (sEntityName = String.Empty) Then
				Return Nothing
			End If

			Dim oCustomEntityDescriptor As CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomEntityDescriptor(sEntityName)
			If (oCustomEntityDescriptor Is Nothing) = True Then
				' The fallback compares display names after ToUpper on both sides. When several
				' sub-entities match, the first one in enumeration order wins.
				For Each oDescriptor As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
					If oDescriptor.DisplayName.ToUpper = sEntityName.ToUpper Then
						Return oDescriptor
					End If
				Next
			End If
			' This is Nothing when neither the name lookup nor the display-name scan finds a
			' match.
			Return oCustomEntityDescriptor

		Catch ex As Exception
			Throw
		End Try
	End Function

	''' <summary>
	''' Returns the sub-entity descriptors as a List(Of Object) sorted by display name. An entity
	''' counts as a system table when its uppercased Name contains the relation-entity or the
	''' extended constant from ACTData. Such entities are included only when lSystemTables is True.
	''' </summary>
	Public Shared Function GetCustomSubEntities(HostFramework As ActFramework, lSystemTables As Boolean, IncludeExtenedActivity As Boolean) As List(Of Object)
		Try
			Dim oReturnList As New List(Of Object)
			For Each oItem As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
				Dim bSystem As Boolean = False
				If oItem.Name.ToUpper.Contains(ACTData.GALLANEX_RELATION_ENTITY_NAME) = True Then
					bSystem = True
				End If
				If oItem.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED) Then
					bSystem = True
				End If
				' A non-system entity is always added. A system entity is added only when
				' lSystemTables is True.
				If bSystem = False Or lSystemTables = True Then
					oReturnList.Add(oItem)
				End If

				' An entity whose name contains the extended-activity constant is added when
				' IncludeExtenedActivity is set, even if it was excluded as a system table above.
				' The Contains test stops a second copy when it was already added.
				If oItem.Name.ToUpper.Contains(ACTData.GALLANEX_EXTENDED_ACTIVITY) And IncludeExtenedActivity And Not oReturnList.Contains(oItem) Then
					oReturnList.Add(oItem)
				End If
			Next
			' The comparer orders the mixed list by display name before it is returned.
			oReturnList.Sort(New CustomEntityDescriptorDisplayNameSort)
			Return oReturnList
		Catch ex As Exception
			' On any exception the error is logged and Nothing is returned instead of a partial
			' list, so callers must handle Nothing.
			Gallanex.Common.Utilities.LogError.Write(ex, "GetCustomSubEntities")
		End Try
		Return Nothing
	End Function
End Class
