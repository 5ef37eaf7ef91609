' Lets an administrator choose, per user, how Impact runs and which views that user gets. The
' users table is rebuilt from Users.Admin.XML and the host's list of available users. It is then
' bound to the users grid, whose AppMode column is a dropdown of 0 ByPassed, 1 Runtime and 2
' Designer. Selecting a user first saves the current tables and then points UsersViewOptionsFile
' at that user's own XML file. SetGridExMode then either loads that user's views table into the
' views grid (Runtime) or disables and empties it. SavePreferences writes the users table, once
' loaded, and the views table back to the file it came from.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports System.IO
Imports Gallanex.Common.GridEx
Imports System.IO.Path
Imports Act.Framework
Imports System.Data
Public Class frmAboutImpactAdmin
    Inherits System.Windows.Forms.Form

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As ActFramework
    Private PluginMode As GallanexEnumorators.PluginMode
    Private Preferences As Preferences_Impact

    ''' <summary>
    ''' Passed unchanged to Preferences each time a user's views table is built.
    ''' </summary>
    Private oDSSubEntities As DataSet

    Private odsAvailUsers As New DataTable("AvailUsers")
    Private odsAvailViews As New DataTable("AvailViews")
    ''' <summary>
    ''' Set only at the end of a successful LoadAvailUsers; until then SavePreferences leaves
    ''' Users.Admin.XML untouched, so a failed load never overwrites it.
    ''' </summary>
    Private UsersLoaded As Boolean = False

    Private ReadOnly Property UserDirectory()
        Get
            ' Each read of this property makes sure the folder under the workgroup's supplemental
            ' files path exists, so any file path built from it can be written at once.
            Dim returnPath As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
            If Not Directory.Exists(returnPath) Then Directory.CreateDirectory(returnPath)
            Return returnPath
        End Get
    End Property
    Private ReadOnly Property UsersAdminFile() As String
        Get
            Return UserDirectory + "Users.Admin.XML"
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until a user row is first selected.
    ''' </summary>
    Private Property UsersViewOptionsFile As String
    ' The file whose views table is loaded: SavePreferences writes the table back there only, and
    ' skips it while this is Nothing (no user's views loaded yet).
    Private AvailViewsFile As String

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As ActFramework, _
                   ByVal PluginMode As GallanexEnumorators.PluginMode, _
                   ByVal oDSSubEntities As DataSet, _
                   ByVal Preferences As Preferences_Impact)

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PluginMode = PluginMode
        Me.oDSSubEntities = oDSSubEntities
        Me.Preferences = Preferences
        GridExSetDefaultStyle(GridEXUsers)
        GridExSetDefaultStyle(GridEXViews)
        ' The users file is reconciled and rewritten every time the form is built, before the user
        ' has changed anything.
        LoadAvailUsers(UsersAdminFile)

    End Sub
    Private Sub SavePreferences()


        Try
            ' Both writes use WriteSchema so that ReadXml can restore the column types when the
            ' files are loaded again.
            If UsersLoaded Then odsAvailUsers.WriteXml(UsersAdminFile, XmlWriteMode.WriteSchema)
            If AvailViewsFile IsNot Nothing Then odsAvailViews.WriteXml(AvailViewsFile, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            LogError.Write(ex, "SavePreferences")
            MessageBox.Show("The settings could not be saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub LoadAvailViews()

        Try
            odsAvailViews = New DataTable("AvailViews")
            ' The freshly created table on the line above is replaced by whatever the options call
            ' returns.
            odsAvailViews = Preferences.GetSubEntitiesDataTableOptions(HostFramework, PluginMode, oDSSubEntities, UsersViewOptionsFile)
            ' Recorded only after the options call has returned, so SavePreferences writes the
            ' table back to the same file it was built from.
            AvailViewsFile = UsersViewOptionsFile

            GridEXViews.SetDataBinding(odsAvailViews, "")
        Catch ex As Exception
            LogError.Write(ex, "LoadViews")
        End Try

    End Sub
    Private Sub GridEXAvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXUsers.CellValueChanged
        Try
            ' Commits the edited cell to the bound table first, so SetGridExMode reads the newly
            ' chosen AppMode rather than the old one.
            GridEXUsers.UpdateData()
            SetGridExMode()
        Catch ex As Exception
            LogError.Write(ex, "GridEXAvailUsers_CellValueChanged")
        End Try

    End Sub
    Private Sub GridEXAvailUsers_SelectionChanged(sender As Object, e As EventArgs) Handles GridEXUsers.SelectionChanged
        Try

            ' Saving before a new table is loaded writes the previous user's view edits to the
            ' file they were loaded from.
            SavePreferences()
            ' The per-user file is the users folder plus the row's UserID plus .xml; for a UserID
            ' of abc it is ...\Gallanex\Impact\Users\abc.xml.
            UsersViewOptionsFile = UserDirectory + GridEXUsers.GetRow.DataRow.item("UserID") + ".xml"
            SetGridExMode()
        Catch ex As Exception
            LogError.Write(ex, "GridEXAvailUsers_SelectionChanged")
        End Try

    End Sub
    Private Sub SetGridExMode()
        Try

            ' Only the values 0, 1 and 2 are handled; any other value leaves the grid and label as
            ' they were. Only Runtime loads a views table, while ByPassed and Designer disable the
            ' views grid and empty its rows, with a label saying why.
            Select Case GridEXUsers.GetRow.DataRow.item("AppMode")
                Case 0
                    GridEXViews.Enabled = False
                    odsAvailViews.Rows.Clear()
                    lblAppMode.Text = "Impact will not be activated for this user."
                    lblAppMode.Visible = True
                    lblAppMode.BringToFront()
                Case 1
                    GridEXViews.Enabled = True
                    lblAppMode.Text = ""
                    lblAppMode.Visible = False
                    LoadAvailViews()
                Case 2
                    GridEXViews.Enabled = False
                    odsAvailViews.Rows.Clear()
                    lblAppMode.Text = "In 'Design' mode this user can change all settings. Use the dropdown and set the product mode to 'Runtime' to limit access."
                    lblAppMode.Visible = True
                    lblAppMode.BringToFront()
            End Select
        Catch ex As Exception
            LogError.Write(ex, "SetGridExMode")
        End Try

    End Sub
    Private Sub LoadAvailUsers(ByVal FileName As String)
        odsAvailUsers = New DataTable("AvailUsers")
        odsAvailUsers.Columns.Add("UserID", GetType(String))
        odsAvailUsers.Columns.Add("UserName", GetType(String))
        odsAvailUsers.Columns.Add("AppMode", GetType(Int32))
        Try
            ' A missing file is not an error: the table then starts empty and every available user
            ' is added below as a new row.
            If File.Exists(FileName) Then odsAvailUsers.ReadXml(FileName)

            Dim aParentFound As Boolean = False
            Dim ParentItem As Integer = 1

            For Each oAvailUser As ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
                aParentFound = False
                For Each ODR As DataRow In odsAvailUsers.Rows
                    ' A stored row matches when its UserID equals either the user's Key or
                    ' ContactId. The match is rewritten to the ContactId and accepted, so rows
                    ' keyed by Key are converted on load.
                    If ODR.Item("UserID") = oAvailUser.Key.ToString OrElse ODR.Item("UserID") = oAvailUser.ContactId.ToString Then

                        ODR.Item("UserID") = oAvailUser.ContactId
                        ODR.Item("UserName") = oAvailUser.Name
                        ODR.AcceptChanges()
                        aParentFound = True
                        Exit For
                    End If
                Next
                If Not aParentFound Then
                    Dim ODR As DataRow = odsAvailUsers.NewRow
                    ODR.Item("UserID") = oAvailUser.ContactId
                    ODR.Item("UserName") = oAvailUser.Name
                    ' Users not yet in the file start as Designer.
                    ODR.Item("AppMode") = 2 ' Full Admin

                    odsAvailUsers.Rows.Add(ODR)
                    ParentItem += 1
                End If
            Next

            'This will remove any users that are no longer available
            Dim ArrayListDeleteParentless As New System.Collections.ArrayList
            Dim aFoundOrphan As Boolean
            ' A row is kept only if its UserName matches an available user's Name. Rows are
            ' gathered first and removed afterwards, since removing inside this indexed loop would
            ' shift the rows still to be checked.
            For i = 0 To odsAvailUsers.Rows.Count - 1
                aFoundOrphan = False
                Dim ODR As DataRow = odsAvailUsers.Rows(i)
                For Each oAvailUser As ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
                    If ODR.Item("UserName") = oAvailUser.Name Then
                        aFoundOrphan = True
                        Exit For
                    End If
                Next
                If Not aFoundOrphan Then

                    ArrayListDeleteParentless.Add(odsAvailUsers.Rows(i))
                End If
            Next

            For i = 0 To ArrayListDeleteParentless.Count - 1
                odsAvailUsers.Rows.Remove(ArrayListDeleteParentless.Item(i))
            Next
            odsAvailUsers.AcceptChanges()
            ' Writing the file and reading it back makes the bound table hold exactly what is now
            ' stored on disk.
            odsAvailUsers.WriteXml(FileName, XmlWriteMode.WriteSchema)
            odsAvailUsers.Rows.Clear()
            odsAvailUsers.ReadXml(FileName)
            Dim gColumn As Janus.Windows.GridEX.GridEXColumn
            gColumn = GridEXUsers.RootTable.Columns("AppMode")
            gColumn.HasValueList = True
            gColumn.LimitToList = True
            gColumn.EditType = Janus.Windows.GridEX.EditType.DropDownList
            gColumn.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Text
            ' Value 0 shows as ByPassed, 1 as Runtime and 2 as Designer, and LimitToList keeps
            ' edits to these three.
            Dim oValueList As Janus.Windows.GridEX.GridEXValueListItemCollection = gColumn.ValueList
            oValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(0, "ByPassed"))
            oValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(1, "Runtime"))
            oValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(2, "Designer"))
            GridEXUsers.SetDataBinding(odsAvailUsers, "")
            UsersLoaded = True

        Catch ex As Exception
            ' On a failure UsersLoaded stays False, and the users table may be left partly built
            ' and unbound.
            LogError.Write(ex, "LoadAvailUsers")
        End Try

    End Sub



    Private Sub uiNtbApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiNtbApply.Click
        SavePreferences()

    End Sub
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        SavePreferences()
        Me.Close()
    End Sub
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        ' Saves before closing, the same as OK.
        SavePreferences()
        Me.Close()
    End Sub
    Private Sub uiBtnAllOninRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAllOninRows.Click

        ' Sets ListView on every row of the views table now loaded and saves at once. With no
        ' user's views loaded the table has no rows, and nothing is written for it.
        For Each ODR As DataRow In odsAvailViews.Rows
            ODR.Item("ListView") = True
        Next
        SavePreferences()
    End Sub
    Private Sub uiBtnAllOffinRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnAllOffinRow.Click

        For Each ODR As DataRow In odsAvailViews.Rows
            ODR.Item("ListView") = False
        Next
        SavePreferences()
    End Sub
End Class
