' Maps the current opportunity's fields, and optionally its products' fields, onto fields of
' custom sub-entity tables. The mapping is kept in a preferences view and used to create custom
' table records. Load restores the saved table choices and maps into two grids, while picking a
' table lists every source field with a guessed match. Save and OK flatten each grid into a
' "source:custom|..." string. OK then reads those strings back and writes one record for the
' opportunity plus one per product, tied by ParentEntityID. Conversion relies on the entity
' managers that the grid-filling methods set, so a table must be chosen or restored first.
Imports GC = Act.Shared.Collections
Imports ACTFW = Act.Framework
Imports A = Act.Framework.Offline
Imports ACT = Act.UI
Imports O = Act.Framework.Opportunities
Imports PO = Act.Framework.PurchaseOrders
Imports V = Gallanex.Common.Toolkit.Views
Imports F = Act.Framework
Imports Act
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.UI.ImpactControls

''' <summary>
''' Form holding the two mapping grids. Most methods catch their own exceptions and pass them to
''' LogError.Write with a label, so a failure ends the current step without closing the form.
''' </summary>
Public Class frmOppToCustomTable
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    ''' <summary>
    ''' Source of the current opportunity, read both when presetting the checkboxes and when OK
    ''' converts.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Set by whichever method last filled the opportunity grid's option list.
    ''' ConvertOpportunityToCustomTable creates records and resolves custom fields through it, so it
    ''' stays Nothing until an opportunity table has been selected or restored.
    ''' </summary>
    Private EntityOppManager As ACTFW.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Product-table counterpart, assigned only when the product table is selected or restored;
    ''' Load restores it only when CopyProducts was saved as TRUE.
    ''' </summary>
    Private EntityProManager As ACTFW.CustomEntities.CustomEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Key/value store that is read on load, written by SavePreferences and handed to the
    ''' conversion; its keys are the string constants below.
    ''' </summary>
    Private PreferencesDuplicate As Preferences_View
    Private _dsStructure As System.Data.DataSet
    ''' <summary>
    ''' Template for the read-only left column; the product grid's left column uses it too.
    ''' </summary>
    Private gDgvTxtOpp As New System.Windows.Forms.DataGridViewTextBoxCell
    Private gDgvTxtPro As New System.Windows.Forms.DataGridViewTextBoxCell
    ''' <summary>
    ''' Shared combo templates whose Items form the option list for the right column. Each fill
    ''' clears and rebuilds the list, and every new row gets a clone, so a row keeps the list it was
    ''' cloned with.
    ''' </summary>
    Private gDgvOppTableFields As New System.Windows.Forms.DataGridViewComboBoxCell
    Private gDgvProTableFields As New System.Windows.Forms.DataGridViewComboBoxCell
    ''' <summary>
    ''' Turned on in the constructor when a DisplayErrors.txt marker file exists; TrackError writes
    ''' its own failures to ImportLog.txt only when this is set.
    ''' </summary>
    Dim LogFile As Boolean = False
    ''' <summary>
    ''' Preference keys. The map keys hold the grid contents as flattened by SavePreferences.
    ''' </summary>
    Const AttachContacts As String = "Attach Contacts"
    Const AttachCompanies As String = "Attach Companies"
    Const AttachGroups As String = "Attach Groups"
    Const CopyProducts As String = "Copy Products"
    Const OppTable As String = "Opportunity Table"
    Const ProTable As String = "Product Table"
    Const OppMap As String = "Opportunity Map"
    Const ProMap As String = "Product Map"
    ''' <summary>
    ''' Boolean preferences are stored as these exact strings and read back by string comparison
    ''' with _True.
    ''' </summary>
    Const _True As String = "TRUE"
    Const _False As String = "FALSE"

    ''' <summary>
    ''' Stores the host objects and the preferences view, then decides once, at construction,
    ''' whether failure logging is on; creating or deleting the marker file later has no effect on
    ''' an open form.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesDuplicate As Preferences_View)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesDuplicate = PreferencesDuplicate
        If System.IO.File.Exists(Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\\DisplayErrors.txt") Then
            LogFile = True
        Else
            LogFile = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the two table lists and restores the saved choices. The table-change handlers are
    ''' attached only at the end, so setting Text here does not trigger the default rows that would
    ''' replace the restored map.
    ''' </summary>
    Private Sub MyBase_Load() Handles MyBase.Load

        Try

            ' Each box starts checked when the current opportunity already has at least one linked
            ' item of that kind. This block has its own Try, so a failure here does not stop the
            ' table lists from loading.
            If Me.HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing).Count > 0 Then
                cbxContacts.Checked = True
            Else
                cbxContacts.Checked = False
            End If

            If Me.HostApplication.ApplicationState.CurrentOpportunity.GetCompanies(Nothing).Count > 0 Then
                cbxCompanies.Checked = True
            Else
                cbxCompanies.Checked = False
            End If

            If Me.HostApplication.ApplicationState.CurrentOpportunity.GetGroups(Nothing).Count > 0 Then
                cbxGroups.Checked = True
            Else
                cbxGroups.Checked = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "MyBase_Load:checkboxes")
        End Try

        Try
            Me.cboOppTable.Items.Clear()
            Me.cboProTable.Items.Clear()
            ' Every custom sub-entity goes into both lists except the four names below, which the
            ' empty Case skips.
            For Each cse As ACTFW.CustomEntities.CustomEntityDescriptor In Me.HostFramework.CustomEntities.GetCustomSubEntities
                Dim temp As String = cse.Name.ToString
                temp = cse.Name.ToString
                Select Case temp
                    Case "TOOLKITEXTENDED_OPPORTUN", "GALLANEX_RELATION", "TOOLKITEXTENDED_ACTIVITY", "TOOLKITEXTENDED_ACTV"

                    Case Else
                        Me.cboOppTable.Items.Add(cse.Name.ToString)
                        Me.cboProTable.Items.Add(cse.Name.ToString)
                End Select
            Next

            PopulateCheckBoxes()

            ' A saved table name is restored only if it is still among the listed tables; a
            ' missing or renamed table leaves the combo and grid empty.
            Dim OppTableName As String = PreferencesDuplicate.GetValue(OppTable)

            If cboOppTable.Items.Contains(OppTableName) Then
                cboOppTable.Text = OppTableName
                ' Rows come from the saved map, not from the full field list, so the grid shows
                ' exactly what was last saved.
                PopulateOppFields()
            End If

            ' The product side is restored only when CopyProducts was saved as the exact string
            ' TRUE; otherwise the box is cleared.
            If PreferencesDuplicate.GetValue(CopyProducts) = _True Then
                Dim ProTableName As String = PreferencesDuplicate.GetValue(ProTable)
                Me.cbxProductCopy.Checked = True
                If Me.cboProTable.Items.Contains(ProTableName) Then
                    Me.cboProTable.Text = ProTableName
                    PopulateProFields()
                End If
            Else
                Me.cbxProductCopy.Checked = False
            End If

        Catch ex As Exception
            LogError.Write(ex, "MyBase_Load")
        End Try

        ' From here on, a user selection rebuilds the grid and discards the restored rows.
        AddHandler Me.cboOppTable.SelectedIndexChanged, AddressOf cboOppTable_SelectedIndexChanged
        AddHandler Me.cboProTable.SelectedIndexChanged, AddressOf cboProTable_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Rebuilds the opportunity grid for the newly chosen table. It makes one row per opportunity
    ''' field, each with a combo listing the table's writable fields, preselected where the names
    ''' match.
    ''' </summary>
    Private Sub cboOppTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.dgvOppToCust.Rows.Clear()

            Dim ocOppFields As DataGridViewColumn
            ' Columns are created on the first fill only and reused afterwards; Contains checks
            ' them by these names.
            If Not Me.dgvOppToCust.Columns.Contains("Opportunity Field") Then
                ocOppFields = New DataGridViewColumn()
                ocOppFields.CellTemplate = gDgvTxtOpp
                ocOppFields.Name = "Opportunity Field"
                ocOppFields.Width = 200
                Me.dgvOppToCust.Columns.Add(ocOppFields)
            End If

            Dim ocOppTableFields As DataGridViewColumn
            If Not Me.dgvOppToCust.Columns.Contains("Custom Table Field") Then
                ocOppTableFields = New DataGridViewColumn()
                ocOppTableFields.CellTemplate = Me.gDgvOppTableFields
                ocOppTableFields.Name = "Custom Table Field"
                ocOppTableFields.Width = 200
                Me.dgvOppToCust.Columns.Add(ocOppTableFields)
            End If


            '''''''''''''''''''''
            '''''''' OPPS '''''''
            '''''''''''''''''''''

            EntityOppManager = CustomSubEntity.GetEntityManager(HostFramework, cboOppTable.Items(cboOppTable.SelectedIndex).ToString)

            ' Option list: a blank entry meaning unmapped, then the table's ID field named from
            ' the entity name plus "ID" (a table named Projects gives ProjectsID), then every
            ' field that has an alias and is not read-only, since conversion writes into these
            ' fields.
            Me.gDgvOppTableFields.Items.Clear()
            Me.gDgvOppTableFields.Items.Add("")

            ' control ID field
            Me.gDgvOppTableFields.Items.Add(EntityOppManager.ManagedEntity.Name + "ID")
            For Each mef As ACTFW.CustomEntities.CustomEntityFieldDescriptor In Me.EntityOppManager.GetCustomEntityFieldDescriptors
                If mef.Alias IsNot Nothing Then
                    If Not mef.IsReadOnly Then
                        Me.gDgvOppTableFields.Items.Add(mef.Alias)
                    End If
                End If
            Next

            ' Sorting keeps the blank entry at the top, because an empty string orders before any
            ' text.
            Me.gDgvOppTableFields.Sorted = True


            '''''''''''''''''''''''''''''''''''''''''''''''''
            '''''         LOAD OPPORTUNITY FIELDS       '''''
            '''''''''''''''''''''''''''''''''''''''''''''''''

            For Each df As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In Me.HostFramework.Opportunities.GetMutableEntityFieldDescriptors()
                ' Walk through all the fields in the opportunity database

                Dim NewRow As New DataGridViewRow


                Dim OppField As New DataGridViewTextBoxCell
                OppField.Value = df.DisplayName
                NewRow.Cells.Add(OppField)
                ' The left cell is the opportunity field's display name, which SavePreferences
                ' later stores as the source half of each pair.
                OppField.ReadOnly = True

                Dim MyComboCell As New DataGridViewComboBoxCell
                MyComboCell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
                ' The row's combo is a copy of the template, so it carries the option list just
                ' built.
                MyComboCell = Me.gDgvOppTableFields.Clone

                ' Matching uses exact item equality. An opportunity field shown as Status is
                ' preselected only if the table has a writable field aliased Status; otherwise the
                ' row starts unmapped.
                If MyComboCell.Items.Contains(df.DisplayName) Then
                    MyComboCell.Value = df.DisplayName
                Else
                    MyComboCell.Value = ""
                End If

                NewRow.Cells.Add(MyComboCell)

                Me.dgvOppToCust.Rows.Add(NewRow)
            Next

            ' Rows are sorted by opportunity field name, and SavePreferences keeps this order in
            ' the saved map.
            Me.dgvOppToCust.Sort(Me.dgvOppToCust.Columns((0)), System.ComponentModel.ListSortDirection.Ascending)

        Catch ex As Exception
            LogError.Write(ex, "cboOppTable_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Custom painting shared by both grids. Every cell, headers included, first gets the
    ''' opportunity grid's header background, then the standard parts are drawn over it, except the
    ''' content background.
    ''' </summary>
    Private Sub dgvLegends_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles dgvProToCust.CellPainting, dgvOppToCust.CellPainting
        Try
            Dim gridBrush As Brush = New SolidBrush(Me.dgvOppToCust.ColumnHeadersDefaultCellStyle.BackColor)
            e.Graphics.FillRectangle(gridBrush, e.CellBounds)
            gridBrush.Dispose()
            e.Paint(e.CellBounds, DataGridViewPaintParts.Background Or _
                     DataGridViewPaintParts.Border Or _
                     DataGridViewPaintParts.ContentForeground Or _
                     DataGridViewPaintParts.ErrorIcon Or _
                     DataGridViewPaintParts.Focus Or _
                     DataGridViewPaintParts.SelectionBackground)
            ' All four sides use ButtonBorderStyle.None, so this call adds no lines; the visible
            ' grid lines come from the Border part painted above.
            ControlPaint.DrawBorder(e.Graphics, e.CellBounds, dgvOppToCust.GridColor, 1, ButtonBorderStyle.None, _
                                                     dgvOppToCust.GridColor, 1, ButtonBorderStyle.None, _
                                                     dgvOppToCust.GridColor, 1, ButtonBorderStyle.None, _
                                                     dgvOppToCust.GridColor, 1, ButtonBorderStyle.None)
            ' Marks the cell as painted so the grid skips its default drawing, which would
            ' otherwise cover the fill.
            e.Handled = True
        Catch ex As Exception
            LogError.Write(ex, "dgvLegends_CellPainting")
        End Try
    End Sub

    ''' <summary>
    ''' Product counterpart of the opportunity handler, with two differences. ParentEntityID is left
    ''' out of the options because conversion fills it itself to link each product record to its
    ''' parent, and the rows are not sorted afterwards.
    ''' </summary>
    Private Sub cboProTable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.dgvProToCust.Rows.Clear()

            Dim ocProFields As DataGridViewColumn
            If Not Me.dgvProToCust.Columns.Contains("Product Field") Then
                ocProFields = New DataGridViewColumn()
                ocProFields.CellTemplate = gDgvTxtOpp
                ocProFields.Name = "Product Field"
                ocProFields.Width = 200
                Me.dgvProToCust.Columns.Add(ocProFields)
            End If

            Dim ocProTableFields As DataGridViewColumn
            If Not Me.dgvProToCust.Columns.Contains("Custom Table Field") Then
                ocProTableFields = New DataGridViewColumn()
                ocProTableFields.CellTemplate = Me.gDgvProTableFields
                ocProTableFields.Name = "Custom Table Field"
                ocProTableFields.Width = 200
                Me.dgvProToCust.Columns.Add(ocProTableFields)
            End If

            '''''''''''''''''''''
            '''''''' PRO  ''''''''
            '''''''''''''''''''''
            EntityProManager = CustomSubEntity.GetEntityManager(HostFramework, cboProTable.Items(cboProTable.SelectedIndex).ToString)
            Me.gDgvProTableFields.Items.Clear()
            Me.gDgvProTableFields.Items.Add("")
            ' control ID field
            Me.gDgvProTableFields.Items.Add(EntityProManager.ManagedEntity.Name + "ID")

            For Each mef As ACTFW.CustomEntities.CustomEntityFieldDescriptor In Me.EntityProManager.GetCustomEntityFieldDescriptors
                ' And evaluates both sides, so Alias is compared with ParentEntityID even when it
                ' is Nothing; VB treats Nothing as an empty string in that comparison, so no
                ' exception arises.
                If mef.Alias IsNot Nothing And mef.Alias <> "ParentEntityID" Then
                    If Not mef.IsReadOnly Then
                        Me.gDgvProTableFields.Items.Add(mef.Alias)
                    End If
                End If
            Next

            Me.gDgvProTableFields.Sorted = True

            '''''''''''''''''''''''''''''''''''''''''''''''''
            '''''         LOAD PRODUCT FIELDS       '''''
            '''''''''''''''''''''''''''''''''''''''''''''''''

            ' Walk through all the fields in the product database
            For Each df As Act.Framework.Opportunities.ProductFieldDescriptor In Me.HostFramework.Products.GetFieldDescriptors()

                Dim NewRow As New DataGridViewRow
                Dim a As String = String.Empty
                ' The label falls back from DisplayName to Name and stays empty when both are
                ' Nothing. It is both the row text and the value matched against the options.
                If df.DisplayName IsNot Nothing Then
                    a = df.DisplayName
                ElseIf df.Name IsNot Nothing Then
                    a = df.Name
                End If

                Dim ProField As New DataGridViewTextBoxCell
                ProField.Value = a
                NewRow.Cells.Add(ProField)
                ProField.ReadOnly = True

                Dim MyComboCell As New DataGridViewComboBoxCell
                MyComboCell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
                MyComboCell = Me.gDgvProTableFields.Clone

                ' Same exact-match preselection as for opportunities, using that label.
                If MyComboCell.Items.Contains(a) Then
                    MyComboCell.Value = a
                Else
                    MyComboCell.Value = ""
                End If

                NewRow.Cells.Add(MyComboCell)

                Me.dgvProToCust.Rows.Add(NewRow)

            Next

        Catch ex As Exception
            LogError.Write(ex, "cboProTable_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Only enables or disables the product controls. Whether products are copied is stored by
    ''' SavePreferences and read back from preferences during conversion.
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
    ''' Save stores the pattern and confirms with a message box; no records are created.
    ''' </summary>
    Private Sub uiBtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnSave.Click
        SavePreferences(True)
    End Sub

    ''' <summary>
    ''' OK saves quietly first, so the conversion below reads the mapping currently shown in the
    ''' grids rather than an older saved one. The form is not closed here.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        SavePreferences(False)
        ConvertOpportunityToCustomTable(HostFramework, HostApplication.ApplicationState.CurrentOpportunity, PreferencesDuplicate)
    End Sub

    Private Sub PopulateCheckBoxes()
        Try
            Dim temp As String = PreferencesDuplicate.GetValue(frmOppToCustomTable.AttachContacts)
            temp = PreferencesDuplicate.GetValue(AttachCompanies)
            temp = PreferencesDuplicate.GetValue(frmOppToCustomTable.AttachContacts)

        Catch ex As Exception
            LogError.Write(ex, "PopulateCheckBoxes")
        End Try

    End Sub

    ''' <summary>
    ''' Refills the product grid from the saved ProMap string, laid out as productField:customField
    ''' pairs joined by |. For example, Price:UnitCost|Quantity: gives two rows: Price preselected
    ''' to UnitCost, and Quantity left blank.
    ''' </summary>
    Private Sub PopulateProFields()
        Try
            ' Get Entries in Prefernces view for Opportunity Duplicate
            Dim _prefProMap As String = PreferencesDuplicate.GetValue(ProMap)
            ' Create pairs of child tables and their equvalanent in the customer application
            Dim prePair() As String = Strings.Split(_prefProMap, "|")

            ' Same one-time column creation as the table-change handler, since Load runs this
            ' before any user selection.
            Dim ocProFields As DataGridViewColumn
            If Not Me.dgvProToCust.Columns.Contains("Product Field") Then
                ocProFields = New DataGridViewColumn()
                ocProFields.CellTemplate = gDgvTxtOpp
                ocProFields.Name = "Product Field"
                ocProFields.Width = 200
                Me.dgvProToCust.Columns.Add(ocProFields)
            End If

            Dim ocProTableFields As DataGridViewColumn
            If Not Me.dgvProToCust.Columns.Contains("Custom Table Field") Then
                ocProTableFields = New DataGridViewColumn()
                ocProTableFields.CellTemplate = Me.gDgvProTableFields
                ocProTableFields.Name = "Custom Table Field"
                ocProTableFields.Width = 200
                Me.dgvProToCust.Columns.Add(ocProTableFields)
            End If

            '''''''''''''''''''''
            '''''''' INTO '''''''
            '''''''''''''''''''''

            EntityProManager = CustomSubEntity.GetEntityManager(HostFramework, cboProTable.Items(cboProTable.SelectedIndex).ToString)
            ' Uses the table that Load restored into the combo; the option list is rebuilt exactly
            ' as in cboProTable_SelectedIndexChanged.
            Me.gDgvProTableFields.Items.Clear()
            Me.gDgvProTableFields.Items.Add("")
            ' control ID field
            Me.gDgvProTableFields.Items.Add(EntityProManager.ManagedEntity.Name + "ID")

            For Each mef As ACTFW.CustomEntities.CustomEntityFieldDescriptor In Me.EntityProManager.GetCustomEntityFieldDescriptors
                If mef.Alias IsNot Nothing Then
                    If Not mef.IsReadOnly And mef.Alias <> "ParentEntityID" Then
                        Me.gDgvProTableFields.Items.Add(mef.Alias)
                    End If
                End If
            Next

            Me.gDgvProTableFields.Sorted = True


            ' Step thorugh the details (inner) in preferences for this child table
            For Each detail As String In prePair
                ' Inside this loop ProTable names the split entry, hiding the preference key
                ' constant of the same name.
                Dim ProTable As String()

                Dim NewRow As New DataGridViewRow
                ' An entry without a colon has no second element, so reading ProTable(1) throws
                ' and the Catch below ends the fill with only the rows added so far. An empty
                ' saved map splits into one empty entry and hits this case.
                ProTable = Strings.Split(detail, ":")

                Dim ProField As New DataGridViewTextBoxCell
                ProField.Value = ProTable(0)
                NewRow.Cells.Add(ProField)
                ProField.ReadOnly = True

                Dim MyComboCell As New DataGridViewComboBoxCell
                MyComboCell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
                MyComboCell = Me.gDgvProTableFields.Clone

                ' A saved custom field that no longer exists in the table, or is now read-only,
                ' shows as blank and will be saved as unmapped next time.
                If MyComboCell.Items.Contains(ProTable(1)) Then
                    MyComboCell.Value = ProTable(1)
                Else
                    MyComboCell.Value = ""
                End If

                NewRow.Cells.Add(MyComboCell)

                Me.dgvProToCust.Rows.Add(NewRow)

            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateChildTables")
        End Try
    End Sub

    ''' <summary>
    ''' Opportunity counterpart of PopulateProFields. It uses the same OppMap format and parsing and
    ''' the same option list as the table-change handler, and rows appear in the saved order.
    ''' </summary>
    Private Sub PopulateOppFields()
        Try
            ' Get Entries in Prefernces view for Opportunity Duplicate
            Dim _prefOppMap As String = PreferencesDuplicate.GetValue(OppMap)
            ' Create pairs of child tables and their equvalanent in the customer application
            Dim prePair() As String = Strings.Split(_prefOppMap, "|")

            Dim ocOppFields As DataGridViewColumn
            If Not Me.dgvOppToCust.Columns.Contains("Opportunity Field") Then
                ocOppFields = New DataGridViewColumn()
                ocOppFields.CellTemplate = gDgvTxtOpp
                ocOppFields.Name = "Opportunity Field"
                ocOppFields.Width = 200
                Me.dgvOppToCust.Columns.Add(ocOppFields)
            End If

            Dim ocOppTableFields As DataGridViewColumn
            If Not Me.dgvOppToCust.Columns.Contains("Custom Table Field") Then
                ocOppTableFields = New DataGridViewColumn()
                ocOppTableFields.CellTemplate = Me.gDgvOppTableFields
                ocOppTableFields.Name = "Custom Table Field"
                ocOppTableFields.Width = 200
                Me.dgvOppToCust.Columns.Add(ocOppTableFields)
            End If

            '''''''''''''''''''''
            '''''''' INTO '''''''
            '''''''''''''''''''''

            EntityOppManager = CustomSubEntity.GetEntityManager(HostFramework, cboOppTable.Items(cboOppTable.SelectedIndex).ToString)
            Me.gDgvOppTableFields.Items.Clear()
            Me.gDgvOppTableFields.Items.Add("")
            ' control ID field
            Me.gDgvOppTableFields.Items.Add(EntityOppManager.ManagedEntity.Name + "ID")

            For Each mef As ACTFW.CustomEntities.CustomEntityFieldDescriptor In Me.EntityOppManager.GetCustomEntityFieldDescriptors
                If mef.Alias IsNot Nothing Then
                    If Not mef.IsReadOnly Then
                        Me.gDgvOppTableFields.Items.Add(mef.Alias)
                    End If
                End If
            Next

            Me.gDgvOppTableFields.Sorted = True

            ' Step thorugh the details (inner) in preferences for this child table
            For Each detail As String In prePair
                Dim OppTable As String()

                Dim NewRow As New DataGridViewRow
                OppTable = Strings.Split(detail, ":")

                Dim OppField As New DataGridViewTextBoxCell
                OppField.Value = OppTable(0)
                NewRow.Cells.Add(OppField)
                OppField.ReadOnly = True

                Dim MyComboCell As New DataGridViewComboBoxCell
                MyComboCell.FlatStyle = System.Windows.Forms.FlatStyle.Flat
                MyComboCell = Me.gDgvOppTableFields.Clone

                ' Only the right-hand value is checked against the options; the left-hand field
                ' name is shown as saved.
                If MyComboCell.Items.Contains(OppTable(1)) Then
                    MyComboCell.Value = OppTable(1)
                Else
                    MyComboCell.Value = ""
                End If

                NewRow.Cells.Add(MyComboCell)

                Me.dgvOppToCust.Rows.Add(NewRow)

            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateFields")
        End Try
    End Sub


    ''' <summary>
    ''' Creates one record in the chosen opportunity table from opp, and optionally one record per
    ''' opportunity product in the product table, filling fields from the pairs saved in
    ''' PreferencesConvert. Checkbox states and entity managers come from the form, while the maps
    ''' and CopyProducts come from the preferences.
    ''' </summary>
    Public Sub ConvertOpportunityToCustomTable(ByVal hostFW As F.ActFramework, ByVal opp As F.Opportunities.Opportunity, ByVal PreferencesConvert As Preferences_View)
        ' ****************************************************************************************
        '   This converts the current Opportnity to a Custom Table record 
        ' ****************************************************************************************
        Dim NewCustomRecord As Object
        Dim CustomEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Dim NewCustomRecord2 As CustomSubEntityGallanex

        Try
            '/// First create the new Custom Table record to be assigned to the Opportunity
            NewCustomRecord = New System.Windows.Forms.BindingSource
            ' The new record is created through a BindingSource over this entity list: AddNew
            ' returns a new item from the list, which is then used as a custom entity.
            CustomEntityList = CustomSubEntity.GetEntityList(EntityOppManager, Nothing, Nothing)

            NewCustomRecord.DataSource = CustomEntityList
            NewCustomRecord2 = NewCustomRecord.AddNew()
            ' Links the new record to the source opportunity before any field values are copied.
            NewCustomRecord2.SetOpportunities(hostFW.Opportunities.GetOpportunityAsOpportunityList(opp))

            ' Linked contacts, companies and groups are copied only when the box is checked and
            ' the opportunity has at least one such item.
            If cbxContacts.Checked Then
                If opp.GetContacts(Nothing).Count > 0 Then
                    NewCustomRecord2.SetContacts(opp.GetContacts(Nothing))
                End If
            End If

            If cbxCompanies.Checked Then
                If opp.GetCompanies(Nothing).Count > 0 Then
                    NewCustomRecord2.SetCompanies(opp.GetCompanies(Nothing))
                End If
            End If

            If cbxGroups.Checked Then
                If opp.GetGroups(Nothing).Count > 0 Then
                    NewCustomRecord2.SetGroups(opp.GetGroups(Nothing))
                End If
            End If

            Dim _prefOppMap As String = PreferencesConvert.GetValue(OppMap)
            Dim pair() As String = Strings.Split(_prefOppMap, "|")
            Dim cef As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
            Dim mef As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing

            ' Pairs without a custom field, as SavePreferences writes for unmapped rows (Status:),
            ' and entries without a colon fall into the empty branch and are skipped.
            For Each s As String In pair
                ' Make pairs of entries that tie a field in a child tables with an orid
                Dim _pair() As String = Strings.Split(s, ":")
                ' Set up an entry for each child table and it's orids
                If _pair.Length < 2 OrElse _pair(1) = "" Then
                Else

                    ' Both descriptors are looked up from the saved texts: the custom side among
                    ' the table's fields, the opportunity side among the framework's opportunity
                    ' fields.
                    cef = CustomSubEntity.GetFieldDescriptorByANYString(_pair(1), EntityOppManager)
                    ' Fancy,  assign the Opportunities value to a custom table value 
                    mef = Opportunities.GetOpportunityFieldDescriptorByANYMutable(hostFW, _pair(0))

                    If cef Is Nothing OrElse mef Is Nothing Then
                        TrackError(String.Format("Opportunity/Custom Table field missing: {0} {1}", _pair(0), _pair(1)), False)
                    ElseIf cef.ACTFieldType = mef.ACTFieldType Then
                        cef.SetValue(NewCustomRecord2, mef.GetValue(opp))
                    Else
                        TrackError(String.Format("Opportunity/Custom Table field type mismatch: {0} {1}", mef.DisplayName, cef.DisplayName), False)
                    End If

                End If
            Next

            ' The parent record is saved before the product loop, whose records store this
            ' record's ID in ParentEntityID.
            Call NewCustomRecord2.Update()

            '/////////////////////////////////////////////////////////////
            '/////////// PRODUCTS  //////////////////////////////////////
            '/////////////////////////////////////////////////////////////

            If PreferencesConvert.GetValue(CopyProducts) = _True Then

                ' When reached through OK, SavePreferences has just stored the checkbox state
                ' under CopyProducts, so the preference and the box agree.
                Dim _prefProTable As String = PreferencesConvert.GetValue(ProTable)
                Dim _prefProMap As String = PreferencesConvert.GetValue(ProMap)
                Dim proPair() As String = Strings.Split(_prefProMap, "|")
                Dim oppProducts As Act.Framework.CustomEntities.CustomEntityList(Of F.Opportunities.OpportunityProduct) = opp.GetProducts(Nothing)

                If Not oppProducts Is Nothing Then

                    Dim NewProductRecord As Object
                    Dim ProCustomEntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

                    '/// First create the new Custom Table record to be assigned to the Opportunity
                    '--- create a new instance of the control object

                    NewProductRecord = New System.Windows.Forms.BindingSource

                    ' Set datasource to the CustomEntityList
                    ProCustomEntityList = CustomSubEntity.GetEntityList(EntityProManager, Nothing, Nothing)
                    ' One BindingSource serves every product record; each AddNew adds a further
                    ' item to the same list.
                    NewProductRecord.DataSource = ProCustomEntityList


                    Dim cefc As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Nothing
                    Dim cefp As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

                    ' Each product gets its own record, linked to the same opportunity and to the
                    ' same contacts, companies and groups as the parent.
                    For Each oppPro As Act.Framework.Opportunities.OpportunityProduct In oppProducts

                        Dim NewCustomRecord3 As CustomSubEntityGallanex
                        NewCustomRecord3 = NewProductRecord.AddNew()

                        ' Save the Parent Opportunity, all Child Tables will start with the originating OppID
                        NewCustomRecord3.SetOpportunities(hostFW.Opportunities.GetOpportunityAsOpportunityList(opp))
                        ' Set the contact or company if checked for this as well
                        If cbxContacts.Checked Then
                            If opp.GetContacts(Nothing).Count > 0 Then
                                NewCustomRecord3.SetContacts(opp.GetContacts(Nothing))
                            End If
                        End If

                        If cbxCompanies.Checked Then
                            If opp.GetCompanies(Nothing).Count > 0 Then
                                NewCustomRecord3.SetCompanies(opp.GetCompanies(Nothing))
                            End If
                        End If

                        If cbxGroups.Checked Then
                            If opp.GetGroups(Nothing).Count > 0 Then
                                NewCustomRecord3.SetGroups(opp.GetGroups(Nothing))
                            End If
                        End If

                        ' Step thorugh the pattern and add in the values from the Opportunities child table into this new custom table

                        For Each s As String In proPair
                            ' Make pairs of entries that tie a field in a child tables with an orid
                            Dim _pair() As String = Strings.Split(s, ":")
                            ' Set up an entry for each child table and it's orids
                            If _pair.Length < 2 OrElse _pair(1) = "" Then
                            Else

                                ' Product fields are found by alias first and by display name
                                ' second; the product grid stores the display name, or the name
                                ' when that is missing.
                                cefp = Products.GetFieldDescriptorByAlias(_pair(0), hostFW.Products.OpportunityProductManager)

                                If cefp Is Nothing Then
                                    cefp = Products.GetFieldDescriptorByDisplayName(_pair(0), hostFW.Products.OpportunityProductManager)
                                End If

                                cefc = CustomSubEntity.GetFieldDescriptorByANYString(_pair(1), EntityProManager)

                                If cefc Is Nothing OrElse cefp Is Nothing Then
                                    TrackError(String.Format("Product/Custom Table field missing: {0} {1}", _pair(0), _pair(1)), False)
                                ElseIf cefc.ACTFieldType = cefp.ACTFieldType Then
                                    ' Same equal-type rule as for opportunity fields, with the
                                    ' value read from this product.
                                    cefc.SetValue(NewCustomRecord3, cefp.GetValue(oppPro))
                                Else
                                    TrackError(String.Format("Product/Custom Table field type mismatch: {0} {1}", _pair(0), cefc.DisplayName), False)
                                End If

                            End If
                        Next
                        ' Assign this new product custom record to the parent opportunity
                        CustomSubEntity.GetFieldDescriptorByANYString("ParentEntityID", EntityProManager).SetValue(NewCustomRecord3, NewCustomRecord2.ID.ToString)

                        ' Ties the product record to the parent by storing the parent's ID as text
                        ' in ParentEntityID, a field kept out of the grid options so the map
                        ' cannot set it. Each product record is then saved on its own, so if a
                        ' later product fails, the ones already updated stay saved.
                        Call NewCustomRecord3.Update()

                    Next

                End If
            End If

        Catch ex As Exception
            ' Any exception ends the whole conversion; records already updated are kept and
            ' nothing is rolled back.
            LogError.Write(ex, "ConvertOpportunityToCustomTable")
        End Try

    End Sub

    ''' <summary>
    ''' Appends one line to ImportLog.txt in a folder under My Documents, opening and closing the
    ''' file on every call. The StreamWriter append flag creates the file if it is missing.
    ''' </summary>
    Private Sub Log(ByVal strTxt As String)
        Dim myLogFile As String = Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\\ImportLog.txt"
        Dim sLogFile As New System.IO.StreamWriter(myLogFile, True)
        sLogFile.WriteLine(strTxt)
        sLogFile.Close()
    End Sub

    ''' <summary>
    ''' Collects field-mapping problems in OppToTableLog.txt in the same folder, one line per call.
    ''' With OpenFile set, it opens that file with its associated program instead of writing; every
    ''' call in this form passes False.
    ''' </summary>
    Private Sub TrackError(ByVal ErrorString As String, ByVal OpenFile As Boolean)
        'See if error log file exists...create and open it...add error

        Try
            Dim FileToOpen As String = Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V11\\OppToTableLog.txt"

            If OpenFile Then
                Process.Start(FileToOpen)
            Else
                Dim fs As System.IO.FileStream = New System.IO.FileStream(FileToOpen, System.IO.FileMode.Append, System.IO.FileAccess.Write)
                Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(fs)
                sw.BaseStream.Seek(0, System.IO.SeekOrigin.End)
                sw.WriteLine(ErrorString)
                sw.Close()
            End If
        Catch ex As Exception
            ' A failure while logging is written to ImportLog.txt only when the marker file was
            ' found at construction; otherwise it is dropped.
            If LogFile Then Log("--------------ERROR----------------------------------------------------")
            If LogFile Then Log(ex.Message)
            If LogFile Then Log(ex.StackTrace)
            If LogFile Then Log("-----------------------------------------------------------------------")
        End Try
    End Sub

    ''' <summary>
    ''' Writes every setting from the form into the preferences view. DisplayMessagebox only
    ''' controls the confirmation: Save passes True and OK passes False.
    ''' </summary>
    Private Sub SavePreferences(ByVal DisplayMessagebox As Boolean)
        Try

            If cbxContacts.Checked = True Then
                'insert or update Include Items line
                PreferencesDuplicate.SetValue(AttachContacts, _True)
            Else
                PreferencesDuplicate.SetValue(AttachContacts, _False)
            End If

            If cbxCompanies.Checked = True Then
                'insert or update Include Items line
                PreferencesDuplicate.SetValue(AttachCompanies, _True)
            Else
                PreferencesDuplicate.SetValue(AttachCompanies, _False)
            End If

            If cbxGroups.Checked = True Then
                'insert or update Include Items line
                PreferencesDuplicate.SetValue(AttachGroups, _True)
            Else
                PreferencesDuplicate.SetValue(AttachGroups, _False)
            End If

            If cbxProductCopy.Checked = True Then
                'insert or update Include Items line
                PreferencesDuplicate.SetValue(CopyProducts, _True)
            Else
                PreferencesDuplicate.SetValue(CopyProducts, _False)
            End If

            ' The table name is saved as shown, even when it is empty.
            PreferencesDuplicate.SetValue(OppTable, cboOppTable.Text)

            '//// Copy From Opp
            Dim OppStr As String = String.Empty
            Try
                'concatenate grid values for Opportunity Map

                For Each dtr As DataGridViewRow In dgvOppToCust.Rows
                    ' Each row becomes left:right, and rows are joined with |, the separator being
                    ' added before every row but the first. Rows Total mapped to Amount and then
                    ' Stage unmapped give Total:Amount|Stage:.
                    OppStr &= String.Format("{0}{1}:{2}", IIf(OppStr = String.Empty, "", "|"), dtr.Cells(0).Value, dtr.Cells(1).Value)
                Next

            Catch ex As Exception
                LogError.Write(ex, "SavePreferences:Opp")
                ' On any failure the whole opportunity map is stored as empty rather than half
                ' built.
                OppStr = String.Empty
            End Try

            PreferencesDuplicate.SetValue(OppMap, OppStr) 'new row with OppMap Preference and OppStr value

            If cbxProductCopy.Checked Then

                PreferencesDuplicate.SetValue(CopyProducts, _True)
                PreferencesDuplicate.SetValue(ProTable, cboProTable.Text)

                Dim ProStr As String = String.Empty
                Try
                    'concatenate grid values for Product Map

                    For Each dtr As DataGridViewRow In dgvProToCust.Rows
                        ProStr &= String.Format("{0}{1}:{2}", IIf(ProStr = String.Empty, "", "|"), dtr.Cells(0).Value, dtr.Cells(1).Value)
                    Next

                Catch ex As Exception
                    LogError.Write(ex, "SavePreferences:Product")
                    ProStr = String.Empty
                End Try

                PreferencesDuplicate.SetValue(ProMap, ProStr) 'new row with ProMap Preference and ProStr value
            Else
                ' With product copying off, the table choice is still kept but the map is cleared,
                ' so no earlier product map survives.
                PreferencesDuplicate.SetValue(CopyProducts, _False)
                PreferencesDuplicate.SetValue(ProTable, cboProTable.Text)
                PreferencesDuplicate.SetValue(ProMap, "")
            End If

            If DisplayMessagebox Then
                MessageBox.Show("Duplicate pattern saved.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
        End Try

    End Sub

    ''' <summary>
    ''' Handling DataError stops the grid from showing its default error dialog. The handler records
    ''' nothing, so such errors pass silently.
    ''' </summary>
    Private Sub dgvOppToCust_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvOppToCust.DataError
        Try
            Dim t As String = ""
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "dgvOppToCust_DataError")
        End Try
    End Sub

    Private Sub dgvProToCust_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvProToCust.DataError
        Try
            Dim t As String = ""
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "dgvProToCust_DataError")
        End Try
    End Sub

End Class
