' A rich-text editor control that shows one memo field of the host application's current contact,
' company, group or opportunity and writes edits back to it. Setting TableName and then FieldName
' resolves a field descriptor and subscribes RefreshUI to that table's current-record change event
' and to the layout events. RefreshUI reads the field into the inner editor, and UpdateField
' writes editor text back through the same descriptor. The shared Refreshing flag keeps text
' loaded by RefreshUI from being written back. Write-back is attached when a layout finishes
' loading and detached when a layout starts changing; the first Paint triggers the initial read.
#Region " Imports "

Imports Act.Shared.ComponentModel
Imports Act.Shared.Collections
Imports Act.Framework
Imports Act.UI

Imports DevExpress.Utils
Imports DevExpress.XtraSpellChecker

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports System.ComponentModel

#End Region 'Imports ---------------------------------------------------------------------------

<CustomControlAttribute(False), LayoutToolboxItemFriendlyName()> _
Public Class RichEditControlBaseGallanex
    Implements Act.Shared.ComponentModel.IHostControlBoundComponent

#Region " Declarations "

    ''' <summary>
    ''' Both host references come from the ActApplication singleton in the constructor; every
    ''' lookup, event subscription and record read or write goes through them.
    ''' </summary>
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private ProductMode As Gallanex.Common.Utilities.GallanexEnumorators.ProductMode = GallanexEnumorators.ProductMode.None
    Private SessionType As Gallanex.Common.Utilities.GallanexEnumorators.SessionType = GallanexEnumorators.SessionType.Web

    ''' <summary>
    ''' Drives the Select Case in the FieldName setter, RefreshUI and UpdateField, so all three must
    ''' agree on the same table.
    ''' </summary>
    Private _TableName As Gallanex.Common.Classes.ACTData.ACTTableName
    Private _FieldName As String
    Private _PreferencesComponent As Preferences_Component
    ''' <summary>
    ''' After FieldName is set, only the descriptor matching TableName is filled; the others stay
    ''' Nothing, and calling one of them throws inside the caller's Try and is logged.
    ''' </summary>
    Private ContactFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor
    Private CompanyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor
    Private GroupFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor
    Private OpportunityFieldDescriptor As Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    ''' <summary>
    ''' RefreshUI takes no parameters, so VB wraps it in a relaxed-delegate stub; keeping one
    ''' instance in a field lets RemoveHandler find the exact delegate that AddHandler attached.
    ''' </summary>
    Private RefreshListDetailsEventHandler As EventHandler = AddressOf RefreshUI
    ''' <summary>
    ''' True only while RefreshUI is filling the editor; UpdateField returns at once while it is
    ''' set.
    ''' </summary>
    Private Refreshing As Boolean

#End Region 'Declarations ----------------------------------------------------------------------

#Region " Properties "

    <Category("Layout")> _
    <DefaultValue(True)> _
    <Description("Specifies if top toolbar visible.")> _
    <Browsable(True)> _
    Public Property ShowToolbar() As Boolean
        Get
            ' No backing field; the value lives entirely in the inner editor's ExtenedToolbar.
            Return Me.usrRTFEditor.ExtenedToolbar
        End Get
        Set(ByVal Value As Boolean)
            Me.usrRTFEditor.ExtenedToolbar = Value
        End Set
    End Property

    <Category("Behavior")> _
    <DefaultValue(DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType)> _
    <Description("AsYouType = Underline errors as you type. OnDemand = only when the spell check button is clicked.")> _
    <Browsable(True)> _
    Public Property SpellCheckMode() As SpellCheckMode
        Get
            Return Nothing
        End Get
        Set(ByVal Value As SpellCheckMode)
        End Set
    End Property

    Public Property EntityName() As String
        Get
            Return TableName
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    <Browsable(True)> _
    <Category("Data")> _
    Public Property TableName() As Gallanex.Common.Classes.ACTData.ACTTableName
        Get
            Return _TableName
        End Get
        Set(ByVal Value As Gallanex.Common.Classes.ACTData.ACTTableName)
            _TableName = Value
        End Set
    End Property

    ''' <summary>
    ''' Alias for FieldName, so assigning it runs the same descriptor lookup and event wiring.
    ''' </summary>
    Public Property ACTField() As String
        Get
            Return FieldName
        End Get
        Set(ByVal Value As String)
            FieldName = Value
        End Set
    End Property

    <Browsable(True)> _
    <Category("Data")> _
    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal Value As String)
            _FieldName = Value
            Try
                ' All four are cleared so a descriptor resolved for an earlier table cannot
                ' survive a table change.
                ContactFieldDescriptor = Nothing
                CompanyFieldDescriptor = Nothing
                GroupFieldDescriptor = Nothing
                OpportunityFieldDescriptor = Nothing

                'determine field descripator
                If (ContactFieldDescriptor Is Nothing And _
                    CompanyFieldDescriptor Is Nothing And _
                    GroupFieldDescriptor Is Nothing And _
                    OpportunityFieldDescriptor Is Nothing) Then

                    ' The lookup reads TableName as it stands now, so TableName must already hold
                    ' the target table. Each FieldName change clears the descriptors above and
                    ' resolves the descriptor again.
                    Select Case TableName
                        Case Gallanex.Common.Classes.ACTData.ACTTableName.Contacts
                            ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(Value, HostFramework)
                            ' Removing before adding keeps exactly one subscription: setting
                            ' FieldName twice for Contacts leaves one handler, not two. A handler
                            ' attached for a different table earlier stays attached until
                            ' Me_Disposed.
                            RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler

                        Case Gallanex.Common.Classes.ACTData.ACTTableName.Companies
                            CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(Value, HostFramework)
                            RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler

                        Case Gallanex.Common.Classes.ACTData.ACTTableName.Groups
                            GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(Value, HostFramework)
                            RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler

                        Case Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities
                            OpportunityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Value)
                            RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                            AddHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler
                    End Select

                    ' Each New delegate here targets the same method on the same instance, so it
                    ' compares equal to the earlier one and the remove succeeds; the
                    ' remove-then-add pair leaves one subscription per event. These run even when
                    ' TableName matched no case above.
                    RemoveHandler HostApplication.ApplicationState.LayoutChanged, New ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutChanged)
                    RemoveHandler HostApplication.ApplicationState.LayoutChanging, New ActApplicationState.LayoutChangingHandler(AddressOf ACTAppState_LayoutChanging)
                    RemoveHandler HostApplication.ApplicationState.LayoutLoaded, New ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutLoaded)
                    RemoveHandler HostApplication.ApplicationState.LayoutLoading, New ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutLoading)
                    AddHandler HostApplication.ApplicationState.LayoutChanged, New ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutChanged)
                    AddHandler HostApplication.ApplicationState.LayoutChanging, New ActApplicationState.LayoutChangingHandler(AddressOf ACTAppState_LayoutChanging)
                    AddHandler HostApplication.ApplicationState.LayoutLoaded, New ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutLoaded)
                    AddHandler HostApplication.ApplicationState.LayoutLoading, New ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutLoading)

                End If

            Catch ex As Exception
                ' On failure _FieldName is already stored, but the descriptor may still be
                ' Nothing, so later reads and writes fail and are logged.
                LogError.Write(ex, "RichEditControlBaseGallanex:SET_FieldName")
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Receives the editor's text on RTFTextChanged and stores it on the current record of the
    ''' bound table; with no current record, or for Activities and unmatched tables, nothing is
    ''' written.
    ''' </summary>
    Private Sub UpdateField(ByVal RtfText As String)
        Try
            ' Prevents the text RefreshUI has just loaded into the editor from being written
            ' straight back to the record it came from.
            If Refreshing Then Exit Sub
            Select Case TableName
                Case Classes.ACTData.ACTTableName.Contacts
                    If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then ContactFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, RtfText)

                Case Classes.ACTData.ACTTableName.Companies
                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then CompanyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, RtfText)

                Case Classes.ACTData.ACTTableName.Groups
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then GroupFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, RtfText)

                Case Classes.ACTData.ACTTableName.Opportunities
                    If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then OpportunityFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, RtfText)

                Case Classes.ACTData.ACTTableName.Activities

            End Select

        Catch ex As Exception
            LogError.Write(ex, "RichEditControlBaseGallanex:UpdateField")
        End Try
    End Sub

#End Region 'Properties -----------------------------------------------------------------------

#Region " Methods "

    ''' <summary>
    ''' Runs once from the first Paint and again on each current-record change of the bound table,
    ''' reloading the editor from the record.
    ''' </summary>
    Private Sub RefreshUI()
        Try
            ' wrapper block prevents exception as result of FieldDescriptors not being assigned
            If Me.DesignMode Then
                Exit Sub
            End If

            ' Cleared before the read so that a missing record, an unmatched table or a failed
            ' read leaves the box empty instead of showing the previous record's text.
            ' Write-back is held off while the record is read into the editor.
            Refreshing = True
            Me.usrRTFEditor.ValueTXT = ""

            ' Starts empty so an unmatched table or a missing current record ends in an empty
            ' editor; GetValue may return Nothing for a blank field, which the check below
            ' handles.
            Dim FieldText As String = String.Empty
            Select Case TableName
                Case Classes.ACTData.ACTTableName.Contacts
                    If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then FieldText = ContactFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentContact)

                Case Classes.ACTData.ACTTableName.Companies
                    If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then FieldText = CompanyFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentCompany)

                Case Classes.ACTData.ACTTableName.Groups
                    If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then FieldText = GroupFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentGroup)

                Case Classes.ACTData.ACTTableName.Opportunities
                    If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                        If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then FieldText = OpportunityFieldDescriptor.GetValue(HostApplication.ApplicationState.CurrentOpportunity)
                    End If

                Case Classes.ACTData.ACTTableName.Activities

            End Select

            If FieldText IsNot Nothing Then
                ' "{\rtf" is the standard RTF header, so such text loads as RTF. Text starting
                ' with "<" is converted through ConvertMEMOtoASC with a scratch RichTextBox, and
                ' anything else, e.g. "Call back Monday", loads as plain text.
                If FieldText.StartsWith("{\rtf") Then
                    Me.usrRTFEditor.ValueRTF = FieldText
                ElseIf FieldText.StartsWith("<") Then
                    ' The Using block disposes the temporary RichTextBox as soon as the conversion
                    ' returns.
                    Using rtbConvert As New RichTextBox
                        Me.usrRTFEditor.ValueRTF = Gallanex.Common.Classes.RTF.ConvertMEMOtoASC(FieldText, rtbConvert)
                    End Using
                Else
                    Me.usrRTFEditor.ValueTXT = FieldText
                End If
            Else
                Me.usrRTFEditor.ValueTXT = String.Empty
            End If

        Catch ex As Exception
            LogError.Write(ex, "RichEditControlBaseGallanex:RefreshUI")
        Finally
            ' Cleared in Finally so a failed read cannot leave write-back switched off for good.
            Refreshing = False
        End Try
    End Sub

#End Region 'Methods --------------------------------------------------------------------------

#Region " Constructors / Destructors "

    ''' <summary>
    ''' Captures the host singleton only; no data is read here, because TableName and FieldName are
    ''' set after construction and the first read waits for Paint.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        HostApplication = ActApplication.Instance
        HostFramework = ActApplication.Instance.ActFramework

        ' One-shot hook: me_paint detaches itself on its first run, so Paint triggers RefreshUI
        ' only once and later reloads come from record-change events.
        AddHandler Me.Paint, AddressOf Me.me_paint

    End Sub

    Private Sub me_paint(ByVal sender As Object, ByVal e As PaintEventArgs)

        RemoveHandler Me.Paint, AddressOf Me.me_paint

        Try
            If Me.DesignMode = False Then
                RefreshUI()
            Else
                ' In the designer there is no current record, so the control is just tinted to
                ' mark its area.
                Me.BackColor = Color.LightSlateGray

            End If

        Catch ex As Exception
            LogError.Write(ex, "me_paint:" & "RefreshUI")

        End Try

    End Sub

    ''' <summary>
    ''' The host singleton holds delegates to this control; removing every subscription stops the
    ''' disposed control from being kept alive and from having RefreshUI or UpdateField called on
    ''' it.
    ''' </summary>
    Public Sub Me_Disposed() Handles Me.Disposed
        RemoveHandler HostApplication.CurrentContactChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentCompanyChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentGroupChanged, RefreshListDetailsEventHandler
        RemoveHandler HostApplication.CurrentOpportunityChanged, RefreshListDetailsEventHandler

        RemoveHandler HostApplication.ApplicationState.LayoutChanged, New ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutChanged)
        RemoveHandler HostApplication.ApplicationState.LayoutChanging, New ActApplicationState.LayoutChangingHandler(AddressOf ACTAppState_LayoutChanging)
        RemoveHandler HostApplication.ApplicationState.LayoutLoaded, New ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutLoaded)
        RemoveHandler HostApplication.ApplicationState.LayoutLoading, New ActApplicationState.LayoutChangeHandler(AddressOf ACTAppState_LayoutLoading)

        RemoveHandler Me.usrRTFEditor.RTFTextChanged, AddressOf UpdateField

    End Sub

#End Region 'Constructors / Destructors -------------------------------------------------------

#Region " Handles : Self "

#Region " LoadPreferences "

    ''' <summary>
    ''' Opens the field picker limited to Memo fields for the current TableName. On OK it stores
    ''' table and field and returns True; on cancel it grays the control and returns False. After a
    ''' logged exception the Function falls through and returns the Boolean default, False.
    ''' </summary>
    Friend Shadows Function LoadPreferences() As Boolean
        Try
            Using dlgField As New wzdSelectDateField(HostApplication, HostFramework, Me.TableName, Act.Framework.Database.FieldDataType.Memo)
                If dlgField.ShowDialog(HostApplication) = DialogResult.OK Then
                    ' TableName is set first so FieldName's setter resolves the descriptor against
                    ' the chosen table.
                    Me.TableName = dlgField.GetTableName
                    ' Assigning FieldName here re-resolves the descriptor and re-subscribes the
                    ' events for the newly chosen table.
                    Me.FieldName = dlgField.GetFieldName
                Else
                    Me.BackColor = Color.Gray
                    Return False
                End If
            End Using

            ' In the designer the editor is disabled so no text can be typed while the layout is
            ' being edited.
            If Me.DesignMode = True Then
                usrRTFEditor.Enabled = False
            End If

            Return True


        Catch ex As Exception
            LogError.Write(ex, "RichEditControlBaseGallanex:LoadPreferences")
        End Try

    End Function

#End Region 'LoadPreferences

#Region " SavePreferences "

    ''' <summary>
    ''' Only the Try block is present, so nothing is stored by this call.
    ''' </summary>
    Friend Shadows Sub SavePreferences()
        Try

        Catch ex As Exception
            LogError.Write(ex, "RichEditControlBaseGallanex:SavePreferences")
        End Try
    End Sub

#End Region 'SavePreferences

#End Region '  Handles : Self

#Region " Handles : Application State "

#Region " ACTAppState_LayoutChanging "

    ''' <summary>
    ''' Detaches write-back while a layout is being replaced, so editor changes during the switch
    ''' are not written to the record; the CancelEventArgs is left alone, so the change is never
    ''' cancelled here.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try

            RemoveHandler Me.usrRTFEditor.RTFTextChanged, AddressOf UpdateField

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanging")
        End Try

    End Sub

#End Region 'ACTAppState_LayoutChanging

#Region " ACTAppState_LayoutLoaded "

    ''' <summary>
    ''' The only place UpdateField is attached, so edits are saved only after a layout has loaded;
    ''' remove-then-add keeps a single subscription across repeated loads.
    ''' </summary>
    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

            RemoveHandler Me.usrRTFEditor.RTFTextChanged, AddressOf UpdateField
            AddHandler Me.usrRTFEditor.RTFTextChanged, AddressOf UpdateField

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoaded")
        End Try

    End Sub

#End Region 'ACTAppState_LayoutLoaded

#Region " ACTAppState_LayoutLoading "

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutLoading")
        End Try

    End Sub

#End Region 'ACTAppState_LayoutLoading

#Region " ACTAppState_LayoutChanged "

    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As Exception
            LogError.Write(ex, "ACTAppState_LayoutChanged")
        End Try

    End Sub

#End Region 'ACTAppState_LayoutChanged

#End Region 'Handles : Application State 

#Region " Handles : Host Control Bound Component "

    ''' <summary>
    ''' The getter always returns the control itself; assigned values are not stored.
    ''' </summary>
    Public Property HostControl() As System.Windows.Forms.Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
        Get
            Return Me
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            If value IsNot Nothing Then
                ' ... -- Ignoring --
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed display name for the layout toolbox; shared, so it can be read without an instance.
    ''' </summary>
    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "I- Memo Extended"
        End Get
    End Property

#End Region 'Handles : Host Control Bound Component 

End Class
