' Hosts a task-list view inside a tab and builds that view only on the control's first paint. The
' constructor stores the host objects and modes, hides the panels and attaches a Paint handler. On
' first paint, AddUsrViewSubEntity detaches the handler, creates the view, loads its tasks and
' docks it. LoadPreferences, DisposeView and CurrentView only reach the view after that paint.
' WelcomeWizard copies custom view templates into the user's documents folder, then shows a single
' reusable wizard dialog according to preference flags, reloading the sub-entity DataSet after a
' newly created dialog closes.
Imports System.Data.SqlClient
Imports Act.BusinessLogic
Imports Act.Shared
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common
Imports Gallanex.Common.Utilities

Public Class usrTabControlTaskList
#Region "Declarations from the hosting module"
    Private HostApplication As ActApplication 'Specific todesktop UI
    Private HostFramework As ActFramework 'The main business framework shared by all hosts

    '------------------------------------------------
    ' Declarations
    '------------------------------------------------
    Private _EntityTabMode As GallanexEnumorators.EntityTabMode
    Private _EntityName As String = String.Empty
    Private _EntityBitMap As Bitmap = Nothing
    Private _EntityIcon As System.Drawing.Icon = Nothing
    Private _oldname As String = String.Empty
    ''' <summary>
    ''' Stays Nothing until AddUsrViewSubEntity runs on the first paint.
    ''' </summary>
    Private UsrViewTaskList As Common.Views.UsrViewTaskList
    Private UniquePreferenceFolderName As String = String.Empty
#End Region

#Region "Event Handler"
    ''' <summary>
    ''' The same delegate instance is used in AddHandler and RemoveHandler, so the view is built
    ''' once rather than on every repaint.
    ''' </summary>
    Private AddUsrViewSubEntityEventHandler As New PaintEventHandler(AddressOf AddUsrViewSubEntity)
#End Region

    ''' <summary>
    ''' The constructor always overwrites this initial value through the EntityViewMode property.
    ''' </summary>
    Friend _EntityViewMode As Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode = CType(3, Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode)

#Region "Properties"
    '
    ReadOnly Property CurrentView() As Object
        Get
            ' Returns Nothing before the first paint.
            Return Me.UsrViewTaskList
        End Get
    End Property
    Public Property EntityTabMode() As GallanexEnumorators.EntityTabMode
        Get
            Return _EntityTabMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityTabMode)
            _EntityTabMode = Value
        End Set
    End Property
    '

    Public Property EntityViewMode() As GallanexEnumorators.EntityViewMode
        Get
            Return _EntityViewMode
        End Get
        Set(ByVal Value As GallanexEnumorators.EntityViewMode)
            _EntityViewMode = Value
        End Set
    End Property
#End Region

#Region "Constructor"

    ''' <summary>
    ''' EntityViewMode and EntityTabMode arrive as Object and are converted with CType, so each must
    ''' hold a value convertible to its enum or the constructor throws.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                    ByVal EntityViewMode As Object, _
                    ByVal EntityTabMode As Object, _
                    ByVal UniquePreferenceFolderName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntityViewMode = CType(EntityViewMode, GallanexEnumorators.EntityViewMode)
        Me.EntityTabMode = CType(EntityTabMode, GallanexEnumorators.EntityTabMode)
        Me.UniquePreferenceFolderName = UniquePreferenceFolderName

        '--------------------------------------------------------
        ' Hidden until the view is loaded on the first paint
        Me.pnlStartup.Visible = False
        Me.pnlToolbar.Visible = False 'No commands
        AddHandler Paint, AddUsrViewSubEntityEventHandler
    End Sub

    Private Sub usrCustomViewControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
#End Region

#Region "Public Sub"
    ''' <summary>
    ''' Called from the configurator once it has updated the preferences
    ''' </summary>
    Public Sub LoadPreferences()
        ' UsrViewTaskList is Nothing until the first paint, so calling this earlier does nothing.
        If Me.UsrViewTaskList IsNot Nothing Then
            Me.UsrViewTaskList.LoadPreferences()
        End If
    End Sub


    Public Sub DisposeView()
        ' Like LoadPreferences, this does nothing if the control has never been painted.
        If UsrViewTaskList IsNot Nothing Then
            UsrViewTaskList.Dispose()
        End If
    End Sub


#End Region

#Region "Other Sub"
    Private Sub AddUsrViewSubEntity()
        Try
            Me.pnlStartup.Visible = True
            Me.pnlToolbar.Visible = True
            ' The handler is detached before any work, so paints raised while the view is added
            ' and docked do not re-enter this method.
            RemoveHandler Paint, AddUsrViewSubEntityEventHandler
            Cursor.Current = Cursors.WaitCursor

            ' The view always gets list-view mode, box-entity-tab mode and an empty folder name;
            ' the modes and folder name stored by the constructor are not passed on.
            UsrViewTaskList = New Gallanex.Common.Views.UsrViewTaskList(Me.HostApplication, _
                                                                        Me.HostFramework, _
                                                                        Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ListView, _
                                                                        Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.BoxEntityTab, _
                                                                        String.Empty)


            Me.Controls.Add(Me.UsrViewTaskList)
            ' Tasks are loaded before docking and bringing the view to the front. The panels shown
            ' at the start of this method stay visible during the load and are hidden once the
            ' view covers the control.
            Me.UsrViewTaskList.RefreshTaskList()
            Me.UsrViewTaskList.Dock = DockStyle.Fill
            Me.UsrViewTaskList.BringToFront()
            Me.pnlToolbar.Visible = False
            Me.pnlStartup.Visible = False

        Catch ex As Exception
            ' On failure the panels are hidden too. The Paint handler is already gone, so the
            ' load is not retried.
            LogError.Write(ex, "usrTaskListTabControl.AddUsrViewSubEntity")
            Me.pnlToolbar.Visible = False
            Me.pnlStartup.Visible = False
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' Prepares per-user template folders and decides when to show the welcome wizard. It keeps one
''' form instance across calls so an open wizard is not duplicated.
''' </summary>
Public Class WelcomeWizard
    Private HostApplication As ActApplication 'Specific todesktop UI
    Private HostFramework As ActFramework 'The main business framework shared by all hosts

    ''' <summary>
    ''' Replaced with a fresh DataSet from the preferences each time a newly created wizard dialog
    ''' closes.
    ''' </summary>
    Private oDSSubEntities As Data.DataSet

    Private frmWizard As Gallanex.Common.Classes.frmWelcomeWizard = Nothing

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, _
                   ByVal oDSSubEntities As Data.DataSet)
        Try
            Me.HostApplication = HostApplication
            Me.HostFramework = HostFramework
            Me.oDSSubEntities = oDSSubEntities
            '------------------------------------
            ' Copy template files
            Dim strMyTemplates As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & _
                                            "\Gallanex Impact V4\" & "\" & "\Gallanex.Templates" & "\" & _
                                            "CustomView Templates" & "\"

            ' The per-user template path sits under the Personal (documents) folder and is created
            ' if missing, so the copy below always has a target.
            If Common.Utilities.Computer.FolderExists(strMyTemplates) = False Then
                Dim di As System.IO.DirectoryInfo = System.IO.Directory.CreateDirectory(strMyTemplates)
            End If

            Dim strCommonTemplates As String = System.Windows.Forms.Application.StartupPath & _
                                               "\Plugins\Gallanex Computing\" & "\" & _
                                               "CustomViewTemplates" & "\"

            ' Copying happens only when the template folder beside the application's Plugins path
            ' exists; otherwise the user folder is left as is.
            If Common.Utilities.Computer.FolderExists(strCommonTemplates) Then
                '--------------------------------------------------------------------------
                ' Only copy if not existing,
                ' and do not overwrite them
                Common.Utilities.Computer.CopyDirectory(strCommonTemplates, strMyTemplates, False)
            End If

        Catch ex As Exception
            ' The host fields are assigned before any folder work, so a failed create or copy is
            ' only logged and the object stays usable.
            LogError.Write(ex, "PopulateFormsTemplates")

        End Try

    End Sub

    Public Sub showDialogWizard()
        ' A new dialog is created only when none exists or the last one was disposed. An existing
        ' form is shown again only if it is not visible, and in that case the DataSet is not
        ' reloaded.
        If frmWizard Is Nothing OrElse frmWizard.IsDisposed = True Then
            frmWizard = New Gallanex.Common.Classes.frmWelcomeWizard(Me.HostApplication, Me.HostFramework, ImpactforACT.Preferences)
            frmWizard.ShowDialog(Me.HostApplication)
            oDSSubEntities = ImpactforACT.Preferences.GetSubEntitiesDataSet(Me.HostFramework)

        Else
            If frmWizard.Visible = False Then
                frmWizard.ShowDialog(Me.HostApplication)
            End If
        End If
    End Sub

    Public Sub showWizard(ByVal ForeceOpen As Boolean)
        '-----------------------------------------------

        If ForeceOpen = False Then
            ' Length is used as a Boolean, so any nonzero count ends the call. For example, two
            ' custom sub-entities give 2, which is True, and the wizard is skipped; zero lets the
            ' checks below run.
            If Me.HostFramework.CustomEntities.GetCustomSubEntities.Length Then
                Exit Sub 'Already done
            End If
        End If

        Dim boolDoIt As Boolean = True
        ' The preference values are compared after ToUpper, so "true" or "True" also count. Either
        ' the global skip flag or the skip flag keyed by the current database name is enough to
        ' suppress the wizard.
        If ImpactforACT.Preferences.GetValue("WelcomeWizard.SkipAlways").ToString.ToUpper = "TRUE" Then
            boolDoIt = False
        End If
        If ImpactforACT.Preferences.GetValue("WelcomeWizard.SkipDatabase." & Me.HostFramework.CurrentDatabase).ToString.ToUpper = "TRUE" Then
            boolDoIt = False
        End If

        ' A forced open overrides both skip flags, though the preferences are still read above.
        If ForeceOpen = True Then
            boolDoIt = True
        End If

        If boolDoIt = True Then
            If frmWizard Is Nothing OrElse frmWizard.IsDisposed = True Then
                frmWizard = New Gallanex.Common.Classes.frmWelcomeWizard(Me.HostApplication, Me.HostFramework, ImpactforACT.Preferences)
                frmWizard.ShowDialog(Me.HostApplication)
                ' Pending window messages are processed after the modal dialog closes and before
                ' the sub-entity DataSet is rebuilt from the preferences.
                System.Windows.Forms.Application.DoEvents()
                oDSSubEntities = ImpactforACT.Preferences.GetSubEntitiesDataSet(Me.HostFramework)
            Else
                If frmWizard.Visible = False Then
                    frmWizard.ShowDialog(Me.HostApplication)
                End If
            End If

        End If

    End Sub

End Class
