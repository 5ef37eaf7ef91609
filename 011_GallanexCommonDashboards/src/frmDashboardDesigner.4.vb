' Holds the designer form's handlers for loading layouts, setting options and editing the chart,
' pivot and gauge that the dashboard shows. EntityDashboardMode decides which of ChartControl1,
' PivotGridControl1 or GuageControl1 each handler acts on, and the Combined style does nothing in
' any of these switches. Chart handlers edit only the first series and the first title, and
' several of them end by calling RefreshChartUI so the preview shows the change. Exceptions are
' caught in each handler and written to LogError, so the form stays open and the user sees only
' the messages shown here.
Imports System.Runtime.InteropServices
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGauges
Imports DevExpress.Utils.Drawing
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ActUIHelpers
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Reporting.Data
Imports Gallanex.Common.Utilities.Objects


Partial Public Class frmDashboardDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Declarations"


#End Region

#Region "Toolbar Event Handlers"

    ''' <summary>
    ''' Loads a template file into the component that EntityDashboardMode selects. A chart template
    ''' is also saved at once as the chart's working configuration file and the dashboard is
    ''' refreshed. For pivot and gauge layouts, a failed restore reloads the stored configuration
    ''' file and refreshes the dashboard, then shows the error.
    ''' </summary>
    Private Sub uiBtnLayoutLoad_Click(sender As Object, e As EventArgs) Handles uiBtnLayoutLoad.Click

        Try

            Select Case EntityDashboardMode

                Case GallanexEnumorators.ComponentStyle.Chart

                    ' The chart filter lists only .cht files, while the pivot and gauge dialogs
                    ' also offer All Files.
                    Dim OpenFileDialog As New OpenFileDialog()
                    Dim FileExtension As String = "cht"
                    OpenFileDialog.Filter = "Gallanex Chart Template (*." & FileExtension & ")|*." & FileExtension
                    OpenFileDialog.InitialDirectory = PreferencesDashboard.PreferenceFolderSharedChartLayouts
                    OpenFileDialog.Title = "Impact Suite"

                    If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then

                        Try
                            ' The save and refresh run only after LoadFromFile succeeds. If the
                            ' load throws, ChartConfigurationFilename is left as it was.
                            ChartControl1.LoadFromFile(OpenFileDialog.FileName)
                            ChartControl1.SaveToFile(PreferencesDashboard.ChartConfigurationFilename)
                            RefreshDashboard(chkDeferUpdate.Checked)
                        Catch ex As Exception
                            MessageBox.Show("Error loading the layout file." & vbCr & vbCr & ex.Message, "Layout", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try

                    End If

                Case GallanexEnumorators.ComponentStyle.Pivot_Grid

                    ' FileSource stays empty until the dialog returns OK. Cancelling leaves the
                    ' whole handler, so the File.Exists check below never sees an empty path.
                    Dim FileSource As String = String.Empty
                    Dim OpenFileDialog As New OpenFileDialog()
                    Dim FileExtension As String = "piv"
                    OpenFileDialog.Filter = "Gallanex Pivot Template (*." & FileExtension & ")|*." & FileExtension & "| All Files (*.*)|*.*"
                    OpenFileDialog.InitialDirectory = PreferencesDashboard.PreferenceFolderSharedPivotLayouts
                    OpenFileDialog.Title = "Impact Suite"

                    If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                        FileSource = OpenFileDialog.FileName
                    Else
                        Exit Sub
                    End If

                    ' A name the user typed that does not exist is skipped silently, with no
                    ' message and no refresh.
                    If System.IO.File.Exists(FileSource) Then

                        Try
                            ' FullLayout restores every layout option stored in the XML file, not
                            ' a subset of them.
                            PivotGridControl1.RestoreLayoutFromXml(FileSource, DevExpress.Utils.OptionsLayoutBase.FullLayout)

                        Catch ex As Exception

                            ' The restore can fail partway through, so the pivot is rebuilt from
                            ' the stored configuration file. It is then refreshed before the user
                            ' is told of the error.
                            PivotGridControl1.RestoreLayoutFromXml(PreferencesDashboard.PivotConfigurationFilename, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                            RefreshDashboard(chkDeferUpdate.Checked)

                            MessageBox.Show("Error loading the layout file." & vbCr & vbCr & ex.Message, "Layout", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Try

                    End If

                Case GallanexEnumorators.ComponentStyle.Guage

                    ' Follows the pivot branch step by step, using the gauge template folder, the
                    ' .gau extension and the gauge configuration file as the fallback.
                    Dim FileSource As String = String.Empty
                    Dim OpenFileDialog As New OpenFileDialog()
                    Dim FileExtension As String = "gau"
                    OpenFileDialog.Filter = "Gallanex Guage Template (*." & FileExtension & ")|*." & FileExtension & "| All Files (*.*)|*.*"
                    OpenFileDialog.InitialDirectory = PreferencesDashboard.PreferenceFolderSharedGuageLayouts
                    OpenFileDialog.Title = "Impact Suite"

                    If OpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                        FileSource = OpenFileDialog.FileName
                    Else
                        Exit Sub
                    End If

                    If System.IO.File.Exists(FileSource) Then

                        Try
                            GuageControl1.RestoreLayoutFromXml(FileSource)

                        Catch ex As Exception

                            ' Falls back to the saved gauge configuration, the same way the pivot
                            ' branch does, so a bad template does not leave a half-loaded gauge.
                            GuageControl1.RestoreLayoutFromXml(PreferencesDashboard.GuageConfigurationFilename)
                            RefreshDashboard(chkDeferUpdate.Checked)

                            MessageBox.Show("Error loading the layout file." & vbCr & vbCr & ex.Message, "Layout", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Try

                    End If

                Case GallanexEnumorators.ComponentStyle.Combined
                    ' //--- Not used

            End Select

        Catch ex As Exception
            ' Catches failures not handled above, such as a fallback restore that also throws.
            ' These are only logged, so the user gets no message.
            LogError.Write(ex, "uiBtnLayoutLoad_Click")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Copies the form's settings into frmDashboardLayoutOptions, shows it modally and, on OK,
    ''' copies the edited values back into the same controls. chkBorderChart is first set from the
    ''' live component, so the dialog starts from the real border state. If the user cancels, the
    ''' other form controls are unchanged, but chkBorderChart keeps that refreshed value.
    ''' </summary>
    Private Sub uiBtbnDashboardOptions_Click(sender As Object, e As EventArgs) Handles uiBtbnDashboardOptions.Click

        Try

            Cursor.Current = Cursors.WaitCursor

            Dim Options As New frmDashboardLayoutOptions(HostFramework, PreferencesDashboard)

            Select Case EntityDashboardMode

                Case GallanexEnumorators.ComponentStyle.Chart

                    ' Reads the border from the component rather than trusting the checkbox, which
                    ' may no longer match after a layout file has been loaded.
                    chkBorderChart.Checked = ChartControl1.BorderOptions.Visible

                Case GallanexEnumorators.ComponentStyle.Pivot_Grid

                    ' Any border style other than NoBorder counts as a border, so Simple, Flat or
                    ' 3D styles all check the box.
                    If PivotGridControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder Then
                        chkBorderChart.Checked = False
                    Else
                        chkBorderChart.Checked = True
                    End If

                Case GallanexEnumorators.ComponentStyle.Guage

                    If GuageControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder Then
                        chkBorderChart.Checked = False
                    Else
                        chkBorderChart.Checked = True
                    End If

                Case GallanexEnumorators.ComponentStyle.Combined
                    ' //--- Not used

            End Select

            Options.Tablename = TableName
            Options.PullTopLevelEntity = chkPullTopLevelEntity.Checked
            Options.UseContact = radContact.Checked
            Options.UseCompany = radCompany.Checked
            Options.UseGroup = radGroup.Checked
            Options.UseOpportunity = radOpportunity.Checked
            ' The three security combos pass their selected SecurityRoles items through. If a
            ' combo has no selection, Nothing is passed to the dialog.
            Options.SecurityEdit = CType(cboSecurityEdit.SelectedItem, SecurityRoles)
            Options.SecurityView = CType(cboSecurityView.SelectedItem, SecurityRoles)
            Options.SecurityDesign = CType(cboSecurityDesign.SelectedItem, SecurityRoles)
            ' The filter bar placement travels as a list position, so the order of the combo's
            ' items must match what the dialog expects. If nothing is selected, -1 is passed.
            Options.FilterBarPlacement = cboFilterBarPlacement.SelectedIndex
            Options.Showheader = chkShowheader.Checked
            Options.ShowFooter = chkShowFooter.Checked
            Options.BorderDashboard = chkBorderDashboard.Checked
            Options.BorderChart = chkBorderChart.Checked

            If Options.ShowDialog = Windows.Forms.DialogResult.OK Then

                chkPullTopLevelEntity.Checked = Options.PullTopLevelEntity
                radContact.Checked = Options.UseContact
                radCompany.Checked = Options.UseCompany
                radGroup.Checked = Options.UseGroup
                radOpportunity.Checked = Options.UseOpportunity
                ' Setting SelectedItem selects the matching entry in each security combo, so the
                ' returned roles must be items already in those lists.
                cboSecurityEdit.SelectedItem = Options.SecurityEdit
                cboSecurityView.SelectedItem = Options.SecurityView
                cboSecurityDesign.SelectedItem = Options.SecurityDesign
                cboFilterBarPlacement.SelectedIndex = Options.FilterBarPlacement
                chkShowheader.Checked = Options.Showheader
                chkShowFooter.Checked = Options.ShowFooter
                chkBorderDashboard.Checked = Options.BorderDashboard
                chkBorderChart.Checked = Options.BorderChart

                ' The border is applied only to the component of the current mode. A pivot or
                ' gauge with a border is set to Simple, so any other style it had is replaced by
                ' Simple after OK.
                Select Case EntityDashboardMode

                    Case GallanexEnumorators.ComponentStyle.Chart

                        ChartControl1.BorderOptions.Visible = chkBorderChart.Checked

                    Case GallanexEnumorators.ComponentStyle.Pivot_Grid

                        If chkBorderChart.Checked = True Then
                            PivotGridControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
                        Else
                            PivotGridControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                        End If

                    Case GallanexEnumorators.ComponentStyle.Guage

                        If chkBorderChart.Checked = True Then
                            GuageControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
                        Else
                            GuageControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
                        End If

                    Case GallanexEnumorators.ComponentStyle.Combined
                        ' //--- Not used

                End Select

            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtbnDashboardOptions_Click")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' The confirmation defaults to No (Button2), so pressing Enter does nothing. Yes makes GridEX
    ''' rebuild its columns from its data source, which drops the current criteria layout.
    ''' </summary>
    Private Sub uiBtnClearCirteria_Click(sender As Object, e As EventArgs) Handles uiBtnClearCirteria.Click

        Try

            If MessageBox.Show("This will remove the current filter criteria and retrieve all new fields from the database." & vbCr & vbCr & "Do you want to continue?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                GridEX.RetrieveStructure()
            End If

        Catch ex As Exception
            LogError.Write(ex, "uiBtnClearCirteria_Click")
        Finally

        End Try

    End Sub

#End Region

#Region "Chart"

    ''' <summary>
    ''' Updates the legend text and visibility of the first series only. With no series, nothing
    ''' changes, and the text box's enabled state is not updated either.
    ''' </summary>
    Private Sub chkShowInLegend_CheckedChanged(sender As Object, e As EventArgs)

        Try

            If ChartControl1.Series.Count > 0 Then
                ChartControl1.Series(0).LegendText = txtLegendText.Text
                ChartControl1.Series(0).ShowInLegend = chkShowInLegend.Checked
                ' The legend text box is editable only while the legend is shown.
                txtLegendText.Enabled = chkShowInLegend.Checked
            End If

        Catch ex As Exception
            LogError.Write(ex, "chkShowInLegend_CheckedChanged")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Creates a title when the chart has none, so the check below finds one. The first title then
    ''' takes the text box's text and the checkbox's visibility.
    ''' </summary>
    Private Sub chkShowTitle_CheckedChanged(sender As Object, e As EventArgs)

        Try

            If ChartControl1.Titles.Count = 0 Then
                ChartControl1.Titles.Add(New ChartTitle())
            End If

            If ChartControl1.Titles.Count > 0 Then
                ChartControl1.Titles.Item(0).Text = txtTitleText.Text
                ChartControl1.Titles.Item(0).Visible = chkShowTitle.Checked
                txtTitleText.Enabled = chkShowTitle.Checked
            End If

        Catch ex As Exception
            LogError.Write(ex, "chkShowTitle_CheckedChanged")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the first title's text in step as the user types. A title is created if none exists,
    ''' even before Show Title has been used.
    ''' </summary>
    Private Sub txtTitleText_TextChanged(sender As Object, e As EventArgs) Handles txtTitleText.TextChanged

        Try

            If ChartControl1.Titles.Count = 0 Then
                ChartControl1.Titles.Add(New ChartTitle())
            End If

            If ChartControl1.Titles.Count > 0 Then
                ChartControl1.Titles.Item(0).Text = txtTitleText.Text
            End If

        Catch ex As Exception
            LogError.Write(ex, "txtTitleText_TextChanged")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' With no series yet, typed legend text is not stored on the chart. It is applied later by
    ''' chkShowInLegend_CheckedChanged, which copies txtLegendText into the first series.
    ''' </summary>
    Private Sub txtLegendText_TextChanged(sender As Object, e As EventArgs) Handles txtLegendText.TextChanged

        Try

            If ChartControl1.Series.Count > 0 Then
                ChartControl1.Series(0).LegendText = txtLegendText.Text
            End If

        Catch ex As Exception
            LogError.Write(ex, "txtLegendText_TextChanged")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Changing the argument field only re-renders. RefreshChartUI is expected to read the combo's
    ''' new selection itself.
    ''' </summary>
    Private Sub cboArgument_SelectedIndexChanged(sender As Object, e As EventArgs)
        RefreshChartUI()
    End Sub

    Private Sub cboAppearanceName_SelectedIndexChanged(sender As Object, e As EventArgs)

        Try

            ' If no appearance is selected, ToString on Nothing throws. The error is logged and
            ' the chart keeps its current appearance.
            ChartControl1.AppearanceName = cboAppearanceName.SelectedItem.ToString()

        Catch ex As Exception
            LogError.Write(ex, "cboAppearanceName_SelectedIndexChanged")
        Finally

        End Try

    End Sub

#End Region

#Region "Pivot"

    Private Sub cboPivotSkin_SelectedIndexChanged(sender As Object, e As EventArgs)

        Try

            ' UseDefaultLookAndFeel must be False first, or the control ignores SkinName and keeps
            ' the application-wide skin.
            PivotGridControl1.LookAndFeel.UseDefaultLookAndFeel = False
            PivotGridControl1.LookAndFeel.SkinName = cboPivotSkin.SelectedItem.ToString()

        Catch ex As Exception
            LogError.Write(ex, "cboPivotSkin_SelectedIndexChanged")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Draws the column and row header cells of the pivot itself: a 3D border with the cell's own
    ''' background and caption inside it. The "Caramel" skin is skipped entirely and keeps the
    ''' grid's normal drawing. Cells in other areas leave e.Handled False, so the grid draws them as
    ''' usual.
    ''' </summary>
    Private Sub PivotGridControl1_CustomDrawFieldValue(sender As Object, e As PivotCustomDrawFieldValueEventArgs) Handles PivotGridControl1.CustomDrawFieldValue

        If PivotGridControl1.LookAndFeel.SkinName = "Caramel" Then
            Exit Sub
        End If

        ' Takes the background color from the appearance the grid supplies, so the custom fill
        ' still follows the active skin and any appearance settings.
        Dim CellColor As Color = e.Appearance.BackColor

        If ((e.Area = PivotArea.ColumnArea) Or (e.Area = PivotArea.RowArea)) Then

            ' //--- Draw a border around the cell
            Dim rect As Rectangle = e.Bounds

            ' The border is drawn over the full bounds before the fill. The fill rectangle is then
            ' shrunk so it does not paint over the border.
            ControlPaint.DrawBorder3D(e.Graphics, e.Bounds)

            ' //--- Draw the background
            Dim CellBrush As Brush = e.GraphicsCache.GetSolidBrush(CellColor)

            ' Shrinks the rectangle by one pixel on each side. For example, bounds of 100x20 at
            ' (0,0) become 98x18 at (1,1), which leaves the border's edge pixels showing.
            rect.Inflate(-1, -1)
            e.Graphics.FillRectangle(CellBrush, rect)

            ' //--- Draw the text
            e.Appearance.DrawString(e.GraphicsCache, CType(e.Info, HeaderObjectInfoArgs).Caption, CType(e.Info, HeaderObjectInfoArgs).CaptionRect)

            ' //--- Notify the grid that drawing is complete
            e.Handled = True

        End If

    End Sub

#End Region

#Region "Generic"

    ''' <summary>
    ''' Chart type and X-axis settings are applied only by RefreshChartUI. Each of these combos does
    ''' nothing else.
    ''' </summary>
    Private Sub cboChartType_SelectedIndexChanged(sender As Object, e As EventArgs)
        RefreshChartUI()
    End Sub

    Private Sub cboXAxisScaleMode_SelectedIndexChanged(sender As Object, e As EventArgs)
        RefreshChartUI()
    End Sub

    Private Sub cboXAxisMeasureUnit_SelectedIndexChanged(sender As Object, e As EventArgs)
        RefreshChartUI()
    End Sub

    Private Sub cboXAxisGridUnit_SelectedIndexChanged(sender As Object, e As EventArgs)
        RefreshChartUI()
    End Sub

    ''' <summary>
    ''' When "COUNT" is chosen (case-insensitive), the value field is disabled and cleared, and the
    ''' summary function is not set here. Any other choice selects the first value field and builds
    ''' an upper-cased summary such as "Sum" with field "Amount" giving "SUM([AMOUNT])".
    ''' RefreshChartUI runs after the Try even if that step failed.
    ''' </summary>
    Private Sub cboValue_SelectedIndexChanged(sender As Object, e As EventArgs)

        Try

            If cboValue.SelectedItem.ToString().ToUpper = "COUNT" Then
                cboValueField.Enabled = False
                cboValueField.SelectedItem = ""
            Else
                cboValueField.Enabled = True
                ' Index 0 assumes the value field list is not empty. If it is empty, the error is
                ' logged and the summary function is left unchanged.
                cboValueField.SelectedIndex = 0
                ChartControl1.Series(0).SummaryFunction = CStr(cboValue.SelectedItem.ToString & "([" & CType(cboValueField.SelectedItem, Classes.Objects.ObjectNamed).DisplayName & "])").ToUpper
            End If

        Catch ex As Exception
            LogError.Write(ex, "cboValue_SelectedIndexChanged")
        Finally

        End Try

        RefreshChartUI()

    End Sub

    ''' <summary>
    ''' Binds the chart to DataSource only when it has a column named after the selected field's
    ''' DisplayName. Otherwise the chart is unbound, so a field missing from the data empties the
    ''' chart rather than failing. The summary function is then rebuilt in the same "FUNC([NAME])"
    ''' form that cboValue_SelectedIndexChanged uses.
    ''' </summary>
    Private Sub cboValueField_SelectedIndexChanged(sender As Object, e As EventArgs)

        Try

            If DataSource.Columns(CType(cboValueField.SelectedItem, Classes.Objects.ObjectNamed).DisplayName) IsNot Nothing Then
                ChartControl1.DataSource = DataSource
            Else
                ChartControl1.DataSource = Nothing
            End If

            ChartControl1.Series(0).SummaryFunction = CStr(cboValue.SelectedItem.ToString & "([" & CType(cboValueField.SelectedItem, Classes.Objects.ObjectNamed).DisplayName & "])").ToUpper

        Catch ex As Exception
            LogError.Write(ex, "cboValueField_SelectedIndexChanged")
        Finally

        End Try

        RefreshChartUI()

    End Sub

    ''' <summary>
    ''' Chooses the number format of the first series' labels from the type of the selected value
    ''' field. The type is looked up by the form's table name. Contact, company, group and
    ''' opportunity each use their own descriptor lookup. Activity, products, history and note keep
    ''' the default type. Any other table name is treated as a custom sub-entity.
    ''' </summary>
    Private Sub SetLabelFormatting()

        ' Runs only when a value field is selected. -1 means none is, and the labels are left as
        ' they are.
        If cboValueField.SelectedIndex > -1 Then

            ' This local variable shadows the form's TableName, which is why the form member is
            ' read as Me.TableName.
            Dim TableName As String
            Dim FieldName As String = CType(cboValueField.SelectedItem, Classes.Objects.ObjectNamed).Name
            ' Character matches none of the format cases below. A field whose type cannot be
            ' resolved therefore leaves the label format untouched.
            Dim FieldType As FieldDataType = FieldDataType.Character

            Try

                TableName = Me.TableName.ToUpper()

                Select Case TableName

                    Case "ACTIVITY"
                        ' Nothing to do
                    Case "CONTACT"
                        ' The field name is upper-cased before each lookup, so lookups match by
                        ' name in any case.
                        Dim Fieldx As ContactFieldDescriptor = Classes.Contacts.GetContactFieldDescriptorByANY(FieldName.ToUpper, HostFramework)
                        If Fieldx Is Nothing = False Then
                            FieldType = Fieldx.ACTFieldType
                        End If
                    Case "COMPANY"
                        Dim Fieldx As CompanyFieldDescriptor = Classes.Companies.GetCompanyFieldDescriptorByANY(FieldName.ToUpper, HostFramework)
                        If Fieldx Is Nothing = False Then
                            FieldType = Fieldx.ACTFieldType
                        End If
                    Case "GROUP"
                        Dim Fieldx As GroupFieldDescriptor = Classes.Groups.GetGroupFieldDescriptorByANY(FieldName.ToUpper, HostFramework)
                        If Fieldx Is Nothing = False Then
                            FieldType = Fieldx.ACTFieldType
                        End If
                    Case "PRODUCTS"
                    Case "HISTORY"
                    Case "NOTE"
                    Case "OPPORTUNITY"
                        Dim Fieldx As MutableEntityFieldDescriptor = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName.ToUpper)
                        If Fieldx Is Nothing = False Then
                            FieldType = Fieldx.ACTFieldType
                        End If
                    Case Else

                        Dim SubEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                        ' Any table name not listed above is looked up as a custom sub-entity. If
                        ' no manager is found, the type stays Character.
                        SubEntityManager = Classes.CustomSubEntity.GetEntityManager(HostFramework, Me.TableName.ToUpper())
                        If SubEntityManager Is Nothing = False Then

                            ' //--- We now have the custom SubEntity.  Now translate the Field name to the appropriate description
                            Dim Fieldx As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(FieldName.ToUpper(), SubEntityManager)
                            If Fieldx Is Nothing = False Then
                                FieldType = Fieldx.ACTFieldType
                            End If

                        End If

                End Select

                ' Currency uses a currency format with 0 decimals, and Number uses the general
                ' format with 0 decimals. Decimal switches to the number format but keeps whatever
                ' precision the series already had. Other types change nothing.
                Select Case FieldType
                    Case FieldDataType.Currency
                        ChartControl1.Series(0).PointOptions.ValueNumericOptions.Format = NumericFormat.Currency
                        ChartControl1.Series(0).PointOptions.ValueNumericOptions.Precision = 0
                    Case FieldDataType.Number
                        ChartControl1.Series(0).PointOptions.ValueNumericOptions.Format = NumericFormat.General
                        ChartControl1.Series(0).PointOptions.ValueNumericOptions.Precision = 0
                    Case FieldDataType.Decimal
                        ChartControl1.Series(0).PointOptions.ValueNumericOptions.Format = NumericFormat.Number
                End Select

            Catch ex As Exception
                LogError.Write(ex, "SetLabelFormatting")
            Finally

            End Try

        End If

    End Sub

#End Region

#Region "Entity"

    ''' <summary>
    ''' As the pivot field list grid loads each record row, the row is checked if the pivot already
    ''' holds a field whose FieldName equals the row's ObjectNamed Value, ignoring case. For
    ''' example, "Company" matches "COMPANY". Group or header rows are not touched.
    ''' </summary>
    Private Sub GridEX1PivotFields_LoadingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles GridEX1PivotFields.LoadingRow

        Try

            If e.Row.RowType = Janus.Windows.GridEX.RowType.Record Then

                Dim FieldFound As Boolean = False
                Dim FieldDesigner As PivotGridField

                For Each FieldDesigner In PivotGridControl1.Fields

                    ' The comparison upper-cases both sides, so names differing only in case count
                    ' as the same field. The loop stops at the first match.
                    If FieldDesigner.FieldName.ToUpper() = CType(e.Row.DataRow, Utilities.Objects.ObjectNamed).Value.ToString().ToUpper Then
                        FieldFound = True
                        Exit For
                    End If

                Next

                ' Setting IsChecked here reflects the pivot's current fields and overwrites
                ' whatever check state the row had.
                e.Row.IsChecked = FieldFound

            End If

        Catch ex As Exception
            ' If this fails, for example because a row's Value is Nothing, the error is only
            ' logged and that row is left unchecked.
            LogError.Write(ex, "GridEX1PivotFields_LoadingRow")
        End Try

    End Sub

#End Region

End Class
