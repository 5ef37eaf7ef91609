' Sets up a form for defining a custom entity and manages its parent-entity choices. The
' constructor stores the host objects and preferences, normalises the template name, decides
' whether the form is in new mode, and hides or configures the restricted column. If the user
' cannot modify the database, it shows a no-access panel; otherwise it calls RefreshGUI. The
' parent-entity helpers turn a flag value into a checked list and back, and the update check lets
' a change go through only while the entity is still new. Setting the dirty flag is what turns on
' the save button.
Imports System.ComponentModel

Imports ACTUI = Act.UI
Imports ACTCoreUI = Act.UI.Core

Imports Act.Framework.CustomEntities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.ExcelFunctions
Imports Gallanex.Common.Classes.Objects
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.UI.CommandBars
Imports Gallanex.Common.Views

Imports Gallanex.Common.Classes.WebServiceDataInterface
Imports Gallanex.Common.Classes.HelperFunctions
Partial Public Class frmEntityDefine
    Inherits System.Windows.Forms.Form

#Region " Variable Declarations and Windows API"

#End Region


#Region " Variables and Properties"
        Private ReadOnly Property SupportParentEntities() As Boolean
            Get
                ' The comparison is exact and case-sensitive, so any stored value other than
                ' "TRUE", including "true", reads as False.
                If Preferences.GetValue("SupportParentEntities") = "TRUE" Then Return True
            Return False
        End Get
        End Property
        Private ReadOnly Property SupportSecurity() As Boolean
            Get
            ' This always returns False, so the constructor takes the branch that hides the
            ' field-security menus, the link and the isRestricted column, and the value-list setup
            ' is never reached.
            Return False
            End Get
        End Property

        ''' <summary>
        ''' Starts at 0, the enum's zero value, until something assigns it.
        ''' </summary>
        Private _ParentEntity As Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity = 0

        Private Property ParentEntity() As Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity
            Get
                Return _ParentEntity
            End Get
            Set(ByVal Value As Gallanex.Common.Utilities.GallanexEnumorators.ParentEntity)
                _ParentEntity = Value
            End Set
        End Property
        Private Property EntityDescriptor() As CustomEntityDescriptor
            Get
                Return _EntityDescriptor

            End Get
            Set(ByVal Value As CustomEntityDescriptor)

                _EntityDescriptor = Value
            End Set
        End Property
        Public ReadOnly Property EntityManager() As CustomEntityManager(Of CustomSubEntityGallanex)
            Get
                ' The manager is fetched again from HostFramework on each read, using whatever
                ' EntityDescriptor holds at that moment. Reading it before the constructor has set
                ' the descriptor passes Nothing.
                Return HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
            End Get
        End Property

        Private Property dsEntities() As DataSet
            Get
                Return _dsEntities
            End Get
            Set(ByVal Value As DataSet)
                _dsEntities = Value
            End Set
        End Property
        Private Property dsStructure() As DataSet
            Get
                Return _dsStructure
            End Get
            Set(ByVal Value As DataSet)
                _dsStructure = Value
            End Set
        End Property
        Private _isNew As Boolean = False
        Private Property isNew() As Boolean
            Get
                Return _isNew
            End Get
            Set(ByVal Value As Boolean)
                _isNew = Value
            End Set
        End Property
        Private _isDirty As Boolean = False
        Private Property isDirty() As Boolean
            Get
                Return _isDirty
            End Get
            Set(ByVal Value As Boolean)
                _isDirty = Value
                ' Only True has an effect on the button. Setting False clears the flag but leaves
                ' uibtnSave enabled.
                If Value = True Then
                    uibtnSave.Enabled = True
                End If
            End Set
        End Property

#End Region

#Region " Init Method(s)"
        ''' <summary>
        ''' InitializeComponent must run before any control is touched. HostApplication,
        ''' HostFramework and Preferences are stored first because SupportParentEntities and the
        ''' permission check below depend on them.
        ''' </summary>
        Public Sub New(ByVal HostApplication As ACTUI.ActApplication, _
    ByVal HostFramework As Act.Framework.ActFramework, _
            ByVal cEntityDescriptor As CustomEntityDescriptor, _
                ByVal dsSubEntities As DataSet, _
            ByVal sTemplateName As String, _
            ByVal sTemplateNameandPath As String, _
            ByVal NewMode As Boolean, _
            ByVal Preferences As Preferences_Impact, _
            ByVal pnlCustomTableOpen As Boolean)

            MyBase.New()
            'This call is required by the Windows Form Designer.
            InitializeComponent()

            With Me
                .HostApplication = HostApplication
                .HostFramework = HostFramework
                .Preferences = Preferences
                pnlCustomTable.Visible = pnlCustomTableOpen
            End With

            GridExSetDefaultStyle(GridEX1)
            Me.pnl1FieldName.Dock = DockStyle.Fill
            Me.pnl2Welcome.Dock = DockStyle.Fill
            Me.pnl3NoAccess.Dock = DockStyle.Fill
            Me.pnl1FieldName.Visible = True
            Me.pnl2Welcome.Visible = False
            ' This one template display name is shortened to "Automobiles"; every other name is
            ' used as passed.
            If sTemplateName = "Automobiles - with 3 demo records added onto MyRecord" Then
                TemplateName = "Automobiles"
            Else
                TemplateName = sTemplateName
            End If
            EntityDescriptor = cEntityDescriptor
            dsEntities = dsSubEntities
            TemplateNameandPath = sTemplateNameandPath
            ' If either template value is Nothing, the form is treated as editing an existing
            ' entity whatever NewMode says, for example NewMode True with a null path gives isNew
            ' False.
            If sTemplateName Is Nothing Or TemplateNameandPath Is Nothing Then
                isNew = False
            Else
                isNew = NewMode
            End If
            Dim oColumn As GridEXColumn
            ' The indexer may find no such column, so the security setup is skipped when the grid
            ' has none.
            oColumn = Me.GridEX1.RootTable.Columns("isRestricted")
            If Not oColumn Is Nothing Then
                If SupportSecurity Then
                    oColumn.HasValueList = True
                    oColumn.ValueList.Clear()
                    oColumn.ValueList.Add(New GridEXValueListItem(False, "", "Blank"))
                    oColumn.ValueList.Add(New GridEXValueListItem(True, "", "isRestricted"))
                    oColumn.ColumnType = ColumnType.CheckBox
                Else
                    Me.mnuFieldSecurity.Visible = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuFieldSecurity1.Visible = Janus.Windows.UI.InheritableBoolean.False
                    Me.mnuFieldSecurity2.Visible = Janus.Windows.UI.InheritableBoolean.False
                    Me.llFieldSecurity.Visible = False
                    oColumn.Visible = False
                End If
            End If

            ' On this path RefreshGUI is not called. The editing panels are disabled, but
            ' pnlTableWizards stays enabled, and only the no-access panel is shown. The message
            ' depends on whether the database is a subscriber.
            If ACTData.CanUserModifyDatabase(HostFramework) = False Then
                If HostFramework.ActDatabase.IsSubscriber = True Then
                    lblReason.Text = "Reason: This is a remote database. You cannot make changes to a remote database. Please make the changes on the master database then resync your remote."
                Else
                    lblReason.Text = "Reason: You do not have privileges to make changes to the database. Please log on to this database as an administrator"
                End If
                pnlFieldOption.Enabled = False
                pnlTableOption.Enabled = False
                panelLayouts.Enabled = False
                panelMathFormulas.Enabled = False
                pnlTableWizards.Enabled = True
                pnl1FieldName.Visible = False
                pnl2Welcome.Visible = False
                pnl3NoAccess.Visible = True

            Else
                RefreshGUI()
            End If

        End Sub


#End Region

#Region " Methods"

        ''' <summary>
        ''' Blocks checking the row whose Id cell is 1. Unchecking it, and any other change type,
        ''' passes through unchanged.
        ''' </summary>
        Private Sub OnRowCheckChanging(ByVal sender As Object, ByVal e As RowCheckStateChangingEventArgs)
            If e.ChangeType = CheckStateChangeType.RowCheck AndAlso e.CheckState = RowCheckState.Checked Then
                If e.Row.Cells("Id").Value = 1 Then
                    e.Cancel = True
                End If
            End If
        End Sub

        ''' <summary>
        ''' Builds the flag value by adding the Value of each checked item, starting from None.
        ''' Adding gives the same result as combining flags only while each item carries a distinct
        ''' single flag, as setParentEntities supplies. For example, Contacts plus Groups yields
        ''' both bits. With nothing checked, the result is None. On any error the method logs it and
        ''' returns Nothing, which converts to the enum's zero value.
        ''' </summary>
        Private Function getParentEntities(ByVal chkListbox As CheckedListBox) As Act.Framework.CustomEntities.ParentEntity
            Try
                Dim PE As Act.Framework.CustomEntities.ParentEntity = ParentEntity.None
                For Each o As Object In chkListbox.CheckedItems
                    ' Late-bound access to the item's value member; the items are expected to be
                    ' the ObjectNamed entries added by setParentEntities.
                    PE += o.value
                Next
                Return PE
            Catch ex As Exception
                LogError.Write(ex, "getParentEntities")
            End Try
            Return Nothing
        End Function
        ''' <summary>
        ''' Rebuilds the list from scratch. When the value is None, every entry starts checked.
        ''' Otherwise an entry is checked when its flag is set in the value, because a nonzero And
        ''' result converts to True.
        ''' </summary>
        Private Sub setParentEntities(ByVal cParentEntity As Act.Framework.CustomEntities.ParentEntity)
            Try
                chklstParentEntity.Items.Clear()

                If cParentEntity <> ParentEntity.None Then
                    chklstParentEntity.Items.Add(New ObjectNamed(CInt(ParentEntity.CONTACT), "Contacts"), cParentEntity And ParentEntity.CONTACT)
                    chklstParentEntity.Items.Add(New ObjectNamed(CInt(ParentEntity.COMPANY), "Companies"), cParentEntity And ParentEntity.COMPANY)
                    chklstParentEntity.Items.Add(New ObjectNamed(CInt(ParentEntity.GROUP), "Groups"), cParentEntity And ParentEntity.GROUP)
                    ' Opportunities is offered only when the running program's entry assembly
                    ' version is above 12.0.0.0. On older hosts it never appears, so it can never
                    ' be included in getParentEntities.
                    If Reflection.Assembly.GetEntryAssembly.GetName().Version > New Version(12, 0, 0, 0) Then
                        chklstParentEntity.Items.Add(New ObjectNamed(CInt(ParentEntity.OPPORTUNITY), "Opportunities"), cParentEntity And ParentEntity.OPPORTUNITY)
                    End If
                Else
                    chklstParentEntity.Items.Add(New ObjectNamed(CInt(ParentEntity.CONTACT), "Contacts"), True)
                    chklstParentEntity.Items.Add(New ObjectNamed(CInt(ParentEntity.COMPANY), "Companies"), True)
                    chklstParentEntity.Items.Add(New ObjectNamed(CInt(ParentEntity.GROUP), "Groups"), True)
                    If Reflection.Assembly.GetEntryAssembly.GetName().Version > New Version(12, 0, 0, 0) Then
                        chklstParentEntity.Items.Add(New ObjectNamed(CInt(ParentEntity.OPPORTUNITY), "Opportunities"), True)
                    End If

                End If
                ' Editing is allowed only for a new entity, which matches updateParentEntities
                ' refusing any change once the entity has been saved.
                If isNew Then
                    chklstParentEntity.Enabled = True
                Else
                    chklstParentEntity.Enabled = False
                End If
                chklstParentEntity.ThreeDCheckBoxes = True
                ' These map each ObjectNamed to its Name for display and its Value for the
                ' selected value.
                chklstParentEntity.DisplayMember = "Name"
                chklstParentEntity.ValueMember = "Value"
            Catch ex As Exception
                LogError.Write(ex, "setParentEntities")
            End Try
        End Sub
        ''' <summary>
        ''' The result depends only on isNew: True for a new entity. For a saved entity, the user is
        ''' told that nothing will change and the method returns False. Any exception also gives
        ''' False.
        ''' </summary>
        Private Function updateParentEntities(ByVal cParetnEntity As Act.Framework.CustomEntities.ParentEntity, ByVal cCustomEntityDescriptor As CustomEntityDescriptor) As Boolean


            Try
                If isNew Then

                    Return True
                Else
                    MessageBox.Show("ACT! does not support changing the parent entities after it has been saved." & vbCr & vbCr & "No changes will be made to the database.", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

        End Function

#End Region

    End Class
