' Binds a DevExpress toggle switch to one Boolean field of the host application's current contact,
' company, group or opportunity record, or of a custom sub-entity record reached through a
' BindingSource. Setting ColumnName finds a field descriptor for TableType and subscribes to the
' host's current-record events. On each record change the value is reloaded through GetValue, and
' the FieldChanged subscription moves to the new record's field collection, so edits made
' elsewhere refresh the switch. Flipping the switch runs the Toggled handler, which recolours the
' skin mask and writes IsOn back through SetValue, or flips it back if the field is read-only. At
' design time, LoadPreferences runs a wizard that picks the field, texts, font, skin and colours.
Option Explicit On
Option Strict On
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.Platform
Imports Act.Framework.Platform.Access
Imports Act.Framework.Platform.SqlServer
Imports Act.Shared
Imports Act.UI
Imports Act.UI.LayoutDesigner
Imports Act.Framework.Database
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraEditors.Controls


Imports System.Drawing.Drawing2D

''' <summary>
''' Implements IHostControlBoundComponent. Its HostControl getter returns the switch itself.
''' </summary>
<Act.Shared.ComponentModel.CustomControlAttribute(False), Act.Shared.ComponentModel.LayoutToolboxItemFriendlyName()>
Public Class ToggleSwitch : Inherits DevExpress.XtraEditors.ToggleSwitch
    Implements Act.Shared.ComponentModel.IHostControlBoundComponent

    ''' <summary>
    ''' Set once in the constructor from ActApplication.Instance. Every current-record lookup and
    ''' event subscription below goes through this object.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private DefaultFieldDataType As FieldDataType = CType(14, FieldDataType)
    ''' <summary>
    ''' Resolved by the ColumnName setter, or lazily by the ACTField getter. While it is Nothing,
    ''' SetValue, GetValue and Master_FieldChanged do nothing, and ActFieldDataType returns its
    ''' fallback.
    ''' </summary>
    Private actDBFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor
    ''' <summary>
    ''' Set only in the contact branch of ColumnName. It is looked up from the framework's contact
    ''' fields using the descriptor's display name as the key.
    ''' </summary>
    Private actFieldDescriptor As FieldDescriptor

    ''' <summary>
    ''' GetValue takes no parameters, so the handler calls it from a lambda (Option Strict On
    ''' takes no relaxed conversion here). Both handlers are added in this order, so the value is
    ''' reloaded before FieldChanged is re-hooked on the new record.
    ''' </summary>
    Private RefreshListDetailsEventHandler As EventHandler = Sub(sender As Object, e As EventArgs) GetValue()
    ''' <summary>
    ''' Both handlers are kept in fields, so RemoveHandlers passes the same delegate objects that
    ''' were added. A lambda written again at the RemoveHandler call would be a new delegate and
    ''' would not match.
    ''' </summary>
    Private RefreshDetailsEventHandler As EventHandler = AddressOf Math_CurrentContactChanged

    ''' <summary>
    ''' Detaches Master_FieldChanged from the collection it was attached to. It is captured when
    ''' attaching because, by the time the next record-change event runs, ApplicationState already
    ''' points at the new record.
    ''' </summary>
    Private _unhookFieldChanged As Action

    ''' <summary>
    ''' The closure captures this exact fields object. When the returned Action runs later, it
    ''' unhooks that object, not whatever record is current at that time. The generic T lets each
    ''' record type's Fields keep its own type, so f.FieldChanged resolves inside the lambda.
    ''' </summary>
    Private Function HookFieldChanged(Of T)(ByVal fields As T, ByVal unhook As Action(Of T)) As Action
        Return Sub() unhook(fields)
    End Function

    ''' <summary>
    ''' Runs on every current-record change. It first detaches from the previous record's fields
    ''' using the stored closure, then attaches to the current record of TableType and stores a new
    ''' closure for the next change. Exceptions are logged and not rethrown, so a failure here does
    ''' not escape into the host's event.
    ''' </summary>
    Private Sub Math_CurrentContactChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If _unhookFieldChanged IsNot Nothing Then _unhookFieldChanged()
            _unhookFieldChanged = Nothing
            Select Case TableType

                Case ACTData.ACTTableName.TBL_CONTACT
                    ' Removing before adding leaves exactly one subscription if this collection
                    ' already carried the handler, for example from Addhandlers. Otherwise one
                    ' field edit would call GetValue twice.
                    RemoveHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged
                    AddHandler HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged
                    _unhookFieldChanged = HookFieldChanged(HostApplication.ApplicationState.CurrentContact.Fields, Sub(f) RemoveHandler f.FieldChanged, AddressOf Master_FieldChanged)

                Case ACTData.ACTTableName.TBL_COMPANY
                    RemoveHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
                    AddHandler HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
                    _unhookFieldChanged = HookFieldChanged(HostApplication.ApplicationState.CurrentCompany.Fields, Sub(f) RemoveHandler f.FieldChanged, AddressOf Master_FieldChanged)

                Case ACTData.ACTTableName.TBL_GROUP
                    RemoveHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
                    AddHandler HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
                    _unhookFieldChanged = HookFieldChanged(HostApplication.ApplicationState.CurrentGroup.Fields, Sub(f) RemoveHandler f.FieldChanged, AddressOf Master_FieldChanged)

                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    RemoveHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged
                    AddHandler HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged
                    _unhookFieldChanged = HookFieldChanged(HostApplication.ApplicationState.CurrentOpportunity.Fields, Sub(f) RemoveHandler f.FieldChanged, AddressOf Master_FieldChanged)

                ' Custom and activity tables get no field subscription. A custom record is
                ' reloaded through EntityBindingSource.CurrentItemChanged instead.
                Case ACTData.ACTTableName.TBL_CUSTOM

                Case ACTData.ACTTableName.TBL_ACTIVITY

            End Select

        Catch ex As System.Exception
            LogError.Write(ex, "BaseControl:Math_CurrentContactChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Defaults to contact. TableTypeActive uses this value to override TableType.
    ''' </summary>
    Dim _tableTypeParent As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT
    Dim UnSelectedFieldName As String = "__"

    ''' <summary>
    ''' Sets the default look: Tahoma 10, no border, 140 by 40. It also binds to the running host
    ''' singleton, and the framework comes from that same instance.
    ''' </summary>
    Sub New()
        MyBase.New

        Me.Font = New Font("Tahoma", 10)
        BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.Size = New Size(140, 40)
        HostApplication = ActApplication.Instance
        HostFramework = ActApplication.Instance.ActFramework
    End Sub

    ''' <summary>
    ''' Recolours first, then persists. For a "Basic" or empty skin the default look and feel is
    ''' used with a white mask; for any other skin the mask is OnColor when on and OffColor when
    ''' off. Outside design mode, a read-only field is flipped straight back; otherwise SetValue
    ''' writes the new state.
    ''' </summary>
    Private Sub ToggleSwitch1_Toggled(sender As System.Object, e As System.EventArgs)
        If SkinName = "Basic" Or SkinName = String.Empty Then
            Me.Properties.LookAndFeel.UseDefaultLookAndFeel = True
            Me.Properties.LookAndFeel.SkinMaskColor = Color.White
        Else
            If Me.IsOn Then
                Me.Properties.LookAndFeel.SkinMaskColor = Me.OnColor
            Else
                Me.Properties.LookAndFeel.SkinMaskColor = Me.OffColor
            End If
        End If

        If Not DesignMode Then
            ' With no descriptor the Else branch runs, and SetValue then does nothing because each
            ' of its branches checks for Nothing.
            If Me.actDBFieldDescriptor IsNot Nothing AndAlso Me.actDBFieldDescriptor.IsReadOnly Then
                ' The handler is detached while IsOn is restored, so the reverse flip does not run
                ' this handler again and try to write or revert a second time.
                RemoveHandler Me.Toggled, AddressOf ToggleSwitch1_Toggled
                Me.IsOn = Not Me.IsOn
                AddHandler Me.Toggled, AddressOf ToggleSwitch1_Toggled
            Else
                SetValue()
            End If
        End If

    End Sub

    Private _ActFieldDataType As FieldDataType = CType(1, FieldDataType)

    ''' <summary>
    ''' DirectCast through CObj throws InvalidCastException if the descriptor is not a
    ''' MutableEntityFieldDescriptor. Without a descriptor it returns the same fixed enum value that
    ''' _ActFieldDataType starts with.
    ''' </summary>
    <Browsable(False)>
    Private ReadOnly Property ActFieldDataType As FieldDataType
        Get
            If actDBFieldDescriptor IsNot Nothing Then
                Return DirectCast(CObj(Me.actDBFieldDescriptor), MutableEntityFieldDescriptor).ACTFieldType
            Else
                Return CType(1, FieldDataType)
            End If
        End Get
    End Property

#Region " Act Data "

    ''' <summary>
    ''' External Property to indicate the parent table
    ''' </summary>
    ''' <remarks></remarks>
    <Category("Act Data")>
    Public Property TableTypeParent As ACTData.ACTTableName
        Get
            Return _tableTypeParent
        End Get
        Set(ByVal value As ACTData.ACTTableName)
            _tableTypeParent = value
        End Set
    End Property

    ''' <summary>
    ''' Internal Property to indicate whether the table is active(not parent)
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Category("Act Data")>
    Public ReadOnly Property TableTypeActive As ACTData.ACTTableName
        Get
            ' Starts from TableType, and any listed TableTypeParent value replaces it. Example:
            ' TableType TBL_CUSTOM with parent TBL_COMPANY gives TBL_COMPANY. A parent of
            ' TBL_ACTIVITY, or an unlisted value, leaves TableType. Because the parent defaults to
            ' TBL_CONTACT, the result is TBL_CONTACT unless the parent is changed.
            Dim tableType As ACTData.ACTTableName = Me.TableType
            Select Case Me.TableTypeParent
                Case ACTData.ACTTableName.TBL_CONTACT
                    tableType = ACTData.ACTTableName.TBL_CONTACT
                Case ACTData.ACTTableName.TBL_COMPANY
                    tableType = ACTData.ACTTableName.TBL_COMPANY
                Case ACTData.ACTTableName.TBL_GROUP
                    tableType = ACTData.ACTTableName.TBL_GROUP
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    tableType = ACTData.ACTTableName.TBL_OPPORTUNITY
                Case ACTData.ACTTableName.LST_CONTACT
                    tableType = ACTData.ACTTableName.LST_CONTACT
                Case ACTData.ACTTableName.LST_COMPANY
                    tableType = ACTData.ACTTableName.LST_COMPANY
                Case ACTData.ACTTableName.LST_GROUP
                    tableType = ACTData.ACTTableName.LST_GROUP
                Case ACTData.ACTTableName.LST_OPPORTUNITY
                    tableType = ACTData.ACTTableName.LST_OPPORTUNITY
                Case ACTData.ACTTableName.TBL_ACTIVITY
            End Select
            Return tableType
        End Get
    End Property

    ''' <summary>
    ''' Shown in the property grid with a list supplied by the type converter. The getter also fills
    ''' the shared actDBFieldDescriptor when it is still Nothing, so reading it can change what
    ''' SetValue and GetValue use.
    ''' </summary>
    <Browsable(True), Category("Act Data")>
    <Description("Set the field to display in this control")>
    <System.ComponentModel.TypeConverter(GetType(ACTTableDateFieldList))>
    Public ReadOnly Property ACTField As String
        Get
            If actDBFieldDescriptor Is Nothing Then
                ' The custom sub-entity lookup runs first, through EntityManager, which may be
                ' created here from EntityName. Every listed case below overwrites it. It survives
                ' only for note, history, attachment, products, associations or unlisted values.
                actDBFieldDescriptor = CustomSubEntity.GetDBFieldDescriptorByANYString(ColumnName, EntityManager)
                Select Case TableTypeActive
                    Case ACTData.ACTTableName.LST_CONTACT
                        actDBFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ColumnName, HostFramework)
                    Case ACTData.ACTTableName.LST_COMPANY
                        actDBFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(ColumnName, HostFramework)
                    Case ACTData.ACTTableName.LST_GROUP
                        actDBFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(ColumnName, HostFramework)
                    Case ACTData.ACTTableName.LST_OPPORTUNITY
                        actDBFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ColumnName)
                    ' A table and its list form use the same lookup, so LST_CONTACT and
                    ' TBL_CONTACT resolve the same descriptor.
                    Case ACTData.ACTTableName.TBL_CONTACT
                        actDBFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(ColumnName, HostFramework)
                    Case ACTData.ACTTableName.TBL_COMPANY
                        actDBFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(ColumnName, HostFramework)
                    Case ACTData.ACTTableName.TBL_GROUP
                        actDBFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(ColumnName, HostFramework)
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        actDBFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, ColumnName)
                    Case ACTData.ACTTableName.TBL_CUSTOM
                        actDBFieldDescriptor = CustomSubEntity.GetDBFieldDescriptorByANYString(ColumnName, EntityManager)
                    Case ACTData.ACTTableName.TBL_ACTIVITY
                        actDBFieldDescriptor = Activities.GetActivityMutableFieldDescriptor(ColumnName, HostFramework)
                    Case ACTData.ACTTableName.TBL_NOTE
                    Case ACTData.ACTTableName.TBL_HISTORY
                    Case ACTData.ACTTableName.TBL_ATTACHMENT
                    Case ACTData.ACTTableName.TBL_PRODUCTS
                    Case ACTData.ACTTableName.TBL_ASSOCIATIONS
                End Select
            End If
            ' Returns an empty string when no descriptor was found, whatever ColumnName holds.
            If Not actDBFieldDescriptor Is Nothing Then
                Return actDBFieldDescriptor.DisplayName
            Else
                Return ""
            End If
        End Get
    End Property

    Private _ColumnName As String = String.Empty
    ''' <summary>
    ''' Register the field to the the detail update event
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public Property ColumnName() As String
        Get
            Return _ColumnName
        End Get
        Set(ByVal value As String)
            ' The name is stored before the design-mode check, so the designer keeps the choice
            ' but subscribes to nothing. An empty name hides the control at run time.
            _ColumnName = value

            If DesignMode Then Exit Property
            If String.IsNullOrEmpty(_ColumnName) Then
                Me.Visible = False
            Else
                Try
                    ' TableType must be set before ColumnName, because it picks the lookup and the
                    ' events here. Custom and activity types resolve no descriptor in this step;
                    ' the ACTField getter fills it later.
                    Select Case Me.TableType
                        Case ACTData.ACTTableName.TBL_CONTACT
                            actDBFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(value, HostFramework)
                            ' The contact branch alone hides the control when no descriptor is
                            ' found and also fills actFieldDescriptor.
                            If actDBFieldDescriptor IsNot Nothing Then actFieldDescriptor = HostFramework.Fields.GetFields(RecordType.Contact)(actDBFieldDescriptor.DisplayName)
                            If actDBFieldDescriptor Is Nothing Then
                                Me.Visible = False
                            ElseIf actDBFieldDescriptor.IsReadOnly Then
                                Me.Enabled = False
                                Me.Enabled = True
                            End If
                            AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler
                        Case ACTData.ACTTableName.TBL_COMPANY
                            actDBFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(value, HostFramework)
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler
                        Case ACTData.ACTTableName.TBL_GROUP
                            actDBFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(value, HostFramework)
                            AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler
                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                            actDBFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, value)
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler
                    End Select
                    ' EntityBindingSource has to be assigned before ColumnName, or custom records
                    ' are never reloaded when the binding source moves.
                    If Me.EntityBindingSource IsNot Nothing Then
                        AddHandler Me.EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
                    End If
                    ' The four layout handlers have empty bodies, so these subscriptions have no
                    ' effect on the switch.
                    AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
                    AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
                    AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
                    AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
                Catch ex As System.Exception
                    Throw ex
                End Try
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read on first access to EntityManager and passed to the wizard in LoadPreferences.
    ''' </summary>
    Private _entityName As String = String.Empty

    ''' <summary>
    ''' Name of the entity to be displayed
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            _entityName = value
        End Set
    End Property




#End Region


    Private _CustomTableName As String = ""
    Public Property CustomTableName() As String
        Get
            Return _CustomTableName
        End Get
        Set(ByVal value As String)
            _CustomTableName = value
        End Set
    End Property

    ''' <summary>
    ''' Decides which current record SetValue, GetValue, Master_FieldChanged and the record-change
    ''' handler work on. It is read when ColumnName is set.
    ''' </summary>
    Private _TableType As ACTData.ACTTableName
    ''' <summary>
    ''' Type of layout control contact/company/opportunity etc
    ''' </summary>
    ''' <remarks></remarks>
    <Category("Act Data")>
    Public Property TableType() As ACTData.ACTTableName
        Get
            Return _TableType
        End Get
        Set(ByVal value As ACTData.ACTTableName)
            _TableType = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when the wizard closes with OK and every setting has been applied. Cancel
    ''' returns False, and so does any exception, which is logged, including a failed cast of this
    ''' control when the wizard is built.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean

        Try
            Dim wiz As Gallanex.Common.Components.wzdSelectToggleField = New Gallanex.Common.Components.wzdSelectToggleField(HostApplication, _
                                                                                                           HostFramework, _
                                                                                                           TableType, _
                                                                                                           EntityName, _
                                                                                                           Nothing, _
                                                                                                           DirectCast(CObj(Me), BaseControlToggle))
            If wiz.ShowDialog(HostApplication) = DialogResult.OK Then

                ' This runs the ColumnName setter. In design mode that only stores the name.
                Me.ColumnName = wiz.GetFieldName
                Me.Font = wiz.GetFont
                Me.Properties.OnText = wiz.GetOnText
                Me.Properties.OffText = wiz.GetOffText
                Me.Properties.LookAndFeel.SkinName = wiz.GetSkinName
                Me.Properties.LookAndFeel.UseDefaultLookAndFeel = wiz.GetUseDefaultLookAndFeel

                Me.OnColor = wiz.GetOnColor
                Me.OffColor = wiz.GetOffColor

                Me.SkinName = wiz.GetSkinName
                Me.Properties.LookAndFeel.SkinName = Me.SkinName

                ' The mask starts at the colour for the current IsOn. The Toggled handler picks
                ' the on or off colour from the next flip onwards.
                If Me.SkinName = "Basic" Or Me.SkinName = String.Empty Then
                    Me.Properties.LookAndFeel.UseDefaultLookAndFeel = True
                    Me.Properties.LookAndFeel.SkinMaskColor = Color.White
                Else
                    Me.Properties.LookAndFeel.UseDefaultLookAndFeel = False
                    Me.Properties.LookAndFeel.SkinMaskColor = If(Me.IsOn, Me.OnColor, Me.OffColor)
                End If
                ' Marks the wizard as done, so RunDesignerWizard stays False after a successful
                ' dialog.
                Me.RunDesignerWizard = False
                Me.Invalidate()
            Else
                Return False
            End If

            Return True
        Catch ex As System.Exception
            LogError.Write(ex, "CompanyTextBox:LoadPreferences")

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Writes IsOn as a Boolean into the current record chosen by TableType through the descriptor.
    ''' Custom records are written to EntityBindingSource.Current; activities are not written.
    ''' Errors are shown in a message box and logged, not rethrown, so the switch keeps its new
    ''' position even if the write failed.
    ''' </summary>
    Private Sub SetValue()
        Try
            Select Case Me.TableType
                Case ACTData.ACTTableName.TBL_CONTACT
                    If Me.actDBFieldDescriptor IsNot Nothing Then Me.actDBFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentContact, Me.IsOn)
                Case ACTData.ACTTableName.TBL_COMPANY
                    If Me.actDBFieldDescriptor IsNot Nothing Then Me.actDBFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentCompany, Me.IsOn)
                Case ACTData.ACTTableName.TBL_GROUP
                    If Me.actDBFieldDescriptor IsNot Nothing Then Me.actDBFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentGroup, Me.IsOn)
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    If Me.actDBFieldDescriptor IsNot Nothing Then Me.actDBFieldDescriptor.SetValue(Me.HostApplication.ApplicationState.CurrentOpportunity, Me.IsOn)
                Case ACTData.ACTTableName.TBL_CUSTOM
                    ' If EntityBindingSource is Nothing, this raises a NullReferenceException,
                    ' which the catch below reports.
                    If Me.actDBFieldDescriptor IsNot Nothing Then Me.actDBFieldDescriptor.SetValue(Me.EntityBindingSource.Current, Me.IsOn)
                Case ACTData.ACTTableName.TBL_ACTIVITY
            End Select


        Catch ex As System.Exception
            System.Windows.Forms.MessageBox.Show("Error in SetValue: " + ex.Message)
            LogError.Write(ex, "BaseControl:SetValue")
        End Try

    End Sub

    ''' <summary>
    ''' Loads the field of the current record into IsOn. Toggled is detached first so that loading
    ''' does not call SetValue and write the value back. The Finally re-attaches it even on error,
    ''' so after the first load the switch writes user flips. Removing before adding stops the
    ''' subscription count growing on each reload.
    ''' </summary>
    Private Sub GetValue()
        Try
            RemoveHandler Me.Toggled, AddressOf ToggleSwitch1_Toggled
            Select Case Me.TableType
                Case ACTData.ACTTableName.TBL_CONTACT
                    ' CType to Boolean throws if the stored value cannot be converted, for example
                    ' DBNull. That exception is rethrown to the caller after the Finally runs.
                    If Me.actDBFieldDescriptor IsNot Nothing Then Me.IsOn = CType(Me.actDBFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentContact), Boolean)
                Case ACTData.ACTTableName.TBL_COMPANY
                    If Me.actDBFieldDescriptor IsNot Nothing Then Me.IsOn = CType(Me.actDBFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentCompany), Boolean)
                Case ACTData.ACTTableName.TBL_GROUP
                    If Me.actDBFieldDescriptor IsNot Nothing Then Me.IsOn = CType(Me.actDBFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentGroup), Boolean)
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    ' Only the opportunity branch checks for a missing current record. With no
                    ' current opportunity, the switch shows off.
                    If Me.actDBFieldDescriptor IsNot Nothing Then
                        If Me.HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                            Me.IsOn = CType(Me.actDBFieldDescriptor.GetValue(Me.HostApplication.ApplicationState.CurrentOpportunity), Boolean)
                        Else
                            Me.IsOn = False
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_CUSTOM
                    If Me.actDBFieldDescriptor IsNot Nothing Then Me.IsOn = CType(Me.actDBFieldDescriptor.GetValue(Me.EntityBindingSource.Current), Boolean)
                Case ACTData.ACTTableName.TBL_ACTIVITY
            End Select
        Catch ex As System.Exception
            Throw ex
        Finally
            AddHandler Me.Toggled, AddressOf ToggleSwitch1_Toggled
        End Try
    End Sub

    Private Sub Master_FieldChanged(ByVal fieldName As String)
        Try
            Select Case Me.TableType
                Case ACTData.ACTTableName.TBL_CONTACT
                    ' The incoming name is upper-cased and trimmed, but the descriptor Name is
                    ' compared as it is. A match only happens when Name is itself upper case
                    ' with no padding. Each of these branches does nothing when
                    ' actDBFieldDescriptor is not set.
                    If Me.actDBFieldDescriptor IsNot Nothing AndAlso fieldName.ToUpper.Trim = Me.actDBFieldDescriptor.Name Then Me.GetValue()
                Case ACTData.ACTTableName.TBL_COMPANY
                    If Me.actDBFieldDescriptor IsNot Nothing AndAlso fieldName.ToUpper.Trim = Me.actDBFieldDescriptor.Name Then Me.GetValue()
                Case ACTData.ACTTableName.TBL_GROUP
                    If Me.actDBFieldDescriptor IsNot Nothing AndAlso fieldName.ToUpper.Trim = Me.actDBFieldDescriptor.Name Then Me.GetValue()
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    If Me.actDBFieldDescriptor IsNot Nothing AndAlso fieldName.ToUpper.Trim = Me.actDBFieldDescriptor.Name Then Me.GetValue()
                ' Custom records reload on every field change, whatever name is passed in, because
                ' no name comparison is done.
                Case ACTData.ACTTableName.TBL_CUSTOM
                    If Me.actDBFieldDescriptor IsNot Nothing Then Me.GetValue()
                Case ACTData.ACTTableName.TBL_ACTIVITY
            End Select
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Calls RemoveHandlers first, so repeated calls do not stack subscriptions. It then subscribes
    ''' to all four record types whatever TableType is, and attaches FieldChanged only for records
    ''' that currently exist. When NetDesignMode is True, the removal is skipped.
    ''' </summary>
    Private Sub Addhandlers()
        If Not NetDesignMode Then RemoveHandlers()

        AddHandler Me.Toggled, AddressOf ToggleSwitch1_Toggled

        If Me.HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
            AddHandler Me.HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged
        End If
        AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
        AddHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler

        If Me.HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
            AddHandler Me.HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
        End If
        AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
        AddHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler

        If Me.HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
            AddHandler Me.HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
        End If
        AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
        AddHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler

        If Me.HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
            AddHandler Me.HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged
        End If
        AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
        AddHandler HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler

        AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

        If Me.EntityBindingSource IsNot Nothing Then
            AddHandler Me.EntityBindingSource.CurrentItemChanged, RefreshListDetailsEventHandler
        End If
    End Sub

    ''' <summary>
    ''' Detaches the same delegates that Addhandlers attaches, using the stored handler fields for
    ''' the two record-change events. FieldChanged is removed only from the records that are current
    ''' at the time of the call.
    ''' </summary>
    Private Sub RemoveHandlers()

        If Not NetDesignMode Then
            RemoveHandler Me.Toggled, AddressOf ToggleSwitch1_Toggled

            If Me.HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                RemoveHandler Me.HostApplication.ApplicationState.CurrentContact.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If
            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentContactChanged, RefreshDetailsEventHandler

            If Me.HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                RemoveHandler Me.HostApplication.ApplicationState.CurrentCompany.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If
            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshDetailsEventHandler

            If Me.HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                RemoveHandler Me.HostApplication.ApplicationState.CurrentGroup.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If
            RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentGroupChanged, RefreshDetailsEventHandler

            If Me.HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                RemoveHandler Me.HostApplication.ApplicationState.CurrentOpportunity.Fields.FieldChanged, AddressOf Master_FieldChanged
            End If
            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshDetailsEventHandler

            RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
            RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
            RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
            RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
        End If
    End Sub

    ''' <summary>
    ''' These four layout handlers are empty. They exist only as targets for the subscriptions in
    ''' ColumnName, Addhandlers and RemoveHandlers.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try

        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

#Region " Properties "
    ''' <summary>
    ''' "Basic" and the empty string both choose the default look and feel with a white mask, in
    ''' both the Toggled handler and LoadPreferences.
    ''' </summary>
    Private _SkinName As String = "Basic"
    <Browsable(False)>
    Public Property SkinName() As String
        Get
            Return _SkinName
        End Get
        Set(ByVal value As String)
            _SkinName = value

        End Set
    End Property

    ''' <summary>
    ''' Read when the switch flips and when the wizard closes. Changing it later only shows after
    ''' the next flip.
    ''' </summary>
    Private _OnColor As Color = System.Drawing.SystemColors.Highlight
    Public Property OnColor() As Color
        Get
            Return _OnColor
        End Get
        Set(ByVal value As Color)
            _OnColor = value
        End Set
    End Property

    Private _OFFColor As Color = Color.Chocolate
    Public Property OffColor() As Color
        Get
            Return _OFFColor
        End Get
        Set(ByVal value As Color)
            _OFFColor = value
        End Set
    End Property

    ''' <summary>
    ''' RunWizard sets this to True around LoadPreferences and back to False afterwards, and a
    ''' successful dialog also clears it.
    ''' </summary>
    Private _RunDesignerWizard As Boolean = True
    Public Property RunDesignerWizard() As Boolean
        Get
            Return _RunDesignerWizard
        End Get
        Set(ByVal value As Boolean)
            _RunDesignerWizard = value
        End Set
    End Property

#End Region

#Region " Border Properties "
    ''' <summary>
    ''' Setting this calls Invalidate, which repaints the control.
    ''' </summary>
    Private _impactBorderStyle As ImpactBorderStyle = ImpactBorderStyle.Classic
    <Category("Appearance")>
    Public Property ImpactBorderStyle() As ImpactBorderStyle
        Get
            Return _impactBorderStyle
        End Get
        Set(ByVal value As ImpactBorderStyle)
            _impactBorderStyle = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Not stored: the getter is derived from the base BorderStyle, giving black for Simple and
    ''' transparent otherwise. The setter turns white, with brightness exactly 1, into NoBorder and
    ''' any other colour into Simple. Example: setting Color.Red gives Simple, so the getter then
    ''' returns Black.
    ''' </summary>
    Public Property BorderColor As Color
        Get
            Select Case MyBase.BorderStyle
                Case BorderStyles.Simple
                    Return Color.Black
                Case Else
                    Return Color.Transparent
            End Select
        End Get
        Set(ByVal value As Color)
            If value.GetBrightness() = 1 Then MyBase.BorderStyle = BorderStyles.NoBorder Else MyBase.BorderStyle = BorderStyles.Simple
        End Set
    End Property
#End Region

#Region "Designer"

    ''' <summary>
    ''' Gates RemoveHandlers and the removal step in Addhandlers. When it is True, no handler is
    ''' detached.
    ''' </summary>
    Private NetDesignMode As Boolean = False
    ''' <summary>
    ''' The getter always returns this control. The setter ignores every value.
    ''' </summary>
    Public Property HostControl As Windows.Forms.Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
        Get
            Return Me
        End Get
        Set(value As Windows.Forms.Control)
            If value Is Nothing Then Exit Property
            If Me Is value Then Exit Property
        End Set
    End Property

    ''' <summary>
    ''' Does something only in design mode. RunDesignerWizard is reset to False even when the dialog
    ''' is cancelled. Exceptions are swallowed here; LoadPreferences already logs its own.
    ''' </summary>
    Public Sub RunWizard()
        Try
            If DesignMode Then
                Me.RunDesignerWizard = True
                Me.LoadPreferences()
                Me.RunDesignerWizard = False
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Custom Subs Entities"
    Private _entityDescriptor As CustomEntityDescriptor
    <Browsable(True)>
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _entityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _entityDescriptor = value
        End Set
    End Property

    ''' <summary>
    ''' Created on first read from HostFramework and EntityName, then cached. Changing EntityName
    ''' afterwards does not replace it unless Nothing is assigned first.
    ''' </summary>
    Private _entityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <Browsable(False)>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If _entityManager Is Nothing Then _entityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, Me.EntityName)
            Return _entityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _entityManager = value
        End Set
    End Property

    ''' <summary>
    ''' For TBL_CUSTOM, its Current item is the record that SetValue and GetValue use, and its
    ''' CurrentItemChanged event triggers the reload.
    ''' </summary>
    Private _entityBindingSource As BindingSource
    <Browsable(False)>
    Public Property EntityBindingSource() As BindingSource
        Get
            Return _entityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _entityBindingSource = value
        End Set
    End Property

    ''' <summary>
    ''' Returns an empty string when no entity descriptor is assigned.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName() As String
        Get
            If EntityDescriptor IsNot Nothing Then
                Return EntityDescriptor.DisplayName
            End If
            Return String.Empty
        End Get
    End Property
#End Region

End Class
