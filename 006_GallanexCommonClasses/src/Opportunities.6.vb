' Static lookups over the host framework's opportunity field descriptors and sales stages, plus a
' reader for one XML preferences file. Each field lookup walks
' HostFramework.Opportunities.GetFieldDescriptors, compares names ignoring case, and returns the
' first match or Nothing; a Nothing framework also yields Nothing. Stage lookups scan every
' process's stages in turn. No state is shared, so descriptors and the config file are fetched
' again on each call.
Imports System.IO
Imports System.Xml
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities

Partial Public Class Opportunities

#Region "Code Review Oct 19, 2006"

	''' <summary>
	''' Matches column and table name ignoring case; if that fails, toggles the "TBL_" prefix on the
	''' table name and searches again, so "Opportunity" is retried as "TBL_Opportunity" and
	''' "TBL_Opportunity" as "Opportunity".
	''' </summary>
	Public Shared Function GetOpportunityFieldDescriptorByColumnName( _
		ByVal HostFramework As ActFramework, _
		ByVal sTableName As String, _
		ByVal sColumnName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor

		Try


			If Not (HostFramework Is Nothing) Then

				' The loop variable is Object, so ColumnName and TableName are resolved late-bound
				' at run time.
				For Each mfdField As Object In HostFramework.Opportunities.GetFieldDescriptors
					If sColumnName.ToUpper = mfdField.ColumnName.ToUpper And _
						sTableName.ToUpper = mfdField.TableName.ToUpper Then
						Return CType(mfdField, Act.Framework.Opportunities.OpportunityFieldDescriptor)
					End If
				Next
			End If

			If sTableName.Substring(0, 4).ToUpper = "TBL_" Then
				sTableName = sTableName.Substring(4)
			Else
				sTableName = "TBL_" & sTableName
			End If

			If Not (HostFramework Is Nothing) Then

				For Each mfdField As Object In HostFramework.Opportunities.GetFieldDescriptors
					If sColumnName.ToUpper = mfdField.ColumnName.ToUpper And _
						sTableName.ToUpper = mfdField.TableName.ToUpper Then
						Return CType(mfdField, Act.Framework.Opportunities.OpportunityFieldDescriptor)
					End If
				Next
			End If


			' Reached when neither table-name form matched or the framework was Nothing.
			Return Nothing

		Catch ex As Exception
			Throw ex
		Finally

		End Try
	End Function

	''' <summary>
	''' Returns the untyped mutable descriptor instead of casting it to the opportunity descriptor
	''' type.
	''' </summary>
	Public Shared Function GetOpportunityFieldDescriptorByDisplayNameMutable( _
		ByVal HostFramework As ActFramework, _
		ByVal sDisplayName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor

		Try


			If Not (HostFramework Is Nothing) Then

				For Each mfdField As Object In HostFramework.Opportunities.GetFieldDescriptors
					If sDisplayName.ToUpper = mfdField.DisplayName.ToUpper Then
						Return mfdField
					End If
				Next

				' Only runs when no display name matched; "Opportunity Name" or "Name" then falls
				' back to the descriptor whose full Name is TBL_OPPORTUNITY.NAME.
				If sDisplayName.ToUpper = "OPPORTUNITY NAME" Or sDisplayName.ToUpper = "NAME" Then
					For Each mfdField As Object In HostFramework.Opportunities.GetFieldDescriptors
						If "TBL_OPPORTUNITY.NAME" = mfdField.Name.ToUpper Then
							Return mfdField
						End If
					Next
				End If

			End If

			Return Nothing

		Catch ex As Exception
			Throw ex
		Finally

		End Try
	End Function

	''' <summary>
	''' Takes the first descriptor whose display name matches ignoring case, with no table filter,
	''' so a display name shared by two tables returns whichever is listed first.
	''' </summary>
	Public Shared Function GetOpportunityFieldDescriptorByDisplayName( _
		ByVal HostFramework As ActFramework, _
		ByVal sDisplayName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor

		Try


			If Not (HostFramework Is Nothing) Then

				For Each mfdField As Object In HostFramework.Opportunities.GetFieldDescriptors
					If sDisplayName.ToUpper = mfdField.DisplayName.ToUpper Then
						Return CType(mfdField, Act.Framework.Opportunities.OpportunityFieldDescriptor)
					End If
				Next

			End If

			Return Nothing

		Catch ex As Exception
			Throw ex
		Finally

		End Try

	End Function

	''' <summary>
	''' Adds a table filter to the display-name match; unlike the column-name lookup it does not
	''' retry with the "TBL_" prefix toggled.
	''' </summary>
	Public Shared Function GetOpportunityFieldDescriptorByDisplayName( _
		ByVal HostFramework As ActFramework, _
		ByVal sDisplayName As String, _
		ByVal sTableName As String) As Act.Framework.Opportunities.OpportunityFieldDescriptor

		Try

			If Not (HostFramework Is Nothing) Then

				For Each mfdField As Object In HostFramework.Opportunities.GetFieldDescriptors
					If sDisplayName.ToUpper = mfdField.DisplayName.ToUpper And _
									sTableName.ToUpper = mfdField.TableName.ToUpper Then
						Return CType(mfdField, Act.Framework.Opportunities.OpportunityFieldDescriptor)
					End If
				Next

			End If

			Return Nothing

		Catch ex As Exception
			Throw ex
		Finally

		End Try

	End Function


	Public Shared Function GetStagebyStageID(ByVal HostFramework As Act.Framework.ActFramework, ByVal sStageID As String) As Act.Framework.Opportunities.Stage
		Try
			If Not (HostFramework Is Nothing) Then

				Dim cStage As Stage
				Dim cProcess As Process

				For Each cProcess In HostFramework.StageManager.Processes
					For Each cStage In cProcess.Stages
						' Compares the ID's string form exactly, so sStageID must match that text
						' including letter case.
						If cStage.ID.ToString = sStageID Then
							Return cStage
						End If
					Next
				Next
			End If
			Return Nothing
		Catch ex As Exception
			Throw ex
		Finally
		End Try
	End Function
	<Obsolete("Use 'GetStagebyStageID' instead.")> _
	Public Shared Function GetStagebyStageName(ByVal HostFramework As Act.Framework.ActFramework, ByVal sStagename As String) As Act.Framework.Opportunities.Stage
		Try
			If Not (HostFramework Is Nothing) Then

				Dim cprocess As Process
				Dim cStage As Stage

				For Each cprocess In HostFramework.StageManager.Processes
					For Each cStage In cprocess.Stages
						' Builds a "PROCESS - STAGE" key in upper case, so process "Sales" with
						' stage "Lead" matches "sales - lead".
						If cprocess.Name.ToString.ToUpper & " - " & cStage.Name.ToString.ToUpper = sStagename.ToString.ToUpper Then
							Return cStage
						End If
					Next
				Next
			End If
			Return Nothing
		Catch ex As Exception
			Throw ex
		Finally
		End Try
	End Function

	''' <summary>
	''' Reads ConfigV7.xml on every call, keys its first table on PreferenceName and returns the
	''' PreferenceValue of the row named by the trimmed AttributeName.
	''' </summary>
	Public Shared Function PreferenceValue(ByVal AttributeName As String) As String
		Try
			Dim dsConfig As New DataSet
			Dim ConfigPath As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.Views.OpportunityList\" & "ConfigV7.xml"
			If File.Exists(ConfigPath) = False Then
				' Caught by the handler below, so a missing file reaches the caller as
				' String.Empty.
				Throw New Exception("File not found: " & ConfigPath)
			End If
			dsConfig.ReadXml(ConfigPath)
			' Rows.Find needs a primary key; if PreferenceName holds duplicate values, setting the
			' key throws and the result is String.Empty.
			dsConfig.Tables(0).PrimaryKey = New DataColumn() {dsConfig.Tables(0).Columns("PreferenceName")}
			Dim PrefRow As DataRow = dsConfig.Tables(0).Rows.Find(AttributeName.Trim)
			If PrefRow Is Nothing Then
				Return String.Empty
			Else
				If PrefRow("PreferenceValue") Is DBNull.Value Then
					Return String.Empty
				Else
					Return PrefRow("PreferenceValue")
				End If
			End If
		Catch ex As Exception
			' Every failure, including an unreadable file or a missing column, ends as
			' String.Empty, which callers cannot tell apart from a blank value.
			Return String.Empty
		End Try
	End Function


	Public Shared Function GetValueOpportunityFieldString(ByVal HostFramework As ActFramework, ByVal sFieldName As String, ByVal cOpportunity As Opportunity) As String
		' Shows a message box and returns Nothing whatever the arguments.
		MessageBox.Show("Unsupported feature: GetValueOpportunityFieldString")
		Return Nothing
	End Function

	Public Shared Function GetOpportunityMergeFields(ByVal HostFramework As ActFramework) As System.Collections.ArrayList
		Try
			' Delegates to the overload that takes a Boolean first, passing False.
			Return GetOpportunityMergeFields(False, HostFramework)
		Catch ex As Exception
			Throw ex
		Finally
		End Try
	End Function

#End Region

End Class
