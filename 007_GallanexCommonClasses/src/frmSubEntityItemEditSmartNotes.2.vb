' Runs the edit form for one sub-entity item: BindControl walks the whole control tree, pushes
' host and entity context into any control that has matching property names, applies per-user and
' per-team edit rights, and binds field aliases to EntityBindingSource. The Save, navigation, math
' and close buttons on usrPanelNavBar all go through SaveChanges, which validates, raises a
' cancellable before-save event, updates the current item and then raises the save event.
' Navigation moves the binding source only after a successful save, then UpdateNavBar refreshes
' the panel. EntityBindingSource.Current is the shared state that every raised event wraps.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.APIs
Imports Act.Framework.Utilities
Imports Act.Framework.Intents
Imports Act.Framework.Teams
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities
Imports Gallanex.UI.Designer
Imports Janus.Windows.GridEX
Imports System.Windows.Forms.Binding

Partial Public Class frmSubEntityItemEditSmartNotes
  Inherits System.Windows.Forms.Form

#Region "Variables: "

#End Region

#Region "Public Properties: "

#End Region

#Region "Private Properties: "

#End Region


#Region "UI Control Binding: "

  ''' <summary>
  ''' Properties are looked up by name through TypeDescriptor, so any control type that exposes a
  ''' property with one of these names receives the value, and controls without it are left alone.
  ''' Failures are caught per call, so one bad control does not stop the rest of the form from
  ''' binding.
  ''' </summary>
  Private Sub BindControl(ByVal cControl As Control)

    Try

      ' Both handlers are added on every call, so running BindControl twice on the same control
      ' makes each Validated fire them twice.
      AddHandler cControl.Validated, AddressOf CalculateMathFunctions ' Handle any math functions
      AddHandler cControl.Validated, AddressOf cControl_Validated 'So that we can adjust the format of the control values

      If TypeDescriptor.GetProperties(cControl)("HostFramework") IsNot Nothing Then
        TypeDescriptor.GetProperties(cControl)("HostFramework").SetValue(cControl, HostFramework)
      End If

      If TypeDescriptor.GetProperties(cControl)("HostApplication") IsNot Nothing Then
        TypeDescriptor.GetProperties(cControl)("HostApplication").SetValue(cControl, HostApplication)
      End If

      If TypeDescriptor.GetProperties(cControl)("ParentEntityManager") IsNot Nothing Then
        TypeDescriptor.GetProperties(cControl)("ParentEntityManager").SetValue(cControl, ParentEntityManager)
      End If

      If TypeDescriptor.GetProperties(cControl)("ParentEntityItem") IsNot Nothing Then
        TypeDescriptor.GetProperties(cControl)("ParentEntityItem").SetValue(cControl, ParentEntityItem)
      End If

      If TypeDescriptor.GetProperties(cControl)("EntityBindingSource") IsNot Nothing Then
        TypeDescriptor.GetProperties(cControl)("EntityBindingSource").SetValue(cControl, EntityBindingSource)
      End If

      If TypeDescriptor.GetProperties(cControl)("EntityDescriptor") IsNot Nothing Then
        TypeDescriptor.GetProperties(cControl)("EntityDescriptor").SetValue(cControl, EntityDescriptor)
      End If

      If TypeDescriptor.GetProperties(cControl)("EntityManager") IsNot Nothing Then
        TypeDescriptor.GetProperties(cControl)("EntityManager").SetValue(cControl, EntityManager)
      End If

      If TypeDescriptor.GetProperties(cControl)("EntityName") IsNot Nothing Then
        TypeDescriptor.GetProperties(cControl)("EntityName").SetValue(cControl, EntityName)
      End If

      ' If the control to bind is also holding a datasource control, bind to the entity binding source
      Dim cACTField As String = String.Empty
      Dim cACTBindable As String = False
      Dim cACTPropertyName As String = "Text" 'Set default value
      ' Reads the control's binding settings. If a property is absent the defaults stay in place:
      ' no field, not bindable, and bind to Text.
      If TypeDescriptor.GetProperties(cControl)("ACTField") IsNot Nothing Then
        cACTField = TypeDescriptor.GetProperties(cControl)("ACTField").GetValue(cControl)
      End If

      If TypeDescriptor.GetProperties(cControl)("ACTBindable") IsNot Nothing Then
        cACTBindable = TypeDescriptor.GetProperties(cControl)("ACTBindable").GetValue(cControl)
      End If
      If TypeDescriptor.GetProperties(cControl)("ACTPropertyName") IsNot Nothing Then
        cACTPropertyName = TypeDescriptor.GetProperties(cControl)("ACTPropertyName").GetValue(cControl)
      End If
      If cACTField IsNot Nothing Then
        ' User-name fields are never data-bound, whatever the control requests, because
        ' bindability is forced off here. The read-only handling below still applies to them.
        If cACTField.ToString.ToUpper = "CREATEUSERNAME" _
        Or cACTField.ToString.ToUpper = "EDITUSERNAME" _
        Or cACTField.ToString.ToUpper = "MANAGERUSERNAME" _
         Then
          cACTBindable = False
        End If
      End If
      If cACTField IsNot Nothing Then
        ' A result of Nothing means the alias is not a field of this entity, which sends the
        ' control to the ElseIf branch below.
        Dim FieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(cACTField, Me.EntityManager)
        If Not IsNothing(FieldDescriptor) Then
          Try
            ' ACTSecurity is treated as a list of IDs, each followed by ";". A read-only control
            ' becomes editable when that text contains the current user's contact ID or the ID of
            ' any team the user belongs to. For example, "X;T1;" unlocks the control for a member
            ' of team T1. The empty Catch leaves ReadOnly unchanged if any of these late-bound
            ' calls fails.
            If TypeDescriptor.GetProperties(cControl)("ReadOnly") IsNot Nothing Then
              If CObj(cControl).ReadOnly = True Then
                If CObj(cControl).ACTSecurity.ToString.Contains(HostFramework.Contacts.GetMyRecord.ID.ToString & ";") Then
                  CObj(cControl).ReadOnly = False
                End If
              End If
              If CObj(cControl).ReadOnly = True Then
                Dim cTeams = Me.HostFramework.Teams.GetUsersTeams(Me.HostFramework.Users.GetUser(Me.HostFramework.Contacts.GetMyRecord.ID))
                For tIdx As Integer = 0 To cTeams.Length - 1
                  Dim cTeam As Team = cTeams(tIdx)
                  If CObj(cControl).ACTSecurity.ToString.Contains(cTeam.ID.ToString & ";") Then
                    CObj(cControl).ReadOnly = False
                  End If
                Next
              End If
            End If
          Catch ex As Exception

          End Try

          ' This runs after the security unlock, so a field whose descriptor is read-only still
          ' disables the control. LabelDataGallanex controls are the exception and stay enabled.
          If FieldDescriptor.IsReadOnly Then
            If Not TypeOf cControl Is LabelDataGallanex Then
              cControl.Enabled = False
            End If
          End If
        ElseIf cACTField <> String.Empty Then
          ' A non-empty alias that matches no field, on a control marked bindable, disables the
          ' control because there is nothing to bind it to.
          If cACTBindable Then
            If Not TypeOf cControl Is LabelDataGallanex Then
              cControl.Enabled = False
            End If
          End If
        End If
        ' A binding is added only when the control is bindable, has a property name, its field
        ' exists, and it has no bindings yet. This keeps repeated calls from stacking bindings.
        ' Example: a control with ACTField "Subject", ACTBindable True and the default property
        ' gets Binding("Text", EntityBindingSource, "Subject").
        If cACTBindable And cACTPropertyName <> String.Empty And Not IsNothing(FieldDescriptor) Then
          If (cControl.DataBindings.Count = 0) Then
            cControl.DataBindings.Add(New Binding(cACTPropertyName, EntityBindingSource, cACTField))
          End If
        End If
      End If


      ' The recursion reaches nested containers. Each child's exceptions are caught inside its own
      ' call, so its siblings are still bound.
      If cControl.HasChildren Then

        For Each ctl As Control In cControl.Controls
          BindControl(ctl)
        Next

      End If

    Catch ex As MutableEntityMetaDataArgumentException

      ' On a metadata argument error the control is made editable through its ReadOnly property,
      ' if it has one. Its children are skipped because the recursion step comes after the failure
      ' point.
      If TypeDescriptor.GetProperties(cControl)("ReadOnly") IsNot Nothing Then TypeDescriptor.GetProperties(cControl)("ReadOnly").SetValue(cControl, False)

    Catch ex As Exception

      ' Any other failure is logged, and this control's children are not visited.
      LogError.Write(ex, "SetBinding")

    End Try

  End Sub

  Private Sub _EntityBindingSource_DataError(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.BindingManagerDataErrorEventArgs) _
    Handles _EntityBindingSource.DataError

    Dim DataError As String = "D"

  End Sub

  Private Sub _EntityBindingSource_DataMemberChanged(ByVal sender As Object, ByVal e As EventArgs) _
     Handles _EntityBindingSource.DataMemberChanged

    Dim DataMemberChanged As String = "D"

  End Sub

  ''' <summary>
  ''' Fires on every current-item change, whether from navigation or an edit. It relays
  ''' CurrentSubItemChanged with the current item, its parent, the entity name and manager, and the
  ''' binding source.
  ''' </summary>
  Private Sub _EntityBindingSource_CurrentItemChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _EntityBindingSource.CurrentItemChanged

    Dim CurrentItemChangedEventArgs As New CustomEntityItemEventArgs(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Me.ParentEntityItem, Me.EntityName, Me.EntityManager, EntityBindingSource, Nothing, Nothing)
    RaiseEvent CurrentSubItemChanged(Me.EntityBindingSource.Current, CurrentItemChangedEventArgs)

  End Sub
  ''' <summary>
  ''' BindControl attaches this to each control's Validated event. The control is passed as sender,
  ''' so listeners can tell which field just finished editing.
  ''' </summary>
  Public Sub cControl_Validated(ByVal sender As Object, ByVal e As EventArgs)

    Dim CurrentItemChangedEventArgs As New CustomEntityItemEventArgs(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Me.ParentEntityItem, Me.EntityName, Me.EntityManager, EntityBindingSource, Nothing, Nothing)
    RaiseEvent CurrentFieldValidating(sender, CurrentItemChangedEventArgs)

  End Sub

#End Region
  ''' <summary>
  ''' The flag is ignored, so both overloads behave the same way.
  ''' </summary>
  Public Function SaveChanges(ByVal lUpdate As Boolean) As Boolean

    'lUpdate is here for compatibility for other developers
    'Gallanex notes editing deals with the auto publishing.
    Return SaveChanges()

  End Function

  ''' <summary>
  ''' Returns True only when there is a current item, form validation passes and no listener
  ''' cancels. Every other path, including caught exceptions, returns False.
  ''' </summary>
  Private Function SaveChanges() As Boolean

    Try

      ' if no data then don't save. Return false.
      If Me.EntityBindingSource.Current Is Nothing Then
        Return False
      End If

      ' Validate control values
      If Me.Validate Then

        ' Allow cancel if raised?
        Dim EventArgs As New CustomEntityItemEventArgs(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Me.ParentEntityItem, Me.EntityName, Me.EntityManager, EntityBindingSource, Nothing, Nothing)
        ' Listeners may set Cancel on this args object. The same instance is then handed to the
        ' save event.
        RaiseEvent CustomSubEntityBeforeSave(Me.EntityBindingSource.Current, EventArgs)

        If Not EventArgs.Cancel Then

          ' Update binding source
          If DialogResult <> Windows.Forms.DialogResult.Cancel Then
            ' When DialogResult is already Cancel, Update is skipped, but the save event is still
            ' raised and True is returned.
            Me.EntityBindingSource.Current.Update()
          End If

          ' Raise event
          RaiseEvent CustomSubEntitySave(Me.EntityBindingSource.Current, EventArgs)
          ' OK for the current item is cleared after a completed save and set after a cancelled
          ' one.
          OK(Me.EntityBindingSource.Current) = False
          Return True
        Else
          OK(Me.EntityBindingSource.Current) = True
          Return False
        End If

      End If

      Return False

    Catch ex As OutOfMemoryException
      ' Out-of-memory errors are shown to the user instead of logged. Execution then falls through
      ' to return False.
      MessageBox.Show(ex.Message & vbCr & vbCr & "Please check all notes and memo fields for too many pictures or lengthy text.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
    Catch ex As Exception
      LogError.Write(ex, "SaveChanges")
    End Try

    Return False

  End Function

  ''' <summary>
  ''' Sets the message on the control of every binding whose BindingMember exactly equals the given
  ''' name. Passing an empty message clears the ErrorProvider indicator on those controls.
  ''' </summary>
  Public Shared Sub BindErrorToControl( _
    ByVal pBindingBase As BindingManagerBase, _
    ByVal pErrorProvider As ErrorProvider, _
    ByVal pstrDataSourcePropertyName As String, _
    ByVal pstrErrorMessage As String)

    Try

      For Each cBinding As Binding In pBindingBase.Bindings
        ' Find binding
        Dim cMemberInfo As BindingMemberInfo = cBinding.BindingMemberInfo
        If cMemberInfo.BindingMember = pstrDataSourcePropertyName Then
          ' Bind error
          pErrorProvider.SetError(cBinding.Control, pstrErrorMessage)
        End If
      Next

    Catch ex As Exception
      LogError.Write(ex, "BindErrorToControl")
    End Try

  End Sub

  ''' <summary>
  ''' Rereads the current item's values into its bound controls. Any exception is passed to the
  ''' caller.
  ''' </summary>
  Public Sub RefreshUI()
    Try
      Me.EntityBindingSource.ResetCurrentItem()
    Catch ex As Exception
      Throw ex
    End Try
  End Sub

  ''' <summary>
  ''' Here to avoid error in Notes, but does nothing
  ''' </summary>
  Public Sub NavBarAdd()
    Try

    Catch ex As Exception
      LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarAdd")
    End Try
  End Sub

  ''' <summary>
  ''' Here to avoid error in Notes, but does nothing
  ''' </summary>
  Public Sub NavBarRemove()
    Try

    Catch ex As Exception
      LogError.Write(ex, "frmSubEntityItemEditGallanex:NavBarRemove")
    End Try
  End Sub

  ''' <summary>
  ''' The steps run in order: NavBarRemove, get the entity name, build the designer from
  ''' DLYLayoutFileName, hide this form, then show the designer modally. Once the dialog returns or
  ''' its errors are handled, this form is closed with Cancel, so the caller never treats a designer
  ''' session as a save.
  ''' </summary>
  Private Sub OpenDesigner()

    Try
      Dim cEntityName As String = Nothing
      NavBarRemove()
      cEntityName = GetEntityName()
      Dim cfrmDLY As DesignerShell = New DesignerShell(Me.DLYLayoutFileName, Me, cEntityName, Me.HostFramework, CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, cEntityName), False, False)
      Me.Hide()
      Try
        cfrmDLY.ShowDialog()
      Catch ex As System.IO.FileLoadException

        ' On this kind of load failure, the same-named DLL is looked up in the framework folder
        ' for the running runtime version and offered for copy into Plugins under the startup
        ' path. This happens only if the source exists and the target does not. For example, a
        ' FileName with simple name "System.Foo" maps to "System.Foo.dll" in both places.
        If ex.Message.Substring(0, 31) = "Could not load file or assembly" Then
          Dim cStrSource As String = "C:\Windows\Microsoft.NET\Framework\" & ex.GetType.Assembly.ImageRuntimeVersion & "\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
          Dim cStrDest As String = System.Windows.Forms.Application.StartupPath & "\Plugins\" & New System.Reflection.AssemblyName(ex.FileName).Name & ".dll"
          If System.IO.File.Exists(cStrSource) Then
            If Not System.IO.File.Exists(cStrDest) Then
              If MessageBox.Show("ERROR: Could not load file or assembly: " & ex.FileName & vbCr & _
                                 "Microsoft framework files access was denied." & vbCr & vbCr & _
                                 "Do you want to correct this other plug-ins behavior?", _
                                 "Smart Notes", _
                                 MessageBoxButtons.YesNo, _
                                  MessageBoxIcon.Error, _
                                  MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                System.IO.File.Copy(cStrSource, cStrDest)
                If System.IO.File.Exists(cStrDest) Then
                  MessageBox.Show("Blocked assembly file was successfully copied into the plugin folder." & vbCr & vbCr & "Please restart ACT!.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
              End If
            End If
          End If
        Else
          ' FileLoadExceptions with any other message are logged, and nothing is copied.
          LogError.Write(ex, ex.Message)
        End If
      Catch ex As Exception
        LogError.Write(ex, "ToolKitDesigner")
      End Try

      DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()


    Catch ex As Exception
      LogError.Write(ex, "ToolKitDesigner")
    End Try

  End Sub

#Region "Navigate Records: "

  ''' <summary>
  ''' Refreshes the nav panel for the current position. Both open-parent menu items are enabled only
  ''' when the current item's ParentEntityID and ParentEntityName are both non-empty. Any exception,
  ''' such as having no current item, is swallowed and leaves the menus as they were.
  ''' </summary>
  Private Sub UpdateNavBar()
    Try

      Me.usrPanelNavBar.UpdateNavBar(EntityBindingSource)

      Dim cParentEntityID As String = String.Empty
      Dim cParentEntityName As String = String.Empty
      If Not CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
        cParentEntityID = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current).ToString
      End If
      If Not CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
        cParentEntityName = CType(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager), MutableEntityFieldDescriptor).GetValue(Me.EntityBindingSource.Current)
      End If
      If cParentEntityID = String.Empty Or cParentEntityName = String.Empty Then
        usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.False
        usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.False
      Else
        usrPanelNavBar.mnuOpenParent.Enabled = Janus.Windows.UI.InheritableBoolean.True
        usrPanelNavBar.mnuOpenParent1.Enabled = Janus.Windows.UI.InheritableBoolean.True
      End If


    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Bindings are cleared only on the form's top-level controls, and only after a successful save,
  ''' before the form closes with OK. On a failed or cancelled save the form stays open.
  ''' </summary>
  Private Sub uiBtnSaveClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnSaveCloseClick
    'Save and then close input form
    Try
      Dim bSave As Boolean = SaveChanges()

      If bSave = True Then
        For Each cControl As Control In Me.Controls()
          cControl.DataBindings.Clear()
        Next
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
      End If

    Catch ex As Exception
      LogError.Write(ex, "uiBtnOK_Click")
    End Try
  End Sub

  ''' <summary>
  ''' A failed save throws an exception that is caught and logged straight away, so the user gets no
  ''' message from this handler.
  ''' </summary>
  Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnSaveClick
    Try
      '' Save record
      If SaveChanges() Then

      Else
        Throw New Exception("Error: Could not save at this time.")
      End If
    Catch ex As Exception
      LogError.Write(ex, "btnSave_Click")
    End Try
  End Sub

  ''' <summary>
  ''' All four navigation handlers save first and move only if the save succeeds. A cancelled or
  ''' failed save therefore keeps the user on the same record. The nav bar is refreshed after each
  ''' move.
  ''' </summary>
  Private Sub btnFirst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnFirstClick
    Try
      If SaveChanges() Then
        Me.EntityBindingSource.MoveFirst()
        Me.UpdateNavBar()
      End If
    Catch ex As Exception
      LogError.Write(ex, "btnFirst_Click")
    End Try
  End Sub

  Private Sub btnBack_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnBackClick
    Try
      If SaveChanges() Then
        '' Switch to new item
        Me.EntityBindingSource.MovePrevious()
        '' Update nav bar
        Me.UpdateNavBar()
      End If
    Catch ex As Exception
      LogError.Write(ex, "btnBack_Click")
    End Try
  End Sub

  Private Sub btnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnNextClick
    Try
      If SaveChanges() Then
        '' Switch to new item
        Me.EntityBindingSource.MoveNext()
        '' Update nav bar
        Me.UpdateNavBar()
      End If
    Catch ex As Exception
      LogError.Write(ex, "btnNext_Click")
    End Try
  End Sub

  Private Sub btnLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnLastClick
    Try

      If SaveChanges() Then
        '' Switch to new item
        Me.EntityBindingSource.MoveLast()
        '' Update nav bar
        Me.UpdateNavBar()
      End If
    Catch ex As Exception
      LogError.Write(ex, "btnLast_Click")
    End Try

  End Sub

#End Region

  ''' <summary>
  ''' The default button is No. The item is removed from the binding source before the delete event
  ''' is raised, but listeners still receive it. The form then closes with Ignore, which separates a
  ''' delete from OK and Cancel.
  ''' </summary>
  Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnDeleteClick
    Try

      If MessageBox.Show("Are you sure you want to delete?", "Smart Notes", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
        Dim DeletedItem As Object = Me.EntityBindingSource.Current
        Me.EntityBindingSource.Remove(DeletedItem)
        ' Raise event
        Dim EventArgs As New CustomEntityItemEventArgs(CType(DeletedItem, CustomSubEntityGallanex), Me.ParentEntityItem, Me.EntityName, Me.EntityManager, EntityBindingSource, Nothing, Nothing)
        RaiseEvent CustomSubEntityDelete(DeletedItem, EventArgs)
        DialogResult = Windows.Forms.DialogResult.Ignore
        Me.Close()
      End If

    Catch ex As Exception
      LogError.Write(ex, "btnDelete_Click")
    End Try
  End Sub

  ''' <summary>
  ''' Creating items is not supported from this form. The button only shows where to do it instead.
  ''' </summary>
  Private Sub btnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnNewClick
    Try

      MessageBox.Show("Not implemented at this time. Please right-click on the list and select 'New' from the pop-up menu.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)

    Catch ex As Exception
      LogError.Write(ex, "btnNew_Click")
    End Try
  End Sub

  ''' <summary>
  ''' Formulas are recalculated before saving so that the save includes their results. The
  ''' confirmation appears only if the save succeeds.
  ''' </summary>
  Private Sub btnMath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.btnMathClick
    Try
      Me.CalculateMathFunctions()
      If SaveChanges() Then
        '' Update nav bar
        Me.UpdateNavBar()
        MessageBox.Show("Math formulas were recalculated and applied to this record.", "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
      End If
    Catch ex As Exception
      LogError.Write(ex, "btnMath_Click")
    End Try
  End Sub

  ''' <summary>
  ''' Closes with Cancel and calls neither SaveChanges nor Update on the current item.
  ''' </summary>
  Private Sub uiBtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles usrPanelNavBar.BtnCancelClick
    Try
      '' Close form
      DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()
    Catch ex As Exception
      LogError.Write(ex, "uiBtnCancel_Click")
    End Try
  End Sub


End Class
