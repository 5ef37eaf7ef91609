' Lets an administrator choose, for each user of the host workgroup, whether this module is
' bypassed, runs in runtime mode or runs in designer mode, and keeps those choices in an XML file
' under the workgroup's supplemental folder. The constructor styles the grid and calls
' LoadAvailUsers. That method merges the saved table with the host's current user list, writes the
' result back, reloads it and binds it to the grid. Grid selection changes and cell edits call
' SetGridExMode, which sets a notice label for the selected row's mode. SavePreferences writes the
' table out, but only after UsersLoaded shows a load has finished.
Imports System.Windows.Forms
Imports Act.UI
Imports System.IO
Imports Act.Framework

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx

Public Class frmAboutImpactAdminModule

#Region " Declares... "


  Dim HostApplication As ActApplication
  Dim HostFramework As ActFramework
  Dim PluginMode As GallanexEnumorators.PluginMode

  ''' <summary>
  ''' Replaced by a fresh table on each load; its columns are UserID, UserName and AppMode (0, 1 or
  ''' 2).
  ''' </summary>
  Private odsAvailUsers As New DataTable("AvailUsers")
  ''' <summary>
  ''' Set only at the end of a load that threw nothing, so a failed load never lets SavePreferences
  ''' overwrite the file with a partial table.
  ''' </summary>
  Private UsersLoaded As Boolean = False

#End Region

#Region " Constructors... "

  'NOTE: We could have overloaded constructors but I do not like this
  'as it causes lots of confusion when instantiating the form.  If 
  'you need more than one parameter then you can create and pass in an 
  'object or a structure.  I personally prefer an object. 

  'Alternatively place code is methods like 'Initialize. 
  Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal PluginMode As GallanexEnumorators.PluginMode)

    'This call is required by the Windows Form Designer.
    Me.InitializeComponent()
    Me.HostApplication = HostApplication
    Me.HostFramework = HostFramework
    Me.PluginMode = PluginMode
    'Add any initialization after the InitializeComponents() call.
    Gallanex.Common.GridEx.GridExFunctions.GridExSetDefaultStyle(GridEXUsers)
    ' Must follow the HostFramework assignment, because both the file path and the user list are
    ' read through it.
    LoadAvailUsers(UsersAdminFile)
  End Sub

#End Region

#Region " Methods... "

  ''' <summary>
  ''' Declared without a type, so it returns Object; reading it creates the folder if it is missing,
  ''' and the path always ends in a backslash so file names can be appended directly.
  ''' </summary>
  Private ReadOnly Property UserDirectory()
    Get
      Dim path As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
      If System.IO.Directory.Exists(path) = False Then
        System.IO.Directory.CreateDirectory(path)
      End If
      Return path
    End Get
  End Property

  Private ReadOnly Property UsersAdminFile() As String
    Get
      Return Me.UserDirectory + "Users.Admin.XML"
    End Get
  End Property

  Private _UsersViewOptionsFile As String
  ''' <summary>
  ''' Set on each selection change to the user's own file, e.g. UserID "abc" gives the Users folder
  ''' path plus "abc.xml".
  ''' </summary>
  Private Property UsersViewOptionsFile() As String
    Get
      Return _UsersViewOptionsFile
    End Get
    Set(ByVal value As String)
      _UsersViewOptionsFile = value
    End Set
  End Property

  Private Sub SavePreferences()
    Try
      ' WriteSchema stores the column types with the rows, so a later ReadXml restores AppMode as
      ' Integer.
      If UsersLoaded Then odsAvailUsers.WriteXml(Me.UsersAdminFile, XmlWriteMode.WriteSchema)
    Catch ex As Exception
      LogError.Write(ex, "SavePreferences")
      MessageBox.Show("The settings could not be saved: " & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub LoadAvailViews()
    Try


    Catch ex As Exception
      LogError.Write(ex, "LoadViews")
    End Try
  End Sub

  Private Sub GridEXAvailUsers_CellValueChanged(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridEXUsers.CellValueChanged
    Try
      ' Pushes the edited cell into the bound DataRow, so SetGridExMode reads the new AppMode
      ' rather than the old one.
      Me.GridEXUsers.UpdateData()
      SetGridExMode()
    Catch ex As Exception
      LogError.Write(ex, "GridEXAvailUsers_CellValueChanged")
    End Try
  End Sub
  Private Sub GridEXAvailUsers_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEXUsers.SelectionChanged
    Try
      ' Saves before the selection moves, so an edit made on the previous row is written to the
      ' file.
      SavePreferences()
      Me.UsersViewOptionsFile = Me.UserDirectory + Me.GridEXUsers.GetRow.DataRow.Item("UserID") + ".xml"
      SetGridExMode()
    Catch ex As Exception
      LogError.Write(ex, "GridEXAvailUsers_SelectionChanged")
    End Try

  End Sub

  Private Sub SetGridExMode()
    Try
      ' A missing current row throws here and is only logged; the label is left as it was.
      Dim AppMode = Me.GridEXUsers.GetRow.DataRow.Item("AppMode")
      If AppMode = 0 Then
        Me.lblAppMode.Text = "This module will NOT be activated for this user."
        Me.lblAppMode.Visible = True
        Me.lblAppMode.BringToFront()


      ElseIf AppMode = 1 Then
        Me.lblAppMode.Text = "This module will be in runtime mode."
        ' Runtime mode hides the notice; for values other than 0, 1 or 2 the label is not touched.
        Me.lblAppMode.Visible = False
        LoadAvailViews()
      ElseIf AppMode = 2 Then
        Me.lblAppMode.Text = "This module will be in designer mode."
        Me.lblAppMode.Visible = True
        Me.lblAppMode.BringToFront()
      End If

    Catch ex As Exception
      LogError.Write(ex, "SetGridExMode")
    End Try

  End Sub

  Private Sub LoadAvailUsers(ByVal FileName As String)
    ' Columns are defined before ReadXml, so the file's rows map onto typed columns even when the
    ' file does not exist yet.
    Me.odsAvailUsers = New DataTable("AvailUsers")
    Me.odsAvailUsers.Columns.Add("UserID", GetType(String))
    Me.odsAvailUsers.Columns.Add("UserName", GetType(String))
    Me.odsAvailUsers.Columns.Add("AppMode", GetType(Integer))
    Try
      If File.Exists(FileName) Then
        Me.odsAvailUsers.ReadXml(FileName)
      End If

      Dim DataRowFound As Boolean = False
      Dim ctr As Integer = 1

      'Lastly run through Available Users and add any missing Users to the DataTable.   
      For Each AvailUser As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
        DataRowFound = False
        For Each dr As DataRow In odsAvailUsers.Rows
          ' A stored row matches when its UserID equals the user's Key or its ContactId (which
          ' saved rows hold), and is then rewritten with ContactId and the current name.
          If dr("UserID") = AvailUser.Key.ToString OrElse dr("UserID") = AvailUser.ContactId.ToString Then
            dr("UserID") = AvailUser.ContactId
            dr("UserName") = AvailUser.Name
            dr.AcceptChanges()
            DataRowFound = True
            Exit For
          End If
        Next
        If DataRowFound = False Then
          Dim NewDr As DataRow = odsAvailUsers.NewRow
          NewDr("UserID") = AvailUser.ContactId
          NewDr("UserName") = AvailUser.Name
          ' Users not yet in the file start in designer mode.
          NewDr("AppMode") = 2
          odsAvailUsers.Rows.Add(NewDr)
          ctr += 1
        End If
      Next

      ' Rows whose UserName matches no current user are collected first and removed afterwards,
      ' because removing rows while indexing them would shift the later rows. For example, three
      ' saved rows and two matching host users leave two rows.
      Dim RowsToRemove As New ArrayList
      For ctr2 As Integer = 0 To odsAvailUsers.Rows.Count - 1
        DataRowFound = False
        Dim dr As DataRow = odsAvailUsers.Rows(ctr2)
        For Each AvailUser As Act.Framework.ActivityAvailUsers.AvailUser In HostFramework.Activities.GetAvailUsers
          If dr("UserName") = AvailUser.Name Then
            DataRowFound = True
            Exit For
          End If
        Next
        If DataRowFound = False Then
          RowsToRemove.Add(odsAvailUsers.Rows(ctr2))
        End If
      Next

      For ctr3 As Integer = 0 To RowsToRemove.Count - 1
        odsAvailUsers.Rows.Remove(CType(RowsToRemove(ctr3), DataRow))
      Next

      ' Commits the removals and edits so the written file holds only the current rows.
      odsAvailUsers.AcceptChanges()
      odsAvailUsers.WriteXml(FileName, XmlWriteMode.WriteSchema)
      ' Clearing and re-reading means the grid binds exactly what was persisted.
      odsAvailUsers.Rows.Clear()
      odsAvailUsers.ReadXml(FileName)

      Dim col As Janus.Windows.GridEX.GridEXColumn = Me.GridEXUsers.RootTable.Columns("AppMode")
      ' The value list shows the stored integers 0, 1 and 2 under readable names and limits edits
      ' to those three.
      col.HasValueList = True
      col.LimitToList = True
      col.EditType = Janus.Windows.GridEX.EditType.DropDownList
      col.CompareTarget = Janus.Windows.GridEX.ColumnCompareTarget.Value
      With col.ValueList
        .Add(New Janus.Windows.GridEX.GridEXValueListItem(0, "ByPassed"))
        .Add(New Janus.Windows.GridEX.GridEXValueListItem(1, "Runtime"))
        .Add(New Janus.Windows.GridEX.GridEXValueListItem(2, "Designer"))
      End With
      Me.GridEXUsers.SetDataBinding(odsAvailUsers, "")
      ' Reached only when every step above succeeded.
      UsersLoaded = True

    Catch ex As Exception
      LogError.Write(ex, "LoadAvailUsers")
    End Try
  End Sub

  Private Sub uiNtbApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiNtbApply.Click
    ' Apply saves without closing the form.
    SavePreferences()

  End Sub

  Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
    SavePreferences()
    Me.Close()
  End Sub

  Private Sub uiBtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCancel.Click
    ' The Cancel button also saves before closing, so edits made before cancelling are kept.
    SavePreferences()
    Me.Close()
  End Sub

#End Region

End Class
