' Lets the user map fields of the current opportunity, and optionally of its products, onto custom
' sub-entity tables; it stores that mapping in a preferences view and then creates the matching
' custom records. On load, the attach checkboxes follow the opportunity's existing links. The
' table combos list the custom sub-entities, and a saved table and map rebuild each grid through
' PopulateOppFields or PopulateProFields. Picking another table rebuilds a grid from the live
' field lists instead. SavePreferences turns the grids into "source:target|source:target" strings.
' ConvertOpportunityToCustomTable reads those strings back and relies on the entity managers that
' the populate or selection routines set.
Imports Act.Shared
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities

Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms

Imports Act.UI
Imports Gallanex.Common.UI
Imports Gallanex.Common.UI.WinForm
Imports Act.Framework.ComponentModel
Imports Act.Framework.Opportunities
Imports Act.Framework.Entities
Imports System.ComponentModel
Imports System.IO


Public Class frmOppToCustomTable

#Region "Declarations"

    ''' <summary>
    ''' Supplies the current opportunity, both when the form loads and when the conversion runs.
    ''' </summary>
    Dim HostApplication As ActApplication
    ''' <summary>
    ''' Gives access to the custom entities, opportunity field descriptors and product field
    ''' descriptors.
    ''' </summary>
    Dim HostFramework As ActFramework
    ''' <summary>
    ''' Manager for the opportunity-side custom table. It stays Nothing until
    ''' cboOppTable_SelectedIndexChanged or PopulateOppFields runs, and
    ''' ConvertOpportunityToCustomTable depends on it.
    ''' </summary>
    Private EntityOppManager As CustomEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Manager for the product-side custom table. It is set by cboProTable_SelectedIndexChanged or
    ''' PopulateProFields and used for every product record created during conversion.
    ''' </summary>
    Private EntityProManager As CustomEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Key/value store that the form reads on load, writes in SavePreferences and hands to the
    ''' conversion as its source of mappings.
    ''' </summary>
    Dim PreferencesDuplicate As Preferences_View
    Private _dsStructure As DataSet
    ''' <summary>
    ''' Template cells for the grid columns. The two combo templates hold the current choice list of
    ''' target fields, and each row gets a clone of that list.
    ''' </summary>
    Dim gDgvTxtOpp As New DataGridViewTextBoxCell
    Dim gDgvTxtPro As New DataGridViewTextBoxCell
    Dim gDgvOppTableFields As New DataGridViewComboBoxCell
    Dim gDgvProTableFields As New DataGridViewComboBoxCell
    ''' <summary>
    ''' True only when DisplayErrors.txt exists in the support folder. It decides whether failures
    ''' inside TrackError are written to ImportLog.txt.
    ''' </summary>
    Dim LogFile As Boolean = False

    ''' <summary>
    ''' Preference keys. Checkbox states are stored under these keys as the literal strings held in
    ''' _True and _False.
    ''' </summary>
    Const AttachContacts As String = "Attach Contacts"
    Const AttachCompanies As String = "Attach Companies"
    Const AttachGroups As String = "Attach Groups"
    Const CopyProducts As String = "Copy Products"
    Const OppTable As String = "Opportunity Table"
    Const ProTable As String = "Product Table"
    Const OppMap As String = "Opportunity Map"
    Const ProMap As String = "Product Map"
    Const _True As String = "TRUE"
    Const _False As String = "FALSE"

#End Region

#Region "Methods:Forms"

    ''' <summary>
    ''' Creates the window and takes action objects to work on for
    ''' </summary>
    ''' <param name="HostFramework"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal HostApplication As ActApplication, _
                  ByVal HostFramework As ActFramework, _
                   ByVal PreferencesDuplicate As Preferences_View)
        InitializeComponent()

        ' Kept in fields so that Load, the save routine and the OK handler can all reach the same
        ' host objects and preference store.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesDuplicate = PreferencesDuplicate

        ' The presence of this marker file, not its content, turns on the fallback logging used by
        ' TrackError.
        If File.Exists(GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\DisplayErrors.txt") Then
            Me.LogFile = True
        Else
            Me.LogFile = False
        End If

    End Sub

    Private Sub MyBase_Load() Handles MyBase.Load

        '----- Populate the attach to opportunities checkboxes
        Try
            'contacts
            If Me.HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing).Count > 0 Then
                ' This default comes from whether the opportunity already has at least one linked
                ' contact, not from the saved AttachContacts preference. Companies and groups
                ' below follow the same rule.
                cbxContacts.Checked = True
            Else
                cbxContacts.Checked = False
            End If

            'companies
            If Me.HostApplication.ApplicationState.CurrentOpportunity.GetCompanies(Nothing).Count > 0 Then
                cbxCompanies.Checked = True
            Else
                cbxCompanies.Checked = False
            End If

            'groups
            If Me.HostApplication.ApplicationState.CurrentOpportunity.GetGroups(Nothing).Count > 0 Then
                cbxGroups.Checked = True
            Else
                cbxGroups.Checked = False
            End If


        Catch ex As Exception
            ' A failure here, for example when reading the current opportunity, is only logged.
            ' The separate Try block below still fills the combos.
            LogError.Write(ex, "MyBase_Load:checkboxes")
        End Try

        ' Builds the same table list for both combos and then restores the saved choices.
        Try

            Me.cboOppTable.Items.Clear()
            Me.cboProTable.Items.Clear()

            Dim cs As CustomEntityDescriptor
            '------ Populate combo boxes
            For Each cs In Me.HostFramework.CustomEntities.GetCustomSubEntities()

                ' Custom tables whose names match any of the four listed names are left out of
                ' both combos.
                Dim strCustomerTableName As String = cs.Name.ToString
                strCustomerTableName = cs.Name.ToString
                If strCustomerTableName <> "TOOLKITEXTENDED_OPPORTUN" And _
                    strCustomerTableName <> "GALLANEX_RELATION" And _
                    strCustomerTableName <> "TOOLKITEXTENDED_ACTIVITY" And _
                    strCustomerTableName <> "TOOLKITEXTENDED_ACTV" Then
                    Me.cboOppTable.Items.Add(cs.Name.ToString)
                    Me.cboProTable.Items.Add(cs.Name.ToString)
                End If

            Next

            PopulateCheckBoxes()

            ' The saved table is restored only if its name is still among the listed tables.
            ' Setting Text selects the matching item, which gives PopulateOppFields the
            ' SelectedIndex it reads.
            Dim strOppTable As String = PreferencesDuplicate.GetValue(OppTable)
            If cboOppTable.Items.Contains(strOppTable) Then
                cboOppTable.Text = strOppTable
                PopulateOppFields()
            End If

            ' The product table and map are restored only when CopyProducts was saved as "TRUE".
            ' Checking cbxProductCopy also enables the product controls through its CheckedChanged
            ' handler.
            If Me.PreferencesDuplicate.GetValue(CopyProducts) = _True Then

                Dim strProductTable As String = PreferencesDuplicate.GetValue(ProTable)
                cbxProductCopy.Checked = True

                If Me.cboProTable.Items.Contains(strProductTable) Then
                    cboProTable.Text = strProductTable
                    PopulateProFields()
                End If
            Else
                cbxProductCopy.Checked = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "MyBase_Load")
        End Try

        ' The handlers are attached only after the saved selections are applied. If they were
        ' attached earlier, the restore would rebuild the grids from the live field lists and the
        ' saved mapping shown by the Populate routines would be lost.
        AddHandler Me.cboOppTable.SelectedIndexChanged, AddressOf cboOppTable_SelectedIndexChanged
        AddHandler Me.cboProTable.SelectedIndexChanged, AddressOf cboProTable_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the opportunity grid with one read-only row per opportunity field. Each row's
    ''' target combo is pre-set to a custom field whose alias equals that field's display name, or
    ''' left blank.
    ''' </summary>
    Private Sub cboOppTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Only rows are cleared. The two columns are created once and reused on every later
            ' selection.
            dgvOppToCust.Rows.Clear()

            If Not dgvOppToCust.Columns.Contains("Opportunity Field") Then
                Dim col As DataGridViewColumn = New DataGridViewColumn()
                col.CellTemplate = gDgvTxtOpp
                col.Name = "Opportunity Field"
                col.Width = 200
                dgvOppToCust.Columns.Add(col)
            End If

            If Not dgvOppToCust.Columns.Contains("Custom Table Field") Then
                Dim col As DataGridViewColumn = New DataGridViewColumn()
                col.CellTemplate = gDgvOppTableFields
                col.Name = "Custom Table Field"
                col.Width = 200
                dgvOppToCust.Columns.Add(col)
            End If

            ' The manager is resolved from the selected table name and kept in the field so the
            ' conversion writes to the same table.
            EntityOppManager = CustomSubEntity.GetEntityManager(HostFramework, cboOppTable.Items(cboOppTable.SelectedIndex).ToString)

            gDgvOppTableFields.Items.Clear()
            ' The blank item lets a row stay unmapped, since the conversion skips entries with an
            ' empty target. The second item is the table name followed by "ID"; for a table named
            ' ORDERS that is "ORDERSID".
            gDgvOppTableFields.Items.Add("")
            gDgvOppTableFields.Items.Add(EntityOppManager.ManagedEntity.Name & "ID")
            For Each CustomFields As CustomEntityFieldDescriptor In EntityOppManager.GetCustomEntityFieldDescriptors()
                ' Only fields that have an alias and are writable are offered as targets.
                If Not CustomFields.Alias Is Nothing Then
                    If Not CustomFields.IsReadOnly Then
                        gDgvOppTableFields.Items.Add(CustomFields.Alias)

                    End If
                End If
            Next
            ' The list is sorted, so the blank entry comes first.
            gDgvOppTableFields.Sorted = True

            For Each Field As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In Me.HostFramework.Opportunities.GetMutableEntityFieldDescriptors
                Dim dgvRow As New DataGridViewRow

                'Opportunity side
                Dim dgvCell As New DataGridViewTextBoxCell
                dgvCell.Value = Field.DisplayName
                dgvRow.Cells.Add(dgvCell)
                dgvCell.ReadOnly = True

                'Custom table side
                Dim dgvCellUF As New DataGridViewComboBoxCell
                dgvCellUF.FlatStyle = FlatStyle.Flat
                ' The clone copies the template's current items, so every row gets its own fixed
                ' list of choices.
                dgvCellUF = CType(Me.gDgvOppTableFields.Clone(), DataGridViewComboBoxCell)
                ' For example, an opportunity field shown as "Status" is pre-mapped only if the
                ' custom table has a writable field with exactly that alias.
                If dgvCellUF.Items.Contains(Field.DisplayName) Then
                    dgvCellUF.Value = Field.DisplayName
                Else
                    dgvCellUF.Value = ""
                End If

                dgvRow.Cells.Add(dgvCellUF)

                dgvOppToCust.Rows.Add(dgvRow)
            Next

            ' Rows are ordered by the opportunity field name. The saved map then keeps this order
            ' because SavePreferences walks the rows top to bottom.
            dgvOppToCust.Sort(dgvOppToCust.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Catch ex As Exception
            LogError.Write(ex, "cboOppTable_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Shared painter for both grids. It fills each cell with the opportunity grid's header
    ''' background colour, draws the standard parts over it, and sets Handled so the default
    ''' painting is skipped.
    ''' </summary>
    Private Sub dgvLegends_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvProToCust.CellPainting, dgvOppToCust.CellPainting
        Try
            Dim s As New SolidBrush(dgvOppToCust.ColumnHeadersDefaultCellStyle.BackColor)
            e.Graphics.FillRectangle(s, e.CellBounds)
            s.Dispose()

            e.Paint(e.CellBounds, (DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentForeground Or DataGridViewPaintParts.ErrorIcon Or DataGridViewPaintParts.Focus Or DataGridViewPaintParts.SelectionBackground))
            ' Every side is given ButtonBorderStyle.None, so no extra border is drawn beyond what
            ' e.Paint already produced.
            ControlPaint.DrawBorder(e.Graphics, e.CellBounds, dgvOppToCust.GridColor, 1, ButtonBorderStyle.None, dgvOppToCust.GridColor, 1, ButtonBorderStyle.None, dgvOppToCust.GridColor, 1, ButtonBorderStyle.None, dgvOppToCust.GridColor, 1, ButtonBorderStyle.None)
            e.Handled = True

        Catch ex As Exception
            LogError.Write(ex, "dgvLegends_CellPainting")
        End Try

    End Sub

    ''' <summary>
    ''' Product-side counterpart of the opportunity handler. Its rows come from the product field
    ''' descriptors, and ParentEntityID is kept out of the choices.
    ''' </summary>
    Private Sub cboProTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            dgvProToCust.Rows.Clear()

            If Not dgvProToCust.Columns.Contains("Product Field") Then
                Dim col As DataGridViewColumn = New DataGridViewColumn()
                col.CellTemplate = gDgvTxtOpp
                col.Name = "Product Field"
                col.Width = 200
                dgvProToCust.Columns.Add(col)
            End If

            If Not dgvProToCust.Columns.Contains("Custom Table Field") Then
                Dim col As DataGridViewColumn = New DataGridViewColumn()
                col.CellTemplate = gDgvProTableFields
                col.Name = "Custom Table Field"
                col.Width = 200
                dgvProToCust.Columns.Add(col)
            End If

            EntityProManager = CustomSubEntity.GetEntityManager(HostFramework, cboProTable.Items(cboProTable.SelectedIndex).ToString)

            gDgvProTableFields.Items.Clear()
            gDgvProTableFields.Items.Add("")
            gDgvProTableFields.Items.Add(EntityProManager.ManagedEntity.Name & "ID")
            For Each CustomFields As CustomEntityFieldDescriptor In EntityProManager.GetCustomEntityFieldDescriptors()
                ' And evaluates both operands even when Alias is Nothing. VB string comparison
                ' treats Nothing as an empty string, so the inequality does not throw.
                ' ParentEntityID is left out because the conversion writes it itself.
                If Not CustomFields.Alias Is Nothing And CustomFields.Alias <> "ParentEntityID" Then
                    If Not CustomFields.IsReadOnly Then
                        gDgvProTableFields.Items.Add(CustomFields.Alias)

                    End If
                End If
            Next
            gDgvProTableFields.Sorted = True

            For Each baseFD As Act.Framework.ComponentModel.DBFieldDescriptor In Me.HostFramework.Products.GetFieldDescriptors()

                Dim FD As ProductFieldDescriptor = CType(baseFD, ProductFieldDescriptor)

                Dim dgvRow As New DataGridViewRow


                ' The label falls back from DisplayName to Name and then to an empty string. This
                ' label is also the key the conversion later uses to look up the product field.
                Dim strDisplayName As String = String.Empty
                If Not FD.DisplayName Is Nothing Then
                    strDisplayName = FD.DisplayName
                ElseIf Not FD.Name Is Nothing Then
                    strDisplayName = FD.Name
                End If

                'Products side
                Dim dgvCell As New DataGridViewTextBoxCell
                dgvCell.Value = strDisplayName
                dgvRow.Cells.Add(dgvCell)
                dgvCell.ReadOnly = True

                'Custom table side
                Dim dgvCellUF As New DataGridViewComboBoxCell
                dgvCellUF.FlatStyle = FlatStyle.Flat
                dgvCellUF = CType(Me.gDgvProTableFields.Clone(), DataGridViewComboBoxCell)
                If dgvCellUF.Items.Contains(strDisplayName) Then
                    dgvCellUF.Value = strDisplayName
                Else
                    dgvCellUF.Value = ""
                End If

                dgvRow.Cells.Add(dgvCellUF)

                dgvProToCust.Rows.Add(dgvRow)

            Next

        Catch ex As Exception
            LogError.Write(ex, "cboProTable_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Product table selection and mapping are editable only while product copying is checked.
    ''' </summary>
    Private Sub cbxProductCopy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxProductCopy.CheckedChanged
        If cbxProductCopy.Checked Then
            cboProTable.Enabled = True
            dgvProToCust.Enabled = True
        Else
            cboProTable.Enabled = False
            dgvProToCust.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Stores the current choices and confirms with a message box.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        Call SavePreferences(True)
    End Sub

    ''' <summary>
    ''' Saving first, without a message, makes sure the conversion reads the mapping just built from
    ''' the grids rather than an older stored one.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Call SavePreferences(False)
        ConvertOpportunityToCustomTable(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentOpportunity, PreferencesDuplicate)
    End Sub


    Private Sub PopulateCheckBoxes()

        Try

            'attach to
            Dim ContactsValue As String = Me.PreferencesDuplicate.GetValue(AttachContacts)
            ContactsValue = Me.PreferencesDuplicate.GetValue(AttachCompanies)
            ContactsValue = Me.PreferencesDuplicate.GetValue(AttachContacts)

        Catch ex As Exception
            LogError.Write(ex, "PopulateCheckBoxes")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the product grid from the saved ProMap instead of the live product field list. Each
    ''' "|" entry becomes one row: the text before ":" is the product field and the text after it is
    ''' the target.
    ''' </summary>
    Private Sub PopulateProFields()

        Try
            Dim ProMapValue As String = Me.PreferencesDuplicate.GetValue(ProMap)
            Dim ProMapSplit() As String
            ProMapSplit = Split(ProMapValue, "|")

            If Not dgvProToCust.Columns.Contains("Product Field") Then
                Dim col As DataGridViewColumn = New DataGridViewColumn()
                col.CellTemplate = gDgvTxtOpp
                col.Name = "Product Field"
                col.Width = 200
                dgvProToCust.Columns.Add(col)
            End If

            If Not dgvProToCust.Columns.Contains("Custom Table Field") Then
                Dim col As DataGridViewColumn = New DataGridViewColumn()
                col.CellTemplate = gDgvProTableFields
                col.Name = "Custom Table Field"
                col.Width = 200
                dgvProToCust.Columns.Add(col)
            End If


            ' This relies on the Load handler having selected the saved product table, which sets
            ' SelectedIndex.
            EntityProManager = CustomSubEntity.GetEntityManager(HostFramework, cboProTable.Items(cboProTable.SelectedIndex).ToString)

            gDgvProTableFields.Items.Clear()
            gDgvProTableFields.Items.Add("")
            gDgvProTableFields.Items.Add(EntityProManager.ManagedEntity.Name & "ID")
            For Each CustomFields As CustomEntityFieldDescriptor In EntityProManager.GetCustomEntityFieldDescriptors()
                If Not CustomFields.Alias Is Nothing Then
                    ' ParentEntityID is left out here too, so a saved map cannot point a product
                    ' field at the parent link.
                    If CustomFields.IsReadOnly = False And CustomFields.Alias <> "ParentEntityID" Then
                        gDgvProTableFields.Items.Add(CustomFields.Alias)
                    End If
                End If
            Next
            gDgvProTableFields.Sorted = True

            ' For example, "Price:UnitPrice|Quantity:" gives two rows, and the Quantity row shows
            ' no target.
            For Each mapSplitLine As String In ProMapSplit
                Dim dgvRow As New DataGridViewRow
                Dim mapsplit() As String = Split(mapSplitLine, ":")

                'Products side
                Dim dgvCell As New DataGridViewTextBoxCell
                dgvCell.Value = mapsplit(0)
                dgvRow.Cells.Add(dgvCell)
                dgvCell.ReadOnly = True

                'Custom table side
                Dim dgvCellUF As New DataGridViewComboBoxCell
                dgvCellUF.FlatStyle = FlatStyle.Flat

                dgvCellUF = CType(Me.gDgvProTableFields.Clone(), DataGridViewComboBoxCell)

                ' A saved target that no longer exists in the current table's field list falls
                ' back to blank, so the next save drops that mapping.
                If dgvCellUF.Items.Contains(mapsplit(1)) Then
                    dgvCellUF.Value = mapsplit(1)
                Else
                    dgvCellUF.Value = ""
                End If

                dgvRow.Cells.Add(dgvCellUF)

                dgvProToCust.Rows.Add(dgvRow)

            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateChildTables")
        End Try

    End Sub

    ''' <summary>
    ''' Opportunity-side counterpart of PopulateProFields. Rows keep the saved order, and
    ''' ParentEntityID is not excluded here.
    ''' </summary>
    Private Sub PopulateOppFields()

        Try

            Dim OppMapValue As String = Me.PreferencesDuplicate.GetValue(OppMap)
            Dim OppMapSplit() As String

            OppMapSplit = Split(OppMapValue, "|")

            If Not dgvOppToCust.Columns.Contains("Opportunity Field") Then
                Dim col As DataGridViewColumn = New DataGridViewColumn()
                col.CellTemplate = gDgvTxtOpp
                col.Name = "Opportunity Field"
                col.Width = 200
                dgvOppToCust.Columns.Add(col)
            End If

            If Not dgvOppToCust.Columns.Contains("Custom Table Field") Then
                Dim col As DataGridViewColumn = New DataGridViewColumn()
                col.CellTemplate = gDgvOppTableFields
                col.Name = "Custom Table Field"
                col.Width = 200
                dgvOppToCust.Columns.Add(col)
            End If

            ' The name comes from the selected combo item set in Load. This manager is the one the
            ' conversion later writes through.
            EntityOppManager = CustomSubEntity.GetEntityManager(HostFramework, cboOppTable.Items(cboOppTable.SelectedIndex).ToString)

            gDgvOppTableFields.Items.Clear()
            gDgvOppTableFields.Items.Add("")
            gDgvOppTableFields.Items.Add(EntityOppManager.ManagedEntity.Name & "ID")
            For Each CustomFields As CustomEntityFieldDescriptor In EntityOppManager.GetCustomEntityFieldDescriptors()
                If Not CustomFields.Alias Is Nothing Then
                    If Not CustomFields.IsReadOnly Then
                        gDgvOppTableFields.Items.Add(CustomFields.Alias)
                    End If
                End If
            Next
            gDgvOppTableFields.Sorted = True

            For Each mapSplitLine As String In OppMapSplit
                Dim dgvRow As New DataGridViewRow
                Dim mapsplit() As String = Split(mapSplitLine, ":")

                'Opportunity side
                Dim dgvCell As New DataGridViewTextBoxCell
                dgvCell.Value = mapsplit(0)
                dgvRow.Cells.Add(dgvCell)
                dgvCell.ReadOnly = True

                'Custom table side
                Dim dgvCellUF As New DataGridViewComboBoxCell
                dgvCellUF.FlatStyle = FlatStyle.Flat

                dgvCellUF = CType(Me.gDgvOppTableFields.Clone(), DataGridViewComboBoxCell)

                If dgvCellUF.Items.Contains(mapsplit(1)) Then
                    dgvCellUF.Value = mapsplit(1)
                Else
                    dgvCellUF.Value = ""
                End If

                dgvRow.Cells.Add(dgvCellUF)

                dgvOppToCust.Rows.Add(dgvRow)

            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateFields")
        End Try

    End Sub


    ''' <summary>
    ''' Creates one custom record for the opportunity, links it to the opportunity and optionally to
    ''' its contacts, companies and groups, copies each mapped field whose Act field types match,
    ''' and saves it. When CopyProducts is "TRUE", it then creates one record per opportunity
    ''' product in the product table and stores the opportunity record's ID in ParentEntityID.
    ''' Mappings come from PreferencesConvert, but the link choices come from the form's checkboxes.
    ''' Any exception is logged and stops the rest, and records already updated stay saved.
    ''' </summary>
    Sub ConvertOpportunityToCustomTable(ByVal hostFW As Act.Framework.ActFramework, ByVal opp As Act.Framework.Opportunities.Opportunity, ByVal PreferencesConvert As Preferences_View)
        Try
            '********************************* Oppportunity Table *********************************************

            '----- Create bind source and data source for custom table

            Dim OppOutTable As Object = New BindingSource

            ' The list is fetched with Nothing for both extra arguments. The BindingSource is
            ' typed Object, so DataSource and AddNew are resolved by late binding at run time, and
            ' AddNew creates the new record through that list.
            Dim OppOutList As CustomEntityList(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityList(EntityOppManager, Nothing, Nothing)
            OppOutTable.DataSource = OppOutList

            Dim OppNew As CustomSubEntityGallanex = CType(OppOutTable.AddNew, CustomSubEntityGallanex)

            '----- Assign Parent Relationships
            OppNew.SetOpportunities(hostFW.Opportunities.GetOpportunityAsOpportunityList(opp))

            '----- Other Parent Relationships
            If Me.cbxContacts.Checked Then
                ' A link is set only when its checkbox is ticked and the opportunity has at least
                ' one item of that kind.
                If opp.GetContacts(Nothing).Count > 0 Then
                    OppNew.SetContacts(opp.GetContacts(Nothing))
                End If
            End If

            If Me.cbxCompanies.Checked Then
                If opp.GetCompanies(Nothing).Count > 0 Then
                    OppNew.SetCompanies(opp.GetCompanies(Nothing))
                End If
            End If

            If Me.cbxGroups.Checked Then
                If opp.GetGroups(Nothing).Count > 0 Then
                    OppNew.SetGroups(opp.GetGroups(Nothing))
                End If
            End If

            Dim OppMapValue As String = PreferencesConvert.GetValue(OppMap)

            Dim OppMapSplit() As String
            OppMapSplit = Split(OppMapValue, "|")

            Dim OppNewFD As CustomEntityFieldDescriptor = Nothing
            Dim OppMutableFD As MutableEntityFieldDescriptor = Nothing

            ' Each entry is "source:target". Entries without a colon or with an empty target are
            ' skipped, so "Stage:" is ignored while "Name:Title" is copied.
            For Each mapSplitLine As String In OppMapSplit
                Dim mapsplit() As String = Split(mapSplitLine, ":")

                If mapsplit.Length > 1 AndAlso mapsplit(1) <> "" Then
                    OppNewFD = CustomSubEntity.GetFieldDescriptorByANYString(mapsplit(1), EntityOppManager)
                    OppMutableFD = Opportunities.GetOpportunityFieldDescriptorByANYMutable(hostFW, mapsplit(0))
                    ' A source field missing from the opportunity, or a target missing from the
                    ' custom table, raises an error dialog and the loop continues with the next
                    ' entry.
                    If OppMutableFD Is Nothing Then
                        MessageBox.Show("ERROR: " & mapsplit(0) & " field is missing in the opportunity table. Could not map data from this field.", _
                                        "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        If OppNewFD Is Nothing Then
                            MessageBox.Show("ERROR: " & mapsplit(1) & " field is missing. Could not push data to this field.", _
                                            "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' Values are copied only between fields of the same Act field type. A
                            ' mismatch goes to OppToTableLog.txt without any dialog.
                            If OppNewFD.ACTFieldType = OppMutableFD.ACTFieldType Then
                                OppNewFD.SetValue(OppNew, OppMutableFD.GetValue(opp))
                            Else
                                TrackError(String.Format("Opportunity/Custom Table field type mismatch: {0} {1}", OppMutableFD.DisplayName, OppNewFD.DisplayName), False)
                            End If
                        End If
                    End If
                End If
            Next

            ' The opportunity record is saved before any product record is created, and each
            ' product record then stores this record's ID as its ParentEntityID.
            OppNew.Update()


            '********************************* Child Products Table *********************************************

            If PreferencesConvert.GetValue(CopyProducts) = _True Then

                Dim strProductTable As String = PreferencesConvert.GetValue(ProTable)

                Dim ProMapValue As String = PreferencesConvert.GetValue(ProMap)
                Dim ProMapSplit() As String
                ProMapSplit = Split(ProMapValue, "|")

                '----- Get all the products for the opportunity
                Dim productcheck As CustomEntityList(Of OpportunityProduct) = opp.GetProducts(Nothing)

                ' When the product list is Nothing, no product records are created. An empty list
                ' simply runs the loop zero times.
                If Not productcheck Is Nothing Then
                    '----- Create bind source and data source for custom table
                    Dim ProOutTable As Object = New BindingSource

                    ' The target table here is the one held by EntityProManager, as set by the
                    ' product grid routines.
                    Dim ProOutList As CustomEntityList(Of CustomSubEntityGallanex) = CustomSubEntity.GetEntityList(EntityProManager, Nothing, Nothing)
                    ProOutTable.DataSource = ProOutList

                    Dim ProMutableFD As CustomEntityFieldDescriptor
                    Dim ProNewFD As CustomEntityFieldDescriptor = Nothing

                    '----- Loop through each product of the opportunity
                    For Each infoline As OpportunityProduct In productcheck

                        '----- Create new line on the child (out) table
                        Dim ProNew As CustomSubEntityGallanex = CType(ProOutTable.AddNew, CustomSubEntityGallanex)

                        '----- Assign Parent Relationships
                        ProNew.SetOpportunities(hostFW.Opportunities.GetOpportunityAsOpportunityList(opp))

                        '----- Other Parent Relationships
                        If Me.cbxContacts.Checked Then
                            If opp.GetContacts(Nothing).Count > 0 Then
                                ProNew.SetContacts(opp.GetContacts(Nothing))
                            End If
                        End If

                        If Me.cbxCompanies.Checked Then
                            If opp.GetCompanies(Nothing).Count > 0 Then
                                ProNew.SetCompanies(opp.GetCompanies(Nothing))
                            End If
                        End If

                        If Me.cbxGroups.Checked Then
                            If opp.GetGroups(Nothing).Count > 0 Then
                                ProNew.SetGroups(opp.GetGroups(Nothing))
                            End If
                        End If


                        For Each mapSplitLine As String In ProMapSplit
                            Dim mapsplit() As String = Split(mapSplitLine, ":")

                            If mapsplit.Length > 1 AndAlso mapsplit(1) <> "" Then
                                ' The source field is looked up by alias first and then by display
                                ' name, matching the labels the product grid shows.
                                ProMutableFD = Products.GetFieldDescriptorByAlias(mapsplit(0), hostFW.Products.OpportunityProductManager)
                                If ProMutableFD Is Nothing Then
                                    ProMutableFD = Products.GetFieldDescriptorByDisplayName(mapsplit(0), hostFW.Products.OpportunityProductManager)
                                End If

                                ProNewFD = CustomSubEntity.GetFieldDescriptorByANYString(mapsplit(1), EntityProManager)
                                ' Unlike the opportunity section, missing fields on either side
                                ' are only written to the log, with no dialog.
                                If ProMutableFD Is Nothing OrElse ProNewFD Is Nothing Then
                                    TrackError(String.Format("Product/Custom Table field missing: {0} {1}", mapsplit(0), mapsplit(1)), False)
                                ElseIf ProNewFD.ACTFieldType = ProMutableFD.ACTFieldType Then
                                    ProNewFD.SetValue(ProNew, ProMutableFD.GetValue(infoline))
                                Else
                                    TrackError(String.Format("Product/Custom Table field type mismatch: {0} {1}", mapsplit(0), ProNewFD.DisplayName), False)
                                End If
                            End If

                        Next

                        '****************** Parent relationship *************
                        CustomSubEntity.GetFieldDescriptorByANYString("ParentEntityID", EntityProManager).SetValue(ProNew, OppNew.ID.ToString)

                        '****************** Save ********************************
                        ProNew.Update()
                    Next

                End If

            End If

        Catch ex As Exception
            ' Any failure ends the conversion here. Records already updated before the failure are
            ' kept.
            LogError.Write(ex, "ConvertOpportunityToCustomTable")
        End Try
    End Sub

    ''' <summary>
    ''' Appends one line to ImportLog.txt in the support folder, creating the file if it does not
    ''' exist.
    ''' </summary>
    Private Sub Log(ByVal strTxt As String)
        Dim strErrorFile As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\ImportLog.txt"
        Dim objWriter As New StreamWriter(strErrorFile, True)
        objWriter.WriteLine(strTxt)
        objWriter.Close()
    End Sub
    ''' <summary>
    ''' With OpenFile True, opens OppToTableLog.txt in its associated program. Otherwise it appends
    ''' ErrorString as one line to that file.
    ''' </summary>
    Private Sub TrackError(ByVal ErrorString As String, ByVal OpenFile As Boolean)
        Try
            Dim strErrorFile As String = GallanexEnumorators.GetPreferencePath() & "\" & GallanexEnumorators.GallanexSupportFolder & "\OppToTableLog.txt"

            If OpenFile Then
                System.Diagnostics.Process.Start(strErrorFile)
            Else
                Dim fs As FileStream = New FileStream(strErrorFile, FileMode.Append, FileAccess.Write)
                Dim objWriter As StreamWriter = New StreamWriter(fs)

                objWriter.BaseStream.Seek(0, SeekOrigin.End)

                objWriter.WriteLine(ErrorString)

                ' close the stream
                objWriter.Close()
            End If
        Catch ex As Exception
            ' When writing to the log fails, the exception details go to ImportLog.txt, but only
            ' if the DisplayErrors marker was found at construction.
            If LogFile = True Then Call Log("--------------ERROR----------------------------------------------------")
            If LogFile = True Then Call Log(ex.Message)
            If LogFile = True Then Call Log(ex.StackTrace)
            If LogFile = True Then Call Log("-----------------------------------------------------------------------")
        End Try
    End Sub

#End Region

#Region "Methods:Routines"
    ''' <summary>
    ''' Used for saving and pulling the duplicate pattern
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SavePreferences(ByVal DisplayMessagebox As Boolean)
        ' Writes the four checkbox flags, both table names and both grid mappings into
        ' PreferencesDuplicate. DisplayMessagebox is True only for the Save button.
        Try

            '****************** Check Boxes *************
            '----- Attach to Contact
            If cbxContacts.Checked Then
                Me.PreferencesDuplicate.SetValue(AttachContacts, _True)
            Else
                Me.PreferencesDuplicate.SetValue(AttachContacts, _False)
            End If

            '----- Attach to Company
            If cbxCompanies.Checked Then
                Me.PreferencesDuplicate.SetValue(AttachCompanies, _True)
            Else
                Me.PreferencesDuplicate.SetValue(AttachCompanies, _False)
            End If

            '----- Attach to Group
            If cbxGroups.Checked Then
                Me.PreferencesDuplicate.SetValue(AttachGroups, _True)
            Else
                Me.PreferencesDuplicate.SetValue(AttachGroups, _False)
            End If

            '----- Copy Products
            If cbxProductCopy.Checked Then
                Me.PreferencesDuplicate.SetValue(CopyProducts, _True)
            Else
                Me.PreferencesDuplicate.SetValue(CopyProducts, _False)
            End If

            '****************** Tables *************

            '----- Opportunity Table
            Me.PreferencesDuplicate.SetValue(OppTable, Me.cboOppTable.Text)

            ' Rows ("Name","Title") and ("Stage", empty) produce "Name:Title|Stage:". IIf adds "|"
            ' only before the second and later entries, and an empty cell value formats as an
            ' empty string.
            Dim strOppMapping As String = String.Empty

            Dim dgvOLine As DataGridViewRow
            Try
                For Each dgvOLine In Me.dgvOppToCust.Rows
                    strOppMapping &= String.Format("{0}{1}:{2}", IIf(strOppMapping = String.Empty, "", "|"), _
                     dgvOLine.Cells(0).Value, dgvOLine.Cells(1).Value)
                Next
            Catch ex As Exception
                LogError.Write(ex, "SavePreferences:Opp")
                ' If any row fails, the whole opportunity map is saved as empty rather than partly
                ' built.
                strOppMapping = String.Empty
            End Try

            Me.PreferencesDuplicate.SetValue(OppMap, strOppMapping)

            '----- Product Table
            If cbxProductCopy.Checked Then
                ' The product table and map are stored only while copying is enabled. Otherwise
                ' the map is cleared below.
                Me.PreferencesDuplicate.SetValue(CopyProducts, _True)
                Me.PreferencesDuplicate.SetValue(ProTable, Me.cboProTable.Text)

                Dim strProMapping As String = String.Empty

                Dim dgvPLine As DataGridViewRow
                Try
                    For Each dgvPLine In Me.dgvProToCust.Rows
                        strProMapping &= String.Format("{0}{1}:{2}", IIf(strProMapping = String.Empty, "", "|"), _
                         dgvPLine.Cells(0).Value, dgvPLine.Cells(1).Value)
                    Next
                Catch ex As Exception
                    LogError.Write(ex, "SavePreferences:Product")
                    strProMapping = String.Empty
                End Try

                Me.PreferencesDuplicate.SetValue(ProMap, strProMapping)
            Else
                Me.PreferencesDuplicate.SetValue(CopyProducts, _False)
                Me.PreferencesDuplicate.SetValue(ProTable, Me.cboProTable.Text)
                Me.PreferencesDuplicate.SetValue(ProMap, "") 'This is OK since when copy products is false, this value is irrelevant
            End If

            ' The confirmation is shown only for the Save button. The OK path saves silently
            ' before converting.
            If DisplayMessagebox = True Then MessageBox.Show("Duplicate pattern saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try
    End Sub

    ''' <summary>
    ''' Handling DataError on this grid means the grid does not show its default error dialog for
    ''' invalid cell values.
    ''' </summary>
    Private Sub dgvOppToCust_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvOppToCust.DataError
        Try
            Dim strError As String = ""
        Catch ex As Exception
            LogError.Write(ex, "dgvOppToCust_DataError")
        End Try
    End Sub

    ''' <summary>
    ''' Same handling for the product grid: with a handler attached, the default DataError dialog is
    ''' not shown.
    ''' </summary>
    Private Sub dgvProToCust_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvProToCust.DataError
        Try
            Dim strError As String = ""
        Catch ex As Exception
            LogError.Write(ex, "dgvProToCust_DataError")
        End Try
    End Sub
#End Region

End Class
