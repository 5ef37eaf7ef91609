' Keeps this activity control in step with the sub-entity edit form. When that form opens for the
' same entity as the control's managed entity, hooks are added, the open flag is set and the UI is
' refreshed; when it closes, hooks are removed and the flag is cleared. Each matching close
' subscribes to the form's shared Open event again, and disposal drops that subscription. Entity
' managers for the extended-activity and relation entities are fetched on first use and then
' cached.
#Region " Imports "

Imports Gallanex.Common
Imports Gallanex.Common.Data
Imports Gallanex.Common.Views
Imports Gallanex.Common.Toolkit
Imports Gallanex.UI.Toolkit.HookForms
Imports Act.Framework.CustomEntities

Imports System.ComponentModel
Imports Gallanex.Common.Utilities
Imports Act.Framework

#End Region

Namespace CustomControls
Partial Public Class AttachedToActivity
    Inherits UserControl

#Region " Declarations "

    Private _BillIncements As Decimal = 0D
    ''' <summary>
    ''' Starts as "All Activities" and is the value ACTUsersColumns returns until a caller sets it.
    ''' </summary>
    Private _ACTActivityStatus As String = "All Activities"

    ' Global form open flag
    Private FormOpen As Boolean = True

    ''' <summary>
    ''' A single hook object shared by every instance of the control.
    ''' </summary>
    Friend Shared ACTHooks As New LocalACTHook
    ' Number of instances currently using the shared hook, and whether this instance is one.
    Private Shared ACTHooksUsers As Integer = 0
    Private _ACTHooksInUse As Boolean = False

#End Region ' Declarations

#Region " Properties "

    ''' <summary>
    ''' Shown in the designer under Custom; the setter stores any string unchecked.
    ''' </summary>
    <Browsable(True)> _
    <TypeConverter(GetType(ActivityStatus))> _
    <Category("Custom")> _
    <Description("Display activities by completed status.")> _
    Public Property ACTUsersColumns() As String
        Get
            Return _ACTActivityStatus
        End Get
        Set(ByVal value As String)
            _ACTActivityStatus = value
        End Set
    End Property

#End Region

#Region " Form "

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Try

            ' These are set after InitializeComponent, so they override any designer values;
            ' TabStop False keeps Tab navigation from stopping on the control.
            Me.Size = New Size(600, 300)
            Me.TabIndex = 999
            Me.TabStop = False
            Me.BorderStyle = BorderStyle.FixedSingle

        Catch ex As Exception
            ' A failure is logged and construction carries on.
            LogError.Write(ex, "AttachedToActivity:New")
        End Try
        ' The shared Open handler, added back at each close, is let go with the control.
        AddHandler Me.Disposed, Sub() RemoveHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf Me.frmSubEntityItemEditGallanexOpen

    End Sub

#End Region

#Region " Local Events "

    Private Sub frmSubEntityItemEditGallanexClose(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Hooks are removed (the Open handler stays) and the flag cleared only when the closing
        ' form edits this control's entity, compared without regard to case.
        If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
            If CType(sender, frmSubEntityItemEditGallanex).GetEntityName.ToUpper = EntityManager.ManagedEntity.Name.ToUpper Then
                Me.Removehandlers()
                AddHandler frmSubEntityItemEditGallanex.frmSubEntityItemEditGallanexOpen, AddressOf Me.frmSubEntityItemEditGallanexOpen
                FormOpen = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Addhandlers runs before the entity check, so hooks are added even when the opening form
    ''' edits a different entity.
    ''' </summary>
    Private Sub frmSubEntityItemEditGallanexOpen(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Add hooks.
        Me.Addhandlers()

        If TypeOf Me.ParentForm Is frmSubEntityItemEditGallanex Then
            If CType(sender, frmSubEntityItemEditGallanex).GetEntityName.ToUpper = EntityManager.ManagedEntity.Name.ToUpper Then
                FormOpen = True
                ' Only a form editing this control's entity triggers the refresh.
                RefreshUI(Nothing)
            End If
        End If

    End Sub

    Private _EntityName As String = String.Empty
    Private ReadOnly Property EntityManagerExtended() As Object
        Get
            ' The result is cached only when it is not Nothing, so a Nothing result is fetched
            ' again on the next access.
            If _EntityManagerExtended Is Nothing Then _EntityManagerExtended = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_EXTENDED_ACTIVITY)
            Return _EntityManagerExtended
        End Get
    End Property

    Private ReadOnly Property EntityManagerRelation() As Object
        Get
            ' This getter follows the same lazy pattern for the relation entity.
            If _EntityManagerRelation Is Nothing Then _EntityManagerRelation = CustomSubEntity.GetEntityManager(HostFramework, ACTData.GALLANEX_RELATION_ENTITY_NAME)
            Return _EntityManagerRelation
        End Get
    End Property

#End Region

End Class
End Namespace
