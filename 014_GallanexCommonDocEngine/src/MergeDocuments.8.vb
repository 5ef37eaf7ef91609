' Fills a Word table with the line items of a custom child list. The merge function takes the list
' name from the prefix of a property name, then loads and sorts that list's records. It formats
' the first record's field as its return value and writes each later record's value into the cells
' below the matching merge field. It reads and replaces the shared members EntityListChild and
' EntityListChildManager, so the list it loads stays in them for later code. Per-type display
' patterns come from preferences, and a blank pattern has its default stored back on first use.
Imports Act.Framework.Database
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Classes
Imports System
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports Gallanex.Common.Utilities

Imports Outlook = Microsoft.Office.Interop.Outlook


Partial Public Class MergeDocuments

    ''' <summary>
    ''' Several names share a number (0, 1 and 7 each appear twice). Converting a number back to a
    ''' name therefore cannot tell those pairs apart, and they compare equal.
    ''' </summary>
    Public Enum WordFileFormat
        wdFormatDocument = 0
        wdFormatDocument97 = 0 ' Microsoft Word format.
        wdFormatDocumentDefault = 16 'Microsoft Word XML document format.
        wdFormatDOSText = 4 ' MS-DOS text format.
        wdFormatDOSTextLineBreaks = 5 '' Microsoft Windows text format with line breaks preserved.
        wdFormatEncodedText = 7 '' Encoded text format.
        wdFormatFilteredHTML = 10 ''Filtered HTML format.
        wdFormatFlatXML = 19 ''Open XML file format saved as a single XML file.
        wdFormatFlatXMLMacroEnabled = 20 '' Open XML macro-enabled file format saved as a single XML file.
        wdFormatFlatXMLTemplate = 21 ''Open XML template file format saved as a single XML file.
        wdFormatFlatXMLTemplateMacroEnabled = 22 '' Open XML macro-enabled template file format saved as a single XML file.
        wdFormatHTML = 8 ''  HTML format.
        wdFormatPDF = 17 '' PDF format.
        wdFormatRTF = 6 ''  RTF format.
        wdFormatTemplate = 1 ''  Word template format.
        wdFormatTemplate97 = 1 ''  Word 97 document format.
        wdFormatText = 2 ''  Microsoft Windows text format.
        wdFormatTextLineBreaks = 3 ''  Microsoft Windows text format with line breaks.
        wdFormatUnicodeText = 7 ''  Unicode text format.
        wdFormatWebArchive = 9 ''  Web archive format.
        wdFormatXML = 11 ''  Extensible Markup Language (XML) format.
        wdFormatXMLDocument = 12 ''  XML document format.
        wdFormatXMLDocumentMacroEnabled = 13 ''  Open XML document format with macros enabled.
        wdFormatXMLTemplate = 14 ''  Open XML template format and Word 2000 Word template format.
        wdFormatXMLTemplateMacroEnabled = 15 ''  Open XML macro-enabled template format with macros enabled.
        wdFormatXPS = 18 ''  XPS Document format.
    End Enum

#Region "Document Manager GridEx Document"

    'Stores the ActFramework Object.

#End Region

#Region "Merge Document Methods"

    ''' <summary>
    ''' Returns the formatted value of PropertyName for the first child record and writes the rest
    ''' of the list into the table column under the matching field. oWord is late-bound, so its
    ''' members are resolved at run time. CurrentFieldValue is the result text of the field being
    ''' merged and is searched first. An empty list or a missing field still yields a return value,
    ''' which becomes EmptyReturnString when blank.
    ''' </summary>
    Private Function MergeWordVariableChildLineItems(ByVal oWord As Object, ByVal PropertyName As String, ByVal AutoExpandWordTable As Boolean, ByVal CurrentFieldValue As String) As String
        Try
            Dim Ret(0) As Object : Ret(0) = Nothing
            Dim ChildListName As String = String.Empty

            ' The list name is the text before the first dot, with "CUST_" removed. For example,
            ' "CUST_LineItems.Price" gives "LineItems". A name without a dot leaves the list name
            ' empty.
            If PropertyName.IndexOf(".") <> -1 Then
                ChildListName = PropertyName.Substring(0, PropertyName.IndexOf(".")).Replace("CUST_", "")
            End If

            ' When the managed entity itself is the requested list, the records already held in
            ' EntityListChild are used as they are. EntityListChildManager is not reassigned here,
            ' so the descriptor lookup below uses whatever manager it already holds.
            If EntityManager.ManagedEntity.Name.ToUpper = ChildListName.ToUpper Then
                If EntityListChild Is Nothing Then
                    Return String.Empty
                End If
            Else

                ' Replaces the shared manager with the one for the named child list, so every step
                ' below works against this list.
                EntityListChildManager = CustomSubEntity.GetEntityManager(HostFramework, ChildListName)
                If EntityListChildManager Is Nothing Then
                    ' The message only informs and execution carries on. The list is reloaded only
                    ' when a manager exists, so without one EntityListChild is cleared and nothing
                    ' is merged.
                    MessageBox.Show("EntityListChildManager Is Nothing =" & ChildListName.ToString)
                    EntityListChild = Nothing
                End If
                ' Records are ordered ascending by their "Print Order" field, or by "Edit Date"
                ' when the list has no "Print Order" field.
                Dim sortCriteria(0) As Act.Shared.Collections.SortCriteria
                Dim fdSortByField As CustomEntityFieldDescriptor = Nothing

                fdSortByField = CustomSubEntity.GetFieldDescriptorByANYString("Print Order", EntityListChildManager)
                If fdSortByField Is Nothing Then
                    fdSortByField = CustomSubEntity.GetFieldDescriptorByANYString("Edit Date", EntityListChildManager)
                End If
                sortCriteria = New Act.Shared.Collections.SortCriteria() { _
                                New Act.Shared.Collections.SortCriteria(fdSortByField, System.ComponentModel.ListSortDirection.Ascending)}
                ' The list is reloaded only when a manager was found. Otherwise it stays cleared,
                ' and the method returns at the Nothing check below.
                If Not EntityListChildManager Is Nothing Then
                    EntityListChild = CustomSubEntity.GetChildSubEntityList(HostFramework, EntityListChildManager, Entity.ID, sortCriteria)
                    ' When no records hang off the current entity's ID, the records of
                    ' CurrentContact are used instead, with the same sort.
                    If EntityListChild.Count = 0 Then
                        EntityListChild = EntityListChildManager.GetCustomSubEntities(CurrentContact, sortCriteria)
                    End If
                End If
            End If
            ' This check also covers the managed-entity branch and the branch with no manager, and
            ' it returns String.Empty rather than EmptyReturnString.
            If EntityListChild Is Nothing Then
                Return String.Empty
            End If

            Dim Prop As String = String.Empty
            Dim descriptor As CustomEntities.CustomEntityFieldDescriptor = Nothing

            ' With no records, the blank value is turned into EmptyReturnString at the end. The
            ' descriptor stays Nothing, and the row loop below has nothing to write.
            If EntityListChild.Count = 0 Then
                Prop = ""
            Else
                Try
                    ' The descriptor is looked up by the full property name in the list's manager.
                    ' It is kept after this block and used again for every row in the table loop.
                    descriptor = CustomSubEntity.GetFieldDescriptorByANYString(PropertyName, EntityListChildManager)
                    If Not descriptor Is Nothing Then
                        Select Case descriptor.ACTFieldType
                            ' Large text fields hold rich text, which is converted to plain text
                            ' through a RichTextBox. Any failure yields EmptyReturnString.
                            Case Act.Framework.Database.FieldDataType.CHARACTER_LARGE_OBJECT
                                Try
                                    Prop = Classes.RTF.ConvertRTFtoTXT(descriptor.GetValue(EntityListChild(0)), New System.Windows.Forms.RichTextBox)
                                Catch ex As Exception
                                    Prop = EmptyReturnString
                                End Try
                            Case Act.Framework.Database.FieldDataType.STRING
                                Try
                                    Prop = descriptor.GetValue(EntityListChild(0))
                                Catch ex As Exception
                                    Prop = EmptyReturnString
                                End Try
                            Case Act.Framework.Database.FieldDataType.DATE_ANNUAL
                                ' Each typed case below follows the same rule: read the pattern
                                ' from preferences, and when it is blank, store the default and
                                ' use it. For example, a blank Currency pattern becomes "{0:c}",
                                ' so 12.5 prints in the current culture's currency form.
                                Dim FormatString As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                                If FormatString = String.Empty Then
                                    Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                    FormatString = "{0:d}"
                                End If
                                Prop = String.Format(FormatString, descriptor.GetValue(EntityListChild(0)))
                            Case Act.Framework.Database.FieldDataType.CURRENCY
                                Dim FormatString As String = Preferences.GetValue("FieldDataType.Currency")
                                If FormatString = String.Empty Then
                                    Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                    FormatString = "{0:c}"
                                End If
                                Prop = String.Format(FormatString, descriptor.GetValue(EntityListChild(0)))
                            Case Act.Framework.Database.FieldDataType.DATE
                                Dim FormatString As String = Preferences.GetValue("FieldDataType.Date")
                                If FormatString = String.Empty Then
                                    Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                    FormatString = "{0:d}"
                                End If
                                Prop = String.Format(FormatString, descriptor.GetValue(EntityListChild(0)))
                            ' The DateTime default is "{0:d}", which is the short date only. The
                            ' time part shows only when a preference supplies a pattern that
                            ' includes it.
                            Case Act.Framework.Database.FieldDataType.DATETIME
                                Dim FormatString As String = Preferences.GetValue("FieldDataType.DateTime")
                                If FormatString = String.Empty Then
                                    Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.DateTime", "{0:d}")
                                    FormatString = "{0:d}"
                                End If
                                Prop = String.Format(FormatString, descriptor.GetValue(EntityListChild(0)))
                            Case Act.Framework.Database.FieldDataType.TIME
                                Dim FormatString As String = Preferences.GetValue("FieldDataType.Time")
                                If FormatString = String.Empty Then
                                    Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                    FormatString = "{0:t}"
                                End If
                                Prop = String.Format(FormatString, descriptor.GetValue(EntityListChild(0)))
                            Case Act.Framework.Database.FieldDataType.DECIMAL
                                Dim FormatString As String = Preferences.GetValue("FieldDataType.Decimal")
                                If FormatString = String.Empty Then
                                    Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                    FormatString = "{0:n}"
                                End If
                                Prop = String.Format(FormatString, descriptor.GetValue(EntityListChild(0)))
                            Case Act.Framework.Database.FieldDataType.NUMBER
                                Dim FormatString As String = Preferences.GetValue("FieldDataType.Number")
                                If FormatString = String.Empty Then
                                    Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                    FormatString = "{0:n0}"
                                End If
                                Prop = String.Format(FormatString, descriptor.GetValue(EntityListChild(0)))
                            ' The pattern holds the true text and the false text separated by the
                            ' first colon. For example, "Yes:No" gives "Yes" for True and "No" for
                            ' False. With no colon, the True branch throws and the value's own
                            ' text is used, while the False branch returns the whole pattern.
                            Case Act.Framework.Database.FieldDataType.YES_NO
                                Try
                                    Dim FormatString As String = Preferences.GetValue("FieldDataType.YesNo")
                                    If FormatString = String.Empty Then
                                        Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                        FormatString = "TRUE:FALSE"
                                    End If
                                    If descriptor.GetValue(EntityListChild(0)) = True Then
                                        Prop = FormatString.Substring(0, FormatString.IndexOf(":"))
                                    Else
                                        Prop = FormatString.Substring(FormatString.IndexOf(":") + 1)
                                    End If
                                Catch ex As Exception
                                    Prop = descriptor.GetValue(EntityListChild(0)).ToString
                                End Try
                            ' Other types use the value's ToString. If that throws, the raw value
                            ' is assigned and converted implicitly.
                            Case Else
                                Try
                                    Prop = descriptor.GetValue(EntityListChild(0)).ToString
                                Catch ex As Exception
                                    Prop = descriptor.GetValue(EntityListChild(0))
                                End Try
                        End Select
                    Else
                        ' A property name that matches no field of the list yields
                        ' EmptyReturnString for the first record, and each row in the loop gets
                        ' the same result.
                        Prop = EmptyReturnString
                    End If
                Catch ex As Exception
                    ' An error while reading the first record puts the exception message into the
                    ' merged text instead of stopping the merge.
                    Prop = ex.Message
                End Try


            End If

            ' The field is located in three passes, each stopping at the first match in document
            ' order. The passes match the current field's result text, then "CHILD_LI:" plus the
            ' property name, then the same text in angle brackets. For example,
            ' "<CHILD_LI:CUST_LineItems.Price>". Selecting the field places the selection inside
            ' the table cell that anchors the column.
            Dim FieldFound As Boolean = False
            For Each oField As Word.Field In oWord.ActiveDocument.Fields
                If CurrentFieldValue = oField.Result.Text Then
                    oField.Select()
                    FieldFound = True
                    Exit For
                End If
            Next

            ' The second and third passes run only when the previous pass found nothing.
            If FieldFound = False Then
                For Each oField As Word.Field In oWord.ActiveDocument.Fields
                    If "CHILD_LI:" & PropertyName = oField.Result.Text Then
                        oField.Select()
                        FieldFound = True
                        Exit For
                    End If
                Next
            End If

            If FieldFound = False Then
                For Each oField As Word.Field In oWord.ActiveDocument.Fields
                    If "<CHILD_LI:" & PropertyName & ">" = oField.Result.Text Then
                        oField.Select()
                        FieldFound = True
                        Exit For
                    End If
                Next
            End If
            ' When no field matches, nothing is written to the document, but the first record's
            ' value is still returned.
            If FieldFound = True Then

                ' The column and row of the selected field's cell are read from the selection.
                ' Every later record is written to this column, one row further down per record.
                Dim f1 As Integer = oWord.Selection.Information(CInt(Word.WdInformation.wdStartOfRangeColumnNumber))
                Dim r1 As Integer = oWord.Selection.Information(CInt(Word.WdInformation.wdStartOfRangeRowNumber))

                Dim Count As Integer = 0
                Dim SingleRowString As String = String.Empty

                ' Inside this loop, Entity is the current child record. It shadows the member
                ' Entity that was used above to load the list.
                For Each Entity As CustomSubEntityGallanex In EntityListChild
                    ' With auto-expand on, one row is inserted below the selection for each record
                    ' after the first. This makes room for the cells written at r1 + Count.
                    If AutoExpandWordTable Then
                        If Count <> 0 Then
                            oWord.Selection.InsertRowsBelow(1)
                        End If
                    End If
                    Try


                        ' Each record is formatted with the same descriptor and the same per-type
                        ' preference rules used for the first record above. A row's text can
                        ' therefore differ from the return value only through its own data.
                        If Not descriptor Is Nothing Then
                            Select Case descriptor.ACTFieldType
                                Case Act.Framework.Database.FieldDataType.CHARACTER_LARGE_OBJECT
                                    Try
                                        Using rtb As New System.Windows.Forms.RichTextBox
                                            SingleRowString = Classes.RTF.ConvertRTFtoTXT(descriptor.GetValue(Entity), rtb)
                                        End Using
                                    Catch ex As Exception
                                        SingleRowString = EmptyReturnString
                                    End Try
                                Case Act.Framework.Database.FieldDataType.STRING
                                    Try
                                        SingleRowString = descriptor.GetValue(Entity)
                                    Catch ex As Exception
                                        SingleRowString = EmptyReturnString
                                    End Try
                                Case Act.Framework.Database.FieldDataType.DATE_ANNUAL
                                    Dim FormatString As String = Preferences.GetValue("FieldDataType.AnnualEvent")
                                    If FormatString = String.Empty Then
                                        Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.AnnualEvent", "{0:d}")
                                        FormatString = "{0:d}"
                                    End If
                                    SingleRowString = String.Format(FormatString, descriptor.GetValue(Entity))

                                Case Act.Framework.Database.FieldDataType.CURRENCY
                                    Dim FormatString As String = Preferences.GetValue("FieldDataType.Currency")
                                    If FormatString = String.Empty Then
                                        Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Currency", "{0:c}")
                                        FormatString = "{0:c}"
                                    End If
                                    SingleRowString = String.Format(FormatString, descriptor.GetValue(Entity))
                                Case Act.Framework.Database.FieldDataType.DATE
                                    Dim FormatString As String = Preferences.GetValue("FieldDataType.Date")
                                    If FormatString = String.Empty Then
                                        Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Date", "{0:d}")
                                        FormatString = "{0:d}"
                                    End If
                                    SingleRowString = String.Format(FormatString, descriptor.GetValue(Entity))

                                Case Act.Framework.Database.FieldDataType.DATETIME
                                    Dim FormatString As String = Preferences.GetValue("FieldDataType.DateTime")
                                    If FormatString = String.Empty Then
                                        Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.DateTime", "{0:d}")
                                        FormatString = "{0:d}"
                                    End If
                                    SingleRowString = String.Format(FormatString, descriptor.GetValue(Entity))

                                Case Act.Framework.Database.FieldDataType.TIME
                                    Dim FormatString As String = Preferences.GetValue("FieldDataType.Time")
                                    If FormatString = String.Empty Then
                                        Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Time", "{0:t}")
                                        FormatString = "{0:t}"
                                    End If
                                    SingleRowString = String.Format(FormatString, descriptor.GetValue(Entity))
                                Case Act.Framework.Database.FieldDataType.DECIMAL
                                    Dim FormatString As String = Preferences.GetValue("FieldDataType.Decimal")
                                    If FormatString = String.Empty Then
                                        Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Decimal", "{0:n}")
                                        FormatString = "{0:n}"
                                    End If
                                    SingleRowString = String.Format(FormatString, descriptor.GetValue(Entity))

                                Case Act.Framework.Database.FieldDataType.NUMBER
                                    Dim FormatString As String = Preferences.GetValue("FieldDataType.Number")
                                    If FormatString = String.Empty Then
                                        Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.Number", "{0:n0}")
                                        FormatString = "{0:n0}"
                                    End If
                                    SingleRowString = String.Format(FormatString, descriptor.GetValue(Entity))


                                ' Uses the same colon-split rule as the first record. For example,
                                ' with the default "TRUE:FALSE", a False value writes "FALSE" into
                                ' the cell.
                                Case Act.Framework.Database.FieldDataType.YES_NO
                                    Try
                                        Dim FormatString As String = Preferences.GetValue("FieldDataType.YesNo")
                                        If FormatString = String.Empty Then
                                            Gallanex.Common.DocEngine.Preferences.SetValue("FieldDataType.YesNo", "TRUE:FALSE")
                                            FormatString = "TRUE:FALSE"
                                        End If
                                        If descriptor.GetValue(Entity) = True Then
                                            SingleRowString = FormatString.Substring(0, FormatString.IndexOf(":"))
                                        Else
                                            SingleRowString = FormatString.Substring(FormatString.IndexOf(":") + 1)
                                        End If
                                    Catch ex As Exception
                                        SingleRowString = descriptor.GetValue(Entity).ToString
                                    End Try
                                Case Else
                                    Try
                                        SingleRowString = descriptor.GetValue(Entity).ToString
                                    Catch ex As Exception
                                        SingleRowString = descriptor.GetValue(Entity)
                                    End Try
                            End Select

                        Else
                            ' With no descriptor, every row after the first receives
                            ' EmptyReturnString.
                            SingleRowString = EmptyReturnString
                        End If

                    Catch ex As Exception
                        ' A failure while formatting a row writes the exception message into that
                        ' row's cell, and the remaining rows are still processed.
                        SingleRowString = ex.Message
                    End Try
                    ' Row index r1 + Count counts from the row of the field, e.g. with the field
                    ' in row 2 the second item (Count 1) goes to row 3. This write happens even
                    ' when AutoExpandWordTable is False, so those rows must already exist in the
                    ' first table of the selection.
                    If Count <> 0 Then
                        oWord.Selection.Tables(1).Cell(r1 + Count, f1).Range.Text = SingleRowString
                    End If
                    Count = Count + 1
                Next

            End If

            ' The first record's text is never written by the loop. It reaches the document only
            ' through this return value, and a blank result is replaced by EmptyReturnString.
            If Prop = String.Empty Then
                Prop = EmptyReturnString
            End If

            Return Prop

        Catch ex As Exception
            ' Errors not handled by the inner handlers, such as a failed list load or a failed
            ' cell write, reach the caller through this rethrow.
            Throw ex
        End Try
    End Function

#End Region


End Class
