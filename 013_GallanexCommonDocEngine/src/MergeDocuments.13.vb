' Fills a Word merge field and the table rows beneath it from a list of history records. The first
' record's value, formatted by the field's data type, is returned to the caller. The value of each
' later record is written into the table column that holds the field, one row further down per
' record. Format strings come from Preferences, and any empty setting is saved back with a
' default, so the next call finds it set. Option Strict Off allows late binding on the Object
' holding Word, as well as the Object-to-String and Object-to-Boolean conversions used below.
Option Strict Off
Option Explicit On

Imports Act
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Classes.Sorting
Imports Gallanex.Common.Classes.Positioning
Imports DevExpress.XtraReports.UI
Imports Act.Framework.ComponentModel

Imports ActiveQueryBuilder = ActiveDatabaseSoftware.ActiveQueryBuilder

Partial Public Class MergeDocuments

  ''' <summary>
  ''' Returns the first history's formatted value, or Me.EmptyReturnString when that value is empty
  ''' or the field is unknown. The values of the second and later histories go straight into the
  ''' Word table under the located field. It returns an empty string, without touching the document,
  ''' when HistoryList is Nothing or has no items.
  ''' </summary>
  Private Function MergeWordVariableChildHistoryList(ByVal oWord As Object, ByVal FieldName As String, ByVal HistoryList As Act.Framework.Histories.HistoryList, ByVal AutoExpandWordTable As Boolean, ByVal CurrentFieldValue As String, ByVal Preferences As PreferencesDataSet) As String
    Dim RetVal As String

    ' Errors inside this block are mostly turned into text where they are caught. Any that escape,
    ' such as a failing row insert or cell write, are rethrown by the outer handler.
    Try
      '-- is there any history data
      If HistoryList Is Nothing Then Return String.Empty

      '-- default return value (i.e. blank record
      RetVal = String.Empty

      '-- determine the field in question
      Dim FieldDescriptor As Framework.Histories.HistoryFieldDescriptor = Nothing

      '-- if there are 0 children return ""
      If HistoryList.Count = 0 Then Return ""

      '-- determine the data type and properly format the data
      Try
        ' The descriptor is resolved once from FieldName and reused for every history below, so
        ' all records are read through the same field definition.
        FieldDescriptor = Histories.GetHistoryFieldDescriptorByANY(FieldName, HostFramework)

        ' An unknown field gives EmptyReturnString here and for every record in the loop below.
        ' The Word field is still located, and rows may still be inserted.
        If FieldDescriptor Is Nothing Then
          RetVal = Me.EmptyReturnString
        Else
          Select Case FieldDescriptor.ACTFieldType
            Case Framework.Database.FieldDataType.BINARY_LARGE_OBJECT
              Try
                ' Blob content is passed through the RTF converter first, and the result is tested
                ' again for RTF or HTML prefixes, so text that was wrapped twice is unwrapped a
                ' second time.
                RetVal = RTF.ConvertRTFtoTXT(CStr(FieldDescriptor.GetValue(HistoryList.Item(0))), New System.Windows.Forms.RichTextBox)

                ' Prefixes are matched on the upper-cased text and include the trailing space
                ' where one is shown, so "<p class=x>" is converted while "<p>" is left as it is.
                If RetVal.ToUpper.StartsWith("{\RTF1") Then
                  RetVal = RTF.ConvertRTFtoTXT(RetVal, New System.Windows.Forms.RichTextBox)
                ElseIf RetVal.ToUpper.StartsWith("<SPAN ") Then
                  RetVal = RTF.ConvertHtmlToPlainText(RetVal)
                ElseIf RetVal.ToUpper.StartsWith("<!DOCTYPE ") Then
                  RetVal = RTF.ConvertHtmlToPlainText(RetVal)
                ElseIf RetVal.ToUpper.StartsWith("<P ") Then
                  RetVal = RTF.ConvertHtmlToPlainText(RetVal)
                ElseIf RetVal.ToUpper.StartsWith("<A ") Then
                  RetVal = RTF.ConvertHtmlToPlainText(RetVal)
                End If

              Catch ex As Exception
                ' A failed conversion gives EmptyReturnString rather than the raw blob content.
                RetVal = Me.EmptyReturnString
              End Try
            Case Framework.Database.FieldDataType.ENCRYPTED_STRING
              Try
                RetVal = CStr(FieldDescriptor.GetValue(HistoryList.Item(0)))
              Catch ex As Exception
                RetVal = Me.EmptyReturnString
              End Try
            Case Framework.Database.FieldDataType.EVENT
              ' Each typed case reads a composite format string from Preferences. An empty setting
              ' is replaced by a default and stored, so the same default applies to later records
              ' and later calls. A stored setting such as "Due {0:d}" can add fixed text around
              ' the value.
              Dim FieldCaption As String = Preferences.GetValue("FieldDataType.AnnualEvent")
              If FieldCaption = String.Empty Then
                Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                FieldCaption = "{0:d}"
              End If
              RetVal = String.Format(FieldCaption, FieldDescriptor.GetValue(HistoryList.Item(0)))
            Case Framework.Database.FieldDataType.CURRENCY
              Dim FieldCaption As String = Preferences.GetValue("FieldDataType.Currency")
              If FieldCaption = String.Empty Then
                Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                FieldCaption = "{0:c}"
              End If

              ' With the default "{0:c}", the value is formatted as currency in the current
              ' culture, for example 12.5 shows as "$12.50" under en-US.
              RetVal = String.Format(FieldCaption, FieldDescriptor.GetValue(HistoryList.Item(0)))
            Case Framework.Database.FieldDataType.DATE
              Dim FieldCaption As String = Preferences.GetValue("FieldDataType.Date")
              If FieldCaption = String.Empty Then
                Preferences.SetValue("FieldDataType.Date", "{0:d}")
                FieldCaption = "{0:d}"
              End If

              RetVal = String.Format(FieldCaption, FieldDescriptor.GetValue(HistoryList.Item(0)))
            Case Framework.Database.FieldDataType.DATE_AND_TIME
              Dim FieldCaption As String = Preferences.GetValue("FieldDataType.DateTime")
              If FieldCaption = String.Empty Then
                Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                FieldCaption = "{0:G}"
              End If


              ' "{0:G}" gives the short date followed by the long time, for example "3/4/2021
              ' 2:05:00 PM" under en-US.
              RetVal = String.Format(FieldCaption, FieldDescriptor.GetValue(HistoryList.Item(0)))
            Case Framework.Database.FieldDataType.TIME
              Dim FieldCaption As String = Preferences.GetValue("FieldDataType.Time")
              If FieldCaption = String.Empty Then
                Preferences.SetValue("FieldDataType.Time", "{0:t}")
                FieldCaption = "{0:t}"
              End If

              RetVal = String.Format(FieldCaption, FieldDescriptor.GetValue(HistoryList.Item(0)))
            Case Framework.Database.FieldDataType.DECIMAL
              Dim FieldCaption As String = Preferences.GetValue("FieldDataType.Decimal")
              If FieldCaption = String.Empty Then
                Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                FieldCaption = "{0:n}"
              End If

              RetVal = String.Format(FieldCaption, FieldDescriptor.GetValue(HistoryList.Item(0)))
            Case Framework.Database.FieldDataType.NUMBER
              Dim FieldCaption As String = Preferences.GetValue("FieldDataType.Number")
              If FieldCaption = String.Empty Then
                Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                FieldCaption = "{0:n0}"
              End If

              ' With the default "{0:n0}", 1234.6 becomes "1,235": digits are grouped and rounded
              ' to no decimals (en-US).
              RetVal = String.Format(FieldCaption, FieldDescriptor.GetValue(HistoryList.Item(0)))
            Case Framework.Database.FieldDataType.BOOLEAN
              Try
                Dim FieldCaption As String = Preferences.GetValue("FieldDataType.YesNo")
                If FieldCaption = String.Empty Then
                  Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                  FieldCaption = "TRUE:FALSE"
                End If

                ' The comparison with True relies on late-bound conversion of the Object value. A
                ' value that cannot be converted throws, and the catch falls back to its ToString.
                If FieldDescriptor.GetValue(HistoryList.Item(0)) = True Then
                  ' The YesNo setting holds the true text before the colon and the false text
                  ' after it, so "Yes:No" gives "Yes" or "No". Without a colon the true branch
                  ' throws, because Substring gets a length of -1, and falls back to ToString,
                  ' while the false branch returns the whole setting.
                  RetVal = FieldCaption.Substring(0, FieldCaption.IndexOf(":"))
                Else
                  RetVal = FieldCaption.Substring(FieldCaption.IndexOf(":") + 1)
                End If
              Catch ex As Exception
                RetVal = FieldDescriptor.GetValue(HistoryList.Item(0)).ToString
              End Try
            Case Else
              '-- make sure HTML formatting is removed
              Try
                ' The raw Object is assigned to a String here, so a non-string value is converted
                ' on assignment, and Nothing is turned into an empty string just below.
                RetVal = FieldDescriptor.GetValue(HistoryList.Item(0))
                If RetVal Is Nothing Then
                  RetVal = ""
                Else
                  RetVal = RetVal.ToString

                  If RetVal.ToUpper.StartsWith("{\RTF1") Then
                    RetVal = RTF.ConvertRTFtoTXT(RetVal, New System.Windows.Forms.RichTextBox)
                  ElseIf RetVal.ToUpper.StartsWith("<SPAN ") Then
                    RetVal = RTF.ConvertHtmlToPlainText(RetVal)
                  ElseIf RetVal.ToUpper.StartsWith("<!DOCTYPE ") Then
                    RetVal = RTF.ConvertHtmlToPlainText(RetVal)
                  ElseIf RetVal.ToUpper.StartsWith("<P ") Then
                    RetVal = RTF.ConvertHtmlToPlainText(RetVal)
                  ElseIf RetVal.ToUpper.StartsWith("<A ") Then
                    RetVal = RTF.ConvertHtmlToPlainText(RetVal)
                  End If
                End If
              Catch ex As Exception
                ' If conversion throws, the raw value is cast again. If that cast also fails, the
                ' outer catch stores the exception message in RetVal.
                RetVal = CStr(FieldDescriptor.GetValue(HistoryList.Item(0)))
              End Try
          End Select
        End If
      Catch ex As Exception
        ' The message becomes the return value, so a failed lookup or format shows up as text in
        ' the merged document instead of stopping the merge.
        RetVal = ex.Message
      End Try

      '-- now set the value of the field
      '-- locate field
      Dim FieldFound As Boolean = True
      Dim SuccessOnLocatingField As Boolean = False
      Dim oField As Microsoft.Office.Interop.Word.Field
      '-- find by the current field Value (current data)
      For Each oField In oWord.ActiveDocument.Fields
        ' Result.Text is compared whole with =, with no trimming, so extra characters in the shown
        ' text mean no match.
        If CurrentFieldValue = oField.Result.Text Then
          oField.Select()
          SuccessOnLocatingField = True
          Exit For
        End If
      Next
      '-- if field not found
      If SuccessOnLocatingField = False Then
        For Each oField In oWord.ActiveDocument.Fields
          If "CHILD_LI:" & FieldName = oField.Result.Text Then
            oField.Select()
            SuccessOnLocatingField = True
            Exit For
          End If
        Next
      End If
      '-- if field not found
      If SuccessOnLocatingField = False Then
        For Each oField In oWord.ActiveDocument.Fields
          If "<CHILD_LI:" & FieldName & ">" = oField.Result.Text Then
            oField.Select()
            SuccessOnLocatingField = True
            Exit For
          End If
        Next
      End If

      ' When no field matches, nothing in the document changes and only RetVal is returned.
      If SuccessOnLocatingField Then

        oWord.Selection.Find.Execute()
        ' These are the column and row where the selected field starts. The cell writes below
        ' reuse this column and count rows from this row, so the field is expected to sit in a
        ' table cell.
        Dim x As Integer = oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdStartOfRangeColumnNumber)
        Dim fieldRow As Integer = oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdStartOfRangeRowNumber)
        Dim wRow As Integer = 0
        Dim Value As String = String.Empty
        ' Every history is formatted, the first included, but the first record (wRow 0) is never
        ' written here, because its value reaches the field through RetVal.
        For Each Child As Act.Framework.Histories.History In HistoryList
          ' With expansion on, one row is inserted for each record after the first, so 3 histories
          ' add 2 rows. With it off, the table must already have enough rows below the field.
          If AutoExpandWordTable Then
            If wRow <> 0 Then
              oWord.Selection.InsertRowsBelow(1)
            End If
          End If

          '-- put the value here
          Try
            ' This per-record formatting repeats the first-record logic above for Child and reads
            ' the same Preferences keys. Keeping the two in step keeps the field and the table
            ' rows formatted alike.
            If FieldDescriptor Is Nothing Then
              Value = Me.EmptyReturnString
            Else
              Select Case FieldDescriptor.ACTFieldType
                Case Framework.Database.FieldDataType.BINARY_LARGE_OBJECT
                  Try
                    Using RtfBox As New System.Windows.Forms.RichTextBox
                        ' Unlike the first-record path, each conversion here gets its own
                        ' RichTextBox, which is disposed when its Using block ends.
                        Value = RTF.ConvertRTFtoTXT(CStr(FieldDescriptor.GetValue(Child)), RtfBox)
                    End Using

                    If Value.ToUpper.StartsWith("{\RTF1") Then
                      Using RtfBox As New System.Windows.Forms.RichTextBox
                          Value = RTF.ConvertRTFtoTXT(Value, RtfBox)
                      End Using
                    ElseIf Value.ToUpper.StartsWith("<SPAN ") Then
                      Value = RTF.ConvertHtmlToPlainText(Value)
                    ElseIf Value.ToUpper.StartsWith("<!DOCTYPE ") Then
                      Value = RTF.ConvertHtmlToPlainText(Value)
                    ElseIf Value.ToUpper.StartsWith("<P ") Then
                      Value = RTF.ConvertHtmlToPlainText(Value)
                    ElseIf Value.ToUpper.StartsWith("<A ") Then
                      Value = RTF.ConvertHtmlToPlainText(Value)
                    End If

                  Catch ex As Exception
                    Value = Me.EmptyReturnString
                  End Try
                Case Framework.Database.FieldDataType.ENCRYPTED_STRING
                  Try
                    Value = CStr(FieldDescriptor.GetValue(Child))
                  Catch ex As Exception
                    Value = Me.EmptyReturnString
                  End Try
                Case Framework.Database.FieldDataType.EVENT
                  Dim FieldCaption As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                  If FieldCaption = String.Empty Then
                    Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                    FieldCaption = "{0:d}"
                  End If
                  Value = String.Format(FieldCaption, FieldDescriptor.GetValue(Child))
                Case Framework.Database.FieldDataType.CURRENCY
                  Dim FieldCaption As String = Preferences.GetValue("FieldDataType.Currency")
                  If FieldCaption = String.Empty Then
                    Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                    FieldCaption = "{0:c}"
                  End If
                  Value = String.Format(FieldCaption, FieldDescriptor.GetValue(Child))
                Case Framework.Database.FieldDataType.DATE
                  Dim FieldCaption As String = Preferences.GetValue("FieldDataType.Date")
                  If FieldCaption = String.Empty Then
                    Preferences.SetValue("FieldDataType.Date", "{0:d}")
                    FieldCaption = "{0:d}"
                  End If

                  Value = String.Format(FieldCaption, FieldDescriptor.GetValue(Child))
                Case Framework.Database.FieldDataType.DATE_AND_TIME
                  Dim FieldCaption As String = Preferences.GetValue("FieldDataType.DateTime")
                  If FieldCaption = String.Empty Then
                    Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                    FieldCaption = "{0:G}"
                  End If
                  Value = String.Format(FieldCaption, FieldDescriptor.GetValue(Child))
                Case Framework.Database.FieldDataType.TIME
                  Dim FieldCaption As String = Preferences.GetValue("FieldDataType.Time")
                  If FieldCaption = String.Empty Then
                    Preferences.SetValue("FieldDataType.Time", "{0:t}")
                    FieldCaption = "{0:t}"
                  End If
                  Value = String.Format(FieldCaption, FieldDescriptor.GetValue(Child))
                Case Framework.Database.FieldDataType.DECIMAL
                  Dim FieldCaption As String = Preferences.GetValue("FieldDataType.Decimal")
                  If FieldCaption = String.Empty Then
                    Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                    FieldCaption = "{0:n}"
                  End If

                  Value = String.Format(FieldCaption, FieldDescriptor.GetValue(Child))
                Case Framework.Database.FieldDataType.NUMBER
                  Dim FieldCaption As String = Preferences.GetValue("FieldDataType.Number")
                  If FieldCaption = String.Empty Then
                    Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                    FieldCaption = "{0:n0}"
                  End If

                  Value = String.Format(FieldCaption, FieldDescriptor.GetValue(Child))
                Case Framework.Database.FieldDataType.BOOLEAN
                  Try
                    Dim FieldCaption As String = Preferences.GetValue("FieldDataType.YesNo")
                    If FieldCaption = String.Empty Then
                      Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                      FieldCaption = "TRUE:FALSE"
                    End If

                    If FieldDescriptor.GetValue(Child) = True Then
                      Value = FieldCaption.Substring(0, FieldCaption.IndexOf(":"))
                    Else
                      Value = FieldCaption.Substring(FieldCaption.IndexOf(":") + 1)
                    End If
                  Catch ex As Exception
                    ' If the Boolean conversion or the caption split throws, the cell gets the
                    ' value's plain ToString.
                    Value = FieldDescriptor.GetValue(Child).ToString
                  End Try
                Case Else
                  '-- HTML conversion
                  Try
                    ' GetValue is called twice, once for the Nothing check and once for the text.
                    ' A Nothing value becomes an empty string before the prefix checks.
                    If FieldDescriptor.GetValue(Child) IsNot Nothing Then
                      Value = FieldDescriptor.GetValue(Child).ToString
                    Else
                      Value = String.Empty
                    End If

                    If Value.ToUpper.StartsWith("{\RTF1") Then
                      Using RtfBox As New System.Windows.Forms.RichTextBox
                          Value = RTF.ConvertRTFtoTXT(Value, RtfBox)
                      End Using
                    ElseIf Value.ToUpper.StartsWith("<SPAN ") Then
                      Value = RTF.ConvertHtmlToPlainText(Value)
                    ElseIf Value.ToUpper.StartsWith("<!DOCTYPE ") Then
                      Value = RTF.ConvertHtmlToPlainText(Value)
                    ElseIf Value.ToUpper.StartsWith("<P ") Then
                      Value = RTF.ConvertHtmlToPlainText(Value)
                    ElseIf Value.ToUpper.StartsWith("<A ") Then
                      Value = RTF.ConvertHtmlToPlainText(Value)
                    End If
                  Catch ex As Exception
                    ' If conversion throws, the raw value is cast again. If that cast also fails,
                    ' the catch below turns the failure into text.
                    Value = CStr(FieldDescriptor.GetValue(Child))
                  End Try

              End Select
            End If
          Catch ex As Exception
            ' Any formatting failure for a record writes the exception message into that record's
            ' cell instead of a value.
            Value = ex.Message
          End Try

          If wRow <> 0 Then
            ' Row numbers count from the field's row in the first table in the selection. The
            ' record at wRow 1 goes to the row below the field and wRow 2 to the next, in column x. A
            ' missing row or a column that is out of range throws outside the per-record Try, so
            ' the outer handler rethrows it.
            oWord.Selection.Tables(1).Cell(fieldRow + wRow, x).Range.Text = Value
          End If

          ' wRow counts the records handled so far. It serves as the row offset for the next write
          ' and as the flag that the first record is done.
          wRow = wRow + 1
        Next
      End If

      ' An empty result, whether from a blank first value or a format that produced nothing,
      ' becomes EmptyReturnString. The early returns before the field search skip this step.
      If RetVal = String.Empty Then RetVal = Me.EmptyReturnString
    Catch ex As Exception
      ' Rethrows whatever the inner handlers did not catch, chiefly Word errors raised while
      ' searching fields, inserting rows or writing cells.
      Throw ex
    End Try

    Return RetVal
  End Function

End Class
