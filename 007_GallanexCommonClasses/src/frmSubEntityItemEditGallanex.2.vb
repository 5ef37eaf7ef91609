' Edits one custom sub-entity record bound through a BindingSource, with its controls built from a
' designer layout file. The constructor stores the handles it is given, binds the error provider,
' makes sure both preference objects exist, then adds the navigation bar, builds the layout and
' creates the dynamic compiler. ShowEntity and ShowEntityDialog raise the open events and show the
' form modelessly or modally; on a FormatException they can instead show it with every binding
' removed. Two Closing handlers cooperate through DialogResult to save, cancel or keep the form
' open, and the window geometry is saved per form and entity name, then restored on Load.
Imports Gallanex.Common.Views
Imports Gallanex.Common.Toolkit
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Shared
Imports Act.UI
Imports Janus.Windows.GridEX
Imports Janus.Windows.Common
Imports Janus.Windows.Schedule
Imports Act.Shared.Enumorators
Imports Act.Framework.Views
Imports Act.UI.Controls
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes.AppClasses
Imports Gallanex.UI.Designer

Partial Public Class frmSubEntityItemEditGallanex
    Inherits System.Windows.Forms.Form

#Region " Private Varibles "

    ' ********** Toolkits **********
    Private janusSuperTip1 As New JanusSuperTip
#End Region

#Region "Events"

#Region "Events from NBT Designer "

    '  ********** Tool tip Mouse Events **********
    Private Sub Tooltip_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Every failure in building the tooltip is swallowed, so a hover never raises an error.
        Try
            ' ********** Create setup tooltip for mouse hover event. **********
            Dim args As New Janus.Windows.Common.SuperTipSettings
            ' ********** Set description text. **********
            Try : args.Text = sender.tooltip : Catch ex As Exception
                ' The tooltip property is read late-bound. A sender without one throws, and the
                ' lookup moves to its parent, then to the grandparent; if none of them has it,
                ' Text keeps its default.
                Try : args.Text = sender.parent.tooltip : Catch ex1 As Exception
                    Try : args.Text = sender.parent.parent.tooltip : Catch ex2 As Exception : End Try
                End Try
            End Try
            ' ********** Set description header. **********
            Try : args.HeaderText = sender.actfield
                ' An empty actfield falls back to the control's own name, so the header still
                ' names the field.
                If args.HeaderText = String.Empty Then
                    Try : args.HeaderText = sender.name : Catch ex As Exception : End Try
                End If
            Catch ex As Exception : Try : args.HeaderText = sender.parent.actfield : Catch ex1 As Exception : Try : args.HeaderText = sender.parent.parent.actfield : Catch ex2 As Exception : End Try : End Try
            End Try
            ' VB string comparison treats Nothing as equal to String.Empty, so a control with no
            ' tooltip text anywhere up its chain shows nothing, even when a header was found. A
            ' shown tip lasts 5000 ms at the cursor.
            If args.Text <> String.Empty Then
                args.WordWrap = True
                args.ToolTipStyle = ToolTipStyle.VS2003
                ' ********** Show tooltip at current mouse hover location. **********
                janusSuperTip1.Show(args, Cursor.Position, 5000)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#End Region

#Region "Constructors"

    ''' <summary>
    ''' CTR for entities that have a Gallanex.UI.Designer Layout
    ''' </summary>
    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal EntityViewMode As EntityViewMode,
                   ByVal EntityTabMode As EntityTabMode,
                   ByVal cEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                   ByVal cBindingSource As BindingSource, ByVal cSubEntityItem As CustomSubEntityGallanex,
                   ByVal cParentEntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex),
                   ByVal cParentEntityItem As CustomSubEntityGallanex,
                   ByVal cEntityGridEx As Janus.Windows.GridEX.GridEX,
                   ByVal Preferences_Entity As Preferences_View,
                   ByVal Preferences As Preferences_Impact,
                   ByVal CurrentLayoutFileName As String)

        ' The field is cleared before InitializeComponent, so PopulateControls never sees a stale
        ' name.
        MyBase.New()

        ' The name stays empty until the passed name is stored below. A missing file passed in
        ' is then reported by PopulateControls with its name.
        Me.CurrentLayoutFileName = String.Empty

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Any failure in this block is rethrown, so construction fails before the nav bar, layout
        ' and compiler steps run.
        Try

            ' ********** Set application object. **********
            Me.HostFramework = HostFramework
            ' ********** Get handle to the binding source. **********
            EntityBindingSource = cBindingSource
            ' ********** Get handle to the manager object. **********
            EntityManager = cEntityManager
            ' ********** Get handle to the entity descriptor. **********
            EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityName)
            ' ********** Get handle to the entity grid. **********
            EntityGridEx = cEntityGridEx
            ' ********** Get handle to the parent subentity manager object. **********
            ParentEntityManager = cParentEntityManager
            ' ********** Get handle to the parent subentity item. **********
            ParentEntityItem = cParentEntityItem
            ' ********** Set preference object. **********
            Me.Preferences_Entity = Preferences_Entity
            ' ********** Set preference object. **********
            PreferencesNetwork = Preferences
            ' ********** Set viewing mode. **********
            Me.EntityViewMode = EntityViewMode
            ' ********** Set entity tab mode. **********
            Me.EntityTabMode = EntityTabMode

            ' Both branches store the passed name, with Nothing turned into String.Empty. This
            ' lets PopulateControls tell "no name passed" apart from "file missing".
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then

                Me.CurrentLayoutFileName = CurrentLayoutFileName

            Else

                Me.CurrentLayoutFileName = If(CurrentLayoutFileName, String.Empty)

            End If

            ' ********** Load validation routine onto form. **********
            If Not EntityBindingSource Is Nothing Then
                ' The error provider reads the same list and member as the binding source, so
                ' validation errors raised by the bound items appear beside their controls.
                errorProvider1.DataSource = EntityBindingSource.DataSource
                errorProvider1.DataMember = EntityBindingSource.DataMember
                errorProvider1.ContainerControl = Me
                errorProvider1.BlinkStyle = ErrorBlinkStyle.AlwaysBlink
            End If

            ' A per-user folder under My Documents, used only when a preference object has to be
            ' created here.
            Dim currentPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"

            ' The workgroup path of the ACT database is the root for the shared preference folder
            ' and new preference objects.
            Dim Rootpath As String = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString()

            ' Assume that if the pref folder is not set the computer is not setup
            If PreferencesNetwork IsNot Nothing AndAlso Not IO.Directory.Exists(PreferencesNetwork.PreferenceFolderShared) Then PreferencesNetwork.PreferenceFolderShared = Rootpath + "\Gallanex\Toolkit\"

            ' ********** Get handle to network preference object. **********
            If PreferencesNetwork Is Nothing Then PreferencesNetwork = New Preferences_Impact(currentPath, Rootpath)
            ' ********** Get handle to preference object. **********
            If Me.Preferences_Entity Is Nothing Then Me.Preferences_Entity = New Preferences_View(currentPath, Rootpath, Me.HostFramework.CurrentDatabase, EntityName, PreferencesNetwork.SharedPreferences, String.Empty)

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace for the caller.
            Throw
        End Try

        ' ********** Add record navigator to the form. **********
        NavBarAdd()
        ' ********** Update navigation bar. **********
        UpdateNavBar()

        ' ********** Populate the UI tabs. **********
        PopulateControls()

        ' A failing compiler is only logged, so the form still opens without it.
        Try

            ' ********** Get handle to the compiler object. **********
            Compiler = New CompilerDynamicVB(HostApplication, Me.HostFramework)

        Catch ex As Exception
            ' Logged under a tag naming this form and the compiler step.
            LogError.Write(ex, "frmSubEntityItemEditGallanex:CompilerDynamicVB")
        End Try

    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' The string argument is not used; this public overload only rebuilds the layout.
    ''' </summary>
    Public Sub PopulateControls(ss As String)
        PopulateControls()
    End Sub

    ''' <summary>
    ''' Populate the Ui tabs on the form.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PopulateControls()

        ' Errors while building the layout are logged, never thrown, so the form still shows even
        ' when it has no custom controls.
        Try

            ' ********** Generate tab control. **********
            If CurrentLayoutFileExists(CurrentLayoutFileName) Then

                ' ********** Load custom Ui Controls. **********
                Dim lyt As New FormLayoutSync(Me, CurrentLayoutFileName, True)
                ' FormLayoutSync is only constructed, with this form passed in. The reference is
                ' dropped at once, so all its work on the form happens during construction.
                lyt = Nothing
                ' ********** Set binding for Us Controls. **********
                If Not EntityBindingSource Is Nothing Then
                    ' Bindings are set only after the layout has created the controls; the nav bar
                    ' is refreshed after that.
                    SetBinding()
                    UpdateNavBar()
                End If

            Else
                ' An empty name means the caller passed none; any other name means the file was
                ' not found.
                If CurrentLayoutFileName = String.Empty Then
                    MessageBox.Show("frmSubEntityItemEditGallanex: No file name passed." & vbCr &
                                    vbCr & "Could not load the custom layout.",
                                    "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' The warning includes the missing path so the user can find the layout.
                    MessageBox.Show("frmSubEntityItemEditGallanex: File is missing: " + CurrentLayoutFileName & vbCr &
                                    vbCr & "Could not load the custom layout.",
                                    "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            End If

            ' The caption is the text after the last backslash, e.g. "C:\Layouts\Order.xml" gives
            ' "Order.xml". A name with no backslash gets LastIndexOf = -1 and is used whole, and
            ' an empty name gives an empty caption.
            Text = CurrentLayoutFileName.Substring(CurrentLayoutFileName.LastIndexOf("\") + 1)

        Catch ex As Exception
            ' Logged with the method name, and the caption may stay unset.
            LogError.Write(ex, "frmSubEntityItemEditGallanex:PopulateControls")
        End Try

    End Sub

    ''' <summary>
    ''' The form is shown modelessly, so no outcome comes back: each return here gives
    ''' DialogResult.Cancel.
    ''' </summary>
    Public Function ShowEntity() As Object

        ' ********** Raise a shown form event. **********
        RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
        ' This is outside the Try, so a missing binding source or a non-CustomSubEntityGallanex
        ' current item throws to the caller.
        Dim e As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName,
                                          EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
        ' Subscribers get the current item, its parent and the manager before the form becomes
        ' visible.
        RaiseEvent EventFormOpen(Me, e)

        Try
            ' ********** Show browse window. **********
            If Not CommonPlugin.ACTAPP Is Nothing Then
                ' Passing the ACT application window as owner keeps this form above it.
                Show(CommonPlugin.ACTAPP)
            Else
                Show()
            End If
        Catch fe As FormatException

            ' A FormatException from Show comes from data that could not be formatted into a
            ' control. The user may show the form without data instead of not at all.
            If MessageBox.Show(fe.Message & vbCr & vbCr &
                                "You can make changes in the designer to correct this issue." & vbCr & vbCr &
                                "Load the form without data?",
                                "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' The form's child controls and all controls nested in them lose their bindings.
                For Each ctrl As Control In Controls
                    ' ClearBindings recurses, so controls nested inside panels and tabs are
                    ' unbound too.
                    ClearBindings(ctrl)
                Next
                Try
                    ' A second failure is only logged, since there is nothing more to fall back
                    ' to.
                    Show()
                Catch ex As Exception
                    LogError.Write(ex, "ShowEntity:System.FormatException")
                End Try
                ' Cancel is returned whether or not the unbound form appeared.
                Return DialogResult.Cancel
            End If

        Catch exx As OutOfMemoryException

            ' Too much content in notes or memo fields shows this advice, and the form is not
            ' shown.
            MessageBox.Show(exx.Message & vbCr & vbCr &
                            "Please check all notes and memo fields for too many pictures or lengthy text.",
                                    "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The caller gets Cancel, as with every other failure to show.
            Return DialogResult.Cancel

        Catch ex As Exception

            ' Any other error is logged under a ShowEntity tag.
            LogError.Write(ex, "ShowEntity:System.Exception")
            ' No message box here; the failure is only logged.
            Return DialogResult.Cancel

        End Try

        ' Reached after a normal Show or when the user declines the unbound form.
        Return DialogResult.Cancel

    End Function

    ''' <summary>
    ''' Positions the binding source on the given item, then shows the form modally and returns the
    ''' DialogResult the closing handlers leave.
    ''' </summary>
    Public Shadows Function ShowEntityDialog(ByVal SubEntityItem As CustomSubEntityGallanex, ByVal SubEntityList As CustomEntityList(Of CustomSubEntityGallanex)) As DialogResult

        ' This block only prepares the binding; its errors are reported but do not stop the form
        ' from showing.
        Try
            ' ********** Assign binding source data source. **********
            If Not SubEntityItem Is Nothing Then
                ' A list is required whenever an item is given, because the position is looked up
                ' in it.
                If Not SubEntityList Is Nothing Then
                    ' A data source that is already set is kept, so the given list is used only
                    ' when the source has none.
                    If EntityBindingSource.DataSource Is Nothing Then
                        ' The list becomes the data source only here.
                        EntityBindingSource.DataSource = SubEntityList
                    End If
                Else
                    ' Without a list the form is not shown and the caller gets Abort.
                    LogError.Write(New Exception("Error: SubEntityList can not be empty."), "ShowEntityDialog")
                    ' Nothing has been raised or shown at this point.
                    Return DialogResult.Abort
                End If
                ' ********** Update _isNew variable. **********
                _isNew = SubEntityItem.IsNew
                ' ********** Set binding source position. **********
                EntityBindingSource.Position = SubEntityList.IndexOfKey(SubEntityItem.ID)
                ' ResetCurrentItem makes the bound controls read the newly current item again.
                EntityBindingSource.ResetCurrentItem()
                ' Refreshes the nav bar to the new position.
                UpdateNavBar()
            End If
        Catch ex As Exception
            ' Logged and reported to the user, then the form is still shown on whatever item is
            ' current.
            LogError.Write(ex, "ShowEntityDialog:EntityBindingSource")
            ' The message box shows the text of the exception.
            MessageBox.Show("Error: " & ex.Message, "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Show errors are handled below by exception type, in the same way as ShowEntity.
        Try
            ' ********** Raise a shown form event. **********
            RaiseEvent frmSubEntityItemEditGallanexOpen(Me, New EventArgs)
            ' When no item was passed, Current is whatever the source already pointed at.
            Dim e As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName,
                                          EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
            ' Open events run before the modal loop starts.
            RaiseEvent EventFormOpen(Me, e)
            ' ********** Show browse window. **********
            If Not CommonPlugin.ACTAPP Is Nothing Then
                ' ShowDialog's result is the DialogResult left by the closing handlers.
                Return ShowDialog(CommonPlugin.ACTAPP)
            Else
                ' Without the ACT window, the dialog is shown with no owner.
                Return ShowDialog()
            End If
        Catch fe As FormatException

            ' Same choice as in ShowEntity: show the form without its bindings.
            If MessageBox.Show(fe.Message & vbCr & vbCr &
                                "You can make changes in the designer to correct this issue." & vbCr & vbCr &
                                "Load the form without data?",
                                "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                ' Only top-level controls are iterated; ClearBindings handles the nested ones.
                For Each ctrl As Control In Controls
                    ClearBindings(ctrl)
                Next
                Try
                    ' The result of this second dialog is discarded, and the caller gets Cancel.
                    ShowDialog()
                Catch ex As Exception
                    ' Logged with a ShowEntityDialog tag.
                    LogError.Write(ex, "ShowEntityDialog:System.FormatException")
                End Try
                ' Cancel, whatever the unbound dialog returned.
                Return DialogResult.Cancel
            End If

        Catch exx As OutOfMemoryException

            ' Memo-heavy records get the same advice as in ShowEntity.
            MessageBox.Show(exx.Message & vbCr & vbCr &
                            "Please check all notes and memo fields for too many pictures or lengthy text.",
                                    "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The dialog was not shown.
            Return DialogResult.Cancel

        Catch pex As Act.Framework.PermissionDeniedException

            ' An ACT permission denial shows its own message, as a warning, not an error.
            MessageBox.Show(pex.Message, "Gallanex.UI.Impact.v4", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' A denied record gives Cancel, so the caller treats it as unchanged.
            Return DialogResult.Cancel

        Catch ex As Exception

            ' Any other error is logged only.
            LogError.Write(ex, "ShowEntityDialog:System.Exception")
            ' The caller gets Cancel.
            Return DialogResult.Cancel

        End Try

        ' Reached only when the user declines the unbound form.
        Return DialogResult.Cancel

    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Restores the geometry saved by the Closing handler, under keys such as
    ''' "&lt;FormName&gt;_&lt;EntityName&gt;.X".
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A non-numeric stored value makes CInt throw. The error is swallowed and the designer's
        ' size and position stay.
        Try
            ' ********** Set the windows size and position. **********
            If RememberLastPosition Then
                ' ********** Get windows size and position from preferences. **********
                Dim cPrefix As String = Me.Name & "_" & EntityName
                ' An empty X means nothing has been saved yet, so the defaults are kept.
                If Not Preferences_Entity.GetValue(cPrefix & ".X") = String.Empty Then
                    ' ********** Set windows state and position. **********
                    If Preferences_Entity.GetValue(cPrefix & ".Maximized") = "TRUE" Then
                        ' Maximized wins over any saved bounds.
                        WindowState = FormWindowState.Maximized
                    ElseIf CInt(Preferences_Entity.GetValue(cPrefix & ".X")) > 0 And CInt(Preferences_Entity.GetValue(cPrefix & ".Y")) > 0 Then
                        ' Bounds are restored only when both X and Y are above zero; e.g. X = 0 or
                        ' X = -1200 keeps the default position.
                        DesktopBounds = New Rectangle(CInt(Preferences_Entity.GetValue(cPrefix & ".X")), _
                                                      CInt(Preferences_Entity.GetValue(cPrefix & ".Y")), _
                                                      CInt(Preferences_Entity.GetValue(cPrefix & ".Width")), _
                                                      CInt(Preferences_Entity.GetValue(cPrefix & ".Height")))
                        ' Location is set again from the same X and Y after the bounds.
                        Location = New Point(CInt(Preferences_Entity.GetValue(cPrefix & ".X")), CInt(Preferences_Entity.GetValue(cPrefix & ".Y")))
                    End If
                End If
            End If
        Catch ex As Exception
            ' ********** Swallow Error. **********
        End Try
    End Sub

    ''' <summary>
    ''' One of two handlers for Me.Closing; both read DialogResult, and this one also saves the
    ''' record.
    ''' </summary>
    Private Sub frmEntitytItemEditGallanex_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Errors in the save branch are logged, and e.Cancel keeps whatever it had.
        Try
            ' ********** If saving data then save current record. **********
            If DialogResult = DialogResult.Abort Then
                ' Abort is how FormClosing marks a declined cancel, so the form stays open.
                e.Cancel = True
                Exit Sub
            ElseIf DialogResult = DialogResult.Cancel Then
                ' The close events of a cancel are raised by FormClosing once it is confirmed.
                e.Cancel = False
            ElseIf SaveChanges() Then
                ' The save succeeded, so the close events are raised, and subscribers can still
                ' veto.
                e.Cancel = False
                ' ********** Raise a shoing form event. **********
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                ' Built after the save, so it carries the saved current item.
                Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName,
                                              EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
                ' EventFormClose subscribers decide the close through ea.Cancel.
                RaiseEvent EventFormClose(Me, ea)
                ' ea.Cancel overrides the False set after the save.
                e.Cancel = ea.Cancel
            Else
                ' A failed save keeps the form open so the changes are not lost.
                e.Cancel = True
            End If
        Catch ex As Exception
            ' Logged under a FormClosing tag.
            LogError.Write(ex, "FormClosing:SaveChanges")
        End Try

        ' Geometry is saved on every Closing, even when the close was vetoed.
        Try
            ' ********** Set the windows size and position. **********
            Dim cPrefix As String = Me.Name & "_" & EntityName
            ' Position goes into the per-entity preferences that Load reads back.
            Preferences_Entity.SetValue(cPrefix & ".X", CStr(Me.Location.X))
            Preferences_Entity.SetValue(cPrefix & ".Y", CStr(Me.Location.Y))
            ' With a control named "usrDesignerToolbar" on the form, the height is stored 24 less,
            ' e.g. 600 is saved as 576.
            If ACTAPPFunctions.FindControlByName("usrDesignerToolbar", Me) Is Nothing Then
                ' The full size is saved when the toolbar is absent.
                Preferences_Entity.SetValue(cPrefix & ".Width", CStr(Me.Size.Width))
                Preferences_Entity.SetValue(cPrefix & ".Height", CStr(Me.Size.Height))
            Else
                Preferences_Entity.SetValue(cPrefix & ".Width", CStr(Me.Size.Width))
                ' The width is the same in both branches; only the height differs.
                Preferences_Entity.SetValue(cPrefix & ".Height", CStr(Me.Size.Height - 24))
            End If
            ' ********** Save the maximized state **********
            Preferences_Entity.SetValue(cPrefix & ".Maximized", CStr(IIf(WindowState = FormWindowState.Maximized, "TRUE", "FALSE")))
        Catch ex As Exception
            ' ********** Swallow Error. **********
        End Try
    End Sub

    ''' <summary>
    ''' This second handler also handles Me.Closing and works with the one above through
    ''' DialogResult. A declined cancel turns into Abort, which the other handler treats as "keep
    ''' the form open"; Abort is cleared once this close is over. A confirmed cancel stays Cancel,
    ''' so the form closes without saving.
    ''' </summary>
    Private Sub FormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Only a cancel is handled here; other results are left to the save handler.
        If DialogResult = DialogResult.Cancel Then
            ' The default Yes means the cancel goes ahead when no prompt is shown.
            Dim DR As DialogResult = DialogResult.Yes
            ' A missing ConfirmCancel setting is written as FALSE, so the prompt appears only
            ' after someone sets it to "TRUE".
            If PreferencesNetwork.GetValue("ConfirmCancel") = String.Empty Then PreferencesNetwork.SetValue("ConfirmCancel", "FALSE")
            ' Button2 makes No the default answer, so pressing Enter keeps the form open.
            If PreferencesNetwork.GetValue("ConfirmCancel") = "TRUE" Then DR = MessageBox.Show("Are you sure you want to cancel changes?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If DR = DialogResult.Yes Then
                e.Cancel = False
                ' Keeps the result as Cancel, so the modal caller receives Cancel.
                DialogResult = DialogResult.Cancel
                RaiseEvent frmSubEntityItemEditGallanexClose(Me, New EventArgs)
                ' The caller's answer in closeArgs.Cancel decides whether the close goes ahead.
                Dim closeArgs As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName,
                                              EntityManager, EntityBindingSource, Nothing, Preferences_Entity)
                ' Subscribers can veto the close even after it was confirmed.
                RaiseEvent EventFormClose(Me, closeArgs)
                e.Cancel = closeArgs.Cancel
                ' A second set of args, built without preferences, goes with the cancel
                ' notification.
                Dim ea As New CustomEntityItemEventArgs(CType(EntityBindingSource.Current, CustomSubEntityGallanex), ParentEntityItem, EntityName,
                                              EntityManager, EntityBindingSource, Nothing, Nothing)
                ' Here the sender is the current item, not the form.
                RaiseEvent CustomSubEntityCancel(EntityBindingSource.Current, ea)
            Else
                ' Declining keeps the form open.
                e.Cancel = True
                DialogResult = DialogResult.Abort
                ' BeginInvoke queues the reset until after this close has finished, so Abort holds
                ' only while the other handler sees it. Without a window handle nothing is queued.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf ResetAbortResult))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs from the message queue after a declined cancel. It clears only Abort, so a result set
    ''' since then stays.
    ''' </summary>
    Private Sub ResetAbortResult()
        If DialogResult = DialogResult.Abort Then DialogResult = DialogResult.None
    End Sub

    ''' <summary>
    ''' Clears bindings depth-first on the control and every descendant.
    ''' </summary>
    Private Sub ClearBindings(ByVal parent As Control)
        parent.DataBindings.Clear()
        For Each child As Control In parent.Controls
            ClearBindings(child)
        Next
    End Sub

    ''' <summary>
    ''' Un bind controls.
    ''' </summary>
    Public Sub UnBindControls()
        ' Errors are logged, and the loop stops at the first control that fails.
        Try
            For Each ctrl As Control In Controls
                UnBindControl(ctrl)
            Next
        Catch ex As Exception
            LogError.Write(ex, "UnBindControls")
        End Try
    End Sub

#End Region

End Class
