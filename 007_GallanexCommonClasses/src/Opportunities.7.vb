' Resolves field names to Act framework field descriptors for contacts, opportunities and
' opportunity products, and moves field values between those fields and late-bound form controls.
' The loaders look up a descriptor, then fill a value control and an optional label from it, and
' the matching getters read the value back using the same descriptor choice. The lookup helpers
' scan the framework's descriptor arrays with case-insensitive comparisons and return the first
' match. The ByANY functions chain these helpers in a fixed order and stop at the first one that
' finds a field. Most errors are rethrown, but some search steps swallow their failures and move
' on to the next lookup.
Imports System
Imports Act.Framework
Imports Act.Framework.Opportunities
Imports Act.Framework.Products
Imports Act.Framework.Contacts
Imports Act.Framework.ComponentModel
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities

Partial Public Class Opportunities

#Region "Extended and Custom Fields"

       ''' <summary>
       ''' Fills cControl with a contact field's value for cContact; the controls are typed Object,
       ''' so Text, Enabled and text are resolved at run time and any control exposing them works.
       ''' </summary>
       Public Shared Sub LoadExtendedFields(ByVal HostFramework As ActFramework, ByVal cControl As Object, ByVal sFieldname As String, ByVal cContact As Contact, _
                                            ByVal LblField As Object)

           Try

			' Both "(none)" and "(None)" match because both sides are upper-cased; a Nothing name
			' throws here and the Catch below rethrows it.
			If sFieldname.ToUpper() = "(NONE)".ToUpper() Or sFieldname = String.Empty Then
				cControl.Text = String.Empty
				cControl.Enabled = False
			Else
				' Goes straight to the framework's contact lookup, whereas GetValueExtendedField
				' resolves through Contacts.GetContactFieldDescriptorByANY, so the same name may
				' resolve differently in the two methods.
				Dim FieldDescriptor As ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor(sFieldname, True)
				If FieldDescriptor IsNot Nothing Then
					cControl.Text = FieldDescriptor.GetValue(cContact)
					cControl.Enabled = True
                       ' The label is only updated when a descriptor was found; on the disabled
                       ' paths it keeps whatever text it already had.
                       If Not LblField Is Nothing Then
						LblField.text = FieldDescriptor.DisplayName
					End If
				Else
					cControl.Text = String.Empty
					cControl.Enabled = False
				End If
			End If


		Catch ex As Exception
               Throw ex
           End Try

       End Sub
       ''' <summary>
       ''' Returns the contact field's value as text, or String.Empty when the name is "(NONE)",
       ''' empty or unresolved.
       ''' </summary>
       Public Shared Function GetValueExtendedField(ByVal HostFramework As ActFramework, ByVal sFieldname As String, ByVal cContact As Contact _
                                              ) As String
           Try

			Dim sValueReturn As String = String.Empty
			' This inner Try absorbs any failure in the lookup or in GetValue, so the caller gets
			' String.Empty instead of an exception.
			Try
				If sFieldname.ToUpper() = "(NONE)".ToUpper() Or sFieldname = String.Empty Then
					sValueReturn = String.Empty
				Else
					Dim FieldDescriptor As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(sFieldname, HostFramework)
					If FieldDescriptor IsNot Nothing Then
						sValueReturn = FieldDescriptor.GetValue(cContact)
					Else
						sValueReturn = String.Empty
					End If
				End If

			Catch ex As Exception
				sFieldname = String.Empty
			End Try

			Return sValueReturn

		Catch ex As Exception
               Throw ex
           End Try

       End Function
	''' <summary>
	''' Shows the opportunity field value OppField in either the text control or the numeric
	''' control, chosen by the field's data type, and applies the field's string mask when it has
	''' one.
	''' </summary>
	Public Shared Sub LoadCustomFields(ByVal HostFramework As ActFramework, ByVal OppField As Object, ByVal sFieldName As String, ByVal txtField As Object, ByVal numField As Object, ByVal LblField As Object)

		Try

			' Only an exact column name resolves here, so display names or aliases passed as
			' sFieldName give Nothing.
			Dim OppFldDesc As OpportunityFieldDescriptor = GetOpportunityFieldDescriptorByColumnName(HostFramework, sFieldName)
			Dim sFieldMask As String = String.Empty
			' If OppFldDesc is Nothing, the For Each throws and this Try swallows it; the mask
			' stays empty and the If below skips all control updates.
			Try
				Dim o As Attribute
				For Each o In OppFldDesc.Attributes
					' Attribute types are matched by upper-cased class name, and only
					' StringFormatAttribute sets anything. Exit Select leaves only the Select, so
					' the loop continues and a later StringFormatAttribute would overwrite the
					' mask.
					Select Case o.GetType().Name.ToUpper()
						Case "StringFormatAttribute".ToUpper()
							sFieldMask = (CType(o, StringFormatAttribute)).Mask
							Exit Select
						Case "FieldEventsAttribute".ToUpper()
						Case "PickListAttribute".ToUpper()
						Case "DefaulrtftFieldValueAttribute".ToUpper()
						Case "AllowEmptyFieldAttribute".ToUpper()
						Case "LengthAttribute".ToUpper()
						Case "DecimalPrecisionAttribute".ToUpper()
					End Select

				Next
			Catch ex As Exception
			End Try

			If OppFldDesc IsNot Nothing Then
				' DECIMAL and NUMERIC fields swap to the numeric control; all other types write to
				' the text control and leave both controls' visibility as it was.
				Select Case OppFldDesc.ACTFieldType
					Case Database.FieldDataType.DECIMAL, Database.FieldDataType.NUMERIC
						txtField.Visible = False
						numField.Visible = True
						' A Nothing value leaves the numeric control's previous value in place.
						If Not OppField Is Nothing Then numField.Value = OppField
						Exit Select
					Case Else
						If Not OppField Is Nothing Then
                               txtField.Text = OppField.ToString
                               ' When no StringFormatAttribute was found, sFieldMask still holds
                               ' the String.Empty it started with, so no mask is set.
                               If sFieldMask IsNot String.Empty Then txtField.Mask = sFieldMask
                           End If
                   End Select
                   If Not LblField Is Nothing Then
                       LblField.text = OppFldDesc.DisplayName
                   End If

               End If

           Catch ex As Exception
               Throw ex
           End Try

       End Sub
       ''' <summary>
       ''' Reads the value back from the control that LoadCustomFields filled for the same field
       ''' type: numField.value for DECIMAL/NUMERIC, otherwise txtField.Text, and String.Empty for
       ''' an unknown column.
       ''' </summary>
       Public Shared Function GetValueCustomFields(ByVal HostFramework As ActFramework, ByVal sFieldName As String, ByVal txtField As Object, ByVal numField As Object) As Object

		Try

			Dim OppFldDesc As OpportunityFieldDescriptor = GetOpportunityFieldDescriptorByColumnName(HostFramework, sFieldName)
			If OppFldDesc IsNot Nothing Then
				Select Case OppFldDesc.ACTFieldType
					Case Database.FieldDataType.DECIMAL, Database.FieldDataType.NUMERIC
						Return numField.value
					Case Else
						Return txtField.Text
				End Select
			Else
				Return String.Empty
			End If

		Catch ex As Exception
			Throw ex
		End Try

	End Function

#End Region

#Region "Opportunity Fields"

#Region "Mutable Opportunity Fields"

	''' <summary>
	''' Resolves a name to a mutable descriptor by stripping known prefixes and then trying display
	''' name, alias, the prefixed framework name, column name and data member in turn, with a final
	''' pass on the part after a dot.
	''' </summary>
	Public Shared Function GetOpportunityFieldDescriptorByANYMutable(ByVal HostFramework As Act.Framework.ActFramework, ByVal sFieldName As String) As MutableEntityFieldDescriptor

           Dim oFld As MutableEntityFieldDescriptor = Nothing

		Dim sDataMember, sTableName As String

		Try

			oFld = Nothing

			' This check is case-sensitive: "OPPORTUNITY Stage" becomes "Stage", but "Opportunity
			' Stage" is left as it is.
			If sFieldName.StartsWith("OPPORTUNITY ") Then
				sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
			End If
			' "TBL_OPPORTUNITY." is 16 characters long, so "tbl_opportunity.STATUS" becomes
			' "STATUS".
			If sFieldName.ToUpper.StartsWith("TBL_OPPORTUNITY.") Then
				sFieldName = sFieldName.Substring(16)
			End If

			oFld = GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, sFieldName)
			If oFld IsNot Nothing Then
				Return oFld
			End If

			If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByAliasMutable(HostFramework, sFieldName)

			If oFld Is Nothing Then
				Try
					' Any failure here, whether the name is not found or the cast fails, is
					' swallowed so that the column-name and data-member searches still run.
					oFld = CType(HostFramework.Opportunities.GetFieldDescriptor("TBL_OPPORTUNITY." & sFieldName), MutableEntityFieldDescriptor)
				Catch ex As Exception
				End Try
			End If

			If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByColumnNameMutable(HostFramework, sFieldName)
			' The data-member helper searches opportunity product descriptors, so a name that
			' misses every opportunity field can still resolve to a product field.
			If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByDataMemberMutable(HostFramework, sFieldName)

			If oFld Is Nothing Then
				Try
					' Splits at the first dot, e.g. "TBL_X.COL" gives "TBL_X" and "COL", and only
					' "COL" is searched, in alias, display name, column, data member order.
					If Not sFieldName.IndexOf(".") = -1 Then
						sTableName = sFieldName.Substring(0, sFieldName.IndexOf("."))
						sDataMember = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
						If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByAliasMutable(HostFramework, sDataMember)
						If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByDisplayNameMutable(HostFramework, sDataMember)
						If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByColumnNameMutable(HostFramework, sDataMember)
						If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByDataMemberMutable(HostFramework, sDataMember)
					End If
				Catch ex As Exception
				End Try
			End If

			If Not oFld Is Nothing Then Return oFld

			Return Nothing

		Catch ex As Exception
			' A bare Throw keeps the original stack trace.
			Throw
		End Try

	End Function
	''' <summary>
	''' The non-mutable counterpart of the function above; note that its parameters come in the
	''' opposite order, name first and then the framework.
	''' </summary>
	Public Shared Function GetOpportunityFieldDescriptorByANY(ByVal sFieldName As String, ByVal HostFramework As Act.Framework.ActFramework) As Act.Framework.Opportunities.OpportunityFieldDescriptor

		Dim oFld As OpportunityFieldDescriptor = Nothing

		Dim sDataMember, sTableName As String

		Try

			oFld = Nothing

			' The prefix test is case-insensitive here; the first space of a matched prefix is at
			' index 11, so "Opportunity Stage" becomes "Stage".
			If sFieldName.ToUpper.StartsWith("OPPORTUNITY ") Then
				sFieldName = sFieldName.Substring(sFieldName.IndexOf(" ") + 1)
			End If

               ' oFld starts as Nothing, so the alias lookup always runs; each following line runs
               ' its lookup only if every earlier one failed, and otherwise returns the descriptor
               ' already found.
               If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByAlias(HostFramework, sFieldName) Else Return oFld
               If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByDisplayName(HostFramework, sFieldName) Else Return oFld
               If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByColumnName(HostFramework, sFieldName) Else Return oFld
               If oFld Is Nothing Then oFld = GetOpportunityFieldDescriptorByDataMember(HostFramework, sFieldName) Else Return oFld

               If oFld Is Nothing Then
                   ' Failures inside these fallbacks are swallowed, so a name that cannot be
                   ' resolved ends in Nothing rather than an exception.
                   Try
                       If Not sFieldName.IndexOf(".") = -1 Then
                           sTableName = sFieldName.Substring(0, sFieldName.IndexOf("."))
                           sDataMember = sFieldName.Substring(sFieldName.IndexOf(".") + 1)
                           If oFld Is Nothing Then
                           End If
                       End If

                       If oFld Is Nothing Then
                           ' These fallbacks apply only when the remaining name still begins with
                           ' upper-case "OPPORTUNITY ", and they pass the name with its first
                           ' eight characters removed.
                           If sFieldName.StartsWith("OPPORTUNITY ") Then
                               oFld = GetOpportunityFieldDescriptorByColumnName(HostFramework, sFieldName.Substring(8))
                           End If
                       End If

                       If oFld Is Nothing Then
                           If sFieldName.StartsWith("OPPORTUNITY ") Then
                               oFld = GetOpportunityFieldDescriptorByDataMember(HostFramework, sFieldName.Substring(8))
                           End If
                       End If


                       If oFld Is Nothing Then
                           If sFieldName.StartsWith("OPPORTUNITY ") Then
                               GetOpportunityFieldDescriptorByDisplayName(HostFramework, sFieldName.Substring(8))
                           End If
                       End If

                   Catch ex As Exception
                   End Try
               Else
                   Return oFld
               End If


			If oFld Is Nothing Then
				Return Nothing
			Else
				Return oFld
			End If

		Catch ex As Exception
			Throw
		End Try

	End Function

	''' <summary>
	''' Compares aliases case-insensitively and skips descriptors whose Alias is Nothing; the first
	''' match is cast to MutableEntityFieldDescriptor.
	''' </summary>
	Friend Shared Function GetOpportunityFieldDescriptorByAliasMutable(ByVal HostFramework As ActFramework, ByVal sAliasName As String) As MutableEntityFieldDescriptor
		Try

			If HostFramework IsNot Nothing Then

				Dim FldDescriptor As Object
				For Each FldDescriptor In CType(HostFramework.Opportunities.GetFieldDescriptors(), DBFieldDescriptor())
                       If FldDescriptor.Alias IsNot Nothing Then
                           If sAliasName.ToUpper = FldDescriptor.Alias.ToUpper Then Return CType(FldDescriptor, MutableEntityFieldDescriptor)
                       End If
                   Next

               End If

               Return Nothing

           Catch ex As Exception
               Throw ex
           End Try
       End Function

       ''' <summary>
       ''' Same alias scan as the mutable version, but casts to OpportunityFieldDescriptor; it
       ''' returns Nothing when HostFramework is Nothing.
       ''' </summary>
       Friend Shared Function GetOpportunityFieldDescriptorByAlias(ByVal HostFramework As ActFramework, ByVal sAliasName As String) As OpportunityFieldDescriptor
           Try

               If HostFramework IsNot Nothing Then

                   Dim FldDescriptor As Object
                   For Each FldDescriptor In CType(HostFramework.Opportunities.GetFieldDescriptors(), DBFieldDescriptor())
                       If FldDescriptor.Alias IsNot Nothing Then
                           If sAliasName.ToUpper = FldDescriptor.Alias.ToUpper Then Return CType(FldDescriptor, OpportunityFieldDescriptor)
                       End If
                   Next

               End If

               Return Nothing

           Catch ex As Exception
               Throw ex
           End Try
       End Function

       ''' <summary>
       ''' Scans the opportunity product manager's descriptors and matches on ColumnName. An
       ''' exception on one descriptor is logged through LogError.Write and the scan moves on to the
       ''' next one.
       ''' </summary>
       Friend Shared Function GetOpportunityFieldDescriptorByDataMemberMutable(ByVal HostFramework As ActFramework, ByVal sDataMember As String) As MutableEntityFieldDescriptor
           Try

               If HostFramework IsNot Nothing Then
                   Dim FldDescriptor As MutableEntityFieldDescriptor
                   For Each FldDescriptor In CType(HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors(), MutableEntityFieldDescriptor())
                       Try
                           If sDataMember.ToUpper() = FldDescriptor.ColumnName.ToUpper() Then
                               Return FldDescriptor
                           End If
                       Catch ex As Exception
                           LogError.Write(ex, "GetOpportunityFieldDescriptorByDataMemberMutable")
                       End Try
                   Next
               End If

               Return Nothing

           Catch ex As Exception
               Throw ex
           End Try
       End Function

       ''' <summary>
       ''' Matches on ColumnName, the same comparison the column-name lookup makes, so the
       ''' data-member step in GetOpportunityFieldDescriptorByANY finds only what the column step
       ''' already would have.
       ''' </summary>
       Friend Shared Function GetOpportunityFieldDescriptorByDataMember(ByVal HostFramework As ActFramework, ByVal sDataMember As String) As OpportunityFieldDescriptor
           Try

               If HostFramework IsNot Nothing Then

                   Dim FldDescriptor As Object
                   For Each FldDescriptor In CType(HostFramework.Opportunities.GetFieldDescriptors(), DBFieldDescriptor())
                       'Check the Name Match
                       If sDataMember.ToUpper = FldDescriptor.ColumnName.ToUpper Then
                           'It is a match so return the descriptor
                           Return CType(FldDescriptor, OpportunityFieldDescriptor)
                       End If
                   Next

               End If

               Return Nothing

           Catch ex As Exception
               Throw ex
           End Try
       End Function

       ''' <summary>
       ''' Scans the opportunity descriptors by column name, case-insensitively, and casts the first
       ''' match to MutableEntityFieldDescriptor.
       ''' </summary>
       Friend Shared Function GetOpportunityFieldDescriptorByColumnNameMutable(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
           Try

               If HostFramework IsNot Nothing Then

                   Dim FldDescriptor As Object
                   For Each FldDescriptor In CType(HostFramework.Opportunities.GetFieldDescriptors(), DBFieldDescriptor())

                       'Check the Name Match
                       If sColumnName.ToUpper = FldDescriptor.ColumnName.ToUpper Then

                           'It is a match so return the descriptor
                           Return CType(FldDescriptor, MutableEntityFieldDescriptor)

                       End If

                   Next

               End If

               Return Nothing

           Catch ex As Exception
               Throw ex
           End Try
       End Function

       ''' <summary>
       ''' Finds an opportunity product field by column name, case-insensitively; it returns Nothing
       ''' when HostFramework is Nothing or no column matches.
       ''' </summary>
       Public Shared Function GetProductFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
           Try

               If HostFramework IsNot Nothing Then

                   Dim FldDescriptor As MutableEntityFieldDescriptor
                   For Each FldDescriptor In CType(HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors(), MutableEntityFieldDescriptor())

                       'Check the Name Match
                       If sColumnName.ToUpper = FldDescriptor.ColumnName.ToUpper Then

                           'It is a match so return the descriptor
                           Return FldDescriptor

                       End If

                   Next

               End If

               Return Nothing

           Catch ex As Exception
               Throw ex
           End Try
       End Function

#End Region

#Region "AD Opportunity Fields"

       ''' <summary>
       ''' Single-name overload used by LoadCustomFields, GetValueCustomFields and the ByANY lookup;
       ''' the table is ignored and the first column match wins.
       ''' </summary>
       Friend Shared Function GetOpportunityFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sColumnName As String) As OpportunityFieldDescriptor
           Try

               If HostFramework IsNot Nothing Then

                   Dim FldDescriptor As Object
                   For Each FldDescriptor In CType(HostFramework.Opportunities.GetFieldDescriptors(), DBFieldDescriptor())

                       'Check the Name Match
                       If sColumnName.ToUpper = FldDescriptor.ColumnName.ToUpper Then

                           'It is a match so return the descriptor
                           Return CType(FldDescriptor, OpportunityFieldDescriptor)

                       End If

                   Next

               End If

               Return Nothing

           Catch ex As Exception
               Throw ex
           End Try
       End Function

       ''' <summary>
       ''' Matches table and column together, first with the table name as given and then with its
       ''' "TBL_" prefix toggled, so "OPPORTUNITY" and "TBL_OPPORTUNITY" both find the same field.
       ''' </summary>
       Public Shared Function GetOpportunityFieldDescriptorByColumnName(ByVal HostFramework As ActFramework, ByVal sTableName As String, ByVal sColumnName As String) As OpportunityFieldDescriptor
           Try

               If HostFramework IsNot Nothing Then
                   For Each FldDescriptor As Object In CType(HostFramework.Opportunities.GetFieldDescriptors(), DBFieldDescriptor())

                       'Check the Name Match
                       If sColumnName.ToUpper = FldDescriptor.ColumnName.ToUpper And sTableName.ToUpper = FldDescriptor.TableName.ToUpper Then

                           'It is a match so return the descriptor
                           Return CType(FldDescriptor, OpportunityFieldDescriptor)

                       End If

                   Next

               End If


               ' For example, "TBL_OPPORTUNITY" becomes "OPPORTUNITY" and "OPPORTUNITY" becomes
               ' "TBL_OPPORTUNITY" for the second scan.
               If sTableName.ToUpper.StartsWith("TBL_") Then
                   sTableName = sTableName.Substring(4)
               Else
                   sTableName = "TBL_" & sTableName
               End If

               If HostFramework IsNot Nothing Then
                   For Each FldDescriptor As Object In CType(HostFramework.Opportunities.GetFieldDescriptors(), DBFieldDescriptor())

                       'Check the Name Match
                       If sColumnName.ToUpper = FldDescriptor.ColumnName.ToUpper And sTableName.ToUpper = FldDescriptor.TableName.ToUpper Then

                           'It is a match so return the descriptor
                           Return CType(FldDescriptor, OpportunityFieldDescriptor)

                       End If

                   Next

               End If

               ' Reached when neither spelling of the table matches, or when HostFramework is
               ' Nothing.
               Return Nothing

           Catch ex As Exception
               Throw ex
           End Try
       End Function

#End Region

#End Region

End Class
