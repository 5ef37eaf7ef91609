' Merges the values of one opportunity field into a Word document. The first opportunity's value
' is formatted and returned, and the values of the other opportunities are written into the table
' cells under the matching merge field. Values are formatted by field data type, using format
' strings kept in the preferences data set. When a format is missing, a default is used and stored
' back. The Word application is reached through late binding on an Object, so the field search,
' selection and table calls are resolved at run time.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Microsoft.Office.Interop.Word
Imports Microsoft.VisualBasic

Partial Public Class MergeDocuments

    ''' <summary>
    ''' Several names share one value (0, 1 and 7 each appear twice), so turning such a value back
    ''' into a name may give either alias.
    ''' </summary>
    Public Enum WordFileFormat
        wdFormatDocument = 0
        wdFormatDocument97 = 0
        wdFormatDocumentDefault = 16
        wdFormatDOSText = 4
        wdFormatDOSTextLineBreaks = 5
        wdFormatEncodedText = 7
        wdFormatFilteredHTML = 10
        wdFormatFlatXML = 19
        wdFormatFlatXMLMacroEnabled = 20
        wdFormatFlatXMLTemplate = 21
        wdFormatFlatXMLTemplateMacroEnabled = 22
        wdFormatHTML = 8
        wdFormatPDF = 17
        wdFormatRTF = 6
        wdFormatTemplate = 1
        wdFormatTemplate97 = 1
        wdFormatText = 2
        wdFormatTextLineBreaks = 3
        wdFormatUnicodeText = 7
        wdFormatWebArchive = 9
        wdFormatXML = 11
        wdFormatXMLDocument = 12
        wdFormatXMLDocumentMacroEnabled = 13
        wdFormatXMLTemplate = 14
        wdFormatXMLTemplateMacroEnabled = 15
        wdFormatXPS = 18
    End Enum

#Region "Macro Code"

#Region "FIELD REPLACEMENT MEHODS"

#Region "Opportunity fields"

#Region "Opportunity Child Fields"
    ''' <summary>
    ''' Returns the text for the merge field itself and, as a side effect, fills the table column
    ''' under that field in the active document. CurrentFieldValue is the text the field shows now.
    ''' AutoExpandWordTable decides whether rows are inserted or must already exist.
    ''' </summary>
    Private Function MergeWordVariableChildOpportunityList(ByVal oWord As Object, _
                                                         ByVal FieldName As String, _
                                                         ByVal OppList As Act.Framework.Opportunities.OpportunityList, _
                                                         ByVal AutoExpandWordTable As Boolean, _
                                                         ByVal CurrentFieldValue As String, _
                                                         ByVal Preferences As PreferencesDataSet) As String
        Try
            ' A Nothing or empty list returns String.Empty at once, without the EmptyReturnString
            ' substitution at the end and without touching the document.
            If OppList Is Nothing Then Return String.Empty
            Dim ReturnString As String = String.Empty
            Dim Mfd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing

            If OppList.Count = 0 Then
                Return String.Empty
            End If
            Try
                ' If no descriptor is found, the return becomes EmptyReturnString. If the lookup
                ' throws, Mfd stays Nothing, so every table row written below also gets
                ' EmptyReturnString.
                Mfd = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)
                If Mfd IsNot Nothing Then
                    ' Only OppList(0) is formatted here; the loop below repeats the same per-type
                    ' rules for each opportunity.
                    Select Case Mfd.ACTFieldType
                        Case Act.Framework.Database.FieldDataType.RichText
                            Try
                                ' Rich text is turned into plain text through a RichTextBox
                                ' control, and a conversion failure yields EmptyReturnString
                                ' rather than the raw RTF.
                                ReturnString = RTF.ConvertRTFtoTXT(Mfd.GetValue(OppList(0)), New System.Windows.Forms.RichTextBox)
                            Catch exRTF As Exception
                                ReturnString = EmptyReturnString
                            End Try

                        Case Act.Framework.Database.FieldDataType.List
                            'don't do the other if/then thing.. the 
                            'default select case statement already does this  
                            Try
                                ' The value is assigned without ToString, so a Nothing value
                                ' leaves ReturnString empty, and the check before the return
                                ' replaces it with EmptyReturnString.
                                ReturnString = Mfd.GetValue(OppList(0))
                            Catch exFL As Exception
                                ReturnString = EmptyReturnString
                            End Try
                        Case Act.Framework.Database.FieldDataType.AnnualEvent
                            ' An empty preference means no format is set. The default is written
                            ' back into Preferences, so later reads of this key, including the
                            ' loop below, get the stored value.
                            Dim tempVal As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                            If tempVal = String.Empty Then
                                Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                tempVal = "{0:d}"
                            End If
                            ReturnString = String.Format(tempVal, Mfd.GetValue(OppList(0)))
                        Case Act.Framework.Database.FieldDataType.Currency
                            Dim tempVal As String = Preferences.GetValue("FieldDataType.Currency")
                            If tempVal = String.Empty Then
                                Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                tempVal = "{0:c}"
                            End If
                            ' The stored text is used as a composite format, so 1234.5 with {0:c}
                            ' gives the culture's currency text, such as $1,234.50 under US
                            ' settings. A malformed stored format throws into the outer Catch.
                            ReturnString = String.Format(tempVal, Mfd.GetValue(OppList(0)))
                        Case Act.Framework.Database.FieldDataType.Date
                            Dim tempVal As String = Preferences.GetValue("FieldDataType.Date")
                            If tempVal = String.Empty Then
                                Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                tempVal = "{0:d}"
                            End If
                            ReturnString = String.Format(tempVal, Mfd.GetValue(OppList(0)))
                        Case Act.Framework.Database.FieldDataType.DateTime
                            Dim tempVal As String = Preferences.GetValue("FieldDataType.DateTime")
                            If tempVal = String.Empty Then
                                ' {0:G} gives the general date pattern with long time, so seconds
                                ' are kept.
                                Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                tempVal = "{0:G}"
                            End If
                            ReturnString = String.Format(tempVal, Mfd.GetValue(OppList(0)))
                        Case Act.Framework.Database.FieldDataType.Time
                            Dim tempVal As String = Preferences.GetValue("FieldDataType.Time")
                            If tempVal = String.Empty Then
                                Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                tempVal = "{0:t}"
                            End If
                            ReturnString = String.Format(tempVal, Mfd.GetValue(OppList(0)))
                        Case Act.Framework.Database.FieldDataType.Decimal
                            Dim tempVal As String = Preferences.GetValue("FieldDataType.Decimal")
                            If tempVal = String.Empty Then
                                Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                tempVal = "{0:n}"
                            End If
                            ReturnString = String.Format(tempVal, Mfd.GetValue(OppList(0)))
                        Case Act.Framework.Database.FieldDataType.Number
                            Dim tempVal As String = Preferences.GetValue("FieldDataType.Number")
                            If tempVal = String.Empty Then
                                ' {0:n0} drops the decimals and keeps group separators, so 1234.4
                                ' becomes 1,234 under US settings.
                                Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                tempVal = "{0:n0}"
                            End If
                            ReturnString = String.Format(tempVal, Mfd.GetValue(OppList(0)))
                        Case Act.Framework.Database.FieldDataType.YesNo
                            Try
                                ' The preference holds two labels split at the first colon. With
                                ' TRUE:FALSE, a true value gives TRUE and a false value gives
                                ' FALSE; with Yes:No:Maybe, false gives No:Maybe. Without a colon,
                                ' IndexOf gives -1, so a true value makes Substring throw and the
                                ' Catch outputs the raw value's text, while a false value returns
                                ' the whole preference.
                                Dim tempVal As String = Preferences.GetValue("FieldDataType.YesNo")
                                If tempVal = String.Empty Then
                                    Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                    tempVal = "TRUE:FALSE"
                                End If
                                ' The comparison is late bound on the field's Object value; a
                                ' value that can't be compared with True throws into the Catch
                                ' below.
                                If Mfd.GetValue(OppList(0)) = True Then
                                    ReturnString = tempVal.Substring(0, tempVal.IndexOf(":"))
                                Else
                                    ReturnString = tempVal.Substring(tempVal.IndexOf(":") + 1)
                                End If
                            Catch exYN As Exception
                                ReturnString = Mfd.GetValue(OppList(0)).ToString()
                            End Try
                        Case Else
                            Try 'Fixes an issue where people trying to output Good:OK:bad data types had this error 
                                ' If ToString throws, as it does for a Nothing value, the Object
                                ' itself is assigned, and a Nothing result is later replaced by
                                ' EmptyReturnString.
                                ReturnString = Mfd.GetValue(OppList(0)).ToString()
                            Catch exDT As Exception
                                ReturnString = Mfd.GetValue(OppList(0))
                            End Try
                    End Select
                Else
                    ReturnString = EmptyReturnString
                End If
            Catch exc As Exception
                ' Any failure in lookup or formatting returns the exception's message as the field
                ' text, so the error appears in the merged document.
                ReturnString = exc.Message
            End Try

            ' Three searches run in order of precedence, each only if the earlier ones found
            ' nothing: the caller's current field text, then CHILD_LI: plus the field name, then
            ' the same text wrapped in angle brackets. The first field whose result text matches
            ' exactly is selected, and the table writes below start from that selection.
            Dim found As Boolean = False
            For Each fld As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                If CurrentFieldValue = fld.Result.Text Then
                    fld.Select()
                    found = True
                    Exit For
                End If
            Next
            If found = False Then
                For Each fld As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                    If "CHILD_LI:" & FieldName = fld.Result.Text Then
                        fld.Select()
                        found = True
                        Exit For
                    End If
                Next
            End If
            If found = False Then
                For Each fld As Microsoft.Office.Interop.Word.Field In oWord.ActiveDocument.Fields
                    If "<CHILD_LI:" & FieldName & ">" = fld.Result.Text Then
                        fld.Select()
                        found = True
                        Exit For
                    End If
                Next
            End If

            If found = True Then
                oWord.Selection.Find.Execute()
                ' Despite its name, TableIndex holds the column number where the selection starts,
                ' and RowIndex holds its row. Both are positions in the table that holds the
                ' selected field, so the cell writes below need the field to sit inside a table.
                Dim TableIndex As Integer = CInt(oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdStartOfRangeColumnNumber))
                Dim RowIndex As Integer = CInt(oWord.Selection.Information(Microsoft.Office.Interop.Word.WdInformation.wdStartOfRangeRowNumber))

                Dim Count As Integer = 0
                Dim Singlevalue As String = String.Empty
                ' Every opportunity is visited, the first included. At Count = 0 a value is
                ' formatted, but no row is inserted and no cell is written, because that
                ' opportunity's value is the return value. With the field in row 2, column 3 and
                ' three opportunities, AutoExpandWordTable inserts two rows, and cells (3,3) and
                ' (4,3) get the second and third values.
                For Each O As Act.Framework.Opportunities.Opportunity In OppList
                    ' Without AutoExpandWordTable no rows are added, so the table must already
                    ' have a row for each extra opportunity.
                    If AutoExpandWordTable Then
                        If Not Count = 0 Then
                            ' One row is added under the current selection for each opportunity
                            ' after the first; the first uses the field's own row.
                            oWord.Selection.InsertRowsBelow(1)
                        End If
                    End If
                    Try
                        ' The per-type formatting matches the block above and reads the same
                        ' preference keys.
                        If Mfd IsNot Nothing Then
                            Select Case Mfd.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.RichText
                                    Try
                                        ' Here the RichTextBox is disposed after each conversion
                                        ' by the Using block.
                                        Using RtfBox As New System.Windows.Forms.RichTextBox
                                            Singlevalue = RTF.ConvertRTFtoTXT(Mfd.GetValue(O), RtfBox)
                                        End Using
                                    Catch exRTF As Exception
                                        Singlevalue = EmptyReturnString
                                    End Try

                                Case Act.Framework.Database.FieldDataType.List
                                    'don't do the other if/then thing.. the 
                                    'default select case statement already does this
                                    Try
                                        Singlevalue = Mfd.GetValue(O)
                                    Catch exFL As Exception
                                        Singlevalue = EmptyReturnString
                                    End Try
                                Case Act.Framework.Database.FieldDataType.AnnualEvent
                                    Dim tempVal As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                                    If tempVal = String.Empty Then
                                        Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                        tempVal = "{0:d}"
                                    End If
                                    Singlevalue = String.Format(tempVal, Mfd.GetValue(O))
                                Case Act.Framework.Database.FieldDataType.Currency
                                    Dim tempVal As String = Preferences.GetValue("FieldDataType.Currency")
                                    If tempVal = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                        tempVal = "{0:c}"
                                    End If
                                    Singlevalue = String.Format(tempVal, Mfd.GetValue(O))
                                Case Act.Framework.Database.FieldDataType.Date
                                    Dim tempVal As String = Preferences.GetValue("FieldDataType.Date")
                                    If tempVal = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                        tempVal = "{0:d}"
                                    End If
                                    Singlevalue = String.Format(tempVal, Mfd.GetValue(O))
                                Case Act.Framework.Database.FieldDataType.DateTime
                                    Dim tempVal As String = Preferences.GetValue("FieldDataType.DateTime")
                                    If tempVal = String.Empty Then
                                        Preferences.SetValue("FieldDataType.DateTime", "{0:G}")
                                        tempVal = "{0:G}"
                                    End If
                                    Singlevalue = String.Format(tempVal, Mfd.GetValue(O))
                                Case Act.Framework.Database.FieldDataType.Time
                                    Dim tempVal As String = Preferences.GetValue("FieldDataType.Time")
                                    If tempVal = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                        tempVal = "{0:t}"
                                    End If
                                    Singlevalue = String.Format(tempVal, Mfd.GetValue(O))
                                Case Act.Framework.Database.FieldDataType.Decimal
                                    Dim tempVal As String = Preferences.GetValue("FieldDataType.Decimal")
                                    If tempVal = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                        tempVal = "{0:n}"
                                    End If
                                    Singlevalue = String.Format(tempVal, Mfd.GetValue(O))
                                Case Act.Framework.Database.FieldDataType.Number
                                    Dim tempVal As String = Preferences.GetValue("FieldDataType.Number")
                                    If tempVal = String.Empty Then
                                        Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                        tempVal = "{0:n0}"
                                    End If
                                    Singlevalue = String.Format(tempVal, Mfd.GetValue(O))
                                Case Act.Framework.Database.FieldDataType.YesNo
                                    Try
                                        Dim tempVal As String = Preferences.GetValue("FieldDataType.YesNo")
                                        If tempVal = String.Empty Then
                                            Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                            tempVal = "TRUE:FALSE"
                                        End If
                                        If Mfd.GetValue(O) = True Then
                                            Singlevalue = tempVal.Substring(0, tempVal.IndexOf(":"))
                                        Else
                                            Singlevalue = tempVal.Substring(tempVal.IndexOf(":") + 1)
                                        End If
                                    Catch exYN As Exception
                                        Singlevalue = Mfd.GetValue(O).ToString()
                                    End Try
                                Case Else
                                    Try 'Fixes an issue where people trying to output Good:OK:bad data types had this error 
                                        Singlevalue = Mfd.GetValue(O).ToString()
                                    Catch exDT As Exception
                                        Singlevalue = Mfd.GetValue(O)
                                    End Try
                            End Select
                        Else
                            Singlevalue = EmptyReturnString
                        End If
                    Catch exc As Exception
                        Singlevalue = exc.Message
                    End Try
                    If Not Count = 0 Then
                        ' Rows are counted from the row that holds the merge field. The
                        ' second opportunity (Count = 1) goes to the row below it and the
                        ' third to the row after. Cells are addressed by absolute
                        ' row, so inserted rows need not be filled in order. A missing row
                        ' raises an error that no Catch here handles, and it leaves the
                        ' function.
                        oWord.Selection.Tables(1).Cell(RowIndex + Count, TableIndex).Range.Text = Singlevalue
                    End If

                    ' Count goes up after the write, so it equals the number of opportunities
                    ' already handled and is the row offset for the next one.
                    Count += 1
                Next
            End If
            ' Covers both an empty formatted value and a Nothing left by the direct assignments
            ' above.
            If ReturnString = String.Empty Then ReturnString = EmptyReturnString
            Return ReturnString
        Catch Ex As Exception
            ' Throw Ex passes the exception to the caller with its stack trace restarted at this
            ' line.
            Throw Ex
        End Try
    End Function
#End Region
#End Region

#End Region

#End Region

End Class
