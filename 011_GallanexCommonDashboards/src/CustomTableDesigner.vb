' Design-time behavior for dashboard components: after a component is dropped or double-clicked, a
' setup dialog is shown. InitializeNewComponent queues ShowConfigDialog through BeginInvoke, while
' DoDefaultAction calls it directly. ShowConfigDialog reads the component's settings and derives
' the allowed designer tasks from its preferences and the current user's role. It builds the
' dashboard if none exists, then shows either a layout-options dialog or the designer form, and
' writes any external SQL and connection string back to the component.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.Windows.Forms.Design
Imports System.CodeDom

''' <summary>
''' Designer for DashboardBaseGallanex components. It opens the setup dialog when a dashboard is
''' dropped on a form or double-clicked.
''' </summary>
Public Class CustomTableDesigner
    Inherits System.Windows.Forms.Design.ControlDesigner

    ''' <summary>
    ''' Lets ShowConfigDialog be queued with BeginInvoke.
    ''' </summary>
    Private Delegate Sub ShowConfigDialogDelegate()
    Private DashboardControl As Windows.Forms.Control
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Private PreferencesEntity As Gallanex.Common.Classes.Preferences_View

    ''' <summary>
    ''' The holder component's Disposed handler disposes this designer, so disposing the container
    ''' also disposes the designer.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New(ByVal container As IContainer)
        Me.New()
        If container IsNot Nothing Then
            Dim holder As New System.ComponentModel.Component
            AddHandler holder.Disposed, Sub(sender As Object, e As EventArgs) Me.Dispose()
            container.Add(holder)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Releases the components container, which holds the panel created in Initialize, before base
    ''' cleanup.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Public Overrides Sub DoDefaultAction()
        ' The base action runs first, then the setup dialog opens synchronously.
        MyBase.DoDefaultAction()
        ShowConfigDialog()
    End Sub

    Public Overrides Sub Initialize(ByVal component As System.ComponentModel.IComponent)
        MyBase.Initialize(component)
        ' Kept as the control that BeginInvoke uses in InitializeNewComponent.
        DashboardControl = component
        Dim panel As New System.Windows.Forms.Panel
        panel.BackColor = Drawing.Color.Beige
        panel.Dock = DockStyle.Top
        panel.Visible = True
        panel.BringToFront()
        ' The panel is only added to components, so it is disposed with this designer.
        components.Add(CType(panel, System.ComponentModel.IComponent))
    End Sub


    Public Overrides Sub InitializeNewComponent(ByVal defaultValues As System.Collections.IDictionary)
        MyBase.InitializeNewComponent(defaultValues)
        ' Queuing the call lets the drop finish before the modal dialog opens, instead of blocking
        ' inside initialization.
        DashboardControl.BeginInvoke(New ShowConfigDialogDelegate(AddressOf ShowConfigDialog))
    End Sub

    Private Sub ShowConfigDialog()
        Try
            ' Shown while the framework lookups and form construction run.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


            Dim tasks As New Gallanex.Common.Utilities.GallanexEnumorators.DesignModeDashboard

            ' Each read casts Me.Component, so the component must be a DashboardBaseGallanex.
            ' Otherwise the cast throws and the catch below reports it.
            Dim Dashboard As usrDashboardGeneric = CType(Me.Component, DashboardBaseGallanex).GetusrDashboardGeneric
            Dim pFramework As Act.Framework.ActFramework = CType(Me.Component, DashboardBaseGallanex).GetACTFramework
            Dim dashboardPreferences As Classes.Preferences_Dashboard = CType(Me.Component, DashboardBaseGallanex).Preferences
            Dim tableName As String = CType(Me.Component, DashboardBaseGallanex).TableName
            Dim ConnectionString As String = CType(Me.Component, DashboardBaseGallanex).ConnectionString
            Dim SQLString As String = CType(Me.Component, DashboardBaseGallanex).SQLString
            Dim sComponentID As String = CType(Me.Component, DashboardBaseGallanex).ComponentID
            Dim sComponentStyle As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle = CType(Me.Component, DashboardBaseGallanex).ComponentStyle

            ' The role is found by taking the current user's own contact record ID, getting the
            ' user with that ID, and upper-casing the role name.
            tasks = DashboardBaseGallanex.DesignModeDashboard(dashboardPreferences, pFramework.Users.GetUser(CType(pFramework.Contacts.GetMyRecord, Act.Framework.MutableEntities.MutableEntity).ID).Role.Name.ToUpper)

            ' This is an exact-case match, unlike the check in Charts, and it overrides the
            ' role-based tasks.
            If tableName = "ExternalSQL" Then tasks = Gallanex.Common.Utilities.GallanexEnumorators.DesignModeDashboard.CustomReports

            Using dashboardDesigner As New frmDashboardDesigner(pFramework, dashboardPreferences, tableName, ConnectionString, SQLString, sComponentID, Dashboard, Nothing, tasks, sComponentStyle)
            ' With no dashboard yet, the table picked in the designer form is applied and
            ' InitializeDashboard(True) builds one, which is then read back.
            If Dashboard Is Nothing Then
                CType(Me.Component, DashboardBaseGallanex).TableName = dashboardDesigner.GetTablename
                CType(Me.Component, DashboardBaseGallanex).InitializeDashboard(True)
                Dashboard = CType(Me.Component, DashboardBaseGallanex).GetusrDashboardGeneric
            End If
            ' The message names the likely cause in order: no table chosen, then no custom
            ' sub-entities, otherwise a general failure. Exit Sub still disposes the designer form
            ' through Using.
            If Dashboard Is Nothing Then
                If dashboardDesigner.GetTablename Is Nothing Then
                    MessageBox.Show("You must select a table for this dashboard.", "Impact Dashboard", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf pFramework.CustomEntities.GetCustomSubEntities.Length = 0 Then
                    MessageBox.Show("Please create a custom table before using the custom dashboard control.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show("Could not create a dashboard at this time.", "Impact Dashboard", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Exit Sub
            Else
                ' The Reporting style shows the layout-options dialog, given the table name read
                ' at the start, in place of the designer form.
                If sComponentStyle = Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle.Reporting Then
                    Using reportDesignerOptions As New frmDashboardLayoutOptions(pFramework, dashboardPreferences)
                    reportDesignerOptions.Tablename = tableName
                    If reportDesignerOptions.ShowDialog = DialogResult.OK Then

                    End If
                    End Using
                Else
                    ' The form is owned by the dashboard's form. Only on OK are the SQL and
                    ' connection string copied back.
                    If dashboardDesigner.ShowDialog(Dashboard.FindForm) = DialogResult.OK Then
                        CType(Me.Component, DashboardBaseGallanex).SQLString = dashboardDesigner.GetExternalSQLString
                        CType(Me.Component, DashboardBaseGallanex).ConnectionString = dashboardDesigner.GetExternalConnectionString
                    End If
                End If
            End If
            End Using
        Catch ex As Exception
            ' Any failure, including a component that is not a DashboardBaseGallanex, is shown
            ' here rather than raised into the design host.
            MessageBox.Show("Error in frmDashboardDesigner: " & vbCr & vbCr & ex.Message, "Dashboard Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
