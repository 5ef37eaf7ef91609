Imports Act.Framework
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.Opportunities

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class MergeDocuments


#Region "Properties"

#End Region

#Region "Methods"


   ''' <summary>
   ''' Returns the formatted value of FieldName for the first opportunity only. When a matching Word
   ''' field is found, the values for the other opportunities are written into the table rows below
   ''' it.
   ''' </summary>
   Private Function MergeWordVariableChildOpportunityList(ByVal oWord As Object, ByVal FieldName As String, ByVal OppList As OpportunityList, ByVal AutoExpandWordTable As Boolean, ByVal CurrentFieldValue As String, ByVal Preferences As PreferencesDataSet) As String

      Try
        ' A Nothing or empty list returns String.Empty rather than EmptyReturnString, and the
        ' document is left untouched.
        If OppList Is Nothing Then Return String.Empty

        Dim MergeFieldValue As String = String.Empty
        Dim OpportunityFieldDescriptor As MutableEntityFieldDescriptor = Nothing

        If OppList.Count = 0 Then Return String.Empty

        Try
          ' If no descriptor matches FieldName, the value becomes EmptyReturnString, and every
          ' table row later gets EmptyReturnString too.
          OpportunityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)

          If OpportunityFieldDescriptor IsNot Nothing Then
            Select Case OpportunityFieldDescriptor.ACTFieldType

              Case FieldDataType.RTF

                Try
                  ' Only these four HTML prefixes, each followed by a space, are stripped,
                  ' compared in upper case; text starting "<P>" with no attributes stays as it is.
                  MergeFieldValue = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(OpportunityFieldDescriptor.GetValue(OppList(0)), New RichTextBox)
                  If MergeFieldValue.ToUpper.StartsWith("{\RTF1") Then
                    ' Because some HMTL input into fields gets stored in the database twice converted to RTF hence when extracting the TXT then
                    ' we need to perform the conversion a second time to clear it down.
                    MergeFieldValue = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(MergeFieldValue, New RichTextBox)
                  ElseIf MergeFieldValue.ToUpper.StartsWith("<SPAN ") Then
                    MergeFieldValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(MergeFieldValue)
                  ElseIf MergeFieldValue.ToUpper.StartsWith("<!DOCTYPE ") Then
                    MergeFieldValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(MergeFieldValue)
                  ElseIf MergeFieldValue.ToUpper.StartsWith("<P ") Then
                    MergeFieldValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(MergeFieldValue)
                  ElseIf MergeFieldValue.ToUpper.StartsWith("<A ") Then
                    MergeFieldValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(MergeFieldValue)
                  End If

                  ' Cannot use .Text as this uses the RichEdit control which is just too slow

                Catch ex As Exception
                  MergeFieldValue = EmptyReturnString
                End Try

              Case FieldDataType.Text
                Try
                  MergeFieldValue = CStr(OpportunityFieldDescriptor.GetValue(OppList(0)))
                Catch ex As Exception
                  MergeFieldValue = EmptyReturnString
                End Try

              Case FieldDataType.AnnualEvent
                ' An empty preference is filled with the default and written back into
                ' Preferences, so later fields and later runs see that value. The other typed
                ' cases below work the same way.
                Dim FormatString As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                If FormatString = String.Empty Then
                  Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                  FormatString = "{0:d}"
                End If
                ' The preference is used as the whole format string. For example "Due {0:d}" gives
                ' "Due " plus the short date. A string with no {0} gives the same literal text for
                ' every record.
                MergeFieldValue = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(OppList(0)))

              Case FieldDataType.Currency
                Dim FormatString As String = Preferences.GetValue("FieldDataType.Currency")
                If FormatString = String.Empty Then
                  Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                  FormatString = "{0:c}"
                End If
                MergeFieldValue = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(OppList(0)))

              Case FieldDataType.Date
                Dim FormatString As String = Preferences.GetValue("FieldDataType.Date")
                If FormatString = String.Empty Then
                  Preferences.SetValue("FieldDataType.Date", "{0:d}")
                  FormatString = "{0:d}"
                End If
                MergeFieldValue = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(OppList(0)))

              Case FieldDataType.DateTime
                Dim FormatString As String = Preferences.GetValue("FieldDataType.DateTime")
                If FormatString = String.Empty Then
                  Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                  FormatString = "{0:G}"
                End If
                MergeFieldValue = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(OppList(0)))

              Case FieldDataType.Time
                Dim FormatString As String = Preferences.GetValue("FieldDataType.Time")
                If FormatString = String.Empty Then
                  Preferences.SetValue("FieldDataType.Time", "{0:t}")
                  FormatString = "{0:t}"
                End If
                MergeFieldValue = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(OppList(0)))

              Case FieldDataType.Decimal
                Dim FormatString As String = Preferences.GetValue("FieldDataType.Decimal")
                If FormatString = String.Empty Then
                  Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                  FormatString = "{0:n}"
                End If
                MergeFieldValue = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(OppList(0)))

              Case FieldDataType.Number
                Dim FormatString As String = Preferences.GetValue("FieldDataType.Number")
                If FormatString = String.Empty Then
                  Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                  FormatString = "{0:n0}"
                End If
                MergeFieldValue = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(OppList(0)))

              Case FieldDataType.YesNo
                Try
                  Dim FormatString As String = Preferences.GetValue("FieldDataType.YesNo")
                  If FormatString = String.Empty Then
                    Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                    FormatString = "TRUE:FALSE"
                  End If
                  ' The YesNo preference is split at its first colon: "Y:N" gives "Y" for True and
                  ' "N" otherwise. With no colon, Substring(0, -1) throws for True, so the raw
                  ' value's ToString is used, while False returns the whole string.
                  If OpportunityFieldDescriptor.GetValue(OppList(0)) = True Then
                    MergeFieldValue = FormatString.Substring(0, FormatString.IndexOf(":"))
                  Else
                    MergeFieldValue = FormatString.Substring(FormatString.IndexOf(":") + 1)
                  End If
                Catch ex As Exception
                  MergeFieldValue = OpportunityFieldDescriptor.GetValue(OppList(0)).ToString
                End Try

              Case Else
                Try
                  If OpportunityFieldDescriptor.GetValue(OppList(0)) IsNot Nothing Then
                    MergeFieldValue = OpportunityFieldDescriptor.GetValue(OppList(0)).ToString
                  Else
                    MergeFieldValue = String.Empty
                  End If


                Catch ex As Exception
                  MergeFieldValue = CStr(OpportunityFieldDescriptor.GetValue(OppList(0)))
                End Try

            End Select

          Else
            MergeFieldValue = EmptyReturnString
          End If
        Catch ex As Exception
          ' Any error not handled by a case above puts the exception message into the merged text
          ' instead of failing the merge.
          MergeFieldValue = ex.Message
        End Try

         ' At this point we know that the list is not empty and that the first opportunity has the variable field
         ' It might be loaded with an empty value but it is present.

         ' First test if this is a "vertical field" and also determine if a field is merged with the data on a per-row basis.
         ' Note that both of these conditions can apply in one document. However detecting them will be in reverse order.

			' cycle through each word field looking for the vertical field;
			Dim FoundField As Boolean = True
			Dim CurrentField As Boolean = False

			Dim Field As Microsoft.Office.Interop.Word.Field

			' Is this a vertical field?
         For Each Field In oWord.ActiveDocument.Fields
            ' Three searches run in this order: the field whose result equals CurrentFieldValue,
            ' then "CHILD_LI:" & FieldName, then "<CHILD_LI:" & FieldName & ">". Only the first
            ' match in document order is used. Field.Select moves the Word selection, and every
            ' table call below depends on it.
            If CurrentFieldValue = Field.Result.Text Then
               Field.Select() ' Select the location in the word document
               CurrentField = True
               Exit For
            End If
			Next

			If Not CurrentField Then
            For Each Field In oWord.ActiveDocument.Fields
               If "CHILD_LI:" & FieldName = Field.Result.Text Then
                  Field.Select() ' Select the location in the word document
                  CurrentField = True
                  Exit For
               End If
            Next
			End If

         ' Is this a child field on a parent table with one row? i.e. a field that is expanded into additional rows - one row per child?
         If Not CurrentField Then
            For Each Field In oWord.ActiveDocument.Fields
               If "<CHILD_LI:" & FieldName & ">" = Field.Result.Text Then
                  Field.Select() ' Select the location in the word document
                  CurrentField = True
                  Exit For
               End If
            Next
         End If

         ' With no matching field, nothing is written to a table and only the first opportunity's
         ' value is returned.
         If CurrentField Then

            oWord.Selection.Find.Execute() ' Expand the selection to include the field, because when we expand the 
            ' selection, it expands to select the text AND the field
            ' characters, so trying to delete some text does not
            ' remove the field chars properly. 
            ' Now cycle the opportunity list and dump each of the opportunity fields into
            ' separate rows. If this is the "first" one then just merge the field from the
            ' document into the data otherwise create the row.

            Dim FieldColNumber As Integer = oWord.Selection.Information(16) ' Note that "16" needs to be converted to a value
            Dim FieldRowNumber As Integer = oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdEndOfRangeRowNumber)
            ' ListItem is the zero-based position in OppList; position 0 is the row that already
            ' holds the field.
            Dim ListItem As Integer = 0
            Dim MergeText As String = String.Empty
            ' The first opportunity's value is computed again here but never written, because it
            ' comes back through the return value.
            For Each opp As Opportunity In OppList

               ' Rows are added only when AutoExpandWordTable is set. Without it, the table must
               ' already hold a row for each child after the first.
               If AutoExpandWordTable Then
                  If ListItem <> 0 Then
                     oWord.Selection.InsertRowsBelow(1)
                  End If
               End If

               ' Get the actual data value.
               Try
                  ' This repeats the per-type rules used for the first opportunity above. A change
                  ' to one copy needs the same change in the other, or the first row and later
                  ' rows will be formatted differently.
                  If OpportunityFieldDescriptor IsNot Nothing Then
                     Select Case OpportunityFieldDescriptor.ACTFieldType

                        Case FieldDataType.RTF
                           Try
                              Using RtfBox As New RichTextBox
                                  MergeText = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(OpportunityFieldDescriptor.GetValue(opp), RtfBox)
                              End Using
                              If MergeText.ToUpper.StartsWith("{\RTF1") Then
                                 ' Because some HMTL input into fields gets stored in the database twice converted to RTF hence when extracting the TXT then
                                 ' we need to perform the conversion a second time to clear it down.
                                 Using RtfBox As New RichTextBox
                                     MergeText = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(MergeText, RtfBox)
                                 End Using
                              ElseIf MergeText.ToUpper.StartsWith("<SPAN ") Then
                                 MergeText = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(MergeText)
                              ElseIf MergeText.ToUpper.StartsWith("<!DOCTYPE ") Then
                                 MergeText = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(MergeText)
                              ElseIf MergeText.ToUpper.StartsWith("<P ") Then
                                 MergeText = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(MergeText)
                              ElseIf MergeText.ToUpper.StartsWith("<A ") Then
                                 MergeText = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(MergeText)
                              End If

                              ' Cannot use .Text as this uses the RichEdit control which is just too slow

                           Catch ex As Exception
                              MergeText = EmptyReturnString
                           End Try

                        Case FieldDataType.Text
                           Try
                              MergeText = CStr(OpportunityFieldDescriptor.GetValue(opp))
                           Catch ex As Exception
                              MergeText = EmptyReturnString
                           End Try

                        Case FieldDataType.AnnualEvent
                           Dim FormatString As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                           If FormatString = String.Empty Then
                              Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                              FormatString = "{0:d}"
                           End If
                           MergeText = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(opp))

                        Case FieldDataType.Currency
                           Dim FormatString As String = Preferences.GetValue("FieldDataType.Currency")
                           If FormatString = String.Empty Then
                              Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                              FormatString = "{0:c}"
                           End If
                           MergeText = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(opp))

                        Case FieldDataType.Date
                           Dim FormatString As String = Preferences.GetValue("FieldDataType.Date")
                           If FormatString = String.Empty Then
                              Preferences.SetValue("FieldDataType.Date", "{0:d}")
                              FormatString = "{0:d}"
                           End If
                           MergeText = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(opp))

                        Case FieldDataType.DateTime
                           Dim FormatString As String = Preferences.GetValue("FieldDataType.DateTime")
                           If FormatString = String.Empty Then
                              Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                              FormatString = "{0:G}"
                           End If
                           MergeText = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(opp))

                        Case FieldDataType.Time
                           Dim FormatString As String = Preferences.GetValue("FieldDataType.Time")
                           If FormatString = String.Empty Then
                              Preferences.SetValue("FieldDataType.Time", "{0:t}")
                              FormatString = "{0:t}"
                           End If
                           MergeText = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(opp))

                        Case FieldDataType.Decimal
                           Dim FormatString As String = Preferences.GetValue("FieldDataType.Decimal")
                           If FormatString = String.Empty Then
                              Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                              FormatString = "{0:n}"
                           End If
                           MergeText = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(opp))

                        Case FieldDataType.Number
                           Dim FormatString As String = Preferences.GetValue("FieldDataType.Number")
                           If FormatString = String.Empty Then
                              Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                              FormatString = "{0:n0}"
                           End If
                           MergeText = String.Format(FormatString, OpportunityFieldDescriptor.GetValue(opp))

                        Case FieldDataType.YesNo
                           Try
                              Dim FormatString As String = Preferences.GetValue("FieldDataType.YesNo")
                              If FormatString = String.Empty Then
                                 Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                 FormatString = "TRUE:FALSE"
                              End If
                              ' Same colon rule as above: "Yes:No" gives "Yes" for True and "No"
                              ' otherwise.
                              If OpportunityFieldDescriptor.GetValue(opp) = True Then
                                 MergeText = FormatString.Substring(0, FormatString.IndexOf(":"))
                              Else
                                 MergeText = FormatString.Substring(FormatString.IndexOf(":") + 1)
                              End If
                           Catch ex As Exception
                              MergeText = OpportunityFieldDescriptor.GetValue(opp).ToString
                           End Try

                        Case Else
                           Try
                              If OpportunityFieldDescriptor.GetValue(opp) IsNot Nothing Then
                                 MergeText = OpportunityFieldDescriptor.GetValue(opp).ToString
                              Else
                                 MergeText = String.Empty
                              End If


                           Catch ex As Exception
                              MergeText = CStr(OpportunityFieldDescriptor.GetValue(opp))
                           End Try

                     End Select

                  Else
                     MergeText = EmptyReturnString
                  End If
               Catch ex As Exception
                  ' An error for one opportunity puts the message into that row only, and the loop
                  ' continues with the next opportunity.
                  MergeText = ex.Message
               End Try

                 ' Row ListItem below the field's own row of the first table in the selection is
                 ' written. ListItem 1 goes to the row just under the field and ListItem 2 to the
                 ' next. The column is the one read from the selection, and it is the
                 ' same for every row.
                 If ListItem <> 0 Then
                     oWord.Selection.Tables(1).Cell(FieldRowNumber + ListItem, FieldColNumber).Range.Text = MergeText
                 End If
                 ListItem += 1

              Next

         End If

         ' An empty first value is replaced with EmptyReturnString; only the early returns at the
         ' top give String.Empty.
         If MergeFieldValue = String.Empty Then
            MergeFieldValue = EmptyReturnString
         End If
         Return MergeFieldValue
      Catch ex As Exception
         ' Errors from the Word calls are not caught inside the loop and reach the caller from
         ' here.
         Throw ex
      End Try
   End Function


#End Region

End Class
