Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities

' The members of frmDesigner that its files call or its controls' events need and no folder holds:
' the colour tab's start (023's copy), the chart, pivot and data-entry tabs' layout lists and their
' buttons, the entity's image and the field security button.
Partial Public Class frmDesigner

#Region " Colour rules "

    ''' <summary>
    ''' Binds the colour rule list to the conditions grid and restores the saved row and scroll
    ''' position.
    ''' </summary>
    Private Sub InitilizeColor()
        Try
            ColorPopulateCombos()

            GridEX_Conditions.SetDataBinding(aryColorRules, "")
            GridEX_Conditions.Row = -3

            AddHandler GridEX_Conditions.SelectionChanged, AddressOf jsgConditions_SelectionChanged

            Try
                If Not m_CurrentRow = -1 Then
                    If GridEX_Conditions.RowCount > m_CurrentRow Then
                        GridEX_Conditions.Row = m_CurrentRow
                    End If
                End If
                If Not m_FirstRow = 0 Then
                    GridEX_Conditions.FirstRow = m_FirstRow
                End If
            Catch
            End Try

        Catch ex As Exception
            LogError.Write(ex, "InitilizeColor")
        End Try
    End Sub

#End Region

#Region " Charts and pivots "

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

    Private Sub uiBtnDuplicatePivots_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnDuplicatePivots.Click
        Try
            Dim Folder As String = PreferencesEntity.PreferenceFolderSharedPivotLayouts(HostFramework, EntityName)
            Dim Source As String = SelectedLayoutFile(lstBoxDataPivotFiles, Folder)
            If Source = "" Then Exit Sub
            Dim Target As String = AskLayoutFile(Folder, ".piv")
            If Target <> "" Then
                IO.File.Copy(Source, Target)
                PopulateDataPivotFiles()
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnDuplicatePivots_Click")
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
    ''' joined when the dialog loads and left when it closes.
    ''' </summary>
    Private Sub ChartControl1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        XtraTabControl1.SelectedTabPage = TabChart
    End Sub

    Private Sub PivotControl1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        XtraTabControl1.SelectedTabPage = TabPivotTable
    End Sub

    Private Sub frmDesigner_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If ChartControl1 IsNot Nothing Then AddHandler ChartControl1.DoubleClick, AddressOf ChartControl1_DoubleClick
        If PivotControl1 IsNot Nothing Then AddHandler PivotControl1.DoubleClick, AddressOf PivotControl1_DoubleClick
    End Sub

    Private Sub frmDesigner_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If ChartControl1 IsNot Nothing Then RemoveHandler ChartControl1.DoubleClick, AddressOf ChartControl1_DoubleClick
        If PivotControl1 IsNot Nothing Then RemoveHandler PivotControl1.DoubleClick, AddressOf PivotControl1_DoubleClick
    End Sub

#End Region

#Region " Data entry forms and fields "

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

#End Region

End Class
