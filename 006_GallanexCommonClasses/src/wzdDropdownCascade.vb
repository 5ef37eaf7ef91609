' Provides a dialog for setting up a lookup button or cascading panel, in which each source column
' is paired with a target field. Both constructors copy the host control's settings into private
' fields and then call RefreshUI. RefreshUI loads candidate source fields into aryAvailableFields,
' taken from the first table of an Excel file if one exists or else from the picklist table's
' field descriptors. It then moves the pairs named in Fields into aryVisibleFields. Add, remove
' and reorder actions move ObjectNamed items between these two lists and rewrite their Text with a
' "<-into->" separator. The public getters, above all GetFieldsString, turn the result back into
' the same "source:target|source:target" form.
#Region " Imports "
Imports System.Runtime.InteropServices

Imports ACT
Imports ACTData
Imports ACT.UI
Imports System.Globalization
Imports System.IO

Imports ACT.Framework.CustomEntities
Imports ACT.Framework.ComponentModel
Imports ACT.Framework.Contacts
Imports ACT.Framework.Companies
Imports ACT.Framework.Groups
Imports ACT.Framework.Opportunities
Imports ACT.Framework.MutableEntities
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Components
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Objects


#End Region

Public Class wzdDropdownCascade
    Inherits CustomControls.FormGallanex

    Public IsCanceled As Boolean = False
    ''' <summary>
    ''' Only one of CascadingPanel and LinkContactFields is set, depending on which constructor ran;
    ''' RefreshUI checks CascadingPanel for Nothing to choose cascade or lookup layout.
    ''' </summary>
    Private CascadingPanel As Gallanex.Common.Components.CascadingPanel = Nothing
    Private LinkContactFields As CustomControls.LinkContactFields = Nothing
    Private HostFramework As ACT.Framework.ActFramework
    ''' <summary>
    ''' An ObjectNamed item sits in either the available list or the visible list; items in the
    ''' visible list carry "   &lt;-into-&gt;   target" appended to their Text.
    ''' </summary>
    Private aryAvailableFields As New ArrayList
    Private aryVisibleFields As New ArrayList
    ''' <summary>
    ''' Built from PickListTable in RefreshUI and uiBtnImportTable_Click; PopulateListsSQL checks it
    ''' for Nothing before using it for custom tables.
    ''' </summary>
    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Backing field for the lazily created Preferences property.
    ''' </summary>
    Private _preferences As Preferences_Impact

    Private PickListTable As String
    Private CascadingExcelFile As String
    ''' <summary>
    ''' Serialized pairs such as "Region:State|City:Town", parsed by PopulateListsVisible and
    ''' rebuilt from the visible list by GetFieldsString.
    ''' </summary>
    Private Fields As String
    Private PickListExcelSheetName As String
    Private EntityName As String

#Region " Constructor "
    ''' <summary>
    ''' Lookup-button constructor: it also loads the run-math flag and button text, which the
    ''' cascading constructor leaves at their designer values.
    ''' </summary>
    Public Sub New(ByVal cControl As CustomControls.LinkContactFields, ByVal HostFramework As ACT.Framework.ActFramework)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.LinkContactFields = cControl
        Me.HostFramework = HostFramework

        PickListTable = Me.LinkContactFields.LinkedTable
        CascadingExcelFile = Me.LinkContactFields.LinkedExcelFile
        PickListExcelSheetName = Me.LinkContactFields.LinkedExcelSheetName
        EntityName = Me.LinkContactFields.EntityName

        Fields = Me.LinkContactFields.LinkedFields
        chkRunMath.Checked = Me.LinkContactFields.RunMathOnClick
        txtButtonText.Text = Me.LinkContactFields.Text
        ' The control's own Text is changed here too, so the host control shows "Lookup" even if
        ' this dialog is later cancelled.
        If txtButtonText.Text = "LinkCustomTableFields1" Then 'Just a defult setting in the base control for the designer, backward compatibility
            txtButtonText.Text = "Lookup"
            Me.LinkContactFields.Text = "Lookup"
        End If

        RefreshUI()
    End Sub

    ''' <summary>
    ''' Cascading-panel constructor; the button-text row is hidden by RefreshUI in this mode, so the
    ''' text box is not loaded from the panel.
    ''' </summary>
    Public Sub New(ByVal cControl As Gallanex.Common.Components.CascadingPanel, ByVal HostFramework As ACT.Framework.ActFramework)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.CascadingPanel = cControl
        Me.HostFramework = HostFramework

        PickListTable = Me.CascadingPanel.PickListTable
        CascadingExcelFile = Me.CascadingPanel.CascadingExcelFile
        PickListExcelSheetName = Me.CascadingPanel.PickListExcelSheetName
        EntityName = Me.CascadingPanel.EntityName
        Fields = Me.CascadingPanel.CascadingFields
        If txtButtonText.Text = "LinkCustomTableFields1" Then 'Just a defult setting in the base control for the designer, backward compatibility
            txtButtonText.Text = "Lookup"
            Me.LinkContactFields.Text = "Lookup"
        End If

        RefreshUI()
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds everything from the current private fields, so it runs again after any change of
    ''' Excel file or table. Order matters: PopulateListsSQL clears both lists and fills the
    ''' available one, and PopulateListsVisible then moves the entries named in Fields out of it.
    ''' </summary>
    Private Sub RefreshUI()

        EntityManager = CustomSubEntity.GetEntityManager(HostFramework, PickListTable)

        If Not CascadingPanel Is Nothing Then
            Me.Text = "Cascade editor"
            lblButtonText.Visible = False
            txtButtonText.Visible = False
            ' The visible list is made taller in cascade mode to fill the space left by the hidden
            ' button-text row.
            lbVisible.Height = 285
        Else
            Me.Text = "Lookup editor"
            lblButtonText.Visible = True
            txtButtonText.Visible = True
            lbVisible.Height = 200
        End If

        lblSource.Text = PickListTable
        lblExcelFile.Text = CascadingExcelFile
        ' Editing is offered only for a file that exists on disk, which is also the test
        ' PopulateListsSQL uses to choose Excel over the table.
        uiBtnEditExcel.Enabled = File.Exists(CascadingExcelFile)

        PopulateListsSQL()
        PopulateListsVisible()
    End Sub

    ''' <summary>
    ''' Created on first use. When not logged on, the workgroup path stays empty and the database
    ''' name stays "_Startup"; otherwise both come from the current session.
    ''' </summary>
    Private Property Preferences() As Preferences_Impact
        Get
            If _preferences Is Nothing Then
                Dim strWorkgroupPath As String = String.Empty
                Dim strDbName As String = "_Startup"
                If HostFramework.IsLoggedOn Then
                    strWorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    strDbName = HostFramework.CurrentDatabase
                End If

                _preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath _
                    & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", strWorkgroupPath, strDbName)
                _preferences.CurrentDatabaseName = strDbName
            End If
            Return _preferences
        End Get
        Set(ByVal value As Preferences_Impact)
            _preferences = value
        End Set
    End Property

    ''' <summary>
    ''' The public getters give back the dialog's edited values, and each falls back to a fixed
    ''' default only if reading throws.
    ''' </summary>
    Public Function GetButtonText() As String
        Try
            Return txtButtonText.Text
        Catch ex As Exception
            Return "Click Me"
        End Try
    End Function

    Public Function GetPickListTable() As String
        Try
            Return PickListTable
        Catch ex As Exception
            Return "Unknown"
        End Try
    End Function

    Public Function GetRunMath() As Boolean
        Try
            Return chkRunMath.Checked
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetCascadingExcelFile() As String
        Try
            Return CascadingExcelFile
        Catch ex As Exception
            Return "Unknown"
        End Try
    End Function

    Public Function GetCascadingExcelSheetName() As String
        Try
            Return PickListExcelSheetName
        Catch ex As Exception
            Return "Sheet1"
        End Try
    End Function

    ''' <summary>
    ''' Turns each visible item back into "source:target" by swapping the separator for a colon and
    ''' joining items with "|". For example, "Region   &lt;-into-&gt;   State" and "City
    ''' &lt;-into-&gt;   Town" give "Region:State|City:Town"; an empty visible list gives an empty
    ''' string.
    ''' </summary>
    Public Function GetFieldsString() As String
        Try
            Dim sFields As String = String.Empty
            For Each field As ObjectNamed In aryVisibleFields
                ' The "|" goes in only before the second and later items, so the result has no
                ' leading separator.
                sFields = IIf(sFields = String.Empty, "", sFields & "|") + field.Text.Replace("   <-into->   ", ":")
            Next
            Return sFields
        Catch ex As Exception
            LogError.Write(ex, "")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Only DialogResult is set here; nothing is written back to the host control, so the caller
    ''' has to read the getters.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim Status As String = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    ''' <summary>
    ''' An existing Excel file takes priority over PickListTable as the source of candidate fields.
    ''' Both lists are cleared first, so the visible list is emptied until PopulateListsVisible
    ''' refills it.
    ''' </summary>
    Public Sub PopulateListsSQL()
        Try
            Cursor.Current = Cursors.WaitCursor
            aryVisibleFields.Clear()
            aryAvailableFields.Clear()

            If File.Exists(CascadingExcelFile) Then
                Dim ds As DataSet = Nothing

                ' Only an .XLSX ending uses the XLSX reader; .XLS and every other extension, .XLSM
                ' included, go to the XLS reader.
                If CascadingExcelFile.ToUpper.EndsWith(".XLS") Then
                    ds = ImportEngine.DataManager.getDataFromXLS(CascadingExcelFile)
                ElseIf CascadingExcelFile.ToUpper.EndsWith(".XLSX") Then
                    ds = ImportEngine.DataManager.getDataFromXLSX(CascadingExcelFile, True)
                Else
                    ds = ImportEngine.DataManager.getDataFromXLS(CascadingExcelFile)
                End If

                ' Each column of the first table becomes a candidate, with the DataColumn as
                ' payload and its column name as display text.
                For Each col As DataColumn In ds.Tables(0).Columns
                    aryAvailableFields.Add(New ObjectNamed(col, col.ColumnName))
                Next
            Else
                ' Matched without regard to case; any name other than the four built-in tables is
                ' treated as a custom sub-entity table.
                Select Case PickListTable.ToUpper
                    Case "CONTACT"
                        For Each field As DBFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                            aryAvailableFields.Add(New ObjectNamed(field, field.DisplayName))
                        Next
                    Case "COMPANY"
                        For Each field As DBFieldDescriptor In HostFramework.Companies.GetFieldDescriptors
                            aryAvailableFields.Add(New ObjectNamed(field, field.DisplayName))
                        Next
                    Case "GROUP"
                        For Each field As DBFieldDescriptor In HostFramework.Groups.GetFieldDescriptors
                            aryAvailableFields.Add(New ObjectNamed(field, field.DisplayName))
                        Next
                    Case "OPPORTUNITY"
                        For Each field As DBFieldDescriptor In HostFramework.Opportunities.GetFieldDescriptors
                            aryAvailableFields.Add(New ObjectNamed(field, field.DisplayName))
                        Next
                    Case Else
                        If Not EntityManager Is Nothing Then
                            For Each field As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors
                                ' Read-only custom fields can't be targets of a lookup, so they
                                ' are never offered.
                                If field.IsReadOnly Then
                                    Continue For
                                End If
                                ' Only fields whose type is one of the listed values are kept. The
                                ' empty Then branch lets those through, and the Else branch skips
                                ' every other type.
                                If field.ACTFieldType = CType(1, ACT.Framework.Database.FieldDataType) Or _
                                    field.ACTFieldType = CType(2, ACT.Framework.Database.FieldDataType) Or _
                                    field.ACTFieldType = CType(3, ACT.Framework.Database.FieldDataType) Or _
                                    field.ACTFieldType = CType(4, ACT.Framework.Database.FieldDataType) Or _
                                    field.ACTFieldType = CType(8, ACT.Framework.Database.FieldDataType) Or _
                                    field.ACTFieldType = CType(7, ACT.Framework.Database.FieldDataType) Or _
                                    field.ACTFieldType = CType(9, ACT.Framework.Database.FieldDataType) Or _
                                    field.ACTFieldType = CType(15, ACT.Framework.Database.FieldDataType) Or _
                                    field.ACTFieldType = CType(17, ACT.Framework.Database.FieldDataType) Then
                                Else
                                    Continue For
                                End If

                                ' These six names are excluded, compared in upper case so any
                                ' casing of the display name matches.
                                Select Case field.DisplayName.ToUpper
                                    Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, _
                                        "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper

                                        Continue For
                                    Case Else
                                        aryAvailableFields.Add(New ObjectNamed(field, field.DisplayName))
                                End Select
                            Next
                        End If
                End Select
            End If

        Catch ex As Exception
            ' After an error the lists are still bound below, so the dialog shows whatever was
            ' collected before the failure.
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateLists")
        End Try
        FillAvailableList()
        FillVisibleList()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' An ArrayList raises no change notifications, so the list box is unbound and then rebound to
    ''' the same instance to pick up adds and removes.
    ''' </summary>
    Private Sub FillAvailableList()
        Try
            'Fill the AvailList box with the items not in VisibleFields
            lbAvail.DataSource = Nothing
            ' Sorted in place with an invariant-culture string sort, so an item's position in the
            ' list changes after every add or remove.
            Dim sc As New Objects.ObjectNameSort(CultureInfo.InvariantCulture.CompareInfo, CompareOptions.StringSort)
            aryAvailableFields.Sort(sc)
            lbAvail.DataSource = aryAvailableFields
            lbAvail.DisplayMember = "Text"

            If aryAvailableFields.Count > 0 Then
                uiBtnAdd.Enabled = True
            Else
                uiBtnAdd.Enabled = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillAvailableList")
        End Try
    End Sub

    ''' <summary>
    ''' For each "source:target" entry in Fields, it finds available items whose Text equals the
    ''' source part and moves them to the visible list in Fields order. For example, Fields
    ''' "Region:State|City:Town" with Region, City and Zip available leaves Zip available and shows
    ''' Region and City paired.
    ''' </summary>
    Private Sub PopulateListsVisible()
        Try
            Dim aryFieldsAvailable As New ArrayList()
            For Each strSingleField As String In Me.Fields.ToString.Split("|")
                For Each obj As ObjectNamed In aryAvailableFields
                    ' Every entry needs a ":" part; an entry without one throws at the Text
                    ' rewrite below, and the Catch logs it with the move only partly done.
                    If obj.Text = strSingleField.Split(":")(0).ToString Then
                        aryFieldsAvailable.Add(obj)
                    End If
                Next
            Next

            If aryFieldsAvailable.Count > 0 Then
                For Each field As ObjectNamed In aryFieldsAvailable
                    'Remove the selected rows.
                    aryAvailableFields.Remove(field)

                    For Each strSingleField As String In Me.Fields.ToString.Split("|")
                        If field.Text = strSingleField.Split(":")(0).ToString Then
                            ' This exact separator, with three spaces on each side, is what
                            ' GetFieldsString replaces and uiBtnRemove_Click searches for, so all
                            ' three must match.
                            field.Text = strSingleField.Split(":")(0).ToString & "   <-into->   " & strSingleField.Split(":")(1).ToString
                        End If
                    Next
                    aryVisibleFields.Add(field)
                Next
            End If

            FillVisibleList()
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:PopulateListsVisible")
        End Try
    End Sub

    Private Sub FillVisibleList()
        Try
            'Fill the VisibleList box with what is currently selected
            lbVisible.DataSource = Nothing

            If Not aryVisibleFields Is Nothing Then
                lbVisible.DataSource = aryVisibleFields
                lbVisible.DisplayMember = "Text"
            End If

            ' Remove is enabled only while the visible list holds at least one pair.
            If aryVisibleFields.Count > 0 Then
                uiBtnRemove.Enabled = True
            Else
                uiBtnRemove.Enabled = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillVisibleList")
        End Try
    End Sub

    Private Sub lbAvail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lbAvail.KeyPress
        ' Enter on the available list works like the Add button; setting Handled stops the list
        ' box's default key processing.
        If e.KeyChar = vbCr Then
            uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
            e.Handled = True
        End If
    End Sub

    Private Sub lbAvail_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbAvail.DoubleClick
        uiBtnAdd_Click(Nothing, System.EventArgs.Empty)
    End Sub

    Private Sub lbVisible_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbVisible.DoubleClick
        uiBtnRemove_Click(Nothing, System.EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Finds the selected field's data type in EntityName's table and passes it to the target-field
    ''' picker. After a confirmed choice it checks the target for an existing picklist, then moves
    ''' the item to the visible list with the target appended.
    ''' </summary>
    Private Sub uiBtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAdd.Click
        Try
            ' Nothing selected means nothing to add; the keyboard and double-click shortcuts
            ' depend on this guard as well.
            If lbAvail.SelectedIndex = -1 Then
                Return
            End If

            Dim index As Integer = lbAvail.SelectedIndex
            Dim field As ObjectNamed = CType(lbAvail.SelectedItem, ObjectNamed)

            ' The type cast from 1 and the contact table are defaults that are kept when no
            ' descriptor matches the field's text.
            Dim fType As ACT.Framework.Database.FieldDataType = CType(1, ACT.Framework.Database.FieldDataType)
            Dim tn As ACTTableName = ACTTableName.TBL_CONTACT

            ' The lookup goes by EntityName, the target entity, not by PickListTable, and unlike
            ' PopulateListsSQL it compares case-sensitively.
            Select Case EntityName
                Case "CONTACT"
                    Dim fd As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(field.Text, HostFramework)
                    If Not fd Is Nothing Then
                        fType = fd.ACTFieldType
                    End If
                    tn = ACTData.ACTTableName.TBL_CONTACT
                Case "COMPANY"
                    Dim fd As CompanyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(field.Text, HostFramework)
                    If Not fd Is Nothing Then
                        fType = fd.ACTFieldType
                    End If
                    tn = ACTData.ACTTableName.TBL_COMPANY
                Case "GROUP"
                    Dim fd As GroupFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(field.Text, HostFramework)
                    If Not fd Is Nothing Then
                        fType = fd.ACTFieldType
                    End If
                    tn = ACTData.ACTTableName.TBL_GROUP
                Case "OPPORTUNITY"
                    Dim fd As OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, field.Text)
                    If Not fd Is Nothing Then
                        fType = fd.ACTFieldType
                    End If
                    tn = ACTData.ACTTableName.TBL_OPPORTUNITY
                Case Else
                    Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(field.Text, EntityManager)
                    If Not fd Is Nothing Then
                        fType = fd.ACTFieldType
                    End If
                    tn = ACTData.ACTTableName.TBL_CUSTOM
            End Select


            ' The picker receives the table and type found above, plus the lazily built
            ' Preferences.
            Dim wzd As New wzdSelectCustomField(HostFramework, Preferences, tn, fType, EntityName)
            If wzd.ShowDialog = Windows.Forms.DialogResult.OK Then

                Try
                    Select Case EntityName
                        Case "CONTACT"
                            Dim fd As ContactFieldDescriptor
                            fd = Contacts.GetContactFieldDescriptorByANY(wzd.GetFieldName, HostFramework)
                            ' Indexing the picklist collection by descriptor gives a non-Nothing
                            ' value when the chosen target already has a picklist. For built-in
                            ' entities this only warns, and the pairing still goes ahead.
                            If Not HostFramework.PickLists.GetPickLists()(fd) Is Nothing Then
                                MessageBox.Show("This field " & wzd.GetFieldName & " has a picklist defined in ACT!. This may cause inaccurate data entry since the drop down will be using two pick list values." & _
                                                "The solution is to remove the picklist property from the field descriptor using ACT's 'Define Fields' option." & vbCr & vbCr & _
                                                "Remove the picklist from the field property", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        Case "COMPANY"
                            Dim fd As CompanyFieldDescriptor
                            fd = Companies.GetCompanyFieldDescriptorByANY(wzd.GetFieldName, HostFramework)
                            If Not HostFramework.PickLists.GetPickLists()(fd) Is Nothing Then
                                MessageBox.Show("This field " & wzd.GetFieldName & " has a picklist defined in ACT!. This may cause inaccurate data entry since the drop down will be using two pick list values." & _
                                                "The solution is to remove the picklist property from the field descriptor using ACT's 'Define Fields' option." & vbCr & vbCr & _
                                                "Remove the picklist from the field property", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        Case "GROUP"
                            Dim fd As GroupFieldDescriptor
                            fd = Groups.GetGroupFieldDescriptorByANY(wzd.GetFieldName, HostFramework)
                            If Not HostFramework.PickLists.GetPickLists()(fd) Is Nothing Then
                                MessageBox.Show("This field " & wzd.GetFieldName & " has a picklist defined in ACT!. This may cause inaccurate data entry since the drop down will be using two pick list values." & _
                                                "The solution is to remove the picklist property from the field descriptor using ACT's 'Define Fields' option." & vbCr & vbCr & _
                                                "Remove the picklist from the field property", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        Case "OPPORTUNITY"
                            Dim fd As MutableEntityFieldDescriptor
                            fd = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, wzd.GetFieldName)
                            If Not HostFramework.PickLists.GetPickLists()(fd) Is Nothing Then
                                MessageBox.Show("This field " & wzd.GetFieldName & " has a picklist defined in ACT!. This may cause inaccurate data entry since the drop down will be using two pick list values." & _
                                                "The solution is to remove the picklist property from the field descriptor using ACT's 'Define Fields' option." & vbCr & vbCr & _
                                                "Remove the picklist from the field property", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        ' For custom entities the user can have the picklist removed. Answering
                        ' No, or a picklist still present after removal, ends the Sub without
                        ' moving the field.
                        Case Else
                            Dim em As CustomSubEntityManager(Of CustomSubEntityGallanex)
                            em = CustomSubEntity.GetEntityManager(HostFramework, EntityName)
                            Dim fd As CustomEntityFieldDescriptor
                            fd = CustomSubEntity.GetFieldDescriptorByANYString(wzd.GetFieldName, em)
                            If Not fd Is Nothing Then
                                'This checks for pickLists which can't be allowed when a control linking is occuring (only one source can load it)
                                If Not HostFramework.PickLists.GetPickLists()(fd) Is Nothing Then
                                    If MessageBox.Show("This field " & wzd.GetFieldName & " has a picklist defined. This may cause inaccurate data entry since the drop down will be using two pick list values." & _
                                                    "The solution is to remove the picklist property from the field descriptor." & vbCr & vbCr & _
                                                    "Remove the picklist from the field property?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                        Exit Sub
                                    End If

                                    'Remove the pick list from the field
                                    Dim oCED As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, em.ManagedEntity.Name)
                                    Dim ofd As ACT.Framework.Database.FieldDescriptor = CustomSubEntity.GetFieldDescriptorFromCustomFieldDescriptor(HostFramework, em, fd)
                                    CustomSubEntity.SubEntityFieldEdit(HostFramework, ofd, oCED)

                                    fd = CustomSubEntity.GetFieldDescriptorByANYString(wzd.GetFieldName, em)
                                    If Not HostFramework.PickLists.GetPickLists()(fd) Is Nothing Then
                                        Exit Sub
                                    End If

                                End If
                            End If

                    End Select
                Catch ex As Exception
                    ' A failure during the picklist check is only logged, and the pairing below
                    ' still takes place.
                    LogError.Write(ex, "frmSelectColumnsSQL:uiBtnAdd_Click:PickList")
                End Try

                field.Text = field.Text & "   <-into->   " & wzd.GetFieldName
                aryAvailableFields.Remove(field)
                aryVisibleFields.Add(field)

                FillVisibleList()
                FillAvailableList()

                ' Selects the pair just appended at the end of the visible list. The available
                ' selection stays at the old index or, if that is now past the end, moves to the
                ' last item; with an empty list this gives -1, which clears the selection.
                lbVisible.SelectedIndex = lbVisible.DataSource.count - 1
                If index < lbAvail.Items.Count Then
                    lbAvail.SelectedIndex = index
                Else
                    lbAvail.SelectedIndex = lbAvail.Items.Count - 1
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnAdd_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected pair back to the available list, dropping everything from the separator
    ''' on. Items reach the visible list only through PopulateListsVisible or uiBtnAdd_Click, and
    ''' both append the separator, so IndexOf finds it.
    ''' </summary>
    Private Sub uiBtnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnRemove.Click
        Try
            If lbVisible.SelectedIndex = -1 Then
                Return
            End If

            Dim index As Integer = lbVisible.SelectedIndex
            Dim field As ObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)
            field.Text = field.Text.Substring(0, field.Text.IndexOf("   <-into->   "))
            aryVisibleFields.Remove(field)
            FillVisibleList()

            aryAvailableFields.Add(field)
            FillAvailableList()

            ' Restores the old index if it is still in range, or else the last item. For example,
            ' removing index 2 of 3 leaves 2 items, and since 2 is not below 2, index 1 is
            ' selected.
            lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            If index < lbVisible.Items.Count Then
                lbVisible.SelectedIndex = index
            Else
                lbVisible.SelectedIndex = lbVisible.Items.Count - 1
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnRemove_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Order in the visible list is the order GetFieldsString writes. The first item, or no
    ''' selection, returns at once; otherwise the item is removed and put back one place earlier, so
    ''' index 2 goes to 1.
    ''' </summary>
    Private Sub uiBtnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim index As Integer = lbVisible.SelectedIndex
            Dim field As ObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)
            If index < 1 Then Return
            aryVisibleFields.Remove(field)
            aryVisibleFields.Insert(index - 1, field)
            FillVisibleList()
            lbVisible.SelectedIndex = index - 1
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveUp_Click")
        End Try
    End Sub

    Private Sub uiBtnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim index As Integer = lbVisible.SelectedIndex
            Dim field As ObjectNamed = CType(lbVisible.SelectedItem, ObjectNamed)
            ' The last item can't move further down; any other item is reinserted one place later
            ' and stays selected.
            If index >= aryVisibleFields.Count - 1 Then Return
            aryVisibleFields.Remove(field)
            aryVisibleFields.Insert(index + 1, field)
            FillVisibleList()
            lbVisible.SelectedIndex = index + 1
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveDown_Click")
        End Try
    End Sub


    Private Sub uiBtnEditExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnEditExcel.Click
        ' Opens the file with the application associated with its type in the shell; the button is
        ' enabled only when the file exists.
        System.Diagnostics.Process.Start(CascadingExcelFile)
    End Sub

    ''' <summary>
    ''' The chosen file becomes the source, and its sheet name is read with index 1. RefreshUI runs
    ''' even after cancel or an error, and it rebuilds both lists from Fields, which this dialog's
    ''' edits never update, so pairs changed since opening are reset.
    ''' </summary>
    Private Sub uiBtnIMprtExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnIMprtExcel.Click
        Try
            Dim fd As New System.Windows.Forms.OpenFileDialog
            fd.Filter = "Excel Files(*.xls; *.xls; *.xlsx; *.xlsm)|*.xls; *.xlsx; *.xlsm|All Files| *.*"
            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                CascadingExcelFile = fd.FileName
                PickListExcelSheetName = ImportEngine.DataManager.GetSheetName(fd.FileName, 1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "uiBtnIMprtExcel_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        RefreshUI()
    End Sub

    ''' <summary>
    ''' With an existing Excel file this only rebuilds from that file. Otherwise a table picker
    ''' runs, and a new table clears Fields and the Excel path so that no old pairs or file carry
    ''' over.
    ''' </summary>
    Private Sub uiBtnImportTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnImportTable.Click
        Try
            If File.Exists(CascadingExcelFile) Then
                FillVisibleList()
                FillAvailableList()
                RefreshUI()
            Else
                Dim wzd As New Components.wzdSelectTable(Nothing, HostFramework, PickListTable, False, -1)
                If wzd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    PickListTable = wzd.GetTableName
                    Fields = ""
                    EntityManager = CustomSubEntity.GetEntityManager(HostFramework, PickListTable)
                    CascadingExcelFile = ""
                    FillVisibleList()
                    FillAvailableList()
                    RefreshUI()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnImportTable_Click")
        End Try
    End Sub

    Private Sub wzdDropdownCascade_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no picklist table set, opening the form goes straight to choosing a source through
        ' the same path as the import button.
        If PickListTable = "" Then
            uiBtnImportTable_Click(sender, e)
        End If
    End Sub
End Class
