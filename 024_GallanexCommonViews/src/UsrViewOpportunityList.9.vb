' Adapts the column layout of Janus GridEX grids to the fields the host framework reports for
' products and contacts, plus a few fixed extra columns. The two descriptor methods walk the field
' descriptors in order, look for an existing grid column whose DataMember equals the descriptor's
' display name, set its editor, mask and format from the field's data type, and append a hidden
' column, offered in the field chooser, for each descriptor that no column matched. The other two
' methods append fixed columns whose Tag is "FLD_CUSTOM" or "WEB_SERVICE". The descriptor methods
' share the class-level oProgressBar field and do nothing while HostFramework is Nothing.
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Act.UI

Imports Gallanex.Common.Toolkit

Imports Gallanex.Common.Data

Imports Gallanex.Common.Utilities

Imports Act.Framework.Database

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

#Region " GetColumnFromDatabase "

    ''' <summary>
    ''' Syncs the columns of a child table with the product field descriptors. Matched columns are
    ''' rebound to the descriptor's Name and get its TableName as Tag, so the Tag records which
    ''' table each column reads from.
    ''' </summary>
    Friend Sub GetColumnChildFromDatabase(ByVal mGridChildTable As Janus.Windows.GridEX.GridEXTable)
        ' With no host framework there are no descriptors to read, so the grid is left exactly as
        ' it was.
        If HostFramework Is Nothing Then Exit Sub
        Try
            ' The bar's maximum is fixed at 100 here and is not tied to the number of product
            ' descriptors.
            oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
            oProgressBar.Text = "Syncing Opportunities with Products"
            oProgressBar.Owner = HostApplication
            oProgressBar.ProgressBar1.Maximum = 100
            oProgressBar.ProgressBar1.Value = 0
            oProgressBar.Visible = True
            oProgressBar.Show()
            oProgressBar.Refresh()

            ' Each descriptor is handled on its own. It either configures the first matching
            ' column or adds one new hidden column, so the table never loses a column here.
            For Each Cfd As ProductFieldDescriptor In HostFramework.Products.GetSuperProductFieldDescriptors()

                oProgressBar.ProgressBar1.PerformStep()
frm_column:
                Dim intfind As Integer = 0
                Dim c As Janus.Windows.GridEX.GridEXColumn

                For Each c In mGridChildTable.Columns
                    ' Matching uses the descriptor's DisplayName, yet matched columns are rebound
                    ' to Cfd.Name below. A later call finds such a column again only where Name
                    ' and DisplayName are the same string.
                    If Cfd.DisplayName = c.DataMember Then
                        intfind = 1
                        ' Only the descriptor's field type decides the editor. Format strings are
                        ' filled in only when the column has none, so formats already set on the
                        ' column are kept.
                        Select Case Cfd.ACTFieldType
                            Case FieldDataType.TypeBoolean, FieldDataType.TypeCrossReference, FieldDataType.TypeEmail, _
                                FieldDataType.TypeString, FieldDataType.TypeUniqueID, FieldDataType.TypeUrl
                                c.EditType = Janus.Windows.GridEX.EditType.TextBox
                                ' Rebinding to the internal Name means the bound data source must
                                ' expose the field under that name, not under the caption text.
                                c.DataMember = Cfd.Name
                                c.Tag = Cfd.TableName

                            Case FieldDataType.TypeBase64, FieldDataType.TypeBinary
                                c.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                                c.DataMember = Cfd.Name
                                c.Tag = Cfd.TableName
                            Case FieldDataType.TypeDate, FieldDataType.TypeDateTime, FieldDataType.TypeTime
                                ' Date, date-time and time fields all use the calendar combo. An
                                ' empty format becomes "d", so a time-only field also shows as a
                                ' short date unless the column already carries a format.
                                c.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
                                c.FormatMode = Janus.Windows.GridEX.FormatMode.UseIfAttached
                                If c.FormatString.ToString = String.Empty Then _
                                     c.FormatString = "d"
                                c.DataMember = Cfd.Name
                                c.Tag = Cfd.TableName

                            Case FieldDataType.TypeComment
                                c.EditType = Janus.Windows.GridEX.EditType.TextBox
                                c.DataMember = Cfd.Name
                                c.Tag = Cfd.TableName
                            Case FieldDataType.TypeCurrency
                                ' For a currency column with an empty FormatString, the text is
                                ' right-aligned and both cells and totals get "c". If the column
                                ' already has a format, only the editor and mask change and its
                                ' alignment stays as it was.
                                c.EditType = Janus.Windows.GridEX.EditType.TextBox
                                c.InputMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
                                If c.FormatString.ToString = String.Empty Then
                                    c.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                                    c.FormatString = "c"
                                    c.TotalFormatString = "c"
                                End If
                                c.DataMember = Cfd.Name
                                c.Tag = Cfd.TableName

                            Case FieldDataType.TypeWholeNumber
                                ' The numeric mask restricts input, and "d" is only applied when
                                ' no format exists, in the same way as the currency case.
                                c.EditType = Janus.Windows.GridEX.EditType.TextBox
                                c.InputMask = Janus.Windows.GridEX.NumericEditFormatMask.Numeric
                                If c.FormatString.ToString = String.Empty Then
                                    c.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                                    c.FormatString = "d"
                                    c.TotalFormatString = "d"
                                End If
                                c.DataMember = Cfd.Name
                                c.Tag = Cfd.TableName

                            Case FieldDataType.TypeDecimal
                                ' Decimals get right alignment but no input mask or format, so the
                                ' column's existing or default formatting applies.
                                c.EditType = Janus.Windows.GridEX.EditType.TextBox
                                c.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                                c.DataMember = Cfd.Name
                                c.Tag = Cfd.TableName

                            Case FieldDataType.TypeMemo
                                c.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                c.EditType = Janus.Windows.GridEX.EditType.TextBox
                                c.DataMember = Cfd.Name
                                c.Tag = Cfd.TableName

                            ' Array and bit-array fields count as found, so no column is added.
                            ' The matched column, though, keeps its display-name DataMember and
                            ' receives no Tag.
                            Case FieldDataType.TypeArray

                            Case FieldDataType.TypeBitArray

                        End Select
                        ' Only the first column bound to this display name is configured. Any
                        ' later column with the same DataMember is left alone.
                        Exit For
                    End If
                Next
                ' Added columns start hidden, so users see them only after choosing them in the
                ' field chooser. The filter row gives them no editor.
                If intfind = 0 Then
                    ''If not found in current columns defined in GRID,,they will be added
                    Dim g As New Janus.Windows.GridEX.GridEXColumn
                    g.Caption = Cfd.DisplayName
                    g.FilterEditType = Janus.Windows.GridEX.FilterEditType.NoEdit
                    ' A descriptor with an empty display name still gets a readable header from
                    ' its internal Name.
                    If g.Caption = String.Empty Then g.Caption = Cfd.Name
                    g.DataMember = Cfd.Name
                    ' Key uses the display name while DataMember uses Name. Lookups by key and
                    ' data binding therefore use different strings for the same field.
                    g.Key = Cfd.DisplayName
                    g.Tag = Cfd.TableName
                    g.ShowInFieldChooser = True
                    g.Visible = False

                    mGridChildTable.Columns.Add(g)
                End If
            Next

            Dim intvisible As Integer = 0
            Dim c1 As Janus.Windows.GridEX.GridEXColumn

            For Each c1 In mGridChildTable.Columns
                If c1.Visible Then
                    intvisible = 1
                    Exit For
                End If
            Next


            oProgressBar.Close()

        Catch ex As Exception
            ' Columns already changed or added before the failure stay in the table. The progress
            ' bar is closed so it does not stay on screen.
            LogError.Write(ex, "GetColumnChildFromDatabase")
            If oProgressBar IsNot Nothing Then oProgressBar.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Does the same sync for the root table against the contact field descriptors. Columns keep
    ''' display names as their DataMember, and new columns are tagged with a fixed table name
    ''' instead of one taken from the descriptor.
    ''' </summary>
    Friend Sub GetColumnFromDatabase(ByVal mGrid As Janus.Windows.GridEX.GridEX)
        If HostFramework Is Nothing Then Exit Sub
        Try

            oProgressBar = New Gallanex.Common.Utilities.frmProgressBar

            oProgressBar.Text = "Syncing Activities with Contacts"
            oProgressBar.Owner = HostApplication

            ' Here the bar's maximum follows the contact descriptor count, unlike the fixed 100
            ' used for products.
            oProgressBar.ProgressBar1.Maximum = HostFramework.Contacts.GetContactFieldDescriptors.Length
            oProgressBar.ProgressBar1.Value = 0

            oProgressBar.Visible = True
            oProgressBar.Show()
            oProgressBar.Refresh()

            For Each Cfd As ContactFieldDescriptor In HostFramework.Contacts.GetContactFieldDescriptors


                oProgressBar.ProgressBar1.PerformStep()
frm_column:
                Dim intfind As Integer = 0
                ' Declared as Object, so DataMember, EditType and the other members below are
                ' resolved by late binding at run time. A column lacking one of them raises an
                ' error that the catch below logs.
                Dim xC As Object

                For Each xC In mGrid.RootTable.Columns
                    If Cfd.DisplayName = xC.DataMember Then
                        intfind = 1
                        Select Case Cfd.ACTFieldType
                            Case FieldDataType.TypeBoolean, FieldDataType.TypeCrossReference, FieldDataType.TypeEmail, _
                                FieldDataType.TypeString, FieldDataType.TypeUniqueID, FieldDataType.TypeUrl
                                xC.EditType = Janus.Windows.GridEX.EditType.TextBox
                                ' Contacts stay bound by display name. Reassigning DataMember to
                                ' the value it was just matched on leaves the binding unchanged,
                                ' so a repeat call finds the same column again.
                                xC.DataMember = Cfd.DisplayName

                            Case FieldDataType.TypeBase64, FieldDataType.TypeBinary
                                xC.ColumnType = Janus.Windows.GridEX.ColumnType.Image
                                xC.DataMember = Cfd.DisplayName

                            Case FieldDataType.TypeDate, FieldDataType.TypeDateTime, FieldDataType.TypeTime
                                xC.EditType = Janus.Windows.GridEX.EditType.CalendarCombo
                                xC.FormatMode = Janus.Windows.GridEX.FormatMode.UseIfAttached
                                If xC.FormatString.ToString = String.Empty Then _
                                     xC.FormatString = "d"

                                xC.DataMember = Cfd.DisplayName

                            Case FieldDataType.TypeComment
                                xC.EditType = Janus.Windows.GridEX.EditType.TextBox
                                xC.DataMember = Cfd.DisplayName

                            Case FieldDataType.TypeCurrency
                                xC.EditType = Janus.Windows.GridEX.EditType.TextBox
                                xC.InputMask = Janus.Windows.GridEX.NumericEditFormatMask.Currency
                                If xC.FormatString.ToString = String.Empty Then
                                    xC.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                                    xC.FormatString = "c"
                                    xC.TotalFormatString = "c"
                                End If
                                xC.DataMember = Cfd.DisplayName

                            Case FieldDataType.TypeWholeNumber
                                xC.EditType = Janus.Windows.GridEX.EditType.TextBox
                                xC.InputMask = Janus.Windows.GridEX.NumericEditFormatMask.Numeric
                                If xC.FormatString.ToString = String.Empty Then
                                    xC.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                                    xC.FormatString = "d"
                                    xC.TotalFormatString = "d"
                                End If
                                xC.DataMember = Cfd.DisplayName

                            Case FieldDataType.TypeDecimal
                                xC.EditType = Janus.Windows.GridEX.EditType.TextBox
                                xC.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
                                xC.DataMember = Cfd.DisplayName

                            Case FieldDataType.TypeMemo
                                xC.ColumnType = Janus.Windows.GridEX.ColumnType.Text
                                xC.EditType = Janus.Windows.GridEX.EditType.TextBox
                                xC.DataMember = Cfd.DisplayName

                            Case FieldDataType.TypeArray

                            Case FieldDataType.TypeBitArray

                        End Select
                        Exit For
                    End If
                Next
                If intfind = 0 Then
                    ''If not found in current columns defined in GRID,,they will be added
                    Dim g As New Janus.Windows.GridEX.GridEXColumn
                    ' Unlike the product version, there is no fallback to Name, so an empty
                    ' display name gives an empty caption.
                    g.Caption = Cfd.DisplayName
                    g.DataMember = Cfd.DisplayName

                    g.Key = Cfd.DisplayName
                    ' Every added contact column gets the same fixed Tag, since contact
                    ' descriptors are not asked for a table name here.
                    g.Tag = "TBL_CONTACT"
                    g.ShowInFieldChooser = True
                    g.Visible = False

                    mGrid.RootTable.Columns.Add(g)

                End If

            Next

            Dim intvisible As Integer = 0
            Dim c1 As Object
            For Each c1 In mGrid.RootTable.Columns
                If c1.Visible Then
                    intvisible = 1
                    Exit For
                End If
            Next

            oProgressBar.Close()

        Catch ex As Exception
            ' A failure leaves any columns already adjusted in place and closes the progress bar.
            LogError.Write(ex, "GetGridExColumnFromFieldDescriptors")
            If oProgressBar IsNot Nothing Then oProgressBar.Close()
        End Try

    End Sub

#End Region

#Region "Column for CustomFields"
    ''' <summary>
    ''' Adds six fixed related-record columns (Groups, Companies, Opportunities, Activities,
    ''' Histories, Notes) only when the root table has none bound to that name. Calling it again
    ''' adds nothing.
    ''' </summary>
    Private Sub GetColumnForCustomFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)

        Try
            Dim intGroups As Boolean = False
            Dim intCompanies As Boolean = False
            Dim intOpportunities As Boolean = False
            Dim intActivities As Boolean = False
            Dim intHistories As Boolean = False
            Dim intNotes As Boolean = False

            Dim xC As Janus.Windows.GridEX.GridEXColumn

            ' One pass over the columns records which names exist. The ToUpper comparison makes,
            ' for example, "notes" count as present for "Notes".
            For Each xC In mGrid.RootTable.Columns

                ' A column whose DataMember is Nothing makes ToUpper throw. The catch then logs
                ' the error before any of the six columns has been added.
                If xC.DataMember.ToUpper = "Groups".ToUpper Then intGroups = True
                If xC.DataMember.ToUpper = "Companies".ToUpper Then intCompanies = True
                If xC.DataMember.ToUpper = "Opportunities".ToUpper Then intOpportunities = True
                If xC.DataMember.ToUpper = "Activities".ToUpper Then intActivities = True
                If xC.DataMember.ToUpper = "Histories".ToUpper Then intHistories = True
                If xC.DataMember.ToUpper = "Notes".ToUpper Then intNotes = True

            Next

            If intGroups = False Then
                ''current Grid doesnot has column "Groups" will be added
                Dim coGroups As New Janus.Windows.GridEX.GridEXColumn

                coGroups.Caption = "Groups"
                coGroups.DataMember = "Groups"

                coGroups.Key = "Groups"
                ' The Tag "FLD_CUSTOM" marks these as columns not taken from a field descriptor,
                ' unlike the table-name tags set above.
                coGroups.Tag = "FLD_CUSTOM"
                coGroups.ShowInFieldChooser = True
                coGroups.Visible = False

                mGrid.RootTable.Columns.Add(coGroups)

            End If
            If intCompanies = False Then
                ''current Grid doesnot has column "Companies" will be added
                Dim coCompanies As New Janus.Windows.GridEX.GridEXColumn

                coCompanies.Caption = "Companies"
                coCompanies.DataMember = "Companies"

                coCompanies.Key = "Companies"
                coCompanies.Tag = "FLD_CUSTOM"
                coCompanies.ShowInFieldChooser = True
                coCompanies.Visible = False

                mGrid.RootTable.Columns.Add(coCompanies)

            End If
            If intOpportunities = False Then
                ''current Grid doesnot has column "Opportunities" will be added
                Dim coOpportunities As New Janus.Windows.GridEX.GridEXColumn

                coOpportunities.Caption = "Opportunities"
                coOpportunities.DataMember = "Opportunities"

                coOpportunities.Key = "Opportunities"
                coOpportunities.Tag = "FLD_CUSTOM"
                coOpportunities.ShowInFieldChooser = True
                ' Only this column allows up to five lines of text per cell. The others keep the
                ' grid's default.
                coOpportunities.MaxLines = 5
                coOpportunities.Visible = False

                mGrid.RootTable.Columns.Add(coOpportunities)

            End If
            If intActivities = False Then
                ''current Grid does not have column "Activities is added
                Dim coActivities As New Janus.Windows.GridEX.GridEXColumn

                coActivities.Caption = "Activities"
                coActivities.DataMember = "Activities"

                coActivities.Key = "Activities"
                coActivities.Tag = "FLD_CUSTOM"
                coActivities.ShowInFieldChooser = True
                coActivities.Visible = False

                mGrid.RootTable.Columns.Add(coActivities)
            End If

            If intHistories = False Then
                ''current Grid does not have column "History is added
                Dim coHistories As New Janus.Windows.GridEX.GridEXColumn

                coHistories.Caption = "Histories"
                coHistories.DataMember = "Histories"

                coHistories.Key = "Histories"
                coHistories.Tag = "FLD_CUSTOM"
                coHistories.ShowInFieldChooser = True
                coHistories.Visible = False

                mGrid.RootTable.Columns.Add(coHistories)
            End If

            If intNotes = False Then
                ''current Grid does not have column "Notes" will be added
                Dim coNotes As New Janus.Windows.GridEX.GridEXColumn

                coNotes.Caption = "Notes"
                coNotes.DataMember = "Notes"

                coNotes.Key = "Notes"
                coNotes.Tag = "FLD_CUSTOM"
                coNotes.ShowInFieldChooser = True
                coNotes.Visible = False

                mGrid.RootTable.Columns.Add(coNotes)
            End If

        Catch ex As Exception
            LogError.Write(ex, "GetColumnForCustomFields")
        End Try
    End Sub
#End Region


#Region "Column for WEB_SERVICE"
    ''' <summary>
    ''' Appends one hidden LocalTime column tagged "WEB_SERVICE".
    ''' </summary>
    Private Sub GetColumnForIHSFields(ByVal mGrid As Janus.Windows.GridEX.GridEX)

        Try
            ' There is no existence check here, unlike the custom-fields method, so each call adds
            ' another LocalTime column.
            Dim coLocalTime As New Janus.Windows.GridEX.GridEXColumn

            coLocalTime.Caption = "LocalTime"
            coLocalTime.DataMember = "LocalTime"
            coLocalTime.Key = "LocalTime"
            coLocalTime.Tag = "WEB_SERVICE"
            coLocalTime.ShowInFieldChooser = True
            ' Like the other added columns, it starts hidden and can be shown from the field
            ' chooser.
            coLocalTime.Visible = False
            mGrid.RootTable.Columns.Add(coLocalTime)



        Catch ex As Exception
            ' Errors are only logged, and the grid keeps whatever columns it had.
            LogError.Write(ex, "GetColumnForIHSFields")
        End Try
    End Sub
#End Region

End Class
