' A Windows form links records of one custom sub-entity table (the parent) to records of another
' (the child) wherever a chosen key field holds equal values. When a child matches a parent, the
' form writes the parent's ID and an entity name into the child's parententityid and
' parententityname fields. On load, both table dropdowns are filled, and picking a table fills its
' key-field dropdown. The Run button copies the selections into a BackgroundArgs object and starts
' a BackgroundWorker. The worker matches records off the UI thread, reports one progress step per
' parent, and its completion handler shows the outcome.
Imports Act.UI
Imports System.ComponentModel
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework.MutableEntities
Imports Act.Shared.Collections


''' <summary>
''' The constructor keeps the host application and framework, which the handlers below use for every
''' entity lookup.
''' </summary>
Public Class frmParentChild
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework

    Public Sub New(ByVal App As ActApplication, ByVal framework As ActFramework)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add constructor code after InitializeComponent() is called.
        HostApplication = App
        HostFramework = framework
    End Sub

    ''' <summary>
    ''' The four excluded names never reach either dropdown. Selecting index 0 raises
    ''' SelectedIndexChanged, which fills the matching key-field dropdown straight away.
    ''' </summary>
    Private Sub frmStale_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Parent and child candidates come from the same list, so the user can pick the same
            ' table for both.
            For Each Custent As CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
                Dim pub As String = Custent.Name.ToString
                pub = Custent.Name.ToString
                If pub <> "TOOLKITEXTENDED_OPPORTUN" And pub <> "GALLANEX_RELATION" And pub <> "TOOLKITEXTENDED_ACTIVITY" And pub <> "TOOLKITEXTENDED_ACTV" Then
                    cboParentTable.Items.Add(Custent.Name.ToString)
                    cboChildTable.Items.Add(Custent.Name.ToString)
                End If
            Next
            If cboParentTable.Items.Count > 0 Then cboParentTable.SelectedIndex = 0
            If cboChildTable.Items.Count > 0 Then cboChildTable.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogError.Write(ex, "frmStale_Load")
        End Try
    End Sub

    ''' <summary>
    ''' The run is refused while a previous run is busy or while any of the four dropdowns is empty,
    ''' so the worker always receives four non-empty names.
    ''' </summary>
    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
        Try
            If bgwRelations IsNot Nothing AndAlso bgwRelations.IsBusy Then
                MessageBox.Show("The relations script is still running.")
                Exit Sub
            End If
            If cboParentTable.Text = "" Or cboParentKeyField.Text = "" Or cboChildTable.Text = "" Or cboChildKeyField.Text = "" Then
                MessageBox.Show("Please select an entry from each dropdown box.")
                Exit Sub
            End If
            Dim parentDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Nothing
            ' The parent list is loaded here only to size the progress bar. The worker loads it
            ' again on its own thread.
            parentDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, cboParentTable.Text)
            Dim parentEntMan As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
            parentEntMan = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(parentDescriptor)
            Dim parentList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex) = Nothing
            parentList = parentEntMan.GetCustomEntities(Nothing, Nothing)
            ' The bar's maximum equals the parent count because the worker reports the running
            ' number of parents processed, not a true percentage. With 250 parents, the value
            ' climbs from 1 to 250.
            ProgressBar1.Maximum = parentList.Count
            ProgressBar1.Value = 0
            ProgressBar1.Visible = True
            ' The selections are copied into a plain object so the worker never reads form
            ' controls from its background thread.
            Dim BgwArgs As New BackgroundArgs
            BgwArgs.ParentTable = cboParentTable.Text
            BgwArgs.ParentField = cboParentKeyField.Text
            BgwArgs.ChildTable = cboChildTable.Text
            BgwArgs.ChildField = cboChildKeyField.Text
            BgwArgs.OverWrite = chkOverWrite.Checked
            ' Because the Handles clauses bind to this field, assigning a new worker attaches the
            ' DoWork, ProgressChanged and RunWorkerCompleted handlers to it.
            bgwRelations = New BackgroundWorker()
            bgwRelations.WorkerReportsProgress = True
            bgwRelations.WorkerSupportsCancellation = True
            bgwRelations.RunWorkerAsync(BgwArgs)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogError.Write(ex, "btnRun_Click")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' The dropdown is refilled on each table change. It lists only fields that have an alias and
    ''' are writable, and it selects the first one so that Run has a key field.
    ''' </summary>
    Private Sub cboParentTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboParentTable.SelectedIndexChanged
        Dim PEntityMan As CustomEntityManager(Of CustomSubEntityGallanex) = Nothing
        PEntityMan = Classes.CustomSubEntity.GetEntityManager(HostFramework, cboParentTable.Text)
        Me.cboParentKeyField.Items.Clear()
        For Each FieldDescrip As CustomEntityFieldDescriptor In PEntityMan.GetCustomEntityFieldDescriptors
            If FieldDescrip.Alias IsNot Nothing Then
                If FieldDescrip.IsReadOnly = False Then
                    cboParentKeyField.Items.Add(FieldDescrip.Alias)
                End If
            End If
        Next
        ' Turning on Sorted after the items are added sorts the existing entries alphabetically.
        cboParentKeyField.Sorted = True
        If cboParentKeyField.Items.Count > 0 Then cboParentKeyField.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' This mirrors the parent handler for the child table's key-field dropdown.
    ''' </summary>
    Private Sub cboChildTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboChildTable.SelectedIndexChanged
        Dim PEntityMan As CustomEntityManager(Of CustomSubEntityGallanex) = Nothing
        PEntityMan = Classes.CustomSubEntity.GetEntityManager(HostFramework, cboChildTable.Text)
        Me.cboChildKeyField.Items.Clear()
        For Each FieldDescrip As CustomEntityFieldDescriptor In PEntityMan.GetCustomEntityFieldDescriptors
            If FieldDescrip.Alias IsNot Nothing Then
                If FieldDescrip.IsReadOnly = False Then
                    cboChildKeyField.Items.Add(FieldDescrip.Alias)
                End If
            End If
        Next
        cboChildKeyField.Sorted = True
        If cboChildKeyField.Items.Count > 0 Then cboChildKeyField.SelectedIndex = 0
    End Sub

    Private Sub UpdateChildTable(ByVal ParentTable As String, ByVal ChildTable As String, ByVal ParentField As String)

    End Sub

    ''' <summary>
    ''' This runs on the worker thread and reads its inputs only from the BackgroundArgs passed as
    ''' e.Argument.
    ''' </summary>
    Private Sub bgwRelations_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwRelations.DoWork
        ' Errors are logged and rethrown, so RunWorkerCompleted receives them in e.Error.
        Try
            Dim arguments As New BackgroundArgs
            arguments = CType(e.Argument, BackgroundArgs)
            Dim blnOverWrite As Boolean = True
            blnOverWrite = arguments.OverWrite
            Dim parentDescriptor As CustomEntityDescriptor = Nothing
            parentDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, arguments.ParentTable)
            Dim childDescriptor As CustomEntityDescriptor = Nothing
            childDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(HostFramework, arguments.ChildTable)
            ' If either table cannot be resolved, no child is touched and the worker ends
            ' with an error.
            If childDescriptor IsNot Nothing And parentDescriptor IsNot Nothing Then
                Dim parentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                parentEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(parentDescriptor)
                Dim childEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
                childEntityManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(childDescriptor)
                Dim parentEntities As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                parentEntities = parentEntityManager.GetCustomEntities(Nothing, Nothing)
                Dim childEntities As CustomEntityList(Of CustomSubEntityGallanex) = Nothing
                childEntities = childEntityManager.GetCustomEntities(Nothing, Nothing)
                ' Key fields are resolved from the selected strings. The two link fields,
                ' parententityid and parententityname, are always looked up on the child table.
                Dim parentField As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(arguments.ParentField, parentEntityManager)
                Dim childField As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString(arguments.ChildField, childEntityManager)
                Dim ParentIDField As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString("parententityid", childEntityManager)
                Dim ParentNameField As CustomEntityFieldDescriptor = Classes.CustomSubEntity.GetFieldDescriptorByANYString("parententityname", childEntityManager)

                Dim i As Integer = 0
                ' Every parent is compared with every child, so the work grows as parents ×
                ' children. For example, 100 parents and 2,000 children give 200,000 comparisons.
                For Each aParent As CustomSubEntityGallanex In parentEntities
                    ' This Try is per parent. A failure is logged, the remaining children for that
                    ' parent are skipped, and the loop still moves on and reports progress.
                    Try
                        For Each aChild As CustomSubEntityGallanex In childEntities
                            If parentField.GetValue(aParent) = childField.GetValue(aChild) Then
                                ' When overwrite is on, each matching parent replaces the link. A
                                ' child that matches several parents therefore ends up pointing at
                                ' the last one.
                                If blnOverWrite = True Then
                                    ' The child stores the parent's ID as text and the parent
                                    ' manager's entity name, which is the same for every parent.
                                    Classes.CustomSubEntity.GetFieldDescriptorByANYString(ParentIDField.Name.ToString, childEntityManager).SetValue(aChild, aParent.ID.ToString)
                                    Classes.CustomSubEntity.GetFieldDescriptorByANYString(ParentNameField.Name.ToString, childEntityManager).SetValue(aChild, parentEntityManager.ManagedEntity.Name)
                                    ' Update persists the two new values for this child before the
                                    ' next comparison.
                                    aChild.Update()
                                Else
                                    ' When overwrite is off, a child is linked only if both link
                                    ' fields are empty. Null values count as empty.
                                    Dim strtest As String
                                    Dim strtest2 As String

                                    strtest = CType(Classes.CustomSubEntity.GetFieldDescriptorByANYString(ParentIDField.Name.ToString, childEntityManager).GetValue(aChild), String)
                                    strtest2 = CType(Classes.CustomSubEntity.GetFieldDescriptorByANYString(ParentNameField.Name.ToString, childEntityManager).GetValue(aChild), String)
                                    If strtest Is Nothing Then strtest = String.Empty
                                    If strtest2 Is Nothing Then strtest2 = String.Empty
                                    ' Once a matching parent has set the fields on this child
                                    ' object, later matching parents see non-empty values and skip
                                    ' it, so the first match wins.
                                    If strtest = String.Empty And strtest2 = String.Empty Then
                                        Classes.CustomSubEntity.GetFieldDescriptorByANYString(ParentIDField.Name.ToString, childEntityManager).SetValue(aChild, aParent.ID.ToString)
                                        Classes.CustomSubEntity.GetFieldDescriptorByANYString(ParentNameField.Name.ToString, childEntityManager).SetValue(aChild, parentEntityManager.ManagedEntity.Name)
                                        aChild.Update()
                                    End If
                                End If
                            End If
                        Next
                    Catch ex As Exception
                        LogError.Write(ex, "updatechildtable:child")
                    End Try
                    ' The counter is raised after each parent whether or not it succeeded, so the
                    ' bar can reach its maximum.
                    i = i + 1
                    bgwRelations.ReportProgress(i)
                Next
            Else
                ' If either table name no longer resolves, no child is touched and the worker ends
                ' with this error.
                Throw New InvalidOperationException("The selected parent or child table could not be found.")
            End If
        Catch ex As Exception
            LogError.Write(ex, "updatechildtable")
            ' Rethrowing hands the exception to RunWorkerCompleted in e.Error.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The reported "percentage" is the parent count so far, which matches the maximum set in
    ''' btnRun_Click.
    ''' </summary>
    Private Sub bgwRelations_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles bgwRelations.ProgressChanged
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' This runs on the UI thread. Every outcome shows a message and hides the progress bar.
    ''' </summary>
    Private Sub bgwRelations_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgwRelations.RunWorkerCompleted
        If e.Cancelled Then
            MessageBox.Show("Relations script was cancelled.")
            ProgressBar1.Visible = False
        ElseIf e.Error IsNot Nothing Then
            MessageBox.Show("Relations script failed: " & e.Error.Message)
            ProgressBar1.Visible = False
        Else
            MessageBox.Show("Relations created.")
            ProgressBar1.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' BackgroundArgs holds the four dropdown texts and the overwrite flag, captured on the UI
    ''' thread when Run is clicked.
    ''' </summary>
    Public Class BackgroundArgs
        Private gStrParentTable As String
        Private gStrChildTable As String
        Private gStrParentField As String
        Private gStrChildField As String
        Private gBlnOverwrite As Boolean

        Public Property ParentTable() As String
            Get
                Return gStrParentTable
            End Get
            Set(ByVal value As String)
                gStrParentTable = value
            End Set
        End Property

        Public Property ChildTable() As String
            Get
                Return gStrChildTable
            End Get
            Set(ByVal value As String)
                gStrChildTable = value
            End Set
        End Property


        Public Property ParentField() As String
            Get
                Return gStrParentField
            End Get
            Set(ByVal value As String)
                gStrParentField = value
            End Set
        End Property

        Public Property ChildField() As String
            Get
                Return gStrChildField
            End Get
            Set(ByVal value As String)
                gStrChildField = value
            End Set
        End Property


        ''' <summary>
        ''' OverWrite is true when existing child links may be replaced. When false, only children
        ''' with both link fields empty are filled.
        ''' </summary>
        Public Property OverWrite() As Boolean
            Get
                Return gBlnOverwrite
            End Get
            Set(ByVal value As Boolean)
                gBlnOverwrite = value
            End Set
        End Property

    End Class
End Class
