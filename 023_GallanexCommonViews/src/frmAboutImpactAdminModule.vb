' Lets an administrator choose, for each Act user, how this module runs (0 ByPassed, 1 Runtime, 2
' Designer), kept in an XML file under the workgroup's supplemental folder. The constructor builds
' the user table by merging the saved file with Act's current available users, writes the merged
' result back, and binds it to the grid. Grid edits are committed to the bound table, and the
' label below shows the selected row's mode. Saving writes the table with its schema, but only
' after a load that reached the end, and Apply, OK and Cancel all save.
Imports System.IO
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

Public Class frmAboutImpactAdminModule
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode
    Private odsAvailUsers As New DataTable("AvailUsers")
    Private UsersLoaded As Boolean = False
#Region "Properties"
    ''' <summary>
    ''' The path is rebuilt on every read and the folder is created if missing, so callers can write
    ''' into it without checking first.
    ''' </summary>
    Private ReadOnly Property UserDirectory() As String
        Get
            Dim sDir As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
            If Not Directory.Exists(sDir) Then Directory.CreateDirectory(sDir)
            Return sDir
        End Get
    End Property

    Private ReadOnly Property UsersAdminFile() As String
        Get
            Return UserDirectory & "Users.Admin.XML"
        End Get
    End Property
    ''' <summary>
    ''' Set on each selection change to the selected user's UserID plus ".xml" inside the user
    ''' folder.
    ''' </summary>
    Private _UsersViewOptionsFile As String
    Private Property UsersViewOptionsFile() As String
        Get
            Return _UsersViewOptionsFile
        End Get
        Set(ByVal Value As String)
            _UsersViewOptionsFile = Value
        End Set
    End Property
#End Region
#Region "Sub"
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, _
                   ByVal HostFramework As Act.Framework.ActFramework, _
                   ByVal PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode)
        InitializeComponent()

        ' These fields must be set before LoadAvailUsers runs, because UsersAdminFile reaches the
        ' folder through HostFramework.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PluginMode = PluginMode
        GridExFunctions.GridExSetDefaultStyle(Me.GridEXUsers)
        LoadAvailUsers(Me.UsersAdminFile)
    End Sub
    Private Sub SavePreferences()
        Try
            ' The UsersLoaded guard means a load that threw before binding never writes its
            ' partial or empty table over the saved file.
            If UsersLoaded Then odsAvailUsers.WriteXml(Me.UsersAdminFile, XmlWriteMode.WriteSchema)
        Catch ex As exception
            LogError.Write(ex, "SavePreferences")
            MessageBox.Show("The settings could not be saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub LoadAvailViews()
        Try
        Catch ex As exception
            LogError.Write(ex, "LoadViews")
        End Try
    End Sub
#End Region
#Region "Grid Events"
    Private Sub GridEXAvailUsers_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXUsers.CellValueChanged
        Try
            ' UpdateData commits the edited cell to the bound DataRow, so SetGridExMode reads the
            ' new AppMode and not the old one.
            Me.GridEXUsers.UpdateData()
            SetGridExMode()
        Catch ex As exception
            LogError.Write(ex, "GridEXAvailUsers_CellValueChanged")
        End Try
    End Sub

    Private Sub GridEXAvailUsers_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXUsers.SelectionChanged
        Try
            ' The whole table is saved on each selection change, so edits persist as the user
            ' moves between rows; the new row's UserID then names its view file, e.g. UserID "abc"
            ' gives the user folder plus "abc.xml".
            SavePreferences()
            Me.UsersViewOptionsFile = Me.UserDirectory + Me.GridEXUsers.GetRow.DataRow.Item("UserID") + ".xml"
            SetGridExMode()
        Catch ex As exception
            LogError.Write(ex, "GridEXAvailUsers_SelectionChanged")
        End Try
    End Sub
#End Region
#Region "Functions"
    Private Sub SetGridExMode()
        Try
            ' An AppMode other than 0, 1 or 2 matches no case and leaves the label unchanged; mode
            ' 1 hides it, while 0 and 2 show it above other controls.
            Select Case Me.GridEXUsers.GetRow.DataRow.Item("AppMode")
                Case Is = 0
                    Me.lblAppMode.Text = "This module will NOT be activated for this user."
                    Me.lblAppMode.Visible = True
                    Me.lblAppMode.BringToFront()
                Case Is = 1
                    Me.lblAppMode.Text = "This module will be in runtime mode."
                    Me.lblAppMode.Visible = False
                    LoadAvailViews()
                Case Is = 2
                    Me.lblAppMode.Text = "This module will be in designer mode."
                    Me.lblAppMode.Visible = True
                    Me.lblAppMode.BringToFront()
            End Select
        Catch ex As exception
            LogError.Write(ex, "SetGridExMode")
        End Try
    End Sub
    Private Sub LoadAvailUsers(ByVal FileName As String)
        ' The columns are declared before ReadXml, so rows from the file load into these typed
        ' columns.
        odsAvailUsers = New DataTable("AvailUsers")
        odsAvailUsers.Columns.Add("UserID", GetType(System.String))
        odsAvailUsers.Columns.Add("UserName", GetType(System.String))
        odsAvailUsers.Columns.Add("AppMode", GetType(System.Int32))
        Dim odr As DataRow, bAdd As Boolean
        Dim ictr As Integer
        Try
            If File.Exists(FileName) Then
                odsAvailUsers.ReadXml(FileName)
            End If

            ' if the file exists see if we have to add any new users in ACT
            bAdd = False
            ictr = 1
            ' A row matches when its UserID equals either the user's Key or ContactId; it is then
            ' rewritten to ContactId with the current name, so later loads match on ContactId.
            For Each usr As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers()
                bAdd = False
                For Each odr In odsAvailUsers.Rows
                    If odr.Item("UserID") = usr.Key.ToString OrElse odr.Item("UserID") = usr.ContactId.ToString Then
                        odr.Item("UserID") = usr.ContactId
                        odr.Item("UserName") = usr.Name
                        odr.AcceptChanges()
                        bAdd = True
                        Exit For
                    End If
                Next
                ' A user with no row is added with AppMode 2, so new users start in designer mode.
                If Not bAdd Then
                    'need to add user to file
                    Dim dr As DataRow = odsAvailUsers.NewRow
                    dr("UserID") = usr.ContactId
                    dr("UserName") = usr.Name
                    dr("AppMode") = 2
                    odsAvailUsers.Rows.Add(dr)
                    ictr = ictr + 1

                End If
            Next
            ' if the file exists see if anyone has been deleted in ACT
            Dim arDeletes As New ArrayList()
            ' Rows are matched on UserName, which the first loop has just refreshed; unmatched
            ' rows are collected first and removed after the loop, since removing inside the
            ' indexed loop would shift the indexes.
            For ii As Integer = 0 To odsAvailUsers.Rows.Count - 1 Step 1
                bAdd = False
                odr = odsAvailUsers.Rows(ii)
                For Each usr As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers()
                    If odr.Item("UserName") = usr.Name Then
                        bAdd = True
                        Exit For
                    End If
                Next
                If Not bAdd Then
                    arDeletes.Add(odsAvailUsers.Rows(ii))
                End If
            Next
            For ii As Integer = 0 To arDeletes.Count() - 1 Step 1
                odsAvailUsers.Rows.Remove(arDeletes.Item(ii))
            Next
            ' After writing, the table is cleared and re-read, so the bound data holds exactly
            ' what is on disk.
            odsAvailUsers.AcceptChanges()
            odsAvailUsers.WriteXml(FileName, XmlWriteMode.WriteSchema)
            odsAvailUsers.Rows.Clear()
            odsAvailUsers.ReadXml(FileName)

            Dim gridCol As Janus.Windows.GridEX.GridEXColumn
            Dim gridEXValueListItemCollection1 As Janus.Windows.GridEX.GridEXValueListItemCollection
            ' The AppMode column is set up before binding: the value list shows names for the
            ' stored integers, and LimitToList restricts entry to those three values.
            gridCol = Me.GridEXUsers.RootTable.Columns("AppMode")
            gridCol.HasValueList = True
            gridCol.LimitToList = True
            gridCol.EditType = Janus.Windows.GridEX.EditType.Combo
            ' Comparing on Value makes sorting and matching use the stored number rather than the
            ' displayed name.
            gridCol.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Value
            gridEXValueListItemCollection1 = gridCol.ValueList
            gridEXValueListItemCollection1.Add(New Janus.Windows.GridEX.GridEXValueListItem(0, "ByPassed"))
            gridEXValueListItemCollection1.Add(New Janus.Windows.GridEX.GridEXValueListItem(1, "Runtime"))
            gridEXValueListItemCollection1.Add(New Janus.Windows.GridEX.GridEXValueListItem(2, "Designer"))
            Me.GridEXUsers.SetDataBinding(Me.odsAvailUsers, "")
            UsersLoaded = True
        Catch ex As exception
            ' On any failure the error is only logged; UsersLoaded stays False, so SavePreferences
            ' writes nothing for this form.
            LogError.Write(ex, "LoadAvailUsers")
        End Try
    End Sub
#End Region
#Region "Form Events"
    Private Sub uiNtbApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiNtbApply.Click
        Me.SavePreferences()
    End Sub
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.SavePreferences()
        Me.Close()
    End Sub
    ''' <summary>
    ''' This handler is wired to the Cancel button, yet it still saves before closing, just like OK.
    ''' </summary>
    Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
        Me.SavePreferences()
        Me.Close()
    End Sub
#End Region

End Class
