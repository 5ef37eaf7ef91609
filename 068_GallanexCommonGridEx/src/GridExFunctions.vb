' Shared helpers that prepare Janus GridEX grids and filter editors. SetDefaultFilterEditor fills
' in operator captions, and each GridExLoadLayouts overload supplies defaults and passes control
' down to the nine-parameter version. That version restores a saved layout file and applies a
' chosen style. It then resets selection, format conditions and the root table tag, and for a
' logged-on framework loads field descriptors keyed by the managed entity's name. A damaged layout
' file can be rebuilt from a factory layout and saved back through GridExSaveLayouts.
Imports System.Data.OleDb
Imports System.Web
Imports Act.Common
Imports Act.Framework
Imports Act.UI
Imports Gallanex.Common.Posting
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports DevExpress
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.Utils
Imports Gallanex.Common.Classes.Stock
Imports Gallanex.Common.Stock


Partial Public Class GridExFunctions

    ''' <summary>
    ''' Row delimiters for HTML table text: three tabs of indentation, the tag, then a CRLF, so rows
    ''' line up when written one per line.
    ''' </summary>
    Private Const OpenRow As String = vbTab & vbTab & vbTab & "<TR>" & vbCrLf
    Private Const CloseRow As String = vbTab & vbTab & vbTab & "</TR>" & vbCrLf

    ''' <summary>
    ''' Captions are written only while the editor has no filter condition, so an editor that
    ''' already holds a condition keeps its current labels; any failure is logged rather than
    ''' raised.
    ''' </summary>
    Public Shared Sub SetDefaultFilterEditor(ByVal filterEditor As Janus.Windows.FilterEditor.FilterEditor)
        Try
            If filterEditor.FilterCondition Is Nothing Then
                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.Contains) = "Contains"
                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.ContainsData) = "Contains Data"
                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.DoesNotContain) = "Does Not Contain"
                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.DoesNotContainData) = "Does Not Contain Data"
                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.EndsWith) = "Ends With"
                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.EqualTo) = "Equal to (=)"
                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.GreaterThan) = "Greater Than"
                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.GreaterThanOrEqualTo) = "Greater Than or Equal To"

                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.LessThan) = "Less Than"
                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.LessThanOrEqualTo) = "Less Than or Equal To"
                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.NotEqualTo) = "Not Equal to (!=)"

                filterEditor.BuiltInTextList.Item(Janus.Windows.FilterEditor.BuiltInText.StartsWith) = "Starts With"
            End If
        Catch ex As Exception
            LogError.Write(ex, "SetDefaultFilterEditor")
        End Try
    End Sub
#Region "GridEx ColumProperty"




    ''' <summary>
    ''' Keeps the caller's style choice; the data-member text, database type, entity manager and
    ''' virtual-mode flag fall back to empty, -1, Nothing and False.
    ''' </summary>
    Public Shared Sub GridExLoadLayouts(ByVal LayoutName As String, ByVal LayoutNameFactory As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal HostFramework As ActFramework, ByVal DefaultStyleType As DefaultStyleType)
        GridExLoadLayouts(LayoutName, LayoutNameFactory, mGridEx, HostFramework, String.Empty, -1, Nothing, False, DefaultStyleType)


    End Sub
    ''' <summary>
    ''' Same fallbacks as above, but the style comes from the chain below, which ends at ImpactV5.
    ''' </summary>
    Public Shared Sub GridExLoadLayouts(ByVal LayoutName As String, ByVal LayoutNameFactory As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal HostFramework As ActFramework)
        GridExLoadLayouts(LayoutName, LayoutNameFactory, mGridEx, HostFramework, String.Empty, -1, Nothing)


    End Sub
    ''' <summary>
    ''' Casts the loosely typed entity manager to the Gallanex sub-entity manager; an object of
    ''' another type makes CType throw here, before any loading starts.
    ''' </summary>
    Public Shared Sub GridExLoadLayouts(ByVal LayoutFileName As String, ByVal LayoutNameFactory As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal HostFramework As ActFramework, ByVal sDataMembers As String, ByVal ACTDatabasesType As Object, ByVal EntityManager As Object)
        GridExLoadLayouts(LayoutFileName, LayoutNameFactory, mGridEx, HostFramework, sDataMembers, ACTDatabasesType, CType(EntityManager, CustomSubEntityManager(Of CustomSubEntityGallanex)))
    End Sub
    Public Shared Sub GridExLoadLayouts(ByVal LayoutFileName As String, ByVal LayoutNameFactory As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal HostFramework As ActFramework, ByVal sDataMembers As String, ByVal ACTDatabasesType As Object, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        GridExLoadLayouts(LayoutFileName, LayoutNameFactory, mGridEx, HostFramework, sDataMembers, ACTDatabasesType, EntityManager, False)
    End Sub
    ''' <summary>
    ''' Fills in ImpactV5 as the style.
    ''' </summary>
    Public Shared Sub GridExLoadLayouts(ByVal LayoutFileName As String, ByVal LayoutNameFactory As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal HostFramework As ActFramework, ByVal sDataMembers As String, ByVal ACTDatabasesType As Object, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal VirtualMode As Boolean)
        GridExLoadLayouts(LayoutFileName, LayoutNameFactory, mGridEx, HostFramework, sDataMembers, ACTDatabasesType, EntityManager, VirtualMode, DefaultStyleType.ImpactV5)
    End Sub

    ''' <summary>
    ''' When the file does not exist nothing is touched, so the grid keeps whatever layout it
    ''' already has.
    ''' </summary>
    Public Shared Sub GridExLoadLayouts(ByVal LayoutFileName As String, ByVal LayoutNameFactory As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX, ByVal HostFramework As ActFramework, ByVal sDataMembers As String, ByVal ACTDatabasesType As Object, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal VirtualMode As Boolean, ByVal DefaultStyleType As DefaultStyleType)
        Try
            Dim sKey As String
            If System.IO.File.Exists(LayoutFileName) Then
                Try
                    ' FileShare.Read lets other readers open the same layout while it loads; the
                    ' stream is closed before styling starts.
                    Using fsLayoutFile = New IO.FileStream(LayoutFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                        mGridEx.LoadLayoutFile(fsLayoutFile)
                    End Using

                    ' Styling runs after the load so it is applied on top of the restored layout;
                    ' any other DefaultStyleType leaves the file's own look.
                    Select Case DefaultStyleType
                        Case DefaultStyleType.ImpactV5
                            GridExSetDefaultStyle(mGridEx)
                        Case DefaultStyleType.ImpactAOS
                            GridExSetDefaultStyleAOS(mGridEx)
                    End Select

                    ' Hidden columns keep whatever filter-row button the layout stored.
                    For Each Column As GridEXColumn In mGridEx.RootTable.Columns
                        If Column.Visible Then
                            Column.FilterRowButtonStyle = FilterRowButtonStyle.ComboBox
                        End If
                    Next

                Catch ex As Xml.XmlException
                    ' An empty factory name suppresses the prompt. The rebuild call below
                    ' loads the factory layout with an empty name, so a parse failure of that
                    ' file is not prompted again.
                    If LayoutNameFactory <> String.Empty Then
                        If MessageBox.Show("This layout file is damaged : " & LayoutFileName.Substring(LayoutFileName.LastIndexOf("\") + 1) & vbCr & LayoutFileName & vbCr & vbCr & "Click 'OK' to recreate this layout", "Grid Layout", MessageBoxButtons.OK, MessageBoxIcon.Warning) = DialogResult.OK Then
                            ' This nested call goes through the four-argument overload, so it uses
                            ' ImpactV5 and no entity manager and runs its own post-load steps; the
                            ' outer call then repeats those steps with the caller's entity
                            ' manager.
                            GridExLoadLayouts(LayoutNameFactory, "", mGridEx, HostFramework)

                            ' The rebuilt grid is written back over the damaged file in user mode,
                            ' so the next load reads a parsable layout.
                            GridExSaveLayouts(LayoutFileName, mGridEx, GallanexEnumorators.ApplicationMode.User)
                        End If
                    End If
                Catch ex As UnauthorizedAccessException
                    MessageBox.Show(ex.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Catch ex As IO.IOException
                    MessageBox.Show(ex.Message, "GridExLoadLayouts", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Catch ex As Exception
                    ' Other failures are logged with the file path, and the steps below still run
                    ' on whatever the grid holds.
                    Gallanex.Common.Utilities.LogError.Write(ex, "GridExLoadLayouts-" & LayoutFileName)
                Finally

                End Try
                ' sKey starts as a fixed literal text; with an entity manager it becomes that
                ' entity's name in upper case, so an entity named Orders gives ORDERS.
                sKey = "EntityManager.ManagedEntity.Name.ToUpper"
                If Not EntityManager Is Nothing Then
                    sKey = EntityManager.ManagedEntity.Name.ToUpper
                End If

                mGridEx.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
                mGridEx.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection

                ' Format conditions restored from the file are discarded here, even after a
                ' successful load.
                mGridEx.RootTable.FormatConditions.Clear()
                mGridEx.RootTable.Tag = "ImpactV6|"
                ' Field descriptors are loaded only for a logged-on framework; otherwise the grid
                ' keeps the columns the layout defined.
                If HostFramework.IsLoggedOn = True Then
                    GridExLoadFieldDescriptors(mGridEx, HostFramework, sKey, EntityManager)
                End If
            End If

        Catch ex As Exception
            ' Failures outside the inner handler, such as a null grid or framework, are logged
            ' under a fixed tag without the file path.
            Gallanex.Common.Utilities.LogError.Write(ex, "GridExLoadLayouts:FileStream")
        End Try
    End Sub


#End Region


#Region "Export Grid"

#End Region

End Class
