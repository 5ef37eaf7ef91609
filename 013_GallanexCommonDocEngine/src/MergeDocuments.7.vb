' Fills an opportunity's product line items into a Word table through late-bound Word automation.
' The one function loads the current opportunity's products, sorted by the field named in the
' "Product.SortOrderField" preference when one matches. It formats the requested property of the
' first product as its return value. It then finds the placeholder text in the document and writes
' each later product's value into the rows below the placeholder, inserting rows when the caller
' asks. Format strings are read from the Preferences dataset, and a default is written back
' whenever a format preference is empty.
#Region "Namespaces"
Imports Gallanex.Common.Classes
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPdfViewer
Imports DevExpress.XtraPdfViewer.Native
Imports Gallanex.Common.UI
Imports Act.Framework.Parties
Imports Act.Framework.Configuration
Imports Act.Shared.Enumerations
#End Region


Partial Public Class MergeDocuments

#Region "Word Processing"


  ''' <summary>
  ''' Returns the first product's formatted value for PropertyName, or an empty string when the
  ''' opportunity has no products. As a side effect it fills the same table column for the second
  ''' and later products. oWord must be a Word application object, used late bound. When FindValue
  ''' is not empty it replaces the default search text "OPP_LI:" + PropertyName.
  ''' </summary>
  Private Function MergeWordVariableOpportunityLineItemsObjectMutable(ByVal oWord As Object, ByVal PropertyName As String, ByRef AutoExpandWordTable As Boolean, ByVal FindValue As String, ByVal Preferences As PreferencesDataSet) As Object
    Try
      Dim oEmpty As Object() = New Object(0) {Nothing}
      Dim ReturnObject As Object = Nothing
      ' The product manager's mutable field descriptors are read so that the sort field can be
      ' matched against a preference by display name.
      Dim MutableFields() As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = DirectCast(HostFramework.Products.OpportunityProductManager, Act.Framework.CustomEntities.CustomEntityManager(Of Act.Framework.Opportunities.OpportunityProduct)).GetMutableEntityFieldDescriptors
      Dim fieldSortOrder As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing

      ' The loop stops at the first descriptor whose display name equals the
      ' "Product.SortOrderField" preference, skipping descriptors with no display name. If none
      ' match, GetProducts is called with no sort criteria.
      For Each mutableDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In MutableFields
        If mutableDescriptor.DisplayName IsNot Nothing Then
          If mutableDescriptor.DisplayName = Preferences.GetValue("Product.SortOrderField") Then
            fieldSortOrder = mutableDescriptor
            Exit For
          End If
        End If
      Next

      If fieldSortOrder IsNot Nothing Then
        Dim sortCriteria(0) As Act.Shared.Collections.SortCriteria
        Dim sortByProductPosition As New Act.Shared.Collections.SortCriteria(fieldSortOrder, System.ComponentModel.ListSortDirection.Ascending)
        ' sortCriteria ends up as a one-element array that sorts ascending on the chosen field.
        sortCriteria = {New Act.Shared.Collections.SortCriteria(fieldSortOrder, System.ComponentModel.ListSortDirection.Ascending)}
        ReturnObject = CurrentOpportunity.GetProducts(sortCriteria)
        If System.Reflection.Assembly.GetEntryAssembly.GetName().Version < New Version(12, 0, 0, 0) Then
          ReturnObject.sort(sortCriteria)
        End If
      Else
        ReturnObject = CurrentOpportunity.GetProducts(Nothing)
      End If

      Dim ReturnValue As Object = Nothing

      ' With no products the result is an empty string, yet the placeholder search below still
      ' runs, and the row loop then does nothing.
      If ReturnObject.Count = 0 Then
        ReturnValue = String.Empty
      Else
        ' Only the first product decides the return value. The second and later products are
        ' handled by the table loop after the search.
        Dim product As Act.Framework.Opportunities.OpportunityProduct = DirectCast(ReturnObject(0), Act.Framework.Opportunities.OpportunityProduct)

        ' Names are compared upper-cased, so "cost", "Cost" and "PRODUCT_SERVICE.UNITCOST" all
        ' reach the cost branch.
        Select Case PropertyName.ToUpper
          Case "ItemNumber".ToUpper
            ReturnValue = product.ItemNumber
          Case "Name".ToUpper
            ReturnValue = product.Name
          Case "Position".ToUpper
            ' The first product's position is the literal "1". In the loop, later rows get iRow +
            ' 1.
            ReturnValue = "1"
          ' Each numeric branch first builds a default-formatted string and then reformats with
          ' the preference. An empty preference is replaced by the default and saved back into
          ' Preferences. If formatting throws, the raw number is returned instead of a string.
          Case "Cost".ToUpper, "PRODUCT_SERVICE.UNITCOST"
            ReturnValue = product.Cost.ToString("c")
            Try
              Dim strFormatString As String = Preferences.GetValue("Cost.FormatString")
              If strFormatString = String.Empty Then
                Preferences.SetValue("Cost.FormatString", "c")
                strFormatString = "c"
              End If
              ReturnValue = product.Cost.ToString(strFormatString)
            Catch ex As Exception
              ReturnValue = product.Cost
            End Try
          ' With format "p" the stored discount is divided by 100 before percent formatting, so a
          ' stored 15 becomes 0.15 and prints as about 15%. With "P" there is no division, so 15
          ' prints as about 1,500%. Any other format keeps the initial undivided ToString("p")
          ' text.
          Case "Discount".ToUpper, "PRODUCT_SERVICE.UNITDISCOUNT"
            ReturnValue = product.Discount.ToString("p")
            Try
              Dim strFormatString As String = Preferences.GetValue("Discount.FormatString")
              If strFormatString = String.Empty Then
                Preferences.SetValue("Discount.FormatString", "p")
                strFormatString = "p"
              End If
              If strFormatString = "p" Then
                ReturnValue = (product.Discount / 100).ToString("p")
              ElseIf strFormatString = "P" Then
                ReturnValue = product.Discount.ToString(strFormatString)
              End If
            Catch ex As Exception
              ReturnValue = product.Discount.ToString
            End Try
          Case "AdjPrice".ToUpper, "PRODUCT_SERVICE.DISCOUNTPRICE"
            ReturnValue = product.DiscountPrice.ToString("c")
            Try
              Dim strFormatString As String = Preferences.GetValue("AdjPrice.FormatString")
              If strFormatString = String.Empty Then
                Preferences.SetValue("AdjPrice.FormatString", "c")
                strFormatString = "c"
              End If
              ReturnValue = product.DiscountPrice.ToString(strFormatString)
            Catch ex As Exception
              ReturnValue = product.DiscountPrice
            End Try
          Case "Price".ToUpper, "PRODUCT_SERVICE.UNITPRICE"
            ReturnValue = product.Price.ToString("c")
            Try
              Dim strFormatString As String = Preferences.GetValue("Price.FormatString")
              If strFormatString = String.Empty Then
                Preferences.SetValue("Price.FormatString", "c")
                strFormatString = "c"
              End If
              ReturnValue = product.Price.ToString(strFormatString)
            Catch ex As Exception
              ReturnValue = product.Price
            End Try
          ' The default N2 gives two decimals with group separators; for example, 1234.5 becomes
          ' 1,234.50 in an English culture.
          Case "Quantity".ToUpper, "PRODUCT_SERVICE.QUANTITY"
            ReturnValue = product.Quantity.ToString("N2")
            Try
              Dim strFormatString As String = Preferences.GetValue("Quantity.FormatString")
              If strFormatString = String.Empty Then
                Preferences.SetValue("Quantity.FormatString", "N2")
                strFormatString = "N2"
              End If
              ReturnValue = product.Quantity.ToString(strFormatString)
            Catch ex As Exception
              ReturnValue = product.Quantity
            End Try
          Case "Total".ToUpper, "PRODUCT_SERVICE.EXTENDEDAMT"
            ReturnValue = product.Total.ToString("c")
            Try
              Dim strFormatString As String = Preferences.GetValue("Total.FormatString")
              If strFormatString = String.Empty Then
                Preferences.SetValue("Total.FormatString", "c")
                strFormatString = "c"
              End If
              ReturnValue = product.Total.ToString(strFormatString)
            Catch ex As Exception
              ReturnValue = product.Total
            End Try
          ' Any other name is treated as a product field. It is looked up first by the whole
          ' upper-cased name, then by the text after the first dot in its original casing, so
          ' "PRODUCT.MyField" can match the column "MyField". With no dot, IndexOf gives -1 and
          ' the second lookup uses the whole name again.
          Case Else
            Try
              Dim field As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.ToUpper)
              If field Is Nothing Then
                field = Gallanex.Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.Substring(PropertyName.IndexOf(".") + 1))
              End If

              If field IsNot Nothing Then
                Select Case field.ACTFieldType
                  ' Date, full-date and year fields use the short date pattern, time fields use
                  ' short time, integers use n0 (grouping, no decimals) and currency uses c.
                  ' String.Format turns a null value into an empty string.
                  Case Act.Framework.Database.FieldDataType.ActDate, Act.Framework.Database.FieldDataType.FullDate, Act.Framework.Database.FieldDataType.Year
                    ReturnValue = String.Format("{0:d}", field.GetValue(product))
                  Case Act.Framework.Database.FieldDataType.Time
                    ReturnValue = String.Format("{0:t}", field.GetValue(product))
                  Case Act.Framework.Database.FieldDataType.Integer
                    ReturnValue = String.Format("{0:n0}", field.GetValue(product))
                  Case Act.Framework.Database.FieldDataType.Currency
                    ReturnValue = String.Format("{0:c}", field.GetValue(product))
                  Case Act.Framework.Database.FieldDataType.Rtf
                    ' Rich-text fields are converted to plain text. If the result still starts
                    ' with an RTF header it is converted a second time. Results that start with a
                    ' span, doctype, p or a tag are passed through the HTML-to-text converter. The
                    ' checks look at the converted value, not the stored one.
                    ReturnValue = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(CType(field.GetValue(product), String), New System.Windows.Forms.RichTextBox)
                    If ReturnValue.ToUpper.StartsWith("{\RTF1") Then
                      ReturnValue = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(ReturnValue, New System.Windows.Forms.RichTextBox)
                    ElseIf ReturnValue.ToUpper.StartsWith("<SPAN ") Then
                      ReturnValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(ReturnValue)
                    ElseIf ReturnValue.ToUpper.StartsWith("<!DOCTYPE ") Then
                      ReturnValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(ReturnValue)
                    ElseIf ReturnValue.ToUpper.StartsWith("<P ") Then
                      ReturnValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(ReturnValue)
                    ElseIf ReturnValue.ToUpper.StartsWith("<A ") Then
                      ReturnValue = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(ReturnValue)
                    End If
                  ' An image is returned as the object itself, not as text, so that later code can
                  ' tell it apart by type and paste it.
                  Case Act.Framework.Database.FieldDataType.Image
                    If field.GetValue(product) IsNot Nothing Then
                      ReturnValue = field.GetValue(product)
                    Else
                      ReturnValue = Nothing
                    End If
                  Case Else
                    If field.GetValue(product) IsNot Nothing Then
                      ReturnValue = field.GetValue(product).ToString
                    Else
                      ReturnValue = String.Empty
                    End If
                End Select
              Else
                ' A name that matches no field yields EmptyReturnString. Any exception during
                ' lookup or formatting makes the exception message the merged text.
                ReturnValue = EmptyReturnString
              End If
            Catch ex As Exception
              ReturnValue = ex.Message
            End Try
        End Select
      End If


      ' The placeholder is searched from the current selection on every call, so the selection's
      ' position before the call affects which occurrence is found.
      If FindValue = String.Empty Then
        oWord.Selection.Find.Text = String.Concat("OPP_LI:", PropertyName)
      Else
        oWord.Selection.Find.Text = FindValue
      End If

      oWord.Selection.Find.MatchCase = False
      oWord.Selection.Find.Forward = True
      ' With formatting ignored and every match option off, the search is a plain case-insensitive
      ' substring match that wraps to the start of the document.
      oWord.Selection.Find.Wrap = 1 'Word.WdFindWrap.wdFindContinue
      oWord.Selection.Find.Format = False
      oWord.Selection.Find.MatchCase = False
      oWord.Selection.Find.MatchWholeWord = False
      oWord.Selection.Find.MatchWildcards = False
      oWord.Selection.Find.MatchSoundsLike = False
      oWord.Selection.Find.MatchAllWordForms = False

      Dim oCheck As Object = Nothing
      ' The table is only touched when the placeholder is found. A miss leaves the document
      ' unchanged and still returns the first product's value.
      If oWord.Selection.Find.Execute = True Then 'Test If Find is successful 

        ' The found placeholder's column and row numbers within its table anchor every later cell
        ' address. The placeholder must lie inside a table, because Tables(1) of the selection is
        ' used below.
        Dim oCursorLocation As Integer = oWord.Selection.Information(16) 'Word.WdInformation.wdStartOfRangeColumnNumber
        Dim oFieldRow As Integer = oWord.Selection.Information(13) 'Word.WdInformation.wdStartOfRangeRowNumber

        Dim iRow As Integer = 0
        ' iRow counts products from zero and doubles as the row offset from the placeholder row.
        For Each oRecord As Act.Framework.Opportunities.OpportunityProduct In ReturnObject
          ' When expanding, one row is inserted below the selection for each product after the
          ' first. After the last product's row is inserted, the ByRef flag is cleared. For
          ' example, with three products two rows are added and the flag turns False at iRow 2.
          ' With one product, no row is added and the flag stays True.
          If AutoExpandWordTable Then
            If iRow <> 0 Then
              oWord.Selection.InsertRowsBelow() 'Adding a new row in word doc
              If iRow = ReturnObject.count - 1 Then AutoExpandWordTable = False
            End If
          End If

          ' This Select repeats the formatting rules used for the first product. A change to one
          ' copy must be made in the other, or the first row and later rows will differ.
          Select Case PropertyName.ToUpper
            Case "ItemNumber".ToUpper
              oCheck = oRecord.ItemNumber
            Case "Name".ToUpper
              oCheck = oRecord.Name
            Case "Position".ToUpper
              ' The position is the 1-based index of the product in the sorted list.
              oCheck = (iRow + 1).ToString
            Case "Cost".ToUpper, "PRODUCT_SERVICE.UNITCOST"
              oCheck = oRecord.Cost.ToString("c")
              Try
                Dim strFormatString As String = Preferences.GetValue("Cost.FormatString")
                If strFormatString = String.Empty Then
                  Preferences.SetValue("Cost.FormatString", "c")
                  strFormatString = "c"
                End If
                oCheck = oRecord.Cost.ToString(strFormatString)
              Catch ex As Exception
                oCheck = oRecord.Cost
              End Try
            Case "Discount".ToUpper, "PRODUCT_SERVICE.UNITDISCOUNT"
              oCheck = oRecord.Discount.ToString("p")
              Try
                Dim strFormatString As String = Preferences.GetValue("Discount.FormatString")
                If strFormatString = String.Empty Then
                  Preferences.SetValue("Discount.FormatString", "p")
                  strFormatString = "p"
                End If
                If strFormatString = "p" Then
                  oCheck = (oRecord.Discount / 100).ToString("p")
                ElseIf strFormatString = "P" Then
                  oCheck = oRecord.Discount.ToString(strFormatString)
                End If
              Catch ex As Exception
                oCheck = oRecord.Discount
              End Try
            Case "AdjPrice".ToUpper, "PRODUCT_SERVICE.DISCOUNTPRICE"
              oCheck = oRecord.DiscountPrice.ToString("c")
              Try
                Dim strFormatString As String = Preferences.GetValue("AdjPrice.FormatString")
                If strFormatString = String.Empty Then
                  Preferences.SetValue("AdjPrice.FormatString", "c")
                  strFormatString = "c"
                End If
                oCheck = oRecord.DiscountPrice.ToString(strFormatString)
              Catch ex As Exception
                oCheck = oRecord.DiscountPrice
              End Try
            Case "Price".ToUpper, "PRODUCT_SERVICE.UNITPRICE"
              oCheck = oRecord.Price.ToString("c")
              Try
                Dim strFormatString As String = Preferences.GetValue("Price.FormatString")
                If strFormatString = String.Empty Then
                  Preferences.SetValue("Price.FormatString", "c")
                  strFormatString = "c"
                End If
                oCheck = oRecord.Price.ToString(strFormatString)
              Catch ex As Exception
                oCheck = oRecord.Price
              End Try
            Case "Quantity".ToUpper, "PRODUCT_SERVICE.QUANTITY"
              oCheck = oRecord.Quantity.ToString("N2")
              Try
                Dim strFormatString As String = Preferences.GetValue("Quantity.FormatString")
                If strFormatString = String.Empty Then
                  Preferences.SetValue("Quantity.FormatString", "N2")
                  strFormatString = "N2"
                End If
                oCheck = oRecord.Quantity.ToString(strFormatString)
              Catch ex As Exception
                oCheck = oRecord.Quantity
              End Try
            Case "Total".ToUpper, "PRODUCT_SERVICE.EXTENDEDAMT"
              oCheck = oRecord.Total.ToString("c")
              Try
                Dim strFormatString As String = Preferences.GetValue("Total.FormatString")
                If strFormatString = String.Empty Then
                  Preferences.SetValue("Total.FormatString", "c")
                  strFormatString = "c"
                End If
                oCheck = oRecord.Total.ToString(strFormatString)
              Catch ex As Exception
                oCheck = oRecord.Total
              End Try
            Case Else
              Try
                Dim field As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.ToUpper)
                If field Is Nothing Then
                  field = Gallanex.Common.Classes.Opportunities.GetProductFieldDescriptorByColumnName(HostFramework, PropertyName.Substring(PropertyName.IndexOf(".") + 1))
                End If

                If field IsNot Nothing Then
                  Select Case field.ACTFieldType
                    Case Act.Framework.Database.FieldDataType.ActDate, Act.Framework.Database.FieldDataType.FullDate, Act.Framework.Database.FieldDataType.Year
                      oCheck = String.Format("{0:d}", field.GetValue(oRecord))
                    Case Act.Framework.Database.FieldDataType.Time
                      oCheck = String.Format("{0:t}", field.GetValue(oRecord))
                    Case Act.Framework.Database.FieldDataType.Integer
                      oCheck = String.Format("{0:n0}", field.GetValue(oRecord))
                    Case Act.Framework.Database.FieldDataType.Currency
                      oCheck = String.Format("{0:c}", field.GetValue(oRecord))
                    Case Act.Framework.Database.FieldDataType.Rtf
                      ' Each conversion here gets its own RichTextBox, disposed as soon as the
                      ' call returns.
                      Using rtfBox As New System.Windows.Forms.RichTextBox
                        oCheck = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(CType(field.GetValue(oRecord), String), rtfBox)
                      End Using
                      If oCheck.ToUpper.StartsWith("{\RTF1") Then
                        Using rtfBox As New System.Windows.Forms.RichTextBox
                          oCheck = Gallanex.Common.Classes.RTF.ConvertRTFtoTXT(oCheck, rtfBox)
                        End Using
                      ElseIf oCheck.ToUpper.StartsWith("<SPAN ") Then
                        oCheck = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(oCheck)
                      ElseIf oCheck.ToUpper.StartsWith("<!DOCTYPE ") Then
                        oCheck = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(oCheck)
                      ElseIf oCheck.ToUpper.StartsWith("<P ") Then
                        oCheck = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(oCheck)
                      ElseIf oCheck.ToUpper.StartsWith("<A ") Then
                        oCheck = Gallanex.Common.Classes.RTF.ConvertHtmlToPlainText(oCheck)
                      End If
                    Case Act.Framework.Database.FieldDataType.Image
                      If field.GetValue(oRecord) IsNot Nothing Then
                        oCheck = field.GetValue(oRecord)
                      Else
                        oCheck = Nothing
                      End If
                    Case Else
                      If field.GetValue(oRecord) IsNot Nothing Then
                        oCheck = field.GetValue(oRecord).ToString
                      Else
                        oCheck = String.Empty

                      End If
                  End Select
                Else
                  oCheck = EmptyReturnString
                End If
              Catch ex As Exception
                oCheck = ex.Message
              End Try
          End Select

          Dim blnAddRow As Boolean = True
          ' A null value, such as an image field with no picture, becomes EmptyReturnString before
          ' its type is examined.
          If oCheck Is Nothing Then oCheck = EmptyReturnString
          ' The first item's text is not written into the table, because the returned value
          ' replaces the placeholder itself. Only an image for the first item is pasted here.
          ' Later items are written iRow rows below the placeholder's row. Example: with the
          ' placeholder in row 2, the third item (iRow 2) goes to row 4.
          If iRow <> 0 Then
            ' Bitmaps are placed by selecting the target cell, putting the image on the system
            ' clipboard and pasting, so the clipboard's previous content is replaced. Any other
            ' value is assigned as the cell's text.
            Select Case oCheck.GetType.FullName
              Case "System.Drawing.Bitmap"
                oWord.Selection.Tables(1).Cell(oFieldRow + iRow, oCursorLocation).Range.Select()
                System.Windows.Forms.Clipboard.SetImage(oCheck)
                oWord.Selection.Paste()
              Case Else '"System.String"
                oWord.Selection.Tables(1).Cell(oFieldRow + iRow, oCursorLocation).Range.Text = oCheck
            End Select
          Else
            ' For the first product only an image is pasted, into the placeholder's own cell.
            Select Case oCheck.GetType.FullName
              Case "System.Drawing.Bitmap"
                oWord.Selection.Tables(1).Cell(oFieldRow + iRow, oCursorLocation).Range.Select()
                System.Windows.Forms.Clipboard.SetImage(oCheck)
                oWord.Selection.Paste()
              Case Else '"System.String"
            End Select
          End If

          ' The offset advances even when nothing was written, so each product keeps its own row.
          iRow += 1
        Next
      End If

      ' An empty image field leaves ReturnValue null, so a null result is replaced by
      ' EmptyReturnString before returning.
      If ReturnValue Is Nothing Then
        ReturnValue = EmptyReturnString
      End If

      Return ReturnValue
    Catch ex As Exception
      ' Failures outside the inner handlers, such as a Word call failing or the placeholder lying
      ' outside a table, are passed on to the caller.
      Throw ex
    End Try
  End Function

#End Region

End Class
