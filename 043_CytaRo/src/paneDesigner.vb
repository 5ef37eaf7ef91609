' Builds a Word task pane that connects to a database file and lets the user insert merge fields,
' child blocks and tables into the document. Settings and stored credentials live in a
' PreferencesDataSet, and ConnectString rebuilds the OLE DB connection string from it each time it
' is read. RefreshUI checks that string with isGoodConnectionString, then either enables the table
' and field lists or shows the open-database button. Picking a table runs RefreshFieldList, which
' chooses a Populate_ method to bind listBoxFields. The add buttons then pass the selected field
' items to AddinModule.
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Microsoft.Win32


Public Class paneDesigner
    Inherits AddinExpress.WD.ADXWordTaskPane
#Region "variables"
    ''' <summary>
    ''' Created in the constructor and read by almost every member here, so it must exist before
    ''' RefreshUI or ConnectString is used. Holds the database path, the stored credentials, the
    ''' timeout and the two checkbox flags.
    ''' </summary>
    Private Preferences As PreferencesDataSet

#End Region

    ''' <summary>
    ''' Read again on every access, so each populate call rebuilds the string from the current
    ''' preferences. If any step throws, the error is logged and the empty string is returned, which
    ''' makes the later connection test fail.
    ''' </summary>
    Private ReadOnly Property ConnectString() As String
        Get
            Try
                Dim dbfile As String = Preferences.GetValue("PadFile")
                ' The stored user name and password are passed through Pw.Decrypt here.
                ' OpenDatabase stores them through Pw.Encrypt, so the two calls must stay paired.
                Dim username As String = Pw.Decrypt(Preferences.GetValue("UserName"))
                Dim password As String = Pw.Decrypt(Preferences.GetValue("Password"))
                Dim cTimeout As String = Preferences.GetValue("Connect Timeout")
                ' Make sure the file is there 
                If Not IO.File.Exists(dbfile) Then
                    ' When the saved file is missing, the last database recorded in the registry
                    ' is used instead. The registry user name is only used if the saved one is
                    ' empty. The password is never taken from the registry.
                    dbfile = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastDBFileused", "").ToString
                    If username = String.Empty Then username = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastUser", "").ToString
                End If
                ' Each value that may hold a separator is wrapped by QuoteConnValue. The timeout
                ' is appended as stored, without quoting.
                Return "Provider=ACTOLEDB2.1;Data Source=" & QuoteConnValue(dbfile) & ";User ID=" & QuoteConnValue(username) & ";Password=" & QuoteConnValue(password) & ";Connect Timeout=" & cTimeout
            Catch ex As Exception
                LogError.Write(ex, "get_ConnectString:New")
            End Try
            Return String.Empty
        End Get
    End Property
 ''' <summary>
 ''' Set only by RefreshFieldList and passed as the first argument of every addField call. It tells
 ''' AddinModule whether the field came from the "My Record" entry.
 ''' </summary>
 Private _MyRecord As Boolean = Nothing
    Public Property MyRecord() As Boolean
        Get
            Return _MyRecord
        End Get
        Set(ByVal value As Boolean)
            _MyRecord = value
        End Set
    End Property
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' The settings file sits in a per-application folder under My Documents, named by the
            ' application title. If this line throws, RefreshUI is skipped and Preferences stays
            ' Nothing.
            Preferences = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V5\" & My.Application.Info.Title & "\", "CytaRo.v5.Config.xml")
            RefreshUI()
        Catch ex As Exception
            LogError.Write(ex, "paneDesigner:New")
        End Try
    End Sub

    ''' <summary>
    ''' The three handlers are detached while the controls are set up. Checking the boxes from saved
    ''' settings therefore does not write the settings back or reload the field list. The handlers
    ''' are attached again before the "Contact" entry is selected.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            RemoveHandler Me.lstTables.SelectedIndexChanged, AddressOf lstTables_SelectedIndexChanged
            RemoveHandler Me.chbShowColumnNames.CheckedChanged, AddressOf chbShowColumnNames_CheckedChanged
            RemoveHandler Me.chbAddLabels.CheckedChanged, AddressOf chbAddLabels_CheckedChanged

            Cursor.Current = Cursors.WaitCursor

           ' False suppresses message boxes, so an unreachable database only leaves the pane in
           ' its disconnected state.
           If isGoodConnectionString(False) Then
                btnOpenDatabase.Visible = False
                Me.txtdbName.Text = Path.GetFileNameWithoutExtension(Preferences.GetValue("PadFile"))
                Me.lstTables.Enabled = True
                Me.listBoxFields.Enabled = True
                Me.chbShowColumnNames.Enabled = True
                Me.chbAddLabels.Enabled = True
                ' The flags are stored as upper-case text. A checked box saves "True".ToUpper,
                ' which is "TRUE", and that matches this test. A box is only ever checked here,
                ' never cleared.
                If Preferences.GetValue("Show Column Names") = "TRUE" Then Me.chbShowColumnNames.Checked = True

                If Preferences.GetValue("Add Labels") = "TRUE" Then Me.chbAddLabels.Checked = True


                RefreshTablesList()

            Else
                btnOpenDatabase.Visible = True
                Me.txtdbName.Text = ""
                Me.lstTables.Enabled = False
                Me.listBoxFields.Enabled = False
                Me.chbShowColumnNames.Enabled = False
                Me.chbAddLabels.Enabled = False
            End If

            ' Handlers are back in place before the next line, so selecting "Contact" raises
            ' SelectedIndexChanged and fills the field list.
            AddHandler Me.lstTables.SelectedIndexChanged, AddressOf lstTables_SelectedIndexChanged
            AddHandler Me.chbShowColumnNames.CheckedChanged, AddressOf chbShowColumnNames_CheckedChanged
            AddHandler Me.chbAddLabels.CheckedChanged, AddressOf chbAddLabels_CheckedChanged

            ' select and fill the controls
            Me.lstTables.Text = "Contact"

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "RefreshUI")
        End Try
    End Sub

    ''' <summary>
    ''' The data source is cleared before the new one is bound, so a new table list replaces the old
    ''' binding. Each item shows Name and yields Value.
    ''' </summary>
    Private Sub RefreshTablesList()
        Try
            Me.lstTables.DataSource = Nothing
            Me.lstTables.DataSource = MergeFields.GetMergeTables(ConnectString)
            Me.lstTables.DisplayMember = "Name"
            Me.lstTables.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "RefreshTablesList")
        End Try
    End Sub

    ''' <summary>
    ''' MyRecord is reset first, so it is True only while the "My Record" entry is shown. The field
    ''' list is emptied before the matching method binds a new one.
    ''' </summary>
    Private Sub RefreshFieldList()
        Try
            MyRecord = False
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.Items.Clear()
            Select Case Me.lstTables.Text
                Case "Activity"
                    Populate_ActivityFields()
                Case "Association"
                    Populate_AssociationFields()
                Case "Contact"
                    Populate_ContactFields()
                Case "Company"
                    Populate_CompanyFields()
                Case "Document"
                    Populate_DocumentFields()
                Case "Group"
                    Populate_GroupFields()
                Case "History"
                    Populate_HistoryFields()
                Case "Note"
                    Populate_NoteFields()
                Case "Opportunity"
                    Populate_OpportunityFields()
                Case "My Record"
                    MyRecord = True
                    Populate_MyRecordFields()
                ' Any name not listed above is treated as a custom entity. The selected item's
                ' Value, not its display text, is passed on as the entity name.
                Case Else
                    Populate_CustomFields(CStr(Me.lstTables.SelectedValue))
            End Select
        Catch ex As Exception
            LogError.Write(ex, "RefreshFieldList")
        End Try
    End Sub

    Private Sub lstTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshFieldList()
    End Sub

    Private Sub listBoxFields_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles listBoxFields.DoubleClick
        Try
            ' The selected item is cast to ObjectMergeField three times to pass its column,
            ' display and table names. The label checkbox decides whether a label goes with the
            ' field. An item of any other type would throw here and only be logged.
            If Me.listBoxFields.SelectedItem IsNot Nothing Then AddinModule.addField(MyRecord, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).DisplayName, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName, Me.chbAddLabels.Checked, False)
        Catch ex As Exception
            LogError.Write(ex, "listBoxFields_SelectedIndexChanged")
        End Try
    End Sub

    Private Sub chbShowColumnNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Saves "TRUE" or "FALSE", the form RefreshUI compares against. The list is then
            ' reloaded because the flag is passed to every field query.
            Preferences.SetValue("Show Column Names", Me.chbShowColumnNames.Checked.ToString.ToUpper)
            RefreshFieldList()
        Catch ex As Exception
            LogError.Write(ex, "chbShowColumnNames_CheckedChanged")
        End Try
    End Sub

    Private Sub chbAddLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Only the preference changes here. The checkbox is read again each time a field is
            ' added.
            Preferences.SetValue("Add Labels", Me.chbAddLabels.Checked.ToString.ToUpper)
        Catch ex As Exception
            LogError.Write(ex, "chbAddLabels_CheckedChanged")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub


    Private Sub btnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddField.Click
        Try
            ' Does the same insertion as a double-click on the list, for the selected field.
            If Me.listBoxFields.SelectedItem IsNot Nothing Then AddinModule.addField(MyRecord, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).DisplayName, CType(Me.listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName, Me.chbAddLabels.Checked, False)

        Catch ex As Exception
            LogError.Write(ex, "btnAddField_Click")
        End Try
    End Sub
    Private Sub btnAddBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddBlock.Click
        Try
            ' The dialog gets the fields shown now, the selected table's Value and a fresh
            ' connection string. A child block is added only when it returns OK.
            Dim frm As New frmAddBlock(listBoxFields.Items, CType(lstTables.SelectedValue, String), ConnectString)
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                AddinModule.AddChildBlock(False, frm.RealName, frm.DisplayName, frm.EntityName)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnAddBlock_Click")
        End Try
    End Sub
    Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click
        Try
            ' Refuses before the dialog opens, because a new table may not be nested in an
            ' existing one.
            If AddinModule.IsInsideTable Then
                MessageBox.Show("Tables cannot be inside other tables. Please move the cursor outside an existing table.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The dialog is given the current field items. Only the items the user moved into
                ' its selected list are passed to addTable.
                Dim frm As New frmAddTable(Me.listBoxFields.Items)
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    AddinModule.addTable(frm.listBoxFieldsSelected.Items)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnAddTable_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Each Populate_ method follows the same pattern: clear the binding, bind the list returned
    ''' for one entity, then set Name and Value as display and value members. The Show Column Names
    ''' flag and a fresh connection string are passed to each query.
    ''' </summary>
    Sub Populate_ActivityFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = Activities.GetActivityMergeFields(Me.chbShowColumnNames.Checked, ConnectString, False)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_ActivityFields")
        End Try
    End Sub

    Sub Populate_AssociationFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Association", Me.chbShowColumnNames.Checked, False, ConnectString)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_AssociationFields")
        End Try
    End Sub

    Sub Populate_CompanyFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Company", Me.chbShowColumnNames.Checked, False, ConnectString)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_CompanyFields")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the Contact entity like Populate_ContactFields but passes True as the third argument.
    ''' This is the only difference between the two lists.
    ''' </summary>
    Sub Populate_MyRecordFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Contact", Me.chbShowColumnNames.Checked, True, ConnectString)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_MyRecordFields")
        End Try
    End Sub

    Sub Populate_ContactFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Contact", Me.chbShowColumnNames.Checked, False, ConnectString)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_ContactFields")
        End Try
    End Sub

    Sub Populate_DocumentFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Document", Me.chbShowColumnNames.Checked, False, ConnectString)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_DocumentFields")
        End Try
    End Sub

    Sub Populate_GroupFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Group", Me.chbShowColumnNames.Checked, False, ConnectString)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_GroupFields")
        End Try
    End Sub

    Sub Populate_HistoryFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = MergeFields.GetMergeFields("History", Me.chbShowColumnNames.Checked, False, ConnectString)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_HistoryFields")
        End Try
    End Sub

    Sub Populate_NoteFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Note", Me.chbShowColumnNames.Checked, False, ConnectString)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_NoteFields")
        End Try
    End Sub

    Sub Populate_LineItemsFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Opportunity", Me.chbShowColumnNames.Checked, False, ConnectString)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_LineItemsFields")
        End Try
    End Sub

    Sub Populate_OpportunityFields()
        Try
            Me.listBoxFields.DataSource = Nothing
            Me.listBoxFields.DataSource = MergeFields.GetMergeFields("Opportunity", Me.chbShowColumnNames.Checked, False, ConnectString)
            Me.listBoxFields.DisplayMember = "Name"
            Me.listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_LineItemsFields")
        End Try
    End Sub
    ''' <summary>
    ''' sEntityname comes from the selected table item's Value in RefreshFieldList.
    ''' </summary>
    Sub Populate_CustomFields(ByVal sEntityname As String)
        Try
            Try
                Me.listBoxFields.DataSource = Nothing
                Me.listBoxFields.DataSource = CustomSubEntity.GetCustomMergeFields(Me.chbShowColumnNames.Checked, sEntityname, ConnectString, False)
                Me.listBoxFields.DisplayMember = "Name"
                Me.listBoxFields.ValueMember = "Value"
            Catch ex As Exception
                LogError.Write(ex, "CytaRo:Populate_LineItemsFields")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "Verb:Populate_CustomFields")
        End Try
    End Sub

    ''' <summary>
    ''' After a file is chosen and the login dialog returns OK, the path and both credentials are
    ''' saved. RefreshUI then tests the new settings. A wrong password is not reported here:
    ''' RefreshUI tests silently and leaves the pane disconnected.
    ''' </summary>
    Private Sub OpenDatabase()
        Try
            Dim o As New OpenFileDialog()
            o.Title = "Open: ACT! Database"
            o.AddExtension = False
            o.Filter = "ACT Database Files|*.pad|All Files| *.*"
            If o.ShowDialog() = DialogResult.OK Then
                ' The dialog title is built from the file name without its folder or extension.
                Dim content As New frmLogin("Log on to " & Path.GetFileNameWithoutExtension(o.FileName))
                If content.ShowDialog = DialogResult.OK Then
                    Preferences.SetValue("PadFile", o.FileName)
                    Preferences.SetValue("UserName", Pw.Encrypt(content.txtuserName.Text))
                    Preferences.SetValue("Password", Pw.Encrypt(content.txtPassword.Text))

                    RefreshUI()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenDatabase")
        End Try
    End Sub


    ''' <summary>
    ''' Reports whether a query on the database config table succeeds with the current settings.
    ''' OleDbException is shown as a login failure. Any other error is shown with its own message,
    ''' and only when showerrors is True.
    ''' </summary>
    Private Function isGoodConnectionString(ByVal showerrors As Boolean) As Boolean
        Dim constr As String = ConnectString
        ' The password is masked before anything is logged. For example,
        ' "…;Password=secret;Connect Timeout=15" is logged as "…;Password=***;Connect Timeout=15".
        Dim safeConstr As String = System.Text.RegularExpressions.Regex.Replace(constr, "Password=[^;]*", "Password=***")

        Try
            ' Checking if the connection is good is a big deal. Early rellies checked tables but that leads to too often failure. I decided to check the ACT database version table which seems non dependant on user knowledge of database version( ACT2010 changes or not!) 
            Dim tbl As New DataTable
            Dim cnn As New OleDb.OleDbConnection(constr)
            Dim adapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter("SELECT ACT_DATABASE_CONFIG.* " + "FROM ACT_DATABASE_CONFIG", cnn)

           ' Fill opens the closed connection itself and closes it afterwards. A bad path, bad
           ' credentials or an empty connection string surface as exceptions here.
           adapter.Fill(tbl)
            
            Return True
        Catch exOledb As OleDb.OleDbException
            LogError.Write(exOledb, "isGoodConnectionString: " & safeConstr)
            If showerrors Then MessageBox.Show("Could not authenticate user. Verify the user name and password, and try again.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Catch ex As Exception
            LogError.Write(ex, "isGoodConnectionString: " & safeConstr)
            If showerrors Then MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    Private Sub btnOpenDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDatabase.Click
        OpenDatabase()
    End Sub

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        OpenDatabase()
    End Sub

    ''' <summary>
    ''' Values without ';', '=', '"' or "'" are returned unchanged, and Nothing also comes back as
    ''' is. Otherwise the value is wrapped in double quotes, with inner quotes doubled. For example,
    ''' pa;ss becomes "pa;ss" and a"b= becomes "a""b=".
    ''' </summary>
    Private Shared Function QuoteConnValue(ByVal value As String) As String
        If value Is Nothing OrElse value.IndexOfAny(New Char() {";"c, "="c, """"c, "'"c}) < 0 Then
            Return value
        End If
        Return """" + value.Replace("""", """""") + """"
    End Function
End Class
