Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

' Members of usrComponentControlGeneric that only 023's copy declares, joined here as they stand there
' (025's copy holds the rest of the class): the components' constructor with the toolbar and side-panel
' choices (Components' ComponentsBaseGallanex calls it), ShowToolbar, ShowSidePanel, EntityNameParent,
' and 023's building of the view for that constructor.
Partial Public Class usrComponentControlGeneric

    ''' <summary>
    ''' ShowToolbar and ShowSidePanel are read when the inner view is built on first paint. Changing
    ''' them later does not reach an existing view.
    ''' </summary>
    Public Property ShowToolbar As Boolean = False
    Public Property ShowSidePanel As Boolean = False
    Private _EntityNameParent As String = String.Empty
    Private PaintHandlerComponent As System.Windows.Forms.PaintEventHandler = AddressOf AddUsrViewSubEntityComponent

    Public Property EntityNameParent() As String
        Get
            Return _EntityNameParent
        End Get
        Set(ByVal value As String)
            _EntityNameParent = value
        End Set
    End Property

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal EntityTabMode As GallanexEnumorators.EntityTabMode, ByVal ComponentStyle As GallanexEnumorators.ComponentStyle, ByVal HostTableName As Gallanex.Common.Classes.ACTData.ACTTableName, ByVal EntityName As String, ByVal EntityDisplayName As String, ByVal lPopulateListOnVisible As Boolean, ByVal PreferencesImpact As Gallanex.Common.Classes.Preferences_Impact, ByVal UniquePreferenceFolder As String, ByVal HostApplicationType As GallanexEnumorators.HostApplicationType, ByVal showToolbar As Boolean, ByVal showSideModePanel As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.ApplicationMode = ApplicationMode
        Me.PreferencesImpact = PreferencesImpact
        Me.ShowToolbar = showToolbar
        Me.ShowSidePanel = showSideModePanel

        Me.EntityTabMode = EntityTabMode
        Me.ComponentStyle = ComponentStyle
        Me.HostTablename = HostTableName
        Me.EntityName = EntityName
        Me.EntityDisplayName = EntityDisplayName
        Me.PopulateListOnVisible = lPopulateListOnVisible
        Me.HostApplicationType = HostApplicationType

        ' The inner view is built on Paint rather than here, so that Parent and the owning form
        ' exist when it is created.
        AddHandler Me.Paint, PaintHandlerComponent
    End Sub

    ' 023's AddUsrViewSubEntity (025's of that name builds the view of the 12-argument constructor).
    Private Sub AddUsrViewSubEntityComponent()

        Try
            RemoveHandler Me.Paint, PaintHandlerComponent
            If Not Me.Parent Is Nothing Then
                If Not Me.FindForm.ParentForm Is Nothing Then
                    ' Inside a parent form named DesignerShell the inner view is not built.
                    If Me.FindForm.ParentForm.Name = "DesignerShell" Then
                        Exit Sub
                    End If
                End If
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' With an empty EntityName no view is built, and CurrentViewGeneric stays Nothing.
            If EntityName <> String.Empty Then
                Me.Dock = DockStyle.Fill

                usrViewGeneric = New usrViewGeneric(HostApplication, HostFramework, Nothing, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.Generic_View_by_TableName, EntityTabMode, ComponentStyle, HostTablename, EntityName, PreferencesImpact, True, String.Empty, String.Empty, String.Empty, HostApplicationType, Me.ShowToolbar, Me.ShowSidePanel, Me.ApplicationMode)
                pnlGenericView.Controls.Add(usrViewGeneric)
                usrViewGeneric.Dock = DockStyle.Fill

                pnlGenericView.BackColor = Color.Transparent
                Me.Parent.BackColor = Color.Transparent

                pnlGenericView.BringToFront()
                ' The compact component layout is used only when both the toolbar and the side
                ' panel are hidden. If either one is shown, the full view layout is kept.
                If Me.ShowToolbar = False And Me.ShowSidePanel = False Then
                    Me.CurrentViewGeneric.ShowAsCompenent()
                End If

                Me.usrViewGeneric.EntityNameParent = EntityNameParent

                GridExFunctions.GridExSetDefaultStyleAbout(usrViewGeneric.usrGridExGeneric.GridEX)

                ' The name is made unique per entity. For example, EntityName "Invoices" gives
                ' "usrViewGeneric_Invoices".
                Me.usrViewGeneric.Name = "usrViewGeneric_" + EntityName
            End If

        Catch ex As Exception
            ' Errors are logged and not rethrown, so a failed build leaves the panel empty instead
            ' of stopping the host.
            LogError.Write(ex, "usrEntityGridExControl.AddEntityGridExControl")
        End Try
    End Sub

End Class
