' Shows the first table of a supplied DataSet in a Janus GridEX and keeps the grid's layout in a
' file on disk. The constructor applies the default style, loads a saved layout if the file
' exists, then binds data through the gridexDataSet property, which reloads the layout after
' binding. The design button saves the current layout and opens a designer dialog on the same
' grid. On OK it saves and reloads the layout so the file and the grid agree. Layout read and
' write errors are shown in a message box or logged, not raised.
Imports System.IO
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports System.Xml


Public Class usrGridEx

#Region "Enumerations and Constants "
    ''' <summary>
    ''' Held only to be passed to the designer dialog and to the sub-entity lookups in the design
    ''' button handler.
    ''' </summary>
    Private HostFramework As ActFramework

    Private PreferencesEntity As Preferences_View
    Private Preferences As Preferences_Impact
    Private EntityName As String
    ''' <summary>
    ''' Path read by GridExLoadLayouts and written by GridExSaveLayouts; while no file exists at
    ''' this path, the grid keeps its default style and retrieved structure.
    ''' </summary>
    Private LayoutFilename As String = String.Empty
#End Region

#Region "Private Properties"

#End Region

    Friend Property gridexDataSet() As DataSet
        Get
            Return _gridexDataSet
        End Get
        Set(ByVal value As DataSet)
            _gridexDataSet = value
            ' Assigning Nothing stores Nothing but leaves the grid bound to the previous table.
            If value IsNot Nothing Then
                ' Only the first table is shown, so the DataSet must contain at least one table.
                GridEX.SetDataBinding(value.Tables(0), "")
                ' Builds columns from the bound table when fewer than two exist, for example when
                ' no layout was loaded; a layout that already defines two or more columns is kept.
                If GridEX.RootTable.Columns.Count < 2 Then GridEX.RetrieveStructure()
                ' The layout is reapplied after binding so its settings apply to the newly bound
                ' data.
                If File.Exists(LayoutFilename) = True Then GridExLoadLayouts(LayoutFilename, GridEX)

            End If
        End Set
    End Property
    Private _gridexDataSet As DataSet

#Region "Public Methods"
    Public Sub New(ByVal HostFramework As ActFramework, _
                    ByVal PreferencesEntity As Preferences_View, _
                    ByVal Preferences As Preferences_Impact, _
                    ByVal EntityName As String, _
                    ByVal LayoutFilename As String, _
                    ByVal ds As DataSet)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.PreferencesEntity = PreferencesEntity
        Me.Preferences = Preferences
        Me.EntityName = EntityName
        Me.LayoutFilename = LayoutFilename
        ' The default style goes first so that a layout loaded on the next line overrides it.
        GridExSetDefaultStyle(GridEX)
        If File.Exists(Me.LayoutFilename) = True Then GridExLoadLayouts(LayoutFilename, GridEX)

        ' Assigned through the property, not the field, so binding and the layout reload both run.
        gridexDataSet = ds
    End Sub

#End Region

#Region "Private Methods"
    Private Sub uiBtnChartOpenDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnChartOpenDesign.Click
        Try
            ' Saving first makes the file match the grid, so a cancelled designer leaves the file
            ' as it is now.
            GridExSaveLayouts(LayoutFilename, GridEX)
            Dim ds As New DataSet
            ds = Preferences.GetSubEntitiesDataSet(HostFramework)

            Dim mCSEGallanexMgr As CustomSubEntityManager(Of CustomSubEntityGallanex)
            mCSEGallanexMgr = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, EntityName)

            Dim MyGridExDesigner As New frmGridExDesigner(Nothing, HostFramework, GridEX, ACTData.ACTTableName.Item, EntityName, mCSEGallanexMgr, oDSEntityItems, ds, Preferences)
            Dim result As DialogResult = DialogResult.Cancel
            result = MyGridExDesigner.ShowDialog(Me.ParentForm)
            If result = DialogResult.OK Then
                GridExSaveLayouts(LayoutFilename, GridEX)
                GridExLoadLayouts(LayoutFilename, Me.GridEX)
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenGridExDesigner")
        End Try
    End Sub
#End Region

    Private Sub GridExLoadLayouts(ByVal GridexLayoutName As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX)
        Dim fs As FileStream

        fs = New FileStream(GridexLayoutName, FileMode.Open, FileAccess.Read, FileShare.Read)
        Try
            mGridEx.LoadLayoutFile(fs)
            fs.Close()
        Catch ex As XmlException
            ' The message shows the file name after the last backslash, then the full path.
            Dim msg() As String = {"This layout file is damaged : ", GridexLayoutName.Substring(GridexLayoutName.LastIndexOf("\") + 1), vbCr, GridexLayoutName, vbCr & vbCr & "Click 'OK' to recreate this layout"}
            ' The box offers only OK, so dismissing it with OK deletes the damaged file; the next
            ' save writes a new one.
            If MessageBox.Show(String.Concat(msg), "Grid Layout", MessageBoxButtons.OK, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.OK Then
                fs.Close()
                File.Delete(GridexLayoutName)
            End If
        Catch ex As UnauthorizedAccessException
            MessageBox.Show(ex.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As IOException
            MessageBox.Show(ex.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "GridExLoadLayouts-" & GridexLayoutName)
        Finally
            ' Runs on every path, including after an earlier Close, because closing a FileStream
            ' again has no effect.
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Sub

    Private Sub GridExSaveLayouts(ByVal LayoutName As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX)
        Try
            ' There is nothing to save until a root table exists.
            If mGridEx.RootTable Is Nothing Then Return
            ' The filter condition is captured here and reassigned after the save, so the grid
            ' keeps the same active filter afterwards.
            Dim f As GridEXFilterCondition = mGridEx.RootTable.FilterCondition
            If File.Exists(LayoutName) Then File.Delete(LayoutName)
            Dim fs As FileStream = New FileStream(LayoutName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            Try
                mGridEx.SaveLayoutFile(fs)
            Finally
                fs.Close()
            End Try
            fs = Nothing
            mGridEx.RootTable.FilterCondition = f
        Catch ex As UnauthorizedAccessException
            MessageBox.Show(ex.Message, "GridExSaveLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            LogError.Write(ex, "GridExSaveLayouts-" & LayoutName)
        End Try
    End Sub

    Friend Function ShowDesigner() As Boolean
        Try
            Dim designerName As String = ""

        Catch ex As Exception
            LogError.Write(ex, "ShowDesigner")
            Return False
        End Try
        Return True
    End Function

End Class
