' Members frmDesignerMobile's files call that only frmDesigner holds (its colour-rule handlers, its
' data-entry lists and fields, its picture, its chart and pivot layout lists, and the handlers of
' those tabs' buttons), joined from frmDesigner's files.
Imports System.Data.SqlClient
Imports Act.Framework
Imports Act.Shared
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx.GridExFunctions
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports System.IO
Imports Microsoft.Win32.TaskScheduler
Imports Gallanex.Common.Classes.WebService
Imports Gallanex.Common.ImportEngine
Imports System.ComponentModel
Imports Act.Framework.Components.ActControls
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
Imports Act.Framework.ComponentModel
Imports Act.Framework.CustomEntities
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups

Partial Class frmDesignerMobile

    Private _GridEx As Janus.Windows.GridEX.GridEX

    ''' <summary>
    ''' Only a column whose type name is Boolean gets the BOOLEAN condition set. Every other type,
    ''' dates and numbers included, gets the STRING set.
    ''' </summary>
    Private Sub cmbFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not cmbFieldsColor.SelectedItem Is Nothing Then

                If CType(cmbFieldsColor.SelectedValue, Janus.Windows.GridEX.GridEXColumn).Type.Name.ToUpper = "BOOLEAN" Then
                    EnableConditions("BOOLEAN")
                Else
                    EnableConditions("STRING")
                End If
            Else
                ' With no field chosen, the condition choice is cleared as well.
                cmbCondition.SelectedItem = Nothing
            End If
            uiBtnSave.Enabled = True
            _isDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbFields_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cmbItemBkgStyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbItemBkgStyle_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub cmbAppearence_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            uiBtnSave.Enabled = True
            _isDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbAppearence_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "txtName_TextChanged")
        End Try
    End Sub

    Private Sub TextColorClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' An unset (empty) ForeColor opens the dialog at white rather than at an empty colour.
            If (CType(_CurrentColorRule, GridEXFormatCondition)).FormatStyle.ForeColor.IsEmpty Then
                cldStyle.Color = Color.White
            Else
                cldStyle.Color = _CurrentColorRule.FormatStyle.ForeColor
            End If

            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.ForeColor = cldStyle.Color
                ' The font preview label also takes the text colour, so it shows font and colour
                ' together.
                lblRowsFontColor.ForeColor = cldStyle.Color
                SetColorToLabel(lblTextColorColor, _CurrentColorRule.FormatStyle.ForeColor)
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "TextColorClick")
        End Try
    End Sub

    Private Sub BackColorClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColor
            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColor = cldStyle.Color
                SetColorToLabel(lblBkgColor1Color, _CurrentColorRule.FormatStyle.BackColor)
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "BackColorClick")
        End Try
    End Sub

    Private Sub BackColor2Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            cldStyle.Color = _CurrentColorRule.FormatStyle.BackColorGradient
            If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                _CurrentColorRule.FormatStyle.BackColorGradient = cldStyle.Color
                SetColorToLabel(lblBkgColor2Color, _CurrentColorRule.FormatStyle.BackColorGradient)
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "BackColor2Click")
        End Try
    End Sub

    Private Sub btnRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The dialog opens on the font of the preview label, not on the rule's stored font.
            FontDialog1.Font = Me.lblRowsFontColor.Font
            FontDialog1.ShowColor = False
            If FontDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                lblRowsFontColor.Font = FontDialog1.Font
                lblRowsFontColor.Font = FontDialog1.Font
                lblRowsFontColor.Text = FontDialog1.Font.Size.ToString + " pt. " + FontDialog1.Font.Name
                _CurrentColorRule.FormatStyle.Font = FontDialog1.Font
                ' This replaces the Font set just above with one built from name and size only.
                ' Bold, italic, strikeout and underline are kept in the TriState flags below.
                _CurrentColorRule.FormatStyle.Font = New System.Drawing.Font(FontDialog1.Font.Name, FontDialog1.Font.Size)
                _CurrentColorRule.FormatStyle.FontSize = FontDialog1.Font.Size
                _CurrentColorRule.FormatStyle.FontBold = CType(IIf(FontDialog1.Font.Bold, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontItalic = CType(IIf(FontDialog1.Font.Italic, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontStrikeout = CType(IIf(FontDialog1.Font.Strikeout, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                _CurrentColorRule.FormatStyle.FontUnderline = CType(IIf(FontDialog1.Font.Underline, Janus.Windows.GridEX.TriState.True, Janus.Windows.GridEX.TriState.False), Janus.Windows.GridEX.TriState)
                IsDirty = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnRowsFont_Click")
        End Try
    End Sub

    Private Sub cmbFieldsSelect_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "cmbFieldsSelect_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub chkColumnsAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' When all columns are checked, the single-field list is disabled, because the rule
            ' does not use it.
            If chkColumnsAllColor.CheckState = CheckState.Unchecked Then
                cmbFieldsSelectColor.Enabled = True
            Else
                cmbFieldsSelectColor.Enabled = False
            End If
            IsDirty = True
        Catch ex As Exception
            LogError.Write(ex, "chkColumnsAll_CheckedChanged")
        End Try
    End Sub

    Private Sub radDateRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetRuleConditionOptions(GallanexEnumorators.ConditionType.DateRange)
        IsDirty = True
    End Sub

    Private Sub radValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetRuleConditionOptions(GallanexEnumorators.ConditionType.Values)
        IsDirty = True
    End Sub

    Private Sub txtDateTo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IsDirty = True
    End Sub

    Private Sub txtValue1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IsDirty = True
    End Sub

    Private Sub TxtValue2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IsDirty = True
    End Sub

    Private Sub lblRowsFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IsDirty = True
    End Sub

    ''' <summary>
    ''' Builds a new schema DataSet on every call and rebinds the grid. It is called again after
    ''' each successful add, edit or remove to refresh the list. Read-only fields and the six list
    ''' and parent/child system fields are never added.
    ''' </summary>
    Private Sub PopulateDataFields()

        Try

            Dim SchemaData As DataSet = Classes.DataSchema.CreateDataSetforSchema

            Select Case EntityName.ToUpper
                Case "CONTACT"

                    DisableNativeEditButtons()

                    For Each thisitem As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                        Dim DisplayName As String
                        DisplayName = thisitem.DisplayName.ToUpper
                        Select Case DisplayName
                            ' Empty Case branches mean skip. Matching is on the uppercased
                            ' DisplayName, not an internal field name, so "colorinlist" is skipped
                            ' too.
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                            Case Else
                                ' Read-only descriptors are skipped, so they never reach the grid.
                                If thisitem.IsReadOnly Then
                                Else
                                    Dim newrow As DataRow = SchemaData.Tables("Schema").NewRow
                                    Classes.DataSchema.PopulateAttributes(HostFramework, thisitem.DisplayName, newrow, thisitem.Attributes, thisitem.ACTFieldType, thisitem)
                                    ' The descriptor object itself is stored in the row.
                                    ' ModifyField and uiBtnRemoveField_Click read it back through
                                    ' GetRow.DataRow.Item("FieldDescriptor") and cast it.
                                    newrow("FieldDescriptor") = thisitem
                                    Dim pl As PickLists.PickList = HostFramework.PickLists.GetPickList(thisitem)
                                    ' The PickList column is set only when the field has a pick
                                    ' list.
                                    If pl IsNot Nothing Then newrow("PickList") = pl.Name
                                    SchemaData.Tables("Schema").Rows.Add(newrow)
                                End If
                        End Select
                    Next

                Case "COMPANY"

                    DisableNativeEditButtons()

                    For Each thisitem As CompanyFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                        Dim DisplayName As String
                        DisplayName = thisitem.DisplayName.ToUpper
                        Select Case DisplayName
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                            Case Else
                                If thisitem.IsReadOnly Then
                                Else
                                    Dim newrow As DataRow = SchemaData.Tables("Schema").NewRow
                                    Classes.DataSchema.PopulateAttributes(HostFramework, thisitem.DisplayName, newrow, thisitem.Attributes, thisitem.ACTFieldType, thisitem)
                                    newrow("FieldDescriptor") = thisitem
                                    Dim pl As PickLists.PickList = HostFramework.PickLists.GetPickList(thisitem)
                                    If pl IsNot Nothing Then newrow("PickList") = pl.Name
                                    SchemaData.Tables("Schema").Rows.Add(newrow)
                                End If
                        End Select
                    Next

                Case "GROUP"

                    DisableNativeEditButtons()

                    For Each thisitem As GroupFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                        Dim DisplayName As String
                        DisplayName = thisitem.DisplayName.ToUpper
                        Select Case DisplayName
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                            Case Else
                                If thisitem.IsReadOnly Then
                                Else
                                    Dim newrow As DataRow = SchemaData.Tables("Schema").NewRow
                                    Classes.DataSchema.PopulateAttributes(HostFramework, thisitem.DisplayName, newrow, thisitem.Attributes, thisitem.ACTFieldType, thisitem)
                                    newrow("FieldDescriptor") = thisitem
                                    Dim pl As PickLists.PickList = HostFramework.PickLists.GetPickList(thisitem)
                                    If pl IsNot Nothing Then newrow("PickList") = pl.Name
                                    SchemaData.Tables("Schema").Rows.Add(newrow)
                                End If
                        End Select
                    Next

                Case "OPPORTUNITY"

                    DisableNativeEditButtons()

                    For Each thisitem As MutableEntities.MutableEntityFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                        Dim DisplayName As String
                        DisplayName = thisitem.DisplayName.ToUpper
                        Select Case DisplayName
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                            Case Else
                                If thisitem.IsReadOnly Then
                                Else
                                    Dim newrow As DataRow = SchemaData.Tables("Schema").NewRow
                                    Classes.DataSchema.PopulateAttributes(HostFramework, thisitem.DisplayName, newrow, thisitem.Attributes, thisitem.ACTFieldType, thisitem)
                                    newrow("FieldDescriptor") = thisitem
                                    Dim pl As PickLists.PickList = HostFramework.PickLists.GetPickList(thisitem)
                                    If pl IsNot Nothing Then newrow("PickList") = pl.Name
                                    SchemaData.Tables("Schema").Rows.Add(newrow)
                                End If
                        End Select
                    Next

                ' ACTIVITY adds no rows, but the empty table is still bound below, so the grid is
                ' cleared.
                Case "ACTIVITY"

                    'Do Nothing for now...

                Case Else

                    ' Custom sub-entities read their descriptors from EntityManager rather than
                    ' HostFramework. DisableNativeEditButtons is not called here, so the add,
                    ' edit, remove and security buttons keep whatever state they already had.
                    For Each thisitem As CustomEntityFieldDescriptor In EntityManager.GetCustomEntityFieldDescriptors
                        Dim DisplayName As String
                        DisplayName = thisitem.DisplayName.ToUpper
                        Select Case DisplayName
                            Case "ColorInList".ToUpper, "PositionInList".ToUpper
                            Case "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                            Case Else
                                If thisitem.IsReadOnly Then
                                Else
                                    Dim newrow As DataRow = SchemaData.Tables("Schema").NewRow
                                    Classes.DataSchema.PopulateAttributes(HostFramework, thisitem.DisplayName, newrow, thisitem.Attributes, thisitem.ACTFieldType, thisitem)
                                    newrow("FieldDescriptor") = thisitem
                                    Dim pl As PickLists.PickList = HostFramework.PickLists.GetPickList(thisitem)
                                    If pl IsNot Nothing Then newrow("PickList") = pl.Name
                                    SchemaData.Tables("Schema").Rows.Add(newrow)
                                End If
                        End Select
                    Next

            End Select

            GridEX_Fields.SetDataBinding(SchemaData.Tables("Schema"), "")

        Catch ex As Exception
            ' Errors are only logged; no message is shown. If the failure comes before
            ' SetDataBinding, the grid keeps its previous rows.
            Utilities.LogError.Write(ex, "PopulateDataFields")

        End Try

    End Sub

    ''' <summary>
    ''' Disables every form and field button. Nothing in this method turns them back on.
    ''' </summary>
    Private Sub DisableNativeEditButtons()

        Try

            'Disable Edit Forms buttons
            uiBtnAddForms.Enabled = False
            uiBtnEditForms.Enabled = False
            uiBtnRemoveForms.Enabled = False
            uiBtnDuplicateForms.Enabled = False
            uiBtnSetDefaultForms.Enabled = False

            'Disable Edit Fields buttons
            uiBtnAddFields.Enabled = False
            uiBtnEditFields.Enabled = False
            uiBtnRemoveFields.Enabled = False
            uiBtnSecurityFields.Enabled = False

        Catch ex As Exception
            Utilities.LogError.Write(ex, "DisableNativeEditButtons")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the layout file list first, then the field list.
    ''' </summary>
    Private Sub InitilizeData()
        Try

            PopulateDataDLYFiles()
            PopulateDataFields()
        Catch ex As Exception
            LogError.Write(ex, "InitilizeData")
        End Try
    End Sub

    ''' <summary>
    ''' Lists every *.dly file in the shared preferences folder. The current default layout for this
    ''' view gets image 2; every other file gets image 1.
    ''' </summary>
    Private Sub PopulateDataDLYFiles()
        Dim CurrentDefault As String
        Dim selectedIndex As Integer
        Dim Info As IO.FileInfo
        Try
            ' The selection is restored by position, not by name. If files are added or removed,
            ' the same index can point to another file.
            selectedIndex = Me.lstBoxDataDLYFiles.SelectedIndex
            Me.lstBoxDataDLYFiles.Items.Clear()
            CurrentDefault = String.Empty
            ' In tab mode the layout name depends on the tab, and unknown tabs use GroupsView.
            ' List mode and PoductionPassManager both use ListView. In any other mode
            ' CurrentDefault stays empty and no file gets the default mark.
            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.TabMode
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.Companies
                            CurrentDefault = Preferences.CurrentDetailsLayoutFileName(EntityName, "CompanyView")
                        Case GallanexEnumorators.EntityTabMode.Contacts
                            CurrentDefault = Preferences.CurrentDetailsLayoutFileName(EntityName, "ContactView")
                        Case GallanexEnumorators.EntityTabMode.Groups
                            CurrentDefault = Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView")
                        Case GallanexEnumorators.EntityTabMode.Opportunities
                            CurrentDefault = Preferences.CurrentDetailsLayoutFileName(EntityName, "OpportunitiesView")
                        Case Else
                            CurrentDefault = Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView")
                    End Select
                Case GallanexEnumorators.EntityViewMode.ListMode
                    CurrentDefault = Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView")
                Case GallanexEnumorators.EntityViewMode.PoductionPassManager
                    CurrentDefault = Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView")
            End Select
            ' If the folder does not exist, GetFiles throws. The catch below logs it and the list
            ' is left empty.
            For Each Info In New IO.DirectoryInfo(PreferencesEntity.PreferenceFolderShared).GetFiles("*.dly")
                ' File names are compared without regard to case.
                If CurrentDefault.ToUpper = Info.Name.ToUpper Then
                    Me.lstBoxDataDLYFiles.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(Info.Name, 2))
                Else
                    Me.lstBoxDataDLYFiles.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(Info.Name, 1))
                End If
            Next
            ' If nothing was selected before, the index is -1. Count > -1 is always true, so -1 is
            ' set again and no item is selected, even when files exist. The first item is chosen
            ' only when the old index is past the end of the new list.
            If lstBoxDataDLYFiles.Items.Count > selectedIndex Then
                Me.lstBoxDataDLYFiles.SelectedIndex = selectedIndex
            ElseIf lstBoxDataDLYFiles.Items.Count > 0 Then
                Me.lstBoxDataDLYFiles.SelectedIndex = 0
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateDataDLYFiles")
        End Try
    End Sub

    Private Sub InitilizeChart()
        Try
            PopulateDataChartFiles()
        Catch ex As Exception
            LogError.Write(ex, "InitilizeChart")
        End Try
    End Sub

    Private Sub InitilizePivot()
        Try
            PopulateDataPivotFiles()
        Catch ex As Exception
            LogError.Write(ex, "InitilizePivot")
        End Try
    End Sub

    ''' <summary>
    ''' Lists the *.cht layouts of the shared chart folder; the view's current layout gets image 2.
    ''' </summary>
    Private Sub PopulateDataChartFiles()
        PopulateLayoutFiles(lstBoxDataChartFiles, PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName), "*.cht", Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
    End Sub

    ''' <summary>
    ''' Lists the *.piv layouts of the shared pivot folder; the view's current layout gets image 2.
    ''' </summary>
    Private Sub PopulateDataPivotFiles()
        PopulateLayoutFiles(lstBoxDataPivotFiles, PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName), "*.piv", Preferences.CurrentPivotLayoutFile(HostFramework, EntityName))
    End Sub

    Private Sub PopulateLayoutFiles(ByVal List As DevExpress.XtraEditors.ImageListBoxControl, ByVal Folder As String, ByVal Pattern As String, ByVal CurrentFile As String)
        Try
            List.Items.Clear()
            If Not IO.Directory.Exists(Folder) Then Exit Sub
            For Each Info As IO.FileInfo In New IO.DirectoryInfo(Folder).GetFiles(Pattern)
                If String.Equals(IO.Path.GetFileName(CurrentFile & ""), Info.Name, StringComparison.OrdinalIgnoreCase) Then
                    List.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(Info.Name, 2))
                Else
                    List.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(Info.Name, 1))
                End If
            Next
            If List.Items.Count > 0 Then List.SelectedIndex = 0
        Catch ex As Exception
            LogError.Write(ex, "PopulateLayoutFiles")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the entity's picture on the image button: the embedded default, or
    ''' &lt;PreferenceFolderShared&gt;&lt;EntityName&gt;.jpg when one was chosen.
    ''' </summary>
    Private Sub UpdateImage()
        Try
            btnImage.Image = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
            Try
                Dim IconPath As String = PreferencesEntity.PreferenceFolderShared & EntityName & ".jpg"
                If IO.File.Exists(IconPath) Then
                    Using fs As New IO.FileStream(IconPath, IO.FileMode.Open)
                        btnImage.Image = System.Drawing.Image.FromStream(fs)
                    End Using
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LogError.Write(ex, "UpdateImage")
        End Try
    End Sub

    Private Function SelectedLayoutFile(ByVal List As DevExpress.XtraEditors.ImageListBoxControl, ByVal Folder As String) As String
        If List.SelectedItem Is Nothing Then Return String.Empty
        Return IO.Path.Combine(Folder, List.SelectedItem.Value.ToString)
    End Function

    ''' <summary>
    ''' Asks for a name; returns the full path of Folder\name.Extension, or an empty string.
    ''' </summary>
    Private Function AskLayoutFile(ByVal Folder As String, ByVal Extension As String) As String
        Dim Frm As New frmNewFileName(PreferencesEntity, Folder)
        Frm.txtLayoutName.Text = String.Empty
        Frm.ShowDialog(HostApplication)
        If Frm.DialogResult = DialogResult.OK AndAlso Frm.txtLayoutName.Text.Trim <> "" Then
            If Not IO.Directory.Exists(Folder) Then IO.Directory.CreateDirectory(Folder)
            Return IO.Path.Combine(Folder, Frm.txtLayoutName.Text.Trim & Extension)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Saves the view's chart as a new layout.
    ''' </summary>
    Private Sub uiBtnAddCharts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAddCharts.Click
        Try
            Dim FileName As String = AskLayoutFile(PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName), ".cht")
            If FileName <> "" Then
                ChartControl1.SaveToFile(FileName)
                PopulateDataChartFiles()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAddCharts_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected layout in the view's chart and makes it the view's current chart.
    ''' </summary>
    Private Sub uiBtnEditCharts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnEditCharts.Click, lstBoxDataChartFiles.DoubleClick
        Try
            Dim FileName As String = SelectedLayoutFile(lstBoxDataChartFiles, PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName))
            If FileName = "" Then Exit Sub
            ChartControl1.LoadFromFile(FileName)
            ChartControl1.DataSource = EntityDataTable
            Preferences.CurrentChartLayoutFile(HostFramework, EntityName) = FileName
            PopulateDataChartFiles()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnEditCharts_Click")
        End Try
    End Sub

    Private Sub uiBtnDuplicateCharts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnDuplicateCharts.Click
        Try
            Dim Folder As String = PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName)
            Dim Source As String = SelectedLayoutFile(lstBoxDataChartFiles, Folder)
            If Source = "" Then Exit Sub
            Dim Target As String = AskLayoutFile(Folder, ".cht")
            If Target <> "" Then
                IO.File.Copy(Source, Target)
                PopulateDataChartFiles()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnDuplicateCharts_Click")
        End Try
    End Sub

    Private Sub uiBtnRemoveCharts_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemoveCharts.Click
        RemoveLayoutFile(lstBoxDataChartFiles, PreferencesEntity.PreferenceFolderSharedChartLayouts(HostFramework, EntityName))
        PopulateDataChartFiles()
    End Sub

    ''' <summary>
    ''' Saves the view's pivot table as a new layout.
    ''' </summary>
    Private Sub uiBtnAddPivots_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAddPivots.Click
        Try
            Dim FileName As String = AskLayoutFile(PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName), ".piv")
            If FileName <> "" Then
                PivotControl1.SaveLayoutToXml(FileName, DevExpress.Utils.OptionsLayoutBase.FullLayout)
                PopulateDataPivotFiles()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAddPivots_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the selected layout in the view's pivot table and makes it the view's current one.
    ''' </summary>
    Private Sub uiBtnEditPivots_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnEditPivots.Click, lstBoxDataPivotFiles.DoubleClick
        Try
            Dim FileName As String = SelectedLayoutFile(lstBoxDataPivotFiles, PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName))
            If FileName = "" Then Exit Sub
            PivotControl1.RestoreLayoutFromXml(FileName, DevExpress.Utils.OptionsLayoutBase.FullLayout)
            PivotControl1.DataSource = EntityDataTable
            Preferences.CurrentPivotLayoutFile(HostFramework, EntityName) = FileName
            PopulateDataPivotFiles()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnEditPivots_Click")
        End Try
    End Sub

    Private Sub uiBtnRemovePivots_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemovePivots.Click
        RemoveLayoutFile(lstBoxDataPivotFiles, PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName))
        PopulateDataPivotFiles()
    End Sub

    Private Sub RemoveLayoutFile(ByVal List As DevExpress.XtraEditors.ImageListBoxControl, ByVal Folder As String)
        Try
            Dim FileName As String = SelectedLayoutFile(List, Folder)
            If FileName = "" Then Exit Sub
            If MessageBox.Show("Are you sure you want to remove '" & IO.Path.GetFileName(FileName) & "' ?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                If IO.File.Exists(FileName) Then IO.File.Delete(FileName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "RemoveLayoutFile")
        End Try
    End Sub

    ''' <summary>
    ''' A double click on the view's chart or pivot table while the options are open brings up
    ''' their tab. The two controls are the view's, handed to the constructor; their handlers are
    ''' bound while the fields hold them and left when the dialog closes.
    ''' </summary>
    Private Sub ChartControl1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ChartControl1.DoubleClick
        XtraTabControl1.SelectedTabPage = TabChart
    End Sub

    Private Sub PivotControl1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles PivotControl1.DoubleClick
        XtraTabControl1.SelectedTabPage = TabPivotTable
    End Sub

    Private Sub frmDesignerMobile_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Me.ChartControl1 = Nothing
        Me.PivotControl1 = Nothing
    End Sub

    ''' <summary>
    ''' Names a new form (*.dly) in the shared folder and opens it in the form designer, which
    ''' creates and saves it.
    ''' </summary>
    Private Sub uiBtnAddForms_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAddForms.Click
        Try
            Dim FileName As String = AskLayoutFile(PreferencesEntity.PreferenceFolderShared, ".dly")
            If FileName <> "" Then
                DesignForm(FileName, True)
                PopulateDataDLYFiles()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnAddForms_Click")
        End Try
    End Sub

    Private Sub uiBtnEditForms_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnEditForms.Click, lstBoxDataDLYFiles.DoubleClick
        Try
            Dim FileName As String = SelectedLayoutFile(lstBoxDataDLYFiles, PreferencesEntity.PreferenceFolderShared)
            If FileName <> "" Then
                DesignForm(FileName, False)
                PopulateDataDLYFiles()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnEditForms_Click")
        End Try
    End Sub

    Private Sub uiBtnDuplicateForms_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnDuplicateForms.Click
        Try
            Dim Source As String = SelectedLayoutFile(lstBoxDataDLYFiles, PreferencesEntity.PreferenceFolderShared)
            If Source = "" Then Exit Sub
            Dim Target As String = AskLayoutFile(PreferencesEntity.PreferenceFolderShared, ".dly")
            If Target <> "" Then
                IO.File.Copy(Source, Target)
                PopulateDataDLYFiles()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnDuplicateForms_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a form layout in the form designer, as the record forms do.
    ''' </summary>
    Private Sub DesignForm(ByVal FileName As String, ByVal IsNew As Boolean)
        Dim Surface As New Form
        Surface.Text = EntityDisplayName
        Dim Designer As New Gallanex.UI.Designer.DesignerShell(FileName, Surface, EntityName, HostFramework, Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityName), IsNew, IsNew)
        Designer.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Copies a chosen picture to &lt;PreferenceFolderShared&gt;&lt;EntityName&gt;.jpg and shows it.
    ''' </summary>
    Private Sub btnImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImage.Click
        Try
            Dim ofdIcon As New OpenFileDialog()
            ofdIcon.Filter = "Image Files(*.JPG)|*.JPG"
            If ofdIcon.ShowDialog() = DialogResult.OK Then
                Try
                    Dim Target As String = PreferencesEntity.PreferenceFolderShared & EntityName & ".jpg"
                    If IO.File.Exists(Target) Then IO.File.Delete(Target)
                    IO.File.Copy(ofdIcon.FileName, Target)
                    UpdateImage()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnImage_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the field security settings of the field selected in the fields grid.
    ''' </summary>
    Private Sub FieldSecurity()
        Try
            If GridEX_Fields.SelectedItems.Count <> 1 Then
                MessageBox.Show("Please select a field from the list", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim Descriptor As Object = GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor")
            Dim fd As Act.Framework.Database.FieldDescriptor = Nothing
            If TypeOf Descriptor Is CustomEntityFieldDescriptor Then
                Dim ced As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)
                fd = Classes.CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, ced, Descriptor)
            ElseIf TypeOf Descriptor Is Act.Framework.Database.FieldDescriptor Then
                fd = Descriptor
            End If
            If Classes.CustomSubEntity.SubEntityFieldSecurity(HostFramework, fd) = DialogResult.OK Then
                PopulateDataFields()
            End If
        Catch ex As Exception
            LogError.Write(ex, "FieldSecurity")
        End Try
    End Sub

    Private Sub uiBtnSecurityFields_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnSecurityFields.Click
        FieldSecurity()
    End Sub

    ''' <summary>
    ''' Makes the selected form (*.dly) the view's default details layout, under the key that
    ''' PopulateDataDLYFiles reads for this view, and lists the forms again with the new mark.
    ''' </summary>
    Private Sub uiBtnSetDefaultForms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSetDefaultForms.Click
        Try
            If Me.lstBoxDataDLYFiles.SelectedItem Is Nothing Then Exit Sub
            Dim FileName As String = Me.lstBoxDataDLYFiles.SelectedItem.Value.ToString
            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.TabMode
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.Companies
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "CompanyView") = FileName
                        Case GallanexEnumorators.EntityTabMode.Contacts
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "ContactView") = FileName
                        Case GallanexEnumorators.EntityTabMode.Groups
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView") = FileName
                        Case GallanexEnumorators.EntityTabMode.Opportunities
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "OpportunitiesView") = FileName
                        Case Else
                            Preferences.CurrentDetailsLayoutFileName(EntityName, "GroupsView") = FileName
                    End Select
                Case GallanexEnumorators.EntityViewMode.ListMode, GallanexEnumorators.EntityViewMode.PoductionPassManager
                    Preferences.CurrentDetailsLayoutFileName(EntityName, "ListView") = FileName
            End Select
            PopulateDataDLYFiles()
        Catch ex As Exception
            LogError.Write(ex, "uiBtnSetDefaultForms_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected form (*.dly) from the shared preferences folder after asking, and
    ''' lists the forms again.
    ''' </summary>
    Private Sub uiBtnRemoveForms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemoveForms.Click
        Try
            If Me.lstBoxDataDLYFiles.SelectedItem Is Nothing Then Exit Sub
            Dim FileName As String = Me.lstBoxDataDLYFiles.SelectedItem.Value.ToString
            If MessageBox.Show("Are you sure you want to remove '" & FileName & "' ?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                Dim FullName As String = IO.Path.Combine(PreferencesEntity.PreferenceFolderShared, FileName)
                If IO.File.Exists(FullName) Then IO.File.Delete(FullName)
                PopulateDataDLYFiles()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnRemoveForms_Click")
        End Try
    End Sub

    Private Sub uiBtnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAddFields.Click

        Try

            ' A Nothing result means no field was added, so no reload is needed.
            If Classes.CustomSubEntity.SubEntityFieldAdd(HostFramework, EntityManager) IsNot Nothing Then
                PopulateDataFields()
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnAddField_Click")

        End Try

    End Sub

    Private Sub uiBtnEditField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnEditFields.Click, GridEX_Fields.DoubleClick

        ModifyField()

    End Sub

    Private Sub uiBtnRemoveField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemoveFields.Click

        Try

            If GridEX_Fields.SelectedItems.Count = 1 Then
                ' A row whose FieldDescriptor is DBNull makes this CType throw, and the Catch
                ' below only logs it. PopulateDataFields disables this button for contact,
                ' company, group and opportunity, so it is only meant to run on custom sub-entity
                ' rows.
                If CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor).IsReadOnly Then
                    Dim msg1 As String = "The field '" & CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor).DisplayName & "' is a system field and cannot be removed."
                    MessageBox.Show(msg1, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                Select Case CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor).DisplayName.ToUpper
                    Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                        Dim msg2 As String = "The field '" & CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor).DisplayName & "' is a system field and cannot be removed."
                        MessageBox.Show(msg2, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                End Select

                Dim msg As String = String.Empty
                msg = "Are you sure you want to remove field '" & CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor).DisplayName & "'?"
                ' Button2 (No) is the default, so pressing Enter does not delete the field.
                If MessageBox.Show(msg, "Impact Suite".ToUpper, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    Dim fd As CustomEntityFieldDescriptor = Nothing
                    fd = CType(GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor"), CustomEntityFieldDescriptor)

                    If fd Is Nothing Then
                        If MessageBox.Show("You do not have field level security to modify this field. Do you want to change field level security now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            FieldSecurity()
                        End If
                    Else

                        ' The previous cursor is saved so it can be put back after the delete.
                        Dim oldCursor As Cursor = Cursor.Current
                        Cursor.Current = Cursors.WaitCursor

                        ' Suspends descriptor change notifications before the delete.
                        DescriptorBaseManager.SuspendNotification()

                        Dim ced As CustomEntityDescriptor = Nothing
                        ced = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)

                        ' The grid is reloaded only when the delete reports success.
                        If Classes.CustomSubEntity.SubEntityFieldDelete(HostFramework, ced, fd) Then
                            PopulateDataFields()
                        End If

                        Cursor.Current = oldCursor

                    End If

                End If

            Else

                Dim msg As String = String.Empty
                msg = "Please select a field from the list to remove."
                MessageBox.Show(msg, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            ' Logged under "FieldDelete", not the handler name.
            Utilities.LogError.Write(ex, "FieldDelete")

        End Try

    End Sub

    ''' <summary>
    ''' The chart's options follow "show chart", as the pivot's follow "show pivot".
    ''' </summary>
    Private Sub chkShowChart_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowChart.CheckedChanged
        Try
            Me.pnlChartLayouts.Enabled = chkShowChart.Checked
            Me.chkChartShowCaption.Enabled = chkShowChart.Checked
            Me.chkChartShowToolbar.Enabled = chkShowChart.Checked
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "chkShowChart_CheckedChanged")
        End Try
    End Sub

    Private Sub ModifyField()

        Try
            ' Exactly one row must be selected. GetRow then reads the current row.
            If GridEX_Fields.SelectedItems.Count = 1 Then

                ' A DBNull descriptor is taken to mean the user lacks field-level security for
                ' this field, so the else branch offers to open the security settings instead of
                ' editing.
                If GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor") IsNot DBNull.Value Then

                    ' Only custom sub-entities are edited here. Native entities are pointed to the
                    ' host's Define Fields screen.
                    Select Case EntityName.ToUpper

                        Case "CONTACT"
                            MessageBox.Show("Not supported at this time. Please go to the 'Tools' menu and select 'Define Fields'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case "COMPANY"
                            MessageBox.Show("Not supported at this time. Please go to the 'Tools' menu and select 'Define Fields'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case "GROUP"
                            MessageBox.Show("Not supported at this time. Please go to the 'Tools' menu and select 'Define Fields'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case "OPPORTUNITY"
                            MessageBox.Show("Not supported at this time. Please go to the 'Tools' menu and select 'Define Fields'", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case Else

                            ' This is an implicit conversion from Object. A value that is not a
                            ' CustomEntityFieldDescriptor throws, and the error is logged by the
                            ' Catch.
                            Dim f As CustomEntityFieldDescriptor = GridEX_Fields.GetRow.DataRow.Item("FieldDescriptor")

                            If f Is Nothing Then
                                MessageBox.Show("Make sure you have field level security to access this field.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else

                                If f.IsReadOnly Then
                                    Dim msg1 As String = "The field '" & f.DisplayName & "' is a system field and cannot be removed."
                                    MessageBox.Show(msg1, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If

                                ' These six names must stay in step with the filter in
                                ' PopulateDataFields. Both sides are uppercased, so the match
                                ' ignores case.
                                Select Case f.DisplayName.ToUpper
                                    Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                                        Dim msg2 As String = "The field '" & f.DisplayName & "' is a system field and cannot be removed."
                                        MessageBox.Show(msg2, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Exit Sub
                                End Select

                                ' Looks up the entity by its managed name, then converts the
                                ' custom descriptor into a plain FieldDescriptor, which
                                ' SubEntityFieldEdit takes.
                                Dim ced As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)
                                Dim fd As FieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, ced, f)

                                ' Refresh only when the dialog is confirmed; Cancel leaves the
                                ' grid as it is.
                                If Classes.CustomSubEntity.SubEntityFieldEdit(HostFramework, fd, ced) = Windows.Forms.DialogResult.OK Then
                                    PopulateDataFields()
                                End If

                            End If

                    End Select

                Else
                    If MessageBox.Show("You do not have field level security to modify this field. Do you want to change field level security now?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        FieldSecurity()
                    End If
                End If

            Else
                MessageBox.Show("Please select a field from the list to edit", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "ModifyField")

        End Try

    End Sub

End Class
