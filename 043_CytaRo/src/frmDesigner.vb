' Lets the user connect to a database, browse its tables and their fields, and insert chosen
' fields into the active Word document as document variables plus fields whose text is the
' variable name. The constructor loads the settings store, and then RefreshUI tests the connection
' and enables the controls. Choosing a table fills the field list through RefreshFieldList and one
' of the Populate_ methods. The add buttons then write to Word through AddField, AddTable or
' AddChildBlock. ConnectString is rebuilt from the settings on every read, so Preferences must be
' loaded before RefreshUI or any Populate_ method runs.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Word
Public Class frmDesigner
    ''' <summary>
    ''' Settings store created in the constructor; holds the database path, encrypted credentials,
    ''' timeout and both checkbox states, and every ConnectString read goes through it.
    ''' </summary>
    Private Preferences As PreferencesDataSet
    Private HostApplication As Object
    ''' <summary>
    ''' Word application handed to the constructor; every document edit goes through its Selection
    ''' and ActiveDocument.
    ''' </summary>
    Private Property WordApp As Microsoft.Office.Interop.Word._Application
    ''' <summary>
    ''' Rebuilt on each read, so a setting saved by OpenDatabase takes effect on the next call
    ''' without any cache to clear. On any exception the error is logged and an empty string is
    ''' returned.
    ''' </summary>
    Private ReadOnly Property ConnectString() As String
        Get
            Try
                Dim connString As String
                Dim databaseName As String = Preferences.GetValue("PadFile")
                ' User name and password are stored encrypted and are decrypted here on every
                ' read.
                Dim userName As String = Pw.Decrypt(Preferences.GetValue("UserName"))
                Dim password As String = Pw.Decrypt(Preferences.GetValue("Password"))
                Dim connectTimeout As String = Preferences.GetValue("Connect Timeout")
                ' When the stored database file is missing, the last-used database from the
                ' registry replaces it. The registry user name is used only if the stored one is
                ' empty, and the password is never replaced.
                If Not System.IO.File.Exists(databaseName) Then
                    ' Registry.GetValue returns Nothing when the key itself is absent, and
                    ' ToString then throws. That exception lands in the Catch below, so the
                    ' property returns an empty string.
                    databaseName = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastDBFileused", "").ToString
                    If userName = String.Empty Then
                        userName = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\ACT\", "LastUser", "").ToString
                    End If
                End If
                ' Every value except the timeout passes through QuoteConnValue. For example, the
                ' user name a;b is written as "a;b", so its semicolon cannot end the User ID
                ' entry. The timeout is appended as stored.
                connString = _
                    "Provider=ACTOLEDB2.1;Data Source=" + QuoteConnValue(databaseName) + _
                    ";User ID=" + QuoteConnValue(userName) + _
                    ";Password=" + QuoteConnValue(password) + _
                    ";Connect Timeout=" + connectTimeout
                Return connString

            Catch ex As Exception
                LogError.Write(ex, "get_ConnectString:New")
            End Try

            ' Reached only after the Catch has logged an exception.
            Return String.Empty

        End Get
    End Property
    ''' <summary>
    ''' Returns the value unchanged unless it contains ; = " or '. In that case it wraps the value
    ''' in double quotes and doubles each embedded quote, so ab"c=d becomes "ab""c=d". Nothing comes
    ''' back as Nothing, which the + concatenation in ConnectString treats as empty.
    ''' </summary>
    Private Shared Function QuoteConnValue(ByVal value As String) As String
        If value Is Nothing OrElse value.IndexOfAny(New Char() {";"c, "="c, """"c, "'"c}) < 0 Then
            Return value
        End If
        Return """" + value.Replace("""", """""") + """"
    End Function
    ''' <summary>
    ''' Set only by RefreshFieldList, true exactly while the "My Record" table is chosen; the add
    ''' handlers pass it to AddField to select the MY: naming.
    ''' </summary>
    Public Property MyRecord() As Boolean
        Get
            Return _MyRecord
        End Get
        Set(ByVal value As Boolean)
            _MyRecord = value
        End Set
    End Property
    Private _MyRecord As Boolean = False
    Public Sub New(ByVal wordApplication As Microsoft.Office.Interop.Word._Application)

        ' This call is required by the designer.
        InitializeComponent()

        ' Any failure here is logged and swallowed, so the form is still built, but Preferences
        ' may stay Nothing.
        Try
            WordApp = wordApplication
            ' The settings folder is the user's Personal folder, then a fixed product folder, then
            ' the application title, ending with a backslash; the file name is passed separately.
            Preferences = New PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\" + "Gallanex Impact V5\" + My.Application.Info.Title + "\", "CytaRo.v5.Config.xml")
            RefreshUI()

        Catch ex As Exception
            LogError.Write(ex, "paneDesigner:New")
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Sets the enabled state of every control from a live connection test, and fills the table
    ''' list when the test succeeds.
    ''' </summary>
    Private Sub RefreshUI()

        Try
            ' The three handlers are detached so that setting Checked and rebinding the table list
            ' below do not save settings or rebuild the field list mid-refresh; they are attached
            ' again before the Contact selection.
            RemoveHandler lstTables.SelectedIndexChanged, AddressOf lstTables_SelectedIndexChanged
            RemoveHandler chbShowColumnNames.CheckedChanged, AddressOf chbShowColumnNames_CheckedChanged
            RemoveHandler chbAddLabels.CheckedChanged, AddressOf chbAddLabels_CheckedChanged
            Cursor.Current = Cursors.WaitCursor

            ' False keeps the test silent; a failed connection only shows the open-database
            ' button.
            Dim lCanConnect As Boolean = isGoodConnectionString(False)
            If lCanConnect Then
                btnOpenDatabase.Visible = False
                txtdbName.Text = System.IO.Path.GetFileNameWithoutExtension(Preferences.GetValue("PadFile"))
                lstTables.Enabled = True
                listBoxFields.Enabled = True
                chbShowColumnNames.Enabled = True
                chbAddLabels.Enabled = True

                ' Only the exact text TRUE checks a box; the handlers store
                ' Checked.ToString.ToUpper, which gives TRUE or FALSE, so saved values match.
                If Preferences.GetValue("Show Column Names") = "TRUE" Then
                    chbShowColumnNames.Checked = True
                End If
                If Preferences.GetValue("Add Labels") = "TRUE" Then
                    chbAddLabels.Checked = True
                End If
                RefreshTablesList()
            Else
                btnOpenDatabase.Visible = True
                txtdbName.Text = ""
                lstTables.Enabled = False
                listBoxFields.Enabled = False
                chbShowColumnNames.Enabled = False
                chbAddLabels.Enabled = False
            End If

            AddHandler lstTables.SelectedIndexChanged, AddressOf lstTables_SelectedIndexChanged
            AddHandler chbShowColumnNames.CheckedChanged, AddressOf chbShowColumnNames_CheckedChanged
            AddHandler chbAddLabels.CheckedChanged, AddressOf chbAddLabels_CheckedChanged

            ' If the list holds a Contact entry, setting Text selects it. Because the handlers are
            ' attached again by now, that change fills the field list through RefreshFieldList.
            lstTables.Text = "Contact"
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "RefreshUI")
        Finally
            
        End Try
    End Sub
    Private Sub RefreshTablesList()

        Try
            ' DataSource is cleared before the new table list is bound.
            lstTables.DataSource = Nothing
            lstTables.DataSource = MergeFields.GetMergeTables(Me.ConnectString)
            ' Table entries are shown by their Name property, and SelectedValue yields their Value
            ' property, which RefreshFieldList passes on for custom entities.
            lstTables.DisplayMember = "Name"
            lstTables.ValueMember = "Value"


        Catch ex As Exception
            LogError.Write(ex, "RefreshTablesList")
        Finally
 
        End Try
    End Sub
    Private Sub RefreshFieldList()

        Try
            ' Reset on every refresh, so MyRecord stays true only while "My Record" is the chosen
            ' table.
            MyRecord = False
            ' DataSource must be cleared before Items.Clear, because a ListBox throws on
            ' Items.Clear while it is data-bound.
            listBoxFields.DataSource = Nothing
            listBoxFields.Items.Clear()
            ' Dispatch is by displayed table name; each fixed name has its own loader.
            Select Case lstTables.Text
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
                Case Else
                    ' Any name not listed above is treated as a custom entity, identified by the
                    ' selected entry's Value rather than its text.
                    Populate_CustomFields(lstTables.SelectedValue)
            End Select

        Catch ex As Exception
            LogError.Write(ex, "RefreshFieldList")
        Finally
 
        End Try
    End Sub
    ''' <summary>
    ''' Wired by AddHandler in RefreshUI rather than Handles, so RefreshUI can detach it during
    ''' refresh.
    ''' </summary>
    Private Sub lstTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefreshFieldList()
    End Sub
    Private Sub listBoxFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listBoxFields.DoubleClick
        Try
            ' A double click with nothing selected does nothing.
            If listBoxFields.SelectedItem Is Nothing Then
                Exit Sub
            Else
                ' Same call as btnAddField_Click. An item that is not an ObjectMergeField makes
                ' the cast throw, which is logged.
                AddField(MyRecord, CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName, CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).DisplayName, CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName, chbAddLabels.Checked)
            End If

        Catch ex As Exception
            LogError.Write(ex, "listBoxFields_SelectedIndexChanged")
        Finally
           
        End Try
    End Sub
    Private Sub chbShowColumnNames_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            ' Saves TRUE or FALSE, then rebuilds the list, because every Populate_ method passes
            ' this box's state to its fetch.
            Preferences.SetValue("Show Column Names", chbShowColumnNames.Checked.ToString.ToUpper)
            RefreshFieldList()

        Catch ex As Exception
            LogError.Write(ex, "chbShowColumnNames_CheckedChanged")
        Finally

        End Try
    End Sub
    Private Sub chbAddLabels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Only the setting is saved here; AddField reads the checkbox itself when a field is
            ' inserted.
            Preferences.SetValue("Add Labels", chbAddLabels.Checked.ToString.ToUpper)

        Catch ex As Exception
            LogError.Write(ex, "chbAddLabels_CheckedChanged")
        Finally
 
        End Try
    End Sub
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub btnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddField.Click
        Try
            If listBoxFields.SelectedItem Is Nothing Then
                Exit Sub
            Else
                AddField(MyRecord, CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).ColumnName, CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).DisplayName, CType(listBoxFields.SelectedItem, Objects.ObjectMergeField).TableName, chbAddLabels.Checked)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnAddField_Click")
        Finally
           
        End Try
    End Sub
    ''' <summary>
    ''' The dialog gets the current field items, the chosen table's Value and the connection string.
    ''' Only an OK result inserts the block, always with lMyRecord False.
    ''' </summary>
    Private Sub btnAddBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddBlock.Click

        Try
            Using frmAddChildBlock As New frmAddBlock(listBoxFields.Items, lstTables.SelectedValue, Me.ConnectString)

            If frmAddChildBlock.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                AddChildBlock(False, frmAddChildBlock.RealName, frmAddChildBlock.DisplayName, frmAddChildBlock.EntityName)
            End If
            End Using

        Catch ex As Exception
            LogError.Write(ex, "btnAddBlock_Click")
        Finally
 
        End Try

    End Sub
    Private Sub btnAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTable.Click

        Try
            ' Checked before the dialog opens, so no nested table is ever started; the user is
            ' told to move the cursor instead.
            If IsInsideTable() Then
                MessageBox.Show("Tables cannot be inside other tables. Please move the cursor outside an existing table.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Using frmTable As New frmAddTable(listBoxFields.Items)
                If frmTable.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    ' Only the fields the user moved into the dialog's selected list become
                    ' columns.
                    AddTable(frmTable.listBoxFieldsSelected.Items)
                End If
                End Using
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnAddTable_Click")
        Finally
            
        End Try
    End Sub
    ''' <summary>
    ''' Activity fields come from their own source, not from MergeFields.GetMergeFields like the
    ''' other fixed tables.
    ''' </summary>
    Public Sub Populate_ActivityFields()
        Try

            listBoxFields.DataSource = Nothing
            ' The show-column-names state is passed to the fetch, which is why toggling that box
            ' rebuilds the list.
            listBoxFields.DataSource = Activities.GetActivityMergeFields(chbShowColumnNames.Checked, ConnectString, False)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_ActivityFields")
        Finally
        End Try
    End Sub
    Public Sub Populate_AssociationFields()

        Try

            listBoxFields.DataSource = Nothing
            listBoxFields.DataSource = MergeFields.GetMergeFields("Association", chbShowColumnNames.Checked, False, ConnectString)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_AssociationFields")
        Finally

        End Try
    End Sub
    Public Sub Populate_CompanyFields()

        Try
            listBoxFields.DataSource = Nothing
            listBoxFields.DataSource = MergeFields.GetMergeFields("Company", chbShowColumnNames.Checked, False, ConnectString)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_CompanyFields")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' The same Contact fetch as Populate_ContactFields, except that True is passed as the third
    ''' argument.
    ''' </summary>
    Public Sub Populate_MyRecordFields()

        Try
            listBoxFields.DataSource = Nothing
            listBoxFields.DataSource = MergeFields.GetMergeFields("Contact", chbShowColumnNames.Checked, True, ConnectString)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_MyRecordFields")
        Finally
        End Try
    End Sub
    Public Sub Populate_ContactFields()

        Try
            listBoxFields.DataSource = Nothing
            listBoxFields.DataSource = MergeFields.GetMergeFields("Contact", chbShowColumnNames.Checked, False, ConnectString)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_ContactFields")
        Finally
        End Try
    End Sub
    Public Sub Populate_DocumentFields()

        Try
            listBoxFields.DataSource = Nothing
            listBoxFields.DataSource = MergeFields.GetMergeFields("Document", chbShowColumnNames.Checked, False, ConnectString)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_DocumentFields")
        Finally
        End Try
    End Sub
    Public Sub Populate_GroupFields()

        Try
            listBoxFields.DataSource = Nothing
            listBoxFields.DataSource = MergeFields.GetMergeFields("Group", chbShowColumnNames.Checked, False, ConnectString)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_GroupFields")
        Finally
        End Try
    End Sub
    Public Sub Populate_HistoryFields()

        Try
            listBoxFields.DataSource = Nothing
            listBoxFields.DataSource = MergeFields.GetMergeFields("History", chbShowColumnNames.Checked, False, ConnectString)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_HistoryFields")
        Finally
        End Try
    End Sub
    Public Sub Populate_NoteFields()

        Try
            listBoxFields.DataSource = Nothing
            listBoxFields.DataSource = MergeFields.GetMergeFields("Note", chbShowColumnNames.Checked, False, ConnectString)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"

        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_NoteFields")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same Opportunity fetch as Populate_OpportunityFields.
    ''' </summary>
    Public Sub Populate_LineItemsFields()

        Try
            listBoxFields.DataSource = Nothing
            listBoxFields.DataSource = MergeFields.GetMergeFields("Opportunity", chbShowColumnNames.Checked, False, ConnectString)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_LineItemsFields")
        Finally
        End Try
    End Sub
    Public Sub Populate_OpportunityFields()

        Try
            listBoxFields.DataSource = Nothing
            listBoxFields.DataSource = MergeFields.GetMergeFields("Opportunity", chbShowColumnNames.Checked, False, ConnectString)
            listBoxFields.DisplayMember = "Name"
            listBoxFields.ValueMember = "Value"
        Catch ex As Exception
            LogError.Write(ex, "CytaRo:Populate_LineItemsFields")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' sEntityname is the Value of the chosen table entry. A failed fetch is logged by the inner
    ''' Catch and leaves the list empty.
    ''' </summary>
    Public Sub Populate_CustomFields(ByVal sEntityname As String)

        Try
            Try
                listBoxFields.DataSource = Nothing
                listBoxFields.DataSource = CustomSubEntity.GetCustomMergeFields(chbShowColumnNames.Checked, sEntityname, ConnectString, False)
                listBoxFields.DisplayMember = "Name"
                listBoxFields.ValueMember = "Value"
            Catch ex As Exception
                LogError.Write(ex, "CytaRo:Populate_LineItemsFields")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "Verb:Populate_CustomFields")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the database path and the encrypted credentials only when both the file dialog and the
    ''' login dialog return OK. Cancelling either leaves the settings unchanged. RefreshUI then
    ''' tests the new connection again.
    ''' </summary>
    Private Sub OpenDatabase()

        Try

            Using OpenFileDialog1 As New OpenFileDialog
            OpenFileDialog1.Title = "Open: ACT! Database"
            OpenFileDialog1.AddExtension = False
            OpenFileDialog1.Filter = "ACT Database Files|*.pad|All Files| *.*"
            If OpenFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Using frmLogin As New frmLogin("Log on to " + System.IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName))
                If frmLogin.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Preferences.SetValue("PadFile", OpenFileDialog1.FileName)
                    Preferences.SetValue("UserName", Pw.Encrypt(frmLogin.txtuserName.Text))
                    Preferences.SetValue("Password", Pw.Encrypt(frmLogin.txtPassword.Text))
                    RefreshUI()
                End If
                End Using
            End If
            End Using

        Catch ex As Exception
            LogError.Write(ex, "OpenDatabase")
        Finally
 
        End Try
    End Sub
    ''' <summary>
    ''' Tests the connection by filling a table from a fixed configuration query; any result, even
    ''' zero rows, counts as success. Fill opens and closes the connection itself. showerrors
    ''' decides whether a failure also shows a message box, and both failure kinds are always
    ''' logged.
    ''' </summary>
    Private Function isGoodConnectionString(ByVal showerrors As Boolean) As Boolean
        Dim connString As String = Me.ConnectString

        Try

            Dim dt As New DataTable()
            Dim cn As New OleDbConnection(connString)
            Dim da As New OleDbDataAdapter("SELECT ACT_DATABASE_CONFIG.* FROM ACT_DATABASE_CONFIG", cn)
            da.Fill(dt)
            Return True

        Catch oleex As OleDbException
            LogError.Write(oleex, "isGoodConnectionString")
            If showerrors Then
                MessageBox.Show("Could not authenticate user. Verify the user name and password, and try again.", My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        Catch ex As Exception
            LogError.Write(ex, "isGoodConnectionString")
            If showerrors Then
                MessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' This button and btnLogin both run the same open-and-login flow.
    ''' </summary>
    Private Sub btnOpenDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDatabase.Click
        OpenDatabase()
    End Sub
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        OpenDatabase()
    End Sub
    ''' <summary>
    ''' Asks Word whether the current selection lies within a table; AddField makes the same check
    ''' to choose its line-item naming.
    ''' </summary>
    Public Function IsInsideTable() As Boolean
        If WordApp.Selection.Information(WdInformation.wdWithInTable) = True Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Stores a document variable named from the table and column, then inserts a field at the
    ''' selection whose text is that same name. It refuses to insert inside an existing field's
    ''' result, and it can type a label first.
    ''' </summary>
    Public Sub AddField(ByVal lMyRecord As Boolean, ByVal RealName As String, ByVal DisplayName As String, ByVal TableName As String, ByVal lAddLabels As Boolean)
        Try

            Try
                ' The document's content range is cut to end at the selection's end, so the last
                ' field it contains is the one nearest before the cursor.
                Dim content As Range = WordApp.ActiveDocument.Application.Selection.Document.Content
                Dim rng As Range = WordApp.Selection.Range
                content.End = rng.End
                If content.Fields.Count > 0 Then
                    Dim docField As Field = content.Fields(content.Fields.Count)
                    ' If the selection sits inside that field's result, the user is warned and
                    ' nothing is inserted. Errors in this check are swallowed, and insertion goes
                    ' ahead.
                    If rng.InRange(docField.Result) Then
                        MessageBox.Show("You cannot add a field inside an existing field: " + docField.Result.Text, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
            End Try

            With WordApp
                Dim objDoc As Object = .ActiveDocument
                If Not objDoc Is Nothing Then

                    ' Nothing or empty becomes empty. A leading DBO. is stripped case-sensitively,
                    ' so DBO.TBL_CONTACT becomes TBL_CONTACT while dbo.x stays as it is.
                    If CStr(TableName) Is Nothing Or TableName = String.Empty Then
                        TableName = String.Empty
                    Else
                        If TableName.StartsWith("DBO.") Then
                            TableName = TableName.Substring(4)
                        End If
                    End If
                    Dim strIndex As Object = Nothing
                    Dim strValue As Object = Nothing

                    ' strIndex becomes the variable name and field text, and strValue becomes the
                    ' variable's text. There are three naming forms: My Record, inside a table,
                    ' and plain.
                    If lMyRecord Then
                        ' The table name Contact and the column email give
                        ' [ACTFIELD]MY:CONTACT.EMAIL, stored with the value <MY:Email>.
                        strIndex = "[ACTFIELD]MY:" + TableName.ToUpper + "." + RealName.ToUpper
                        strValue = "<MY:" & DisplayName & ">"
                    Else
                        Dim lIsContact As Boolean = False

                        ' The length test keeps Substring(0, 12) from throwing on shorter names.
                        ' CUST_CONTACT_X counts as a contact table, but CUST_CONT does not.
                        If TableName.ToUpper.Length > 11 Then
                            If TableName.ToUpper.Substring(0, 12) = "CUST_CONTACT" Then
                                lIsContact = True
                            End If
                        End If

                        ' Inside a Word table, fields get the CHILD_LINEITEM form. AddTable
                        ' depends on this, because it places its fields in table cells.
                        If WordApp.Selection.Information(WdInformation.wdWithInTable) = True Then
                            ' The table Sales and the column amount give
                            ' [ACTFIELD]OBJ:CHILD_LINEITEM:CUST_SALES.AMOUNT.
                            strIndex = "[ACTFIELD]OBJ:CHILD_LINEITEM:CUST_" + TableName.ToUpper + "." + RealName.ToUpper
                            ' Contact and opportunity line-item fields show only their display
                            ' name. Others are prefixed with the upper-cased table name, so Sales
                            ' with Amount shows <LIST:SALES.Amount>.
                            If TableName.ToUpper = "TBL_CONTACT" Or lIsContact Then
                                strValue = "<LIST:" & DisplayName & ">"
                            ElseIf TableName.ToUpper = "OBJ:OpportunityLineItem".ToUpper Then
                                strValue = "<LIST:" & DisplayName & ">"
                            Else
                                strValue = "<LIST:" + TableName.ToUpper + "." + DisplayName + ">"
                            End If
                        Else
                            ' The table TBL_CONTACT and the column firstname give
                            ' [ACTFIELD]TBL_CONTACT.FIRSTNAME with the value <First Name>.
                            strIndex = "[ACTFIELD]" + TableName.ToUpper + "." + RealName.ToUpper
                            If TableName.ToUpper = "TBL_CONTACT" Or lIsContact Then
                                strValue = "<" & DisplayName & ">"
                            ElseIf TableName.ToUpper = "OBJ:OpportunityLineItem".ToUpper Then
                                strValue = "<" & DisplayName & ">"
                            Else
                                strValue = "<" + TableName.ToUpper + "." + DisplayName + ">"
                            End If
                        End If
                    End If

                    ' Errors in storing the variable are swallowed, and the field is still
                    ' inserted afterwards.
                    Try
                        'Delete any existing Variable objects with the same index
                        Try
                            ' Item throws when no variable has that name, and that error is
                            ' swallowed. Deleting first lets a repeated insert of the same field
                            ' replace the stored text rather than fail on Add.
                            objDoc.Variables.Item(strIndex.ToString).Delete()
                        Catch ex As Exception
                        End Try

                        'Define a new Variable object
                        objDoc.Variables.Add(strIndex.ToString, strValue)

                        Dim ActiveWindow As Window = WordApp.ActiveWindow
                        ActiveWindow.SetFocus()
                        If Not ActiveWindow Is Nothing Then
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(ActiveWindow)
                        End If


                    Catch ex As Exception
                    End Try

                    Try

                        ' The label is typed at the selection, so the field lands after text such
                        ' as First Name: and a tab.
                        If (lAddLabels) Then
                            WordApp.ActiveDocument.Application.Selection.TypeText(DisplayName + ":" & vbTab)
                        End If

                        ' Fields.Add takes its arguments as Object, so the field type, text and
                        ' range are all passed boxed, with strIndex as the field text.
                        Dim fld As Object = 64
                        Dim objRange As Object = Nothing

                        'Add the field to the target subdocument
                        objDoc.Fields.Add(WordApp.ActiveDocument.Application.Selection.Range, fld, strIndex, objRange)

                        Dim ActiveWindow As Window = WordApp.ActiveWindow
                        ActiveWindow.SetFocus()
                        If Not ActiveWindow Is Nothing Then
                            System.Runtime.InteropServices.Marshal.ReleaseComObject(ActiveWindow)
                        End If

                    Catch ex As Exception
                        ' On failure the variable added above stays in the document and the error
                        ' is logged.
                        LogError.Write(ex, "addField")
                        ' A failed insert is logged and stops the method, but the variable stored
                        ' above remains in the document.
                        Exit Sub
                    End Try
                End If
            End With
        Catch ex As Exception
            LogError.Write(ex, "addField")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Builds a two-row table at the selection with one column per field. Row 1 holds the display
    ''' names. Row 2 gets text placeholders that are each found and replaced by a field through
    ''' AddField.
    ''' </summary>
    Public Sub AddTable(ByVal objCollection As System.Windows.Forms.ListBox.ObjectCollection)

        Try

            With WordApp
                Dim objDoc As Object = .ActiveDocument
                Dim range As Microsoft.Office.Interop.Word.Range = objDoc.Application.Selection.Range
                ' One column for each entry in objCollection; the two rows are fixed.
                Dim FieldTable As Microsoft.Office.Interop.Word.Table = objDoc.Tables.Add(Range:=range, NumRows:=2, NumColumns:=objCollection.Count)
                FieldTable.Range.ParagraphFormat.SpaceAfter = 6
                Dim nCols As Integer
                Dim nRows As Integer
                'adds columns
                For nRows = 1 To 2
                    For nCols = 1 To objCollection.Count
                        If nRows = 1 Then
                            ' Cells are numbered from 1, but the collection starts at 0, hence
                            ' nCols - 1.
                            FieldTable.Cell(nRows, nCols).Range.Text = CType(objCollection.Item(nCols - 1), Objects.ObjectMergeField).DisplayName
                        Else
                            ' Each cell gets its own placeholder, such as r2c3 for column 3, so
                            ' Find can select exactly that cell's text.
                            FieldTable.Cell(nRows, nCols).Range.Text = "r" & nRows & "c" & nCols
                            'This puts a placeholder in the cell for the field position search below
                            .Selection.Find.Text = "r" & nRows & "c" & nCols
                            .Selection.Find.MatchCase = False
                            .Selection.Find.Forward = True
                            .Selection.Find.Wrap = 1
                            .Selection.Find.Format = False
                            .Selection.Find.MatchCase = False
                            .Selection.Find.MatchWholeWord = False
                            .Selection.Find.MatchWildcards = False
                            .Selection.Find.MatchSoundsLike = False
                            .Selection.Find.MatchAllWordForms = False
                            ' A successful Execute selects the placeholder. Because a non-empty
                            ' range passed to Fields.Add is replaced by the field, the placeholder
                            ' disappears. The cursor is inside the table, so AddField uses its
                            ' CHILD_LINEITEM naming, and labels are always off here.
                            If .Selection.Find.Execute = True Then
                                AddField(False, CType(objCollection.Item(nCols - 1), Objects.ObjectMergeField).ColumnName, CType(objCollection.Item(nCols - 1), Objects.ObjectMergeField).DisplayName, CType(objCollection.Item(nCols - 1), Objects.ObjectMergeField).TableName, False)
                            End If
                        End If
                    Next
                Next
                ' Header row styling. If any step throws, the Catch repeats the header formatting
                ' with borders set last and skips the row 2 font change.
                Try
                    FieldTable.Borders.Enable = True
                    FieldTable.Rows(1).Shading.BackgroundPatternColor = -553582746
                    FieldTable.Rows(1).Range.Font.Bold = True
                    FieldTable.Rows(1).Range.Font.Italic = True
                    FieldTable.Rows(2).Range.Font.Bold = 0
                Catch ex As Exception
                    FieldTable.Rows(1).Shading.BackgroundPatternColor = -553582746
                    FieldTable.Rows(1).Range.Font.Bold = True
                    FieldTable.Rows(1).Range.Font.Italic = True
                    FieldTable.Borders.Enable = True
                End Try
            End With

        Catch ex As Exception
            LogError.Write(ex, "AddTable")
        Finally
  
        End Try
    End Sub
    ''' <summary>
    ''' Works like AddField but always builds a CHILD_BLOCK name. The variable's value is the plain
    ''' DisplayName, and the new field is updated at once so its result shows immediately.
    ''' </summary>
    Public Sub AddChildBlock(ByVal lMyRecord As Boolean, ByVal RealName As String, ByVal DisplayName As String, ByVal TableName As String)
        Try

            Try
                ' Same guard as in AddField against inserting inside the result of the nearest
                ' preceding field.
                Dim content As Range = WordApp.ActiveDocument.Application.Selection.Document.Content
                Dim rng As Range = WordApp.Selection.Range
                content.End = rng.End
                If content.Fields.Count > 0 Then
                    Dim docField As Field = content.Fields(content.Fields.Count)
                    If rng.InRange(docField.Result) Then
                        MessageBox.Show("You cannot add a field block inside an existing field: " + docField.Result.Text, "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
            End Try

            With WordApp
                Dim objDoc As Object = .ActiveDocument
                If Not objDoc Is Nothing Then

                    ' Same normalisation as in AddField: Nothing becomes empty, and a leading DBO.
                    ' is removed.
                    If CStr(TableName) Is Nothing Or TableName = String.Empty Then
                        TableName = String.Empty
                    Else
                        If TableName.StartsWith("DBO.") Then
                            TableName = TableName.Substring(4)
                        End If
                    End If
                    ' The table Orders and the column items give
                    ' [ACTFIELD]OBJ:CHILD_BLOCK:ORDERS.ITEMS.
                    Dim strIndex As Object = "[ACTFIELD]OBJ:CHILD_BLOCK:" + TableName.ToUpper + "." + RealName.ToUpper
                    Dim strValue As Object = "<CHILD_BL:" & TableName.ToUpper & "." & RealName.ToUpper & ">"

                    Try
                        'Delete any existing Variable objects with the same index
                        Try
                            ' Removes any variable of the same name first so that Add cannot fail
                            ' on a duplicate; when none exists, the error from Item is ignored.
                            objDoc.Variables.Item(strIndex.ToString).Delete()
                        Catch ex As Exception
                        End Try

                        'Define a new Variable object
                        objDoc.Variables.Add(strIndex.ToString, DisplayName)

                    Catch et As Exception

                    End Try


                    Try


                        Dim fld As Object = 64
                        ' Missing.Value leaves that optional argument of Fields.Add at Word's
                        ' default.
                        Dim objRange As Object = System.Reflection.Missing.Value

                        'Add the field to the target subdocument
                        objDoc.Fields.Add(objDoc.Application.Selection.Range, fld, strIndex, objRange).Update()
                    Catch ex As Exception
                        ' A failed insert ends the method without logging, leaving the variable
                        ' stored above in place.
                        Exit Sub
                    End Try
                End If
            End With
        Catch ex As Exception
            LogError.Write(ex, "addField")
        Finally

        End Try
    End Sub
End Class
