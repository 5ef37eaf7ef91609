' Holds the state and core properties of a data-bound user control that shows one field of an Act
' record (contact, company, group, opportunity or custom table) through one of several editor
' controls. The constructor wires the editors' context menus, turns off mouse-wheel editing,
' resets both table types to NONE and picks up the host application and framework. Load then calls
' UpdateUI, which attaches or detaches event handlers according to visibility and refreshes the
' value through GetValue. LoadPreferences runs a configuration wizard and writes its choices back
' into the field, table and display properties. TableTypeActive, EntityName and ACTField work out
' the effective table, entity and caption from TableType, TableTypeParent and the bound field
' descriptor, and Text reads the shown value from whichever editor matches the field data type.
Option Explicit On

#Region " Imports "

Imports Act.Framework.Database
Imports Act.Framework.CustomEntities
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports Act.Framework.MutableEntities
Imports System.Drawing.Drawing2D
Imports Act.Framework
Imports System.ComponentModel
Imports Gallanex.Common.Utilities

#End Region

#Region " Events "

Namespace CustomControls
  Partial Public Class BaseControl
    Inherits System.Windows.Forms.UserControl
    Implements Act.Shared.ComponentModel.IHostControlBoundComponent

#End Region

#Region " Fields "
    Private WithEvents checkedEditButton As System.Windows.Forms.Button = New System.Windows.Forms.Button()
    Private _checkedButtonHelper As MyButtonHelper = New MyButtonHelper()
    Private _checkedFirstTime As Boolean = True
    Private _checkedStyleChanged As Boolean = False
    ''' <summary>
    ''' Added to PanelRightControls in the constructor and hidden at the end of it, so it takes no
    ''' space until something makes it visible.
    ''' </summary>
    Private pnlCheck As Panel = New Panel()
    Private WithEvents editButton As System.Windows.Forms.Button = New System.Windows.Forms.Button()
    Private WithEvents Timer1 As System.Windows.Forms.Timer = New System.Windows.Forms.Timer()
    Private _fontFocusColor As Color = Color.Black
    Private _backGroundColor As Color = Color.White
    Private _borderColor As Color = Color.FromArgb(141, 179, 226)
    Private _fontUnFocus As Color = Color.Black
    Private _softenUnFocus As Boolean = True
    Private _ColorEmpty As Color = Color.White
    Private _ColorLessThen As Color = Color.White
    Private _ColorEqualTo As Color = Color.White
    Private _ColorGreaterThen As Color = Color.White
    Private _equalValue As Decimal = 1
    Private _hasPickList As Boolean = False
    Private _isMultiSelect As Boolean = False
    Private _isReadOnly As Boolean = False
    Private _isPercentage As Boolean = False
    Private _isLabelReadOnly As Boolean = False
    Private _generateOnNew As Boolean = False
    Private _generateRandomText As Boolean = False
    Private _generateRandomLength As Long = 8
    Private _hideSeparators As Boolean = False
    Private _runDesignerWizard As Boolean = True
    ''' <summary>
    ''' Placeholder column name. LoadPreferences stores it in ColumnName when the wizard is
    ''' cancelled before any column was ever chosen, which marks the control as not yet configured.
    ''' </summary>
    Private unSelectedFieldName As String = "__"
    Private isFocused As Boolean = False
    Private isHover As Boolean = False
    Private isPopupOpen As Boolean = False
    Private _borderSize As Integer = 1
    Private _cornerDiameter As Integer = 4
    Private _labelWidth As Integer = 90
    Private _showLabel As Boolean = True
    Private _isChecked As CheckState = CheckState.Unchecked
    Private _impactBorderStyle As BorderStyle = BorderStyle.Fixed3D
    Private _fonts As Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    ''' <summary>
    ''' These start as TBL_CONTACT, but the constructor sets TableType and TableTypeParent to NONE.
    ''' A new instance therefore stays unbound to any table until they are assigned.
    ''' </summary>
    Private _tableType As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT
    Private _tableTypeParent As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT
    Private _entityNameParent As String = ""
    Private _tableTypeActive As ACTData.ACTTableName = ACTData.ACTTableName.TBL_CONTACT
    Private _textParent As String = String.Empty
    Private _layoutFieldText As String = ""
    Private _layoutLabelText As String = ""

    ''' <summary>
    ''' Picks the editor that the Text getter reads from. defaultFieldDataType below is what goes to
    ''' the wizard and drives sizing and alignment, and ACTFieldType exposes it.
    ''' </summary>
    Private _actFieldDataType As FieldDataType = FieldDataType.Text
    Private _columnName As String = String.Empty
    Private _fieldName As String = String.Empty
    Private _fieldNameDescription As String = String.Empty

    Private _multiLine As Boolean = False
    Private defaultFieldDataType As FieldDataType = FieldDataType.Text
    ''' <summary>
    ''' Each delegate is created once and kept in a field, so RemoveHandler can detach the same
    ''' instance that AddHandler attached. Load relies on this when it removes VisibleEventHandler
    ''' before adding it again, which keeps the parent form to a single subscription.
    ''' </summary>
    Private RefreshContacEventHandler As New MutableEntity.UpdatedEventHandler(AddressOf GetValue)
    Private RefreshListDetailsEventHandler As New EventHandler(AddressOf GetValue)
    Private RefreshDetailsEventHandler As New EventHandler(AddressOf Math_CurrentContactChanged)
    Private VisibleEventHandler As New EventHandler(AddressOf UpdateUI)
    ''' <summary>
    ''' When False, LoadPreferences returns True without showing any wizard, and ACTField returns
    ''' LayoutFieldText instead of consulting a field descriptor.
    ''' </summary>
    Private isBound As Boolean = True

    ''' <summary>
    ''' Every instance loads its own copies of these icons from embedded resources while it is being
    ''' constructed.
    ''' </summary>
    Private bmpFind As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb_Find.png")
    Private bmpContact As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_customer_16x16.png")
    Private bmpContacts As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_customers_16x16.png")
    Private bmpCompany As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_company_16x16.png")
    Private bmpGroup As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Group_16x16.png")
    Private bmpOpportunity As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Opportunity_16x16.png")
    Private bmpWorld As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Web_16x16.png")
    Private bmpEmail As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Email_16x16.png")
    Private bmpTimer As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Timer_16x16.png")
    Private bmpTimerTick As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_TimerRunning_16x16.png")
    Private bmpPhone As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Phone_16x16.png")
    Private bmpFolder As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Folder_16x16.png")
    Private bmpFile As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_File_16x16.png")
    Private bmpIncremental As Bitmap = Utilities.Images.GetEmbeddedBitmapTransparent("ButtonGallanexIncremental.png")

    Private EntityCountContact As Integer = 0
    Private EntityCountCompany As Integer = 0
    Private EntityCountGroups As Integer = 0
    Private EntityCountOpportunity As Integer = 0

    Private _tempBinary As String = String.Empty


    Private _entityName As String = String.Empty
    Private _OpenPickerEmpty As Boolean = False
    Private _OpenPickerCompanyContacts As Boolean = False
    Private _DisplayCompanyAfterContact As Boolean = False
    Private _ACTEntityContactText As String = "Contact"
    Private _ACTEntityGroupText As String = "Group"
    Private _ACTEntityCompanyText As String = "Company"
    Private _ACTEntityOpportunityText As String = "Opportunity"
    Private _ACTEntityCustomTableText As String = "CustomTable"
    Private isVisibleLoaded As Boolean = False
    ''' <summary>
    ''' Kept as a field for the same reason as the handlers above: the exact delegate instance is
    ''' needed to unsubscribe later.
    ''' </summary>
    Private AttachEntitiesEventHandler As New MouseEventHandler(AddressOf AttachEntities)
    Private _showIndicator As Boolean = False

    Private pnlTop As Panel = New Panel()
    Private pnlBottom As Panel = New Panel()

    Private _UsePhoneMask As Boolean = False
    Private _UsePhoneHyperLink As Boolean = True
    Private _OpenRecordHistory As Boolean = True
    ''' <summary>
    ''' The default mask goes into the wizard and is replaced by whatever the wizard returns when it
    ''' is confirmed.
    ''' </summary>
    Private _phoneMask As String = "(###) ###-####"
    ''' <summary>
    ''' The timer settings follow the same round trip: they are passed into the wizard and read back
    ''' on OK.
    ''' </summary>
    Private _TimerIncrements As Gallanex.Common.Classes.CustomControls.TimerIncrements = Gallanex.Common.Classes.CustomControls.TimerIncrements.Minutes
    Private _TimerRoundUp As Integer = 1
    Private _TimerTickStatus As Boolean = False
    Private _TimerStartOnOpen As Boolean = True
    Private _TimerRunningSeconds As Integer = 0
    Private _TimerRunningMinutes As Integer = 0

    Private _tabcontrolname As String = String.Empty
    Private _tabcontrolshowtabs As String = "TRUE"
    Private _buttonHelper As MyButtonHelper = New MyButtonHelper()

    Private _firstTimeStandalone As Boolean = True
    Private _styleChangedStandalone As Boolean = False
#End Region
#Region " Constructor "
    Sub New()
      MyBase.New()
      InitializeComponent()
      ' Double buffering combined with user and WM_PAINT-only painting removes flicker.
      ' ResizeRedraw invalidates the whole control on every resize so the custom drawing is
      ' redone.
      Me.SetStyle(System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer Or System.Windows.Forms.ControlStyles.UserPaint Or System.Windows.Forms.ControlStyles.AllPaintingInWmPaint Or System.Windows.Forms.ControlStyles.ResizeRedraw, True)
      ' This call fixes a resize on load issue when used at design time
      Me.UpdateStyles()
      ' All four editors share the one context-menu handler, mymenu_Popup, so their menus behave
      ' the same way.
      AddHandler DateEdit1.Properties.BeforeShowMenu, AddressOf mymenu_Popup
      AddHandler HyperLinkEdit1.Properties.BeforeShowMenu, AddressOf mymenu_Popup
      AddHandler LookUpEdit1.Properties.BeforeShowMenu, AddressOf mymenu_Popup
      AddHandler TextEdit1.Properties.BeforeShowMenu, AddressOf mymenu_Popup
      'Disable Mouse Wheel to controls
      DateEdit1.Properties.AllowMouseWheel = False
      HyperLinkEdit1.Properties.AllowMouseWheel = False
      LookUpEdit1.Properties.AllowMouseWheel = False
      TextEdit1.Properties.AllowMouseWheel = False

      ' Both types are reset to NONE, so TableTypeActive falls back to TableType until a parent
      ' type is set.
      TableType = ACTData.ACTTableName.NONE
      TableTypeParent = ACTData.ACTTableName.NONE
      Me.PanelRightControls.Controls.Add(pnlCheck)
      Me.HyperLinkEdit1.Properties.LinkColor = System.Drawing.Color.Blue
      ' Any exception while reading the host instance is swallowed. In that case HostApplication
      ' and HostFramework stay unassigned.
      Try
        If Not (Act.UI.ActApplication.Instance Is Nothing) Then
          Me.HostApplication = Act.UI.ActApplication.Instance
          Me.HostFramework = Act.UI.ActApplication.Instance.ActFramework
        End If
      Catch ex As Exception
      End Try
      If Me.DesignMode Then
        AddHandler Resize, AddressOf UpdateControlsHeight
      End If
      Select Case HostApplication.CurrentViewName
        Case "Act.UI.IContactDetailView",
             "Act.UI.ICompanyDetailView",
             "Act.UI.IGroupDetailView",
             "Act.UI.IOpportunityDetailView"
      End Select

      pnlCheck.Visible = False

    End Sub


#End Region
#Region " Methods "
    ''' <summary>
    ''' Design mode always detaches and does nothing else. At run time a visible control attaches
    ''' its handlers and reloads its value, and a hidden one detaches so it ignores record changes.
    ''' Load and the EntityManager setter call this, and so does the parent form's VisibleChanged
    ''' for custom tables.
    ''' </summary>
    Private Sub UpdateUI()
      If Me.DesignMode Then
        RemoveHandlers()
        Exit Sub
      End If
      If Me.Visible Then
        Addhandlers()
        GetValue()
      Else
        RemoveHandlers()
      End If
    End Sub


    ''' <summary>
    ''' Heights are recalculated before any data is loaded. Only TBL_CUSTOM controls subscribe to
    ''' the parent form's VisibleChanged, so they refresh when the form is shown. Every table type
    ''' calls UpdateUI.
    ''' </summary>
    Private Sub BaseControl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
      UpdateControlsHeight(sender, e)
      If TableType = ACTData.ACTTableName.TBL_CUSTOM Then
        If Not Me.ParentForm Is Nothing Then
          RemoveHandler Me.ParentForm.VisibleChanged, VisibleEventHandler
          AddHandler Me.ParentForm.VisibleChanged, VisibleEventHandler
        End If
        UpdateUI()
      Else
        UpdateUI()
      End If

    End Sub

    ''' <summary>
    ''' Returns True when the control is unbound or the wizard was confirmed. It returns False when
    ''' either dialog is cancelled or when an exception occurs, which is logged.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
      Try
        If Not isBound Then Return True
        ' A custom-parent control without a parent entity name must first choose a table.
        ' Cancelling that picker aborts the whole configuration before the main wizard opens.
        If TableTypeParent = ACTData.ACTTableName.TBL_CUSTOMPARENT And EntityNameParent = String.Empty Then
          Dim Form As New Components.wzdSelectTable(Nothing, Me.HostFramework, EntityNameParent, True, GallanexEnumorators.ComponentStyle.None)
          If Form.ShowDialog(Me) = DialogResult.OK Then
            EntityNameParent = Form.GetTableName
          Else
            Return False
          End If
        End If

        Dim ShowLabelNow As Boolean = Me.ShowLabel
        ' The wizard is seeded with the current settings. The data type passed is GeneratedTextBox
        ' if the control already uses it and otherwise defaultFieldDataType. The field passed is
        ' the ACTField caption for contact tables and FieldName for all others.
        Dim Form1 As New wzdSelectProgressBar(Me.HostFramework, Preferences, Me.ParentForm, TableTypeActive,
                                              CType(IIf(ActFieldDataType = FieldDataType.GeneratedTextBox, FieldDataType.GeneratedTextBox, defaultFieldDataType), FieldDataType),
                                              EntityName,
                                              IIf(TableTypeActive = ACTData.ACTTableName.TBL_CONTACT, ACTField, FieldName),
                                              FieldNameDescription,
                                              ShowLabel, IsLabelReadOnly, Me.TextBoxType, GenerateOnNew, GenerateRandomText, GenerateRandomLength, HideSeparators, ShowAsPercentage, UsePhoneMask, PhoneMask,
                                              Me.TimerIncrements, TimerRoundUp, TimerStartOnOpen, TabControlName, TabControlShowTabs)

        ' These three options are not constructor arguments, so they are set on the form before it
        ' is shown.
        Form1.GetUsePhoneHyperLink = UsePhoneHyperLink
        Form1.GetOpenRecordHistory = OpenRecordHistory
        Form1.GetShowIndicator = ShowIndicator

        ' On OK, every wizard choice is copied back into the matching property, which overwrites
        ' any earlier configuration.
        If Form1.ShowDialog(Me) = DialogResult.OK Then
          TabControlName = Form1.GetTabControlName
          TabControlShowTabs = Form1.GetTabControlShowTabs
          ShowAsPercentage = Form1.GetShowAsPercentage
          HideSeparators = Form1.GetHideSeparators
          GenerateOnNew = Form1.GetIncrementOnNew
          GenerateRandomText = Form1.GetRandonText
          GenerateRandomLength = Form1.GetRandonTextLength
          FieldName = Form1.GetFieldName
          FieldNameDescription = Form1.GetFieldNameDescription
          Me.TextBoxType = Form1.GetTextBoxType
          UsePhoneMask = Form1.GetUsePhoneMask
          PhoneMask = Form1.GetPhoneMask
          UsePhoneHyperLink = Form1.GetUsePhoneHyperLink
          OpenRecordHistory = Form1.GetOpenRecordHistory
          Me.TimerIncrements = Form1.GetTimerIncrements
          TimerRoundUp = Form1.GetTimerRoundUp
          TimerStartOnOpen = Form1.GetTimerStartOnOpen

          ' Only folder pickers use the "fill the frame" option, docking to fill the parent. Other
          ' text box types keep their current Dock.
          If Me.TextBoxType = TextBoxType.FolderPicker Then
            If Form1.GetFillTheFrame Then
              Me.Dock = DockStyle.Fill
            Else
              Me.Dock = DockStyle.None
            End If
          End If
          ColumnName = Form1.GetColumnName
          ShowLabel = Form1.ShowLabel
          ' A binary-reference control without a label shrinks to 30x26, leaving room for little
          ' more than its button.
          If ShowLabel = False Then
            If defaultFieldDataType = FieldDataType.BinaryReference Then
              Me.Size = New Size(30, 26)
            End If
          End If
          Me.ImpactBorderStyle = Form1.GetImpactBorderStyle
          ' Discards the descriptor tied to the previous field choice now that FieldName and
          ' ColumnName have changed.
          DBFieldDescriptor = Nothing
          ' Numeric and currency values are right-aligned. Other types keep their existing
          ' alignment.
          If defaultFieldDataType = FieldDataType.Double Or defaultFieldDataType = FieldDataType.Integer Or defaultFieldDataType = FieldDataType.Currency Then
            Me.AlignText = HorizontalAlignment.Right
          End If
          Me.Text = ACTField
          ' The caption label and the field-name label both show the ACTField display name.
          Me.Label1.Text = Me.Text
          Me.LabelFieldName.Text = Me.Text

          ShowIndicator = Form1.GetShowIndicator
        Else
          ' Cancelling with no column ever chosen stores the "__" placeholder and requests a grey
          ' background. A control that was already configured keeps its settings.
          If ColumnName = String.Empty Then
            ColumnName = Me.unSelectedFieldName
            Me.BackColor = Color.LightGray
          End If
          Return False
        End If
        ' Once configured, the wizard is switched off so it does not run again on its own.
        RunDesignerWizard = False
        ' The designer shows the chosen field name on the control so the layout author can see
        ' which field is bound.
        If Me.DesignMode Then
          Me.LabelFieldName.Visible = True
          LabelFieldName.Text = Me.ACTField
        End If
        Return True

      Catch ex As Exception
        LogError.Write(ex, "CompanyTextBox:LoadPreferences")
      End Try
      Return False
    End Function
    ''' <summary>
    ''' The value is stored as the focus font colour and also forwarded to FontColor, so both stay
    ''' in step. The property is hidden from the property grid.
    ''' </summary>
    <Browsable(False)>
    Public Overrides Property ForeColor As Color
      Get
        Return _fontFocusColor
      End Get
      Set(ByVal value As Color)
        _fontFocusColor = value
        Me.FontColor = value
      End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid, and reads always report white.
    ''' </summary>
    <Browsable(False)>
    Public Overrides Property BackColor As System.Drawing.Color
      Get
        If Me.Enabled = False Then
          Return Color.White
        End If
        Return Color.White
      End Get
      Set(ByVal value As System.Drawing.Color)
      End Set
    End Property
    ''' <summary>
    ''' Signals whether the configuration wizard should run. RunWizard and LoadPreferences both
    ''' update it.
    ''' </summary>
    <Browsable(False)>
    Public Property RunDesignerWizard() As Boolean
      Get
        Return _runDesignerWizard
      End Get
      Set(ByVal value As Boolean)
        _runDesignerWizard = value
      End Set
    End Property
    ''' <summary>
    ''' Acts only at design time. The flag is raised for the length of LoadPreferences and lowered
    ''' afterwards whatever the wizard returns, and any exception is logged.
    ''' </summary>
    Public Sub RunWizard()
      Try
        If Me.DesignMode Then
          RunDesignerWizard = True
          LoadPreferences()
          RunDesignerWizard = False
        End If
      Catch ex As Exception
        LogError.Write(ex, "RunWizard:LoadPreferences")
      End Try
    End Sub
    <Browsable(False)>
    Public Property EntityDescriptor() As CustomEntityDescriptor
      Get
        Return _entityDescriptor
      End Get
      Set(ByVal value As CustomEntityDescriptor)
        _entityDescriptor = value
      End Set
    End Property

    ''' <summary>
    ''' Created lazily from HostFramework and EntityName, then cached until it is replaced. Because
    ''' EntityName returns the parent name for TBL_CUSTOMPARENT, that name is used to look up the
    ''' manager in that case. Assigning a non-null manager refreshes the UI and attaches the
    ''' handlers straight away.
    ''' </summary>
    <Browsable(False)>
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
      Get
        If _entityManager Is Nothing Then
          _entityManager = CustomSubEntity.GetEntityManager(HostFramework, EntityName)
        End If
        Return _entityManager
      End Get
      Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
        _entityManager = value
        If Not value Is Nothing Then
          UpdateUI()
          Addhandlers()
        End If
      End Set
    End Property
    ''' <summary>
    ''' Cached after the first lookup by EntityNameParent. There is no setter, so a changed
    ''' EntityNameParent is not picked up once a manager has been cached.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property EntityManagerParent() As CustomSubEntityManager(Of CustomSubEntityGallanex)
      Get
        If _entityManagerParent Is Nothing Then
          _entityManagerParent = CustomSubEntity.GetEntityManager(HostFramework, EntityNameParent)
        End If
        Return _entityManagerParent
      End Get
    End Property
#Region " Properties Methods "
    Public Property Activity() As Act.Framework.Activities.Activity
      Get
        Return _activity
      End Get
      Set(ByVal value As Act.Framework.Activities.Activity)
        _activity = value
      End Set
    End Property
    Public Property ActivityTemplate() As Act.Framework.Activities.ActivityTemplate
      Get
        Return _activityTemplate
      End Get
      Set(ByVal value As Act.Framework.Activities.ActivityTemplate)
        _activityTemplate = value
      End Set
    End Property
    ''' <summary>
    ''' Reads the ParentEntityID and ParentEntityName fields of the binding source's current row
    ''' through EntityManager's descriptors. It returns Nothing if there is no parent manager or if
    ''' either value is empty or null. Otherwise the ID is parsed as a Guid, so a malformed ID
    ''' throws, and the record is looked up in the parent manager.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property CustomParentSubEntityItem() As CustomSubEntityGallanex
      Get
        If Me.EntityManagerParent Is Nothing Then Return Nothing
        Dim parentEntityID As String = String.Empty
        Dim parentEntityName As String = String.Empty

        If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
          parentEntityID = CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityID", Me.EntityManager).GetValue(Me.EntityBindingSource.Current).ToString
        End If
        If Not CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current) Is Nothing Then
          parentEntityName = CStr(CustomSubEntity.GetFieldDescriptorByAlias("ParentEntityName", Me.EntityManager).GetValue(Me.EntityBindingSource.Current))
        End If
        If parentEntityID = String.Empty Or parentEntityName = String.Empty Then Return Nothing
        Return CustomSubEntity.GetCustomSubEntityByGuid(New Guid(parentEntityID), Me.EntityManagerParent)
      End Get
    End Property
    ''' <summary>
    ''' Every assignment calls Addhandlers, so the handlers are attached whenever a new binding
    ''' source is supplied.
    ''' </summary>
    <Browsable(False)>
    Public Property EntityBindingSource() As BindingSource
      Get
        Return _entityBindingSource
      End Get
      Set(ByVal value As BindingSource)
        _entityBindingSource = value
        Addhandlers()
      End Set
    End Property
    ''' <summary>
    ''' Gives an empty string rather than Nothing when no descriptor is set, so callers can use it
    ''' directly as text.
    ''' </summary>
    <Browsable(False)>
    Public ReadOnly Property EntityDisplayName() As String
      Get
        If EntityDescriptor Is Nothing Then
          Return String.Empty
        Else
          Return EntityDescriptor.DisplayName
        End If
      End Get
    End Property
    ''' <summary>
    ''' The enum name of the active data type, for example "DateTime" or "Currency".
    ''' </summary>
    Public ReadOnly Property DBFieldDataType() As String
      Get
        Return ActFieldDataType.ToString
      End Get
    End Property
    ''' <summary>
    ''' Reports defaultFieldDataType, which can differ from ActFieldDataType, the type Text uses to
    ''' pick an editor.
    ''' </summary>
    Public ReadOnly Property ACTFieldType() As FieldDataType
      Get
        Return defaultFieldDataType
      End Get
    End Property
    <Browsable(False)>
    Private Property ActFieldDataType() As FieldDataType
      Get
        Return _actFieldDataType
      End Get
      Set(ByVal value As FieldDataType)
        _actFieldDataType = value
      End Set
    End Property
    ''' <summary>
    ''' An unbound control returns LayoutFieldText. A bound control with no descriptor returns an
    ''' empty string. The EDITDATE and CREATEDATE columns are shown as "Edited" and "Created", and
    ''' any other column uses the descriptor's DisplayName.
    ''' </summary>
    <System.ComponentModel.Browsable(True)>
    <System.ComponentModel.Category("Act Data")>
    <System.ComponentModel.Description("Set the field to display in this control")>
    <TypeConverter(GetType(ACTTableDateFieldList))>
    Public ReadOnly Property ACTField() As String
      Get
        If isBound Then
          If DBFieldDescriptor IsNot Nothing Then
            If (TypeOf (DBFieldDescriptor) Is MutableEntityFieldDescriptor) Then
              Select Case DirectCast(DBFieldDescriptor, MutableEntityFieldDescriptor).ColumnName
                Case "EDITDATE"
                  Return "Edited"
                Case "CREATEDATE"
                  Return "Created"
                Case Else
                  Return DBFieldDescriptor.DisplayName
              End Select
            Else
              Return DBFieldDescriptor.DisplayName
            End If
          Else
            Return ""
          End If
        Else
          Return LayoutFieldText
        End If
      End Get
    End Property
    ''' <summary>
    ''' Binds by name without the wizard: it sets FieldName and ColumnName to the same value, hides
    ''' the label and turns off the designer wizard. The getter returns FieldName.
    ''' </summary>
    Public Property SetACTField() As String
      Get
        Return FieldName
      End Get
      Set(ByVal Value As String)
        RunDesignerWizard = False
        FieldName = Value
        ColumnName = Value
        ShowLabel = False
      End Set
    End Property
    <Browsable(False)>
    Public Property ColumnName() As String
      Get
        Return _columnName
      End Get
      Set(ByVal value As String)
        _columnName = value
      End Set
    End Property
    <Browsable(False)>
    Public Property FieldName() As String
      Get
        Return _fieldName
      End Get
      Set(ByVal value As String)
        _fieldName = value
      End Set
    End Property
    <Browsable(False)>
    Public Property FieldNameDescription() As String
      Get
        Return _fieldNameDescription
      End Get
      Set(ByVal value As String)
        _fieldNameDescription = value
      End Set
    End Property
    ''' <summary>
    ''' Returns the parent entity name when the parent type is TBL_CUSTOMPARENT. The setter always
    ''' writes _entityName, so in that case an assignment does not change what is read back.
    ''' </summary>
    Public Property EntityName() As String
      Get
        If TableTypeParent = ACTData.ACTTableName.TBL_CUSTOMPARENT Then
          Return _entityNameParent
        Else
          Return _entityName
        End If
      End Get
      Set(ByVal value As String)
        _entityName = value
      End Set
    End Property
    ''' <summary>
    ''' Invalidate makes the control repaint with the new layout text. LayoutLabelText below does
    ''' the same.
    ''' </summary>
    Public Property LayoutFieldText() As String
      Get
        Return _layoutFieldText
      End Get
      Set(ByVal Value As String)
        _layoutFieldText = Value
        Me.Invalidate()
      End Set
    End Property
    Public Property LayoutLabelText() As String
      Get
        Return _layoutLabelText
      End Get
      Set(ByVal Value As String)
        _layoutLabelText = Value
        Me.Invalidate()
      End Set
    End Property

    <System.ComponentModel.Category("Act Data")>
    Public Property TableType() As ACTData.ACTTableName
      Get
        Return _tableType
      End Get
      Set(ByVal value As ACTData.ACTTableName)
        _tableType = value
      End Set
    End Property
    <System.ComponentModel.Category("Act Data")>
    Public Property TableTypeParent() As ACTData.ACTTableName
      Get
        Return _tableTypeParent
      End Get
      Set(ByVal value As ACTData.ACTTableName)
        _tableTypeParent = value
      End Set
    End Property
    Public Property EntityNameParent() As String
      Get
        Return _entityNameParent
      End Get
      Set(ByVal value As String)
        _entityNameParent = value
      End Set
    End Property
    ''' <summary>
    ''' A recognised TableTypeParent overrides TableType: the four detail tables, the four list
    ''' types and TBL_CUSTOMPARENT. Any other parent falls back to TableType, including NONE and
    ''' TBL_ACTIVITY. For example, TableType TBL_CUSTOM with parent TBL_COMPANY gives TBL_COMPANY,
    ''' and with parent NONE it gives TBL_CUSTOM.
    ''' </summary>
    <System.ComponentModel.Category("Act Data")>
    Public ReadOnly Property TableTypeActive() As ACTData.ACTTableName
      Get
        Dim CurrentType As ACTData.ACTTableName = TableType
        Select Case TableTypeParent
          Case ACTData.ACTTableName.TBL_CONTACT
            CurrentType = ACTData.ACTTableName.TBL_CONTACT
          Case ACTData.ACTTableName.TBL_COMPANY
            CurrentType = ACTData.ACTTableName.TBL_COMPANY
          Case ACTData.ACTTableName.TBL_GROUP
            CurrentType = ACTData.ACTTableName.TBL_GROUP
          Case ACTData.ACTTableName.TBL_OPPORTUNITY
            CurrentType = ACTData.ACTTableName.TBL_OPPORTUNITY
          Case ACTData.ACTTableName.LST_CONTACT
            CurrentType = ACTData.ACTTableName.LST_CONTACT
          Case ACTData.ACTTableName.LST_COMPANY
            CurrentType = ACTData.ACTTableName.LST_COMPANY
          Case ACTData.ACTTableName.LST_GROUP
            CurrentType = ACTData.ACTTableName.LST_GROUP
          Case ACTData.ACTTableName.LST_OPPORTUNITY
            CurrentType = ACTData.ACTTableName.LST_OPPORTUNITY
          Case ACTData.ACTTableName.TBL_CUSTOMPARENT
            CurrentType = ACTData.ACTTableName.TBL_CUSTOMPARENT
          Case ACTData.ACTTableName.TBL_ACTIVITY
        End Select
        Return CurrentType
      End Get
    End Property


    ''' <summary>
    ''' Only the four detail-table parents map to a name. List types, custom parents and NONE all
    ''' give an empty string.
    ''' </summary>
    Public ReadOnly Property ACTTable() As String
      Get
        Select Case TableTypeParent
          Case ACTData.ACTTableName.TBL_CONTACT
            Return "Contact"
          Case ACTData.ACTTableName.TBL_COMPANY
            Return "Company"
          Case ACTData.ACTTableName.TBL_GROUP
            Return "Group"
          Case ACTData.ACTTableName.TBL_OPPORTUNITY
            Return "Opportunity"
        End Select
        Return ""
      End Get

    End Property
    ''' <summary>
    ''' Reads from the editor that ActFieldDataType selects. For Text fields the order is
    ''' multi-select, then pick list, then multi-line, then the company-name hyperlink on contact
    ''' tables, then the plain text box. Multi-select commas become semicolons, so "A,B" is returned
    ''' as "A;B". Boolean fields give "TRUE" or "FALSE". HTMLData, Null and any unlisted type give
    ''' Nothing.
    ''' </summary>
    <Browsable(False)>
    Public Overrides Property Text() As String
      Get
        Select Case ActFieldDataType
          Case FieldDataType.DateTime
            Return DateEdit1.Text.ToString
          Case FieldDataType.TextBox
            Return TextEdit1.Text.ToString
          Case FieldDataType.[Text]
            If isMultiSelect Then
              Return CheckedComboBoxEdit1.EditValue.Replace(",", ";")
            ElseIf hasPickList Then
              Return LookUpEdit1.EditValue.ToString
            ElseIf MultiLine Then
              Return TextBox1.Text.ToString
            Else
              If Not DBFieldDescriptor Is Nothing Then
                If TableTypeActive = ACTData.ACTTableName.TBL_CONTACT And DBFieldDescriptor.Name = "TBL_CONTACT.COMPANYNAME" Then
                  Return HyperLinkEdit1.Text.ToString
                Else
                  Return TextEdit1.Text.ToString
                End If
              Else
                Return ""
              End If
            End If
          Case FieldDataType.StartDateTime
            Return DateEdit1.Text.ToString
          Case FieldDataType.EndDateTime
            Return DateEdit1.Text.ToString
          ' These types use the editor's EditValue instead of its formatted Text.
          Case FieldDataType.Integer, FieldDataType.Double, FieldDataType.GeneratedTextBox
            Return CType(TextEdit1.EditValue, String)
          Case FieldDataType.Url
            Return HyperLinkEdit1.Text.ToString
          Case FieldDataType.Email
            Return TextEdit1.Text.ToString
          Case FieldDataType.Currency
            Return TextEdit1.Text.ToString
          Case FieldDataType.BinaryReference
            Return TextEdit1.Text.ToString
          Case FieldDataType.Phone
            If UsePhoneHyperLink Then
              Return HyperLinkEdit1.Text.ToString
            Else
              Return TextEdit1.Text.ToString
            End If
          Case FieldDataType.HTMLData
          Case FieldDataType.Date
            Return DateEdit1.Text.ToString
          Case FieldDataType.Null
          Case FieldDataType.State
            Return TextEdit1.Text.ToString
          Case FieldDataType.Display
            Return HyperLinkEdit1.Text.ToString()
          Case FieldDataType.Boolean
            Return IIf(CBool(Me.isChecked), "TRUE", "FALSE")

          Case Else
            Exit Select
        End Select
        Return Nothing
      End Get
      Set(ByVal value As String)
        TextEdit1.Text = String.Empty
      End Set
    End Property

#End Region
#End Region

  End Class

End Namespace
