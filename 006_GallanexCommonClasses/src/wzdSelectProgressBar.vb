' Shows a modal picker in which the user chooses a field from a contact, company, group,
' opportunity, product, activity or custom sub-entity table, and sets how a text-box-style control
' should show it. Each constructor stores the table, the wanted field data type and the caller's
' current settings, then shows or hides options by data type and text box type, and calls
' PopulateFields last, because PopulateFields filters the field list using that stored state. On
' load, the caller's field is selected again. Each selection change decides whether a description
' field may be picked. Changes to the label and style combos are saved to preferences, and
' PopulateFields reads them back. After OK, the caller reads its results through the Get*
' properties.
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.Framework.ComponentModel
Imports Act.Framework.PickLists
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.Framework.Activities
Imports Act.Framework.Notes
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes.CustomControls
Imports Act.Framework.Extensions
Imports Gallanex.Common.Utilities.Objects

''' <summary>
''' Most Get* members read the live state of a control when they are called, not a cached copy, so
''' they return whatever the user left in the form when it closed.
''' </summary>
Public Class wzdSelectProgressBar
    Inherits CustomControls.FormGallanex

    ''' <summary>
    ''' Source of field descriptors, pick lists and logon details; the lazy Preferences getter reads
    ''' it, so it must be set before that getter runs.
    ''' </summary>
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Entity name passed to CustomSubEntity.GetEntityManager; it is also compared with
    ''' "TOOLKITEXTENDED_ACTV" to keep the label and style combos disabled.
    ''' </summary>
    Private CustomTableName As String = String.Empty
    ''' <summary>
    ''' The caller's current field; the Load handler selects the list item whose Name equals it, and
    ''' the DECIMAL tab-page setup resolves its descriptor to find a pick list.
    ''' </summary>
    Private FieldName As String = String.Empty
    ''' <summary>
    ''' Set only for custom tables (custom and custom-parent in the full constructor) and, inside
    ''' PopulateFields, for activity tables; uiBtnNew_Click chooses its add path by whether this is
    ''' Nothing.
    ''' </summary>
    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Wanted field data type; PopulateFields filters the list with it, and uiBtnNew_Click creates
    ''' new fields of this type.
    ''' </summary>
    Private gFieldDataType As Database.FieldDataType
    ''' <summary>
    ''' When True, PopulateFields lists every field of the table whatever its type, and the full
    ''' constructor shows the separator and percent options.
    ''' </summary>
    Private isReadOnly As Boolean = False
    Private isShowLabel As Boolean = False
    Private TableName As ACTData.ACTTableName
    Private _preferences As Preferences_Impact
    ''' <summary>
    ''' Recomputed on each list selection change; it drives UpdateDescriptionUI and whether the Load
    ''' handler restores the caller's description field.
    ''' </summary>
    Private ShowDescriptionFields As Boolean = False
    Private FieldNameDescription As String = String.Empty
    ''' <summary>
    ''' This and the three fields below are set only by the full constructor; otherwise they keep
    ''' their default value of zero.
    ''' </summary>
    Private TextBoxType As TextBoxType
    Private TimerIncrements As TimerIncrements
    Private TimerRoundUp As Integer
    Private RandonTextLength As Integer
    ''' <summary>
    ''' Not bound to any control: it only holds what the caller sets through GetOpenRecordHistory,
    ''' True by default.
    ''' </summary>
    Private OpenRecordHistory As Boolean = True
    ''' <summary>
    ''' Set only by the full constructor; the DECIMAL tab-page setup and the tab property button
    ''' both walk its top-level Controls.
    ''' </summary>
    Private parentForm As System.Windows.Forms.Form

    ''' <summary>
    ''' Pick list found for the caller's field during the DECIMAL setup; the tab property button
    ''' hands it to the chosen tab control.
    ''' </summary>
    Private tabPickList As PickList

    ''' <summary>
    ''' Built lazily, so constructors that pass Nothing or never assign it still get a preferences
    ''' object on first read, for example inside PopulateFields.
    ''' </summary>
    Private Property Preferences As Preferences_Impact
        Get
            ' Before logon, the workgroup path stays empty and the database name stays "_Startup";
            ' after logon both come from the host framework.
            If _preferences Is Nothing Then
                Dim path As String = String.Empty
                Dim database As String = "_Startup"
                If HostFramework.IsLoggedOn Then
                    path = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    database = HostFramework.CurrentDatabase
                End If
                ' The preferences folder is the common preference path, then the support folder
                ' name, then the toolkit subfolder, joined with backslashes.
                _preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.UI.Toolkit\", path, database)
                _preferences.CurrentDatabaseName = database
            End If
            Return _preferences
        End Get
        Set(value As Preferences_Impact)
            _preferences = value
        End Set
    End Property


    ''' <summary>
    ''' Visual Basic converts the string literals to Boolean, so the result is False while Hide tabs
    ''' is checked and True otherwise; the constructor takes the same setting back as text, where
    ''' only "TRUE" means show tabs.
    ''' </summary>
    Public ReadOnly Property GetTabControlShowTabs As Boolean
        Get
            If chkHideTabs.Checked Then
                Return "FALSE"
            Else
                Return "TRUE"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Holds "(none)" or a tab control name cut from ToString in the constructor; the tab property
    ''' button compares controls against this value.
    ''' </summary>
    Public ReadOnly Property GetTabControlName As String
        Get
            Return CStr(cboTabPages.SelectedItem)
        End Get
    End Property

    ''' <summary>
    ''' CInt turns the selected TimerIncrements item into its numeric value; PopulateFields fills
    ''' the combo with Seconds, Minutes and Hours.
    ''' </summary>
    Public ReadOnly Property GetTimerIncrements As Integer
        Get
            Return CInt(cboTypeTimerIncrements.SelectedItem)
        End Get
    End Property

    Public Property GetShowIndicator As Boolean
        Get
            Return chkShowIndicator.Checked
        End Get
        Set(Value As Boolean)
            chkShowIndicator.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter also makes the checkbox visible and enabled, so the option appears only once a
    ''' caller assigns this property.
    ''' </summary>
    Public Property GetEmbeddedBitmap As Boolean
        Get
            Return chkEmbeddedBitmap.Checked
        End Get
        Set(Value As Boolean)
            chkEmbeddedBitmap.Checked = Value
            chkEmbeddedBitmap.Visible = True
            chkEmbeddedBitmap.Enabled = True
        End Set
    End Property

    ''' <summary>The round-up and random-text length the caller passed in, handed back unchanged.</summary>
    Public ReadOnly Property GetTimerRoundUp As Integer
        Get
            Return TimerRoundUp
        End Get
    End Property

    Public ReadOnly Property GetRandonTextLength As Integer
        Get
            Return RandonTextLength
        End Get
    End Property

    ''' <summary>
    ''' Passed through unchanged; nothing in the dialog reads or edits it.
    ''' </summary>
    Public Property GetOpenRecordHistory As Boolean
        Get
            Return OpenRecordHistory
        End Get
        Set(Value As Boolean)
            OpenRecordHistory = Value
        End Set
    End Property

    Public ReadOnly Property GetTimerStartOnOpen As Boolean
        Get
            Return chkTimerStartOnOpen.Checked
        End Get
    End Property


    Public Property GetUsePhoneHyperLink As Boolean
        Get
            Return chkUsePhoneHyperLink.Checked
        End Get
        Set(Value As Boolean)
            chkUsePhoneHyperLink.Checked = Value
        End Set
    End Property

    Public ReadOnly Property GetUsePhoneMask As Boolean
        Get
            Return chkUsePhoneMask.Checked
        End Get
    End Property

    Public ReadOnly Property GetPhoneMask As String
        Get
            Return txtPhoneMask.Text
        End Get
    End Property

    Public ReadOnly Property GetFillTheFrame As Boolean
        Get
            Return chkFillFrame.Checked
        End Get
    End Property

    Public ReadOnly Property GetShowAsPercentage As Boolean
        Get
            Return chkShowAsPercent.Checked
        End Get
    End Property

    Public ReadOnly Property GetHideSeparators As Boolean
        Get
            Return chkHideSeparators.Checked
        End Get
    End Property

    Public ReadOnly Property GetIncrementOnNew As Boolean
        Get
            Return chkIncrementOnNew.Checked
        End Get
    End Property

    Public ReadOnly Property GetRandonText As Boolean
        Get
            Return chkRandom.Checked
        End Get
    End Property


    ''' <summary>
    ''' The setter enables the checkbox again, which undoes the Timer setup in the full constructor
    ''' if it is assigned after construction.
    ''' </summary>
    Public Property AcceptsTab As Boolean
        Get
            Return chkAcceptsTab.Checked
        End Get
        Set(value As Boolean)
            chkAcceptsTab.Enabled = True
            chkAcceptsTab.Checked = value
        End Set
    End Property

    Public ReadOnly Property GetFieldName As String
        Get
            ' Returns an empty string while nothing is selected, so lstFields_SelectedIndexChanged
            ' can call it on a cleared list.
            If Me.lstFields.SelectedItem Is Nothing Then Return ""
            Return Me.lstFields.SelectedItem.ToString
        End Get
    End Property

    Public ReadOnly Property GetFieldNameDescription As String
        Get
            ' Returns an empty string while the description box is unchecked; when checked, a
            ' description item must be selected.
            If chkDescription.Checked Then Return cboFieldsDescription.SelectedItem.ToString
            Return ""
        End Get
    End Property

    Public ReadOnly Property GetColumnName As String
        Get
            ' Reads the Value member of the selected ObjectNamed through late binding; unlike
            ' GetFieldName, this needs an item to be selected.
            Return lstFields.SelectedItem.Value.ToString
        End Get
    End Property

    Public ReadOnly Property GetActField As String
        Get
            Return lstFields.SelectedItem.ToString
        End Get
    End Property
    ''' <summary>
    ''' The index order must match the order in which PopulateFields adds items to cboType; -1 or
    ''' any unknown index maps to Standard.
    ''' </summary>
    Public ReadOnly Property GetTextBoxType As TextBoxType
        Get
            Select Case cboType.SelectedIndex
                Case 0
                    Return Classes.CustomControls.TextBoxType.Standard
                Case 1
                    Return Classes.CustomControls.TextBoxType.FilePicker
                Case 2
                    Return Classes.CustomControls.TextBoxType.FolderPicker
                Case 3
                    Return Classes.CustomControls.TextBoxType.Incremental
                Case 4
                    Return Classes.CustomControls.TextBoxType.Timer
                Case Else
                    Return Classes.CustomControls.TextBoxType.Standard
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Index 4 and any index out of range, including -1 when nothing is selected, give Rounded,
    ''' which matches the default index 4 that PopulateFields sets.
    ''' </summary>
    Public ReadOnly Property GetImpactBorderStyle As ImpactBorderStyle
        Get
            Select Case cboStyles.SelectedIndex
                Case 0
                    Return Classes.CustomControls.ImpactBorderStyle.Classic
                Case 1
                    Return Classes.CustomControls.ImpactBorderStyle.Underline
                Case 2
                    Return Classes.CustomControls.ImpactBorderStyle.Colorfull
                Case 3
                    Return Classes.CustomControls.ImpactBorderStyle.Indicator
                Case 4
                    Return Classes.CustomControls.ImpactBorderStyle.Rounded
                Case 5
                    Return Classes.CustomControls.ImpactBorderStyle.NoBorder
                Case Else
                    Return Classes.CustomControls.ImpactBorderStyle.Rounded
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only index 1 means show the label; for example, index 2 restored from preferences gives
    ''' False, the same as index 0.
    ''' </summary>
    Public ReadOnly Property ShowLabel As Boolean
        Get
            Select Case cboLabel.SelectedIndex
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    Return False
                Case Else
                    Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property SupportExtenededFormatting As Boolean
        Get
            Return chkExtended.Checked
        End Get
    End Property


    ''' <summary>
    ''' Variant that passes allFields on; PopulateFields uses it only on the custom-table path when
    ''' the dialog is neither read-only nor Incremental or Timer.
    ''' </summary>
    Public Sub New(ByVal hostFramework As ActFramework, preferences As Preferences_Impact, ByVal tableName As ACTData.ACTTableName, fieldDataType As Database.FieldDataType, ByVal entityName As String, ByVal fieldName As String, allFields As Boolean)
        InitializeComponent()
        Me.HostFramework = hostFramework
        Me.Preferences = preferences
        Me.TableName = tableName
        Me.CustomTableName = entityName
        Me.FieldName = fieldName
        Me.gFieldDataType = fieldDataType
        ' Label and style stay disabled in this variant; only the full and HTML constructors
        ' enable them.
        Me.cboLabel.Enabled = False
        Me.cboStyles.Enabled = False

        ' The entity manager must exist before PopulateFields runs, because the custom branch
        ' there lists nothing while it is Nothing.
        If Me.TableName = ACTData.ACTTableName.TBL_CUSTOM Then
            EntityManager = CustomSubEntity.GetEntityManager(HostFramework, CustomTableName)
        End If

        ' Type-ahead search on the list, set in every constructor before the list is filled.
        Me.lstFields.IncrementalSearch = True
        PopulateFields(allFields)
    End Sub

    Public Sub New(ByVal hostFramework As ActFramework, preferences As Preferences_Impact, ByVal tableName As ACTData.ACTTableName, fieldDataType As Database.FieldDataType, ByVal entityName As String, ByVal fieldName As String)
        InitializeComponent()
        Me.HostFramework = hostFramework
        Me.Preferences = preferences
        Me.TableName = tableName
        Me.CustomTableName = entityName
        Me.FieldName = fieldName
        Me.gFieldDataType = fieldDataType
        Me.cboLabel.Enabled = False
        Me.cboStyles.Enabled = False

        If Me.TableName = ACTData.ACTTableName.TBL_CUSTOM Then
            EntityManager = CustomSubEntity.GetEntityManager(HostFramework, CustomTableName)
        End If

        Me.lstFields.IncrementalSearch = True
        ' Same setup as the overload above, but without the all-fields listing for custom tables.
        PopulateFields(False)
    End Sub


    Public Sub New(ByVal hostFramework As ActFramework, preferences As Preferences_Impact, ByVal tableName As ACTData.ACTTableName, ByVal fieldDataType As Database.FieldDataType, ByVal entityName As String, ByVal fieldName As String, ByVal fieldNameDescription As String,
                   lShowlabel As Boolean, lIsReadOnly As Boolean, TextBoxType As TextBoxType, lGenerateOnNew As Boolean, lRandonText As Boolean, lRandonTextLength As Integer,
                   lHideSeparators As Boolean, lShowAsPercent As Boolean, lUsePhoneMask As Boolean, phoneMask As String, TimerIncrements As TimerIncrements, TimerRoundUp As Integer, TimerStartOnOpen As Boolean)
        ' Passes no parent form, an empty tab control name and CStr(False) as the show-tabs text;
        ' with no parent form, the DECIMAL tab-page setup is skipped, so those last values are
        ' never read.
        MyClass.New(hostFramework, preferences, Nothing, tableName, fieldDataType, entityName, fieldName, fieldNameDescription, lShowlabel, lIsReadOnly, TextBoxType, lGenerateOnNew, lRandonText, lRandonTextLength,
                    lHideSeparators, lShowAsPercent, lUsePhoneMask, phoneMask, TimerIncrements, TimerRoundUp, TimerStartOnOpen, "", CStr(False))
    End Sub

    ''' <summary>
    ''' Fields are assigned first, then options are shown or hidden by data type and text box type,
    ''' then PopulateFields runs, and finally the label index is set; PopulateFields depends on
    ''' isReadOnly, TextBoxType and TimerIncrements being set already.
    ''' </summary>
    Public Sub New(ByVal hostFramework As ActFramework, preferences As Preferences_Impact, ByVal parentform As System.Windows.Forms.Form, ByVal tableName As ACTData.ACTTableName, ByVal fieldDataType As Database.FieldDataType, ByVal entityName As String, ByVal fieldName As String, ByVal fieldNameDescription As String,
                   lShowlabel As Boolean, lIsReadOnly As Boolean, TextBoxType As TextBoxType, lGenerateOnNew As Boolean, lRandonText As Boolean, lRandonTextLength As Integer,
                   lHideSeparators As Boolean, lShowAsPercent As Boolean, lUsePhoneMask As Boolean, phoneMask As String, TimerIncrements As TimerIncrements, TimerRoundUp As Integer, TimerStartOnOpen As Boolean, TabControlName As String, TabControlShowTabs As String)

        InitializeComponent()
        Me.HostFramework = hostFramework
        Me.Preferences = preferences
        Me.parentForm = parentform
        Me.TableName = tableName
        Me.CustomTableName = entityName
        Me.FieldName = fieldName
        Me.FieldNameDescription = fieldNameDescription
        Me.gFieldDataType = fieldDataType
        Me.isReadOnly = lIsReadOnly
        Me.isShowLabel = lShowlabel
        Me.TextBoxType = TextBoxType
        Me.TimerIncrements = TimerIncrements
        Me.TimerRoundUp = TimerRoundUp
        Me.RandonTextLength = lRandonTextLength
        ' These checkboxes are set before any visibility changes, so a hidden option still keeps
        ' the caller's value for the matching Get* property.
        chkTimerStartOnOpen.Checked = TimerStartOnOpen
        chkHideSeparators.Checked = lHideSeparators
        chkShowAsPercent.Checked = lShowAsPercent
        chkIncrementOnNew.Checked = lGenerateOnNew
        chkRandom.Checked = lRandonText
        chkUsePhoneMask.Checked = lUsePhoneMask
        txtPhoneMask.Text = phoneMask

        ' Custom-parent tables share the custom branch of PopulateFields and the descriptor lookup
        ' below, so they also need the entity manager.
        If Me.TableName = ACTData.ACTTableName.TBL_CUSTOM Or Me.TableName = ACTData.ACTTableName.TBL_CUSTOMPARENT Then
            EntityManager = CustomSubEntity.GetEntityManager(HostFramework, CustomTableName)
        End If
        ' Custom tables hide the indicator option and its picture.
        If Me.TableName = ACTData.ACTTableName.TBL_CUSTOM Then
            chkShowIndicator.Visible = False
            picCloudRight.Visible = False
        End If

        ' Only this entity name keeps label and style disabled; the data type branches below can
        ' still disable style again, for HTML fields or for types with no branch.
        If CustomTableName = "TOOLKITEXTENDED_ACTV" Then
            Me.cboLabel.Enabled = False
            Me.cboStyles.Enabled = False
        Else
            Me.cboLabel.Enabled = True
            Me.cboStyles.Enabled = True
        End If

        ' HTML fields reuse the label combo as a toolbar choice, enable extended formatting and
        ' turn off the style choice.
        If fieldDataType = Database.FieldDataType.ACTAPP_HTML Then
            lblLabel.Text = "Toolbar"
            Me.chkExtended.Enabled = True
            Me.lblType.Enabled = False
            Me.cboStyles.Enabled = False
        ElseIf fieldDataType = Database.FieldDataType.CURRENCY Then
            Me.chkShowAsPercent.Visible = True
        ElseIf fieldDataType = Database.FieldDataType.PHONE Then
            chkUsePhoneMask.Visible = True
            chkUsePhoneMask.Enabled = True
            chkUsePhoneHyperLink.Visible = True
            chkUsePhoneHyperLink.Enabled = True
            txtPhoneMask.Visible = True
            txtPhoneMask.Enabled = True
            chkExtended.Visible = False
            chkAcceptsTab.Visible = False
            chkFillFrame.Visible = False
            chkShowAsPercent.Visible = False
            chkHideSeparators.Visible = False
            chkIncrementOnNew.Visible = False
            chkRandom.Visible = False
        ElseIf fieldDataType = Database.FieldDataType.DECIMAL Then
            ' The tab page options start hidden; they appear only when the parent form holds a tab
            ' control and the caller's field has a pick list.
            txtChangeTabPage.Visible = False
            cboTabPages.Visible = False
            chkHideTabs.Visible = False
            btnTabProperty.Visible = False
            If Not parentForm Is Nothing Then
                cboTabPages.Items.Clear()
                cboTabPages.Items.Add("(none)")
                ' Counts the Classic and Rounded tab controls separately, because only the base
                ' tab control type is added to the combo.
                Dim gCount As Integer = 0
                ' Walks only the top-level controls of the parent form, so a tab control placed
                ' inside another container is not found.
                For Each c As Control In parentForm.Controls
                    If TypeOf c Is TabControlGallanexClassic Or TypeOf c Is TabControlGallanexRounded Then
                        gCount = gCount + 1
                    End If
                    If TypeOf c Is TabControlGallanex Then
                        ' Keeps the text of ToString up to two characters before "["; for example,
                        ' "abc [x]" gives "abc". Without "[", IndexOf returns -1 and Substring
                        ' throws. The tab property button uses the same rule, so names match.
                        cboTabPages.Items.Add(c.ToString.Substring(0, c.ToString.IndexOf("[") - 1))
                    End If
                Next
                ' "(none)" always occupies the first slot, so Count > 1 means at least one
                ' TabControlGallanex was found. gCount counts only the Classic and Rounded tab
                ' controls.
                If cboTabPages.Items.Count > 1 Or gCount > 0 Then '' Tab control exist so lets enable everything
                    ' The lookup depends on the table type; contact, company, group and
                    ' opportunity use the same lookups for their list and table forms, and
                    ' products are looked up by column name.
                    Dim pickListDescriptor As DBFieldDescriptor = Nothing
                    Select Case tableName
                        Case ACTData.ACTTableName.LST_CONTACT
                            pickListDescriptor = Contacts.GetContactFieldDescriptorByANY(FieldName, Me.HostFramework)
                        Case ACTData.ACTTableName.LST_COMPANY
                            pickListDescriptor = Companies.GetCompanyFieldDescriptorByANY(FieldName, Me.HostFramework)
                        Case ACTData.ACTTableName.LST_GROUP
                            pickListDescriptor = Groups.GetGroupFieldDescriptorByANY(FieldName, Me.HostFramework)
                        Case ACTData.ACTTableName.LST_OPPORTUNITY
                            pickListDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, FieldName)
                        Case ACTData.ACTTableName.TBL_CONTACT
                            pickListDescriptor = Contacts.GetContactFieldDescriptorByANY(FieldName, Me.HostFramework)
                        Case ACTData.ACTTableName.TBL_COMPANY
                            pickListDescriptor = Companies.GetCompanyFieldDescriptorByANY(FieldName, Me.HostFramework)
                        Case ACTData.ACTTableName.TBL_GROUP
                            pickListDescriptor = Groups.GetGroupFieldDescriptorByANY(FieldName, Me.HostFramework)
                        Case ACTData.ACTTableName.TBL_OPPORTUNITY
                            pickListDescriptor = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, FieldName)
                        Case ACTData.ACTTableName.TBL_PRODUCTS
                            pickListDescriptor = Opportunities.GetProductFieldDescriptorByColumnName(Me.HostFramework, FieldName)
                        Case ACTData.ACTTableName.TBL_CUSTOM
                            pickListDescriptor = CustomSubEntity.GetDBFieldDescriptorByANYString(FieldName, EntityManager)
                            ' If a non-empty custom field name is not found by the general lookup,
                            ' the display-name lookup is tried.
                            If pickListDescriptor Is Nothing And FieldName <> "" Then
                                pickListDescriptor = CustomSubEntity.GetFieldDescriptorByDisplayName(FieldName, EntityManager)
                            End If
                        Case ACTData.ACTTableName.TBL_CUSTOMPARENT
                            pickListDescriptor = CustomSubEntity.GetDBFieldDescriptorByANYString(FieldName, EntityManager)
                        Case ACTData.ACTTableName.TBL_ACTIVITY
                            ' Activity fields whose upper-cased name starts with "ACTIVITY " use
                            ' the activity descriptor; all other names go through the custom
                            ' sub-entity lookup.
                            If FieldName.ToUpper.StartsWith("ACTIVITY ") Then
                                pickListDescriptor = Activities.GetActivityMutableFieldDescriptor(FieldName, Me.HostFramework)
                            Else
                                pickListDescriptor = CustomSubEntity.GetDBFieldDescriptorByANYString(FieldName, EntityManager)
                            End If
                    End Select
                    If Not pickListDescriptor Is Nothing Then
                        ' The tab page feature needs this pick list; without one, every tab page
                        ' option stays hidden.
                        tabPickList = hostFramework.PickLists.GetPickLists().Item(pickListDescriptor)
                        If Not tabPickList Is Nothing Then
                            ' The selector is shown only when a TabControlGallanex exists. With
                            ' only Classic or Rounded controls, the label and the
                            ' unsupported-control warning are shown instead.
                            If cboTabPages.Items.Count > 1 Then
                                txtChangeTabPage.Visible = True
                                cboTabPages.Visible = True
                                chkHideTabs.Visible = True
                                btnTabProperty.Visible = True
                                ' Restores the tab control the caller saved; "(none)" is the first
                                ' item.
                                cboTabPages.SelectedItem = TabControlName
                                ' The comparison is exact and case-sensitive: only "TRUE" unchecks
                                ' Hide tabs, and any other text, such as "False" or "true", checks
                                ' it.
                                If TabControlShowTabs = "TRUE" Then chkHideTabs.Checked = False
                                If TabControlShowTabs <> "TRUE" Then chkHideTabs.Checked = True
                            Else
                                txtChangeTabPage.Visible = True
                                If gCount > 0 Then
                                    txtChangeTabPageWarning.Visible = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf fieldDataType = Database.FieldDataType.AUTO_NUMBER Then
        ElseIf fieldDataType = Database.FieldDataType.CHARACTER Then
        ElseIf fieldDataType = Database.FieldDataType.EMAIL_ADDRESS Then
        ElseIf fieldDataType = Database.FieldDataType.REAL Then
        ElseIf fieldDataType = Database.FieldDataType.URL_ADDRESS Then
        Else
            ' Reached only for data types outside every branch above; AUTO_NUMBER, CHARACTER,
            ' EMAIL_ADDRESS, REAL and URL_ADDRESS have empty branches, so they keep style as set
            ' by the entity-name check.
            Me.lblStyle.Enabled = False
            Me.cboStyles.Enabled = False
        End If

        ' Incremental boxes enable generate-on-new, random text and hide separators; these
        ' checkboxes are left unchanged for the other types.
        If Me.TextBoxType = CustomControls.TextBoxType.Incremental Then
            Me.chkIncrementOnNew.Enabled = True
            Me.chkRandom.Enabled = True
            Me.chkHideSeparators.Enabled = True
        ElseIf Me.TextBoxType = CustomControls.TextBoxType.Timer Then
            ' Timer boxes turn off the text, mask and increment options and show the timer
            ' increment, round-up and start-on-open controls instead.
            Me.chkUsePhoneMask.Enabled = False
            Me.txtPhoneMask.Enabled = False
            Me.chkAcceptsTab.Enabled = False
            Me.chkFillFrame.Enabled = False
            Me.chkShowAsPercent.Enabled = False
            Me.chkIncrementOnNew.Enabled = False
            Me.chkRandom.Enabled = False
            Me.chkRandom.Visible = False
            Me.chkIncrementOnNew.Visible = False

            Me.cboTypeTimerIncrements.Visible = True
            Me.lblTimerIncrementalType.Visible = True
            Me.lblTimerRound.Visible = True
            Me.chkTimerStartOnOpen.Visible = True

            Me.cboTypeTimerIncrements.Enabled = True
            Me.lblTimerIncrementalType.Enabled = True
            Me.lblTimerRound.Enabled = True
            Me.chkTimerStartOnOpen.Enabled = True

        ElseIf TextBoxType = CustomControls.TextBoxType.FolderPicker Then
            ' Folder pickers offer the fill-frame option.
            chkFillFrame.Visible = True
            chkFillFrame.Enabled = True
        End If

        Me.lstFields.IncrementalSearch = True
        ' Runs after all state is set so its filters see the final read-only flag and text box
        ' type; it also restores label and style from preferences, and the block below then
        ' overrides the label.
        PopulateFields(False)

        ' If the label index was restored as 2, it becomes 0 even when isShowLabel is True;
        ' otherwise True gives 1. Each change of index fires cboLabel_SelectedIndexChanged, which
        ' writes the new index back to preferences.
        If isShowLabel = True And Not cboLabel.SelectedIndex = 2 Then
            cboLabel.SelectedIndex = 1
        Else
            cboLabel.SelectedIndex = 0
        End If

        ' Currency fields may hide thousands separators whatever the text box type.
        If gFieldDataType = Database.FieldDataType.CURRENCY Then
            chkHideSeparators.Enabled = True
        End If

        ' Read-only fields always get the separator and percent options, even when the phone or
        ' timer setup above hid or disabled them.
        If isReadOnly Then
            chkHideSeparators.Visible = True
            chkShowAsPercent.Visible = True
            chkHideSeparators.Enabled = True
            chkShowAsPercent.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' HTML-oriented variant; it never assigns Preferences, so the lazy getter builds one from the
    ''' current logon state when PopulateFields first reads it.
    ''' </summary>
    Public Sub New(ByVal hostFramework As ActFramework, ByVal tableName As ACTData.ACTTableName, fieldDataType As Database.FieldDataType, ByVal entityName As String, ByVal fieldName As String, extenedToolbar As Boolean, extenedFormatting As Boolean, lIsReadOnly As Boolean)
        InitializeComponent()
        Me.HostFramework = hostFramework
        Me.TableName = tableName
        Me.CustomTableName = entityName
        Me.FieldName = fieldName
        Me.gFieldDataType = fieldDataType
        Me.isReadOnly = lIsReadOnly

        If CustomTableName = "TOOLKITEXTENDED_ACTV" Then
            Me.cboLabel.Enabled = False
            Me.cboStyles.Enabled = False
        Else
            Me.cboLabel.Enabled = True
            Me.cboStyles.Enabled = True
        End If

        ' Here, the extended formatting checkbox also takes the caller's value.
        If fieldDataType = Database.FieldDataType.ACTAPP_HTML Then
            lblLabel.Text = "Toolbar"
            Me.chkExtended.Enabled = True
            Me.chkExtended.Checked = extenedFormatting
            Me.lblType.Enabled = False
            Me.cboStyles.Enabled = False
        End If

        ' Only TBL_CUSTOM gets an entity manager in this variant.
        If Me.TableName = ACTData.ACTTableName.TBL_CUSTOM Then
            EntityManager = CustomSubEntity.GetEntityManager(HostFramework, CustomTableName)
        End If
        Me.lstFields.IncrementalSearch = True
        PopulateFields(False)
        ' isShowLabel is never assigned in this constructor, so this depends on its default value.
        If isShowLabel = True Then
            cboLabel.SelectedIndex = 1
        End If
    End Sub

    Private Sub lstCustomTables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Setting DialogResult to OK before Close lets a ShowDialog caller tell acceptance from
        ' cancel and then read the Get* properties.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds lstFields from the host table. Read-only lists every field; Incremental lists
    ''' CURRENCY, AUTO_NUMBER, LONG_INTEGER and REAL fields; Timer lists only CURRENCY; otherwise a
    ''' NORMAL target lists NORMAL fields, and other targets list every field. It then restores
    ''' label and style from preferences and fills the type combos. Any exception shows a message
    ''' box and skips the remaining steps.
    ''' </summary>
    Private Sub PopulateFields(allFields As Boolean)
        Try
            Me.lstFields.Items.Clear()
            ' The list shows and returns the Value member of each ObjectNamed, while the
            ' description combo shows Name.
            Me.lstFields.DisplayMember = "Value"
            Me.lstFields.ValueMember = "Value"

            ' Cleared here but refilled only by UpdateDescriptionUI, once a field with a pick list
            ' is selected.
            Me.cboFieldsDescription.Items.Clear()
            Me.cboFieldsDescription.DisplayMember = "Name"
            Me.cboFieldsDescription.ValueMember = "Value"

            Select Case TableName
                Case ACTData.ACTTableName.TBL_CONTACT
                    ' Read-only mode lists every contact field, whatever its type.
                    If isReadOnly Then
                        'add all fields describFors to the field list
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors
                            Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                        Next
                    ElseIf TextBoxType = CustomControls.TextBoxType.Incremental Then
                        ' Incremental boxes need numeric fields, so only the four numeric types
                        ' are offered.
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors
                            If objFD.ACTFieldType = Database.FieldDataType.CURRENCY Or
                                objFD.ACTFieldType = Database.FieldDataType.AUTO_NUMBER Or
                                objFD.ACTFieldType = Database.FieldDataType.LONG_INTEGER Or
                                objFD.ACTFieldType = Database.FieldDataType.REAL Then
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            End If
                        Next
                    ElseIf TextBoxType = CustomControls.TextBoxType.Timer Then
                        ' Timer values are stored in currency fields only.
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors
                            If objFD.ACTFieldType = Database.FieldDataType.CURRENCY Then
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            End If
                        Next
                    Else
                        ' A NORMAL target lists only NORMAL fields; for example, a PHONE target
                        ' falls to the Else branch and lists every contact field.
                        If gFieldDataType = Database.FieldDataType.NORMAL Then
                            'add all fields describFors to the field list
                            For Each objFD As DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors
                                If objFD.ACTFieldType = gFieldDataType Then
                                    Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                                End If
                            Next
                        Else
                            For Each objFD As DBFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors
                                ' Unlike the other tables, this branch passes DisplayName as both
                                ' ObjectNamed arguments, so Name and Value carry the same text.
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.DisplayName, objFD.DisplayName))
                            Next

                        End If
                    End If
                ' Same filtering as contacts; Timer is tested before Incremental here, which gives
                ' the same result because the type has a single value.
                Case ACTData.ACTTableName.TBL_COMPANY
                    If isReadOnly Then
                        'add all fields describFors to the field list
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors
                            Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                        Next
                    ElseIf TextBoxType = CustomControls.TextBoxType.Timer Then
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors
                            If objFD.ACTFieldType = Database.FieldDataType.CURRENCY Then
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            End If
                        Next
                    ElseIf TextBoxType = CustomControls.TextBoxType.Incremental Then
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors
                            If objFD.ACTFieldType = Database.FieldDataType.CURRENCY Or
                                objFD.ACTFieldType = Database.FieldDataType.AUTO_NUMBER Or
                                objFD.ACTFieldType = Database.FieldDataType.LONG_INTEGER Or
                                objFD.ACTFieldType = Database.FieldDataType.REAL Then
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            End If
                        Next
                    Else
                        If gFieldDataType = Database.FieldDataType.NORMAL Then
                            'add all fields describFors to the field list
                            For Each objFD As DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors
                                If objFD.ACTFieldType = gFieldDataType Then
                                    Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                                End If
                            Next
                        Else
                            For Each objFD As DBFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            Next

                        End If
                    End If
                ' Same filtering pattern as companies, applied to group fields.
                Case ACTData.ACTTableName.TBL_GROUP

                    If isReadOnly Then
                        'add all field descriptors to the field list
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors
                            Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                        Next
                    ElseIf TextBoxType = CustomControls.TextBoxType.Timer Then
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors
                            If objFD.ACTFieldType = Database.FieldDataType.CURRENCY Then
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            End If
                        Next
                    ElseIf TextBoxType = CustomControls.TextBoxType.Incremental Then
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors
                            If objFD.ACTFieldType = Database.FieldDataType.CURRENCY Or
                                objFD.ACTFieldType = Database.FieldDataType.AUTO_NUMBER Or
                                objFD.ACTFieldType = Database.FieldDataType.LONG_INTEGER Or
                                objFD.ACTFieldType = Database.FieldDataType.REAL Then
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            End If
                        Next
                    Else
                        If gFieldDataType = Database.FieldDataType.NORMAL Then
                            'add all fields describFors to the field list
                            For Each objFD As DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors
                                If objFD.ACTFieldType = gFieldDataType Then
                                    Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                                End If
                            Next
                        Else
                            For Each objFD As DBFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            Next

                        End If
                    End If
                ' Same filtering pattern as companies, applied to opportunity fields.
                Case ACTData.ACTTableName.TBL_OPPORTUNITY

                    If isReadOnly Then
                        'add all fields describFors to the field list
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors
                            Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                        Next
                    ElseIf TextBoxType = CustomControls.TextBoxType.Timer Then
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors
                            If objFD.ACTFieldType = Database.FieldDataType.CURRENCY Then
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            End If
                        Next
                    ElseIf TextBoxType = CustomControls.TextBoxType.Incremental Then
                        For Each objFD As DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors
                            If objFD.ACTFieldType = Database.FieldDataType.CURRENCY Or
                                objFD.ACTFieldType = Database.FieldDataType.AUTO_NUMBER Or
                                objFD.ACTFieldType = Database.FieldDataType.LONG_INTEGER Or
                                objFD.ACTFieldType = Database.FieldDataType.REAL Then
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            End If
                        Next
                    Else
                        If gFieldDataType = Database.FieldDataType.NORMAL Then
                            'add all fields describFors to the field list
                            For Each objFD As DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors
                                If objFD.ACTFieldType = gFieldDataType Then
                                    Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                                End If
                            Next
                        Else
                            For Each objFD As DBFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            Next
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_PRODUCTS
                    ' Products list every mutable product field, without filtering by read-only
                    ' state, text box type or data type.
                    For Each objFD As CustomEntityFieldDescriptor In Me.HostFramework.Products.OpportunityProductManager.GetMutableEntityFieldDescriptors
                        Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                    Next
                Case ACTData.ACTTableName.TBL_CUSTOM, ACTData.ACTTableName.TBL_CUSTOMPARENT
                    ' With no entity manager, custom tables leave the list empty.
                    If Not EntityManager Is Nothing Then
                        If isReadOnly Then
                            'add all fields describFors to the field list
                            For Each objFD As DBFieldDescriptor In EntityManager.GetFieldDescriptors
                                Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            Next
                        ElseIf TextBoxType = CustomControls.TextBoxType.Timer Then
                            For Each objFD As DBFieldDescriptor In EntityManager.GetFieldDescriptors
                                If objFD.ACTFieldType = Database.FieldDataType.CURRENCY Then
                                    Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                                End If
                            Next
                        ElseIf TextBoxType = CustomControls.TextBoxType.Incremental Then
                            For Each objFD As DBFieldDescriptor In EntityManager.GetFieldDescriptors
                                If objFD.ACTFieldType = Database.FieldDataType.CURRENCY Or
                                    objFD.ACTFieldType = Database.FieldDataType.AUTO_NUMBER Or
                                    objFD.ACTFieldType = Database.FieldDataType.LONG_INTEGER Or
                                    objFD.ACTFieldType = Database.FieldDataType.REAL Then
                                    Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                                End If
                            Next
                        Else
                            ' All-fields mode lists every custom field except the six names below,
                            ' compared after upper-casing both sides.
                            If allFields Then
                                For Each objFd As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors
                                    Select Case objFd.DisplayName.ToUpper
                                        Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                                        Case Else
                                            Me.lstFields.Items.Add(New ObjectNamed(objFd.ColumnName, objFd.DisplayName))
                                    End Select
                                Next
                            Else
                                If gFieldDataType = Database.FieldDataType.NORMAL Then
                                    'add all fields describFors to the field list
                                    For Each objFd As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors
                                        If objFd.ACTFieldType = gFieldDataType Then
                                            Me.lstFields.Items.Add(New ObjectNamed(objFd.ColumnName, objFd.DisplayName))
                                        End If
                                    Next
                                Else
                                    ' For non-NORMAL targets, the manager is asked for fields by
                                    ' the entry of ACTData.aFieldArray for the data type, and the
                                    ' same six names are skipped.
                                    For Each objFd As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                                        Select Case objFd.DisplayName.ToUpper
                                            Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                                            Case Else
                                                Me.lstFields.Items.Add(New ObjectNamed(objFd.ColumnName, objFd.DisplayName))
                                        End Select
                                    Next

                                End If
                            End If
                        End If
                    End If
                Case ACTData.ACTTableName.TBL_ACTIVITY
                    ' The activity manager is fetched again on every populate, because the
                    ' constructors assign EntityManager only for custom tables.
                    EntityManager = CustomSubEntity.GetEntityManager(HostFramework, CustomTableName)
                    If Not EntityManager Is Nothing Then

                        ' Activity lists ignore read-only and text box type; they also skip the
                        ' three record-ownership names as well as the six names above.
                        For Each objFD As CustomEntityFieldDescriptor In EntityManager.GetFieldDescriptors(ACTData.aFieldArray(gFieldDataType))
                            Select Case objFD.DisplayName.ToUpper
                                Case "ColorInList".ToUpper, "PositionInList".ToUpper, "ChildEntityID".ToUpper, "ChildEntityName".ToUpper, "ParentEntityID".ToUpper, "ParentEntityName".ToUpper
                                Case "Last Edited By".ToUpper, "Record Creator".ToUpper, "Record Manager".ToUpper

                                Case Else
                                    Me.lstFields.Items.Add(New ObjectNamed(objFD.ColumnName, objFD.DisplayName))
                            End Select
                        Next

                    End If
                ' Notes, history, attachments and associations add nothing to the list.
                Case ACTData.ACTTableName.TBL_NOTE
                Case ACTData.ACTTableName.TBL_HISTORY
                Case ACTData.ACTTableName.TBL_ATTACHMENT
                Case ACTData.ACTTableName.TBL_ASSOCIATIONS
            End Select

            'sort the list
            Me.lstFields.SortOrder = SortOrder.Ascending
            ' Selects the first field; when this changes the selection,
            ' lstFields_SelectedIndexChanged runs and recomputes the description options for that
            ' field.
            Me.lstFields.SelectedIndex = 0

            If Not Preferences Is Nothing Then
                ' The combo handlers save the index as text; an empty value means it was never
                ' saved, and text that is not numeric makes Convert.ToInt32 throw into the Catch.
                If Not Preferences.GetValue("wzdSelectCustomField.ShowFIeldLabel") = "" Then
                    Me.cboLabel.SelectedIndex = Convert.ToInt32(Preferences.GetValue("wzdSelectCustomField.ShowFIeldLabel"))
                Else
                    Me.cboLabel.SelectedIndex = 0
                End If
                If Not Preferences.GetValue("wzdSelectCustomField.ImpactBorderStyle") = "" Then
                    cboStyles.SelectedIndex = Convert.ToInt32(Preferences.GetValue("wzdSelectCustomField.ImpactBorderStyle"))
                Else
                    ' Index 4 maps to Rounded in GetImpactBorderStyle.
                    cboStyles.SelectedIndex = 4 ' rounded
                End If
            Else
                cboLabel.SelectedIndex = 0
                cboStyles.SelectedIndex = 4
            End If

            cboType.Items.Clear()
            ' This order must stay in step with the index mapping in GetTextBoxType.
            cboType.Items.Add(CustomControls.TextBoxType.Standard)
            cboType.Items.Add(CustomControls.TextBoxType.FilePicker)
            cboType.Items.Add(CustomControls.TextBoxType.FolderPicker)
            cboType.Items.Add(CustomControls.TextBoxType.Incremental)
            cboType.Items.Add(CustomControls.TextBoxType.Timer)
            ' Constructors that take no text box type leave the field at zero.
            cboType.SelectedItem = TextBoxType

            cboTypeTimerIncrements.Items.Clear()
            ' GetTimerIncrements converts the selected item back to its number with CInt.
            cboTypeTimerIncrements.Items.Add(CustomControls.TimerIncrements.Seconds)
            cboTypeTimerIncrements.Items.Add(CustomControls.TimerIncrements.Minutes)
            cboTypeTimerIncrements.Items.Add(CustomControls.TimerIncrements.Hours)
            cboTypeTimerIncrements.SelectedItem = TimerIncrements

        Catch ex As Exception
            MessageBox.Show(ex.Message, "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Offers a description field only when the selected field has a pick list, and disables the
    ''' description controls otherwise. The checkbox is resized to 302 by 227 when enabled and to
    ''' 302 by 284 when disabled.
    ''' </summary>
    Private Sub UpdateDescriptionUI()
        If ShowDescriptionFields Then
            Me.cboFieldsDescription.Items.Clear()
            ' Copies the same ObjectNamed items shown in the field list; the combo shows their
            ' Name, as set in PopulateFields.
            For Each fl As ObjectNamed In lstFields.Items
                Me.cboFieldsDescription.Items.Add(fl)
            Next
            cboFieldsDescription.Sorted = True
            Me.cboFieldsDescription.SelectedIndex = 0
            Me.chkDescription.Enabled = True
            Me.cboFieldsDescription.Enabled = True
            Me.chkDescription.Size = New Drawing.Size(302, 227)
        Else
            Me.chkDescription.Enabled = False
            Me.cboFieldsDescription.Enabled = False
            Me.chkDescription.Size = New Drawing.Size(302, 284)
        End If

    End Sub

    Private Sub lstFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' This method has no Handles clause; the double-click on lstFields is handled by
        ' ListBoxFields_SelectedIndexChanged.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Adds a new field of the wanted data type. Sub-entity tables go through the entity manager
    ''' and refresh only when a descriptor comes back. Other tables use the native add functions and
    ''' always refresh, even after the unsupported message. Errors are logged, not shown.
    ''' </summary>
    Private Sub uiBtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnNew.Click
        Try
            If Not Me.EntityManager Is Nothing Then
                Dim cer As CustomEntityDescriptor = Nothing

                ' The sub-entity field is added to the descriptor of the entity this manager
                ' manages, found by its name.
                cer = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, EntityManager.ManagedEntity.Name)

                Dim fd = CustomSubEntity.SubEntityFieldAdd(HostFramework, cer, Me.gFieldDataType, "", TableName)

                If Not fd Is Nothing Then
                    ' Refreshes in all-fields mode so the new field appears even if its type would
                    ' be filtered out.
                    PopulateFields(True)
                End If
            Else
                Select Case Me.TableName
                    Case ACTData.ACTTableName.TBL_CONTACT
                        'add a new contact manager field
                        Dim objFD As Act.Framework.Database.FieldDescriptor = Nothing
                        Contacts.ContactFieldAdd(Me.HostFramework, objFD, Me.gFieldDataType, "")
                    ' Activities and products have no add path here, so these cases fall through
                    ' to the refresh.
                    Case ACTData.ACTTableName.TBL_ACTIVITY
                    Case ACTData.ACTTableName.TBL_OPPORTUNITY
                        ACTAPPFunctions.AddField(Me.HostFramework, RecordType.Opportunity)
                    Case ACTData.ACTTableName.TBL_PRODUCTS
                    Case ACTData.ACTTableName.TBL_COMPANY
                        ACTAPPFunctions.AddField(Me.HostFramework, RecordType.Company)
                    Case ACTData.ACTTableName.TBL_GROUP
                        ACTAPPFunctions.AddField(Me.HostFramework, RecordType.Group)
                    Case Else
                        MessageBox.Show("Not supported.", "PopulateFields", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
                ' Rebuilds the list so a field added through the native dialogs can be chosen.
                PopulateFields(True)
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnNew_Click")
        End Try

    End Sub

    ''' <summary>
    ''' Despite its name, this handles double-clicks on the field list and accepts the dialog.
    ''' </summary>
    Private Sub ListBoxFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub lstFields_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstFields.KeyUp
        ' Enter accepts the current selection; Handled stops the key from being processed further.
        If e.KeyCode = Keys.Enter Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            e.Handled = True
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Selects the caller's field again by comparing each item's Name with FieldName; when nothing
    ''' matches, the first item chosen by PopulateFields stays selected.
    ''' </summary>
    Private Sub wzdSelectCustomField_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            For Each obj As ObjectNamed In Me.lstFields.Items
                If obj.Name = FieldName Then
                    Me.lstFields.SelectedItem = obj
                    Exit For
                End If
            Next

            ' ShowDescriptionFields was set by the selection change just above, so the description
            ' is restored only for a field with a pick list.
            If ShowDescriptionFields Then
                For Each obj As ObjectNamed In cboFieldsDescription.Items
                    If obj.Name = FieldNameDescription Then
                        cboFieldsDescription.SelectedItem = obj
                        chkDescription.Checked = True
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "wzdSelectCustomField_Load", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub cboLabel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboLabel.SelectedIndexChanged
        ' Saves the index as text; upper-casing digits leaves them unchanged, and PopulateFields
        ' reads the value back with Convert.ToInt32.
        Preferences.SetValue("wzdSelectCustomField.ShowFIeldLabel", Me.cboLabel.SelectedIndex.ToString.ToUpper)
    End Sub

    Private Sub cboStyles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStyles.SelectedIndexChanged
        ' Saved the same way as the label index and restored by PopulateFields, where 4 is the
        ' default.
        Preferences.SetValue("wzdSelectCustomField.ImpactBorderStyle", Me.cboStyles.SelectedIndex.ToString.ToUpper)
    End Sub

    Private Sub lstFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFields.SelectedIndexChanged
        Try
            ' Reset first so every table except a custom one with a pick list ends with the
            ' description disabled.
            ShowDescriptionFields = False
            Select Case TableName

                Case ACTData.ACTTableName.TBL_CONTACT
                    Dim fd As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(GetFieldName, HostFramework)
                Case ACTData.ACTTableName.TBL_COMPANY
                    Dim fd As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(GetFieldName, HostFramework)
                Case ACTData.ACTTableName.TBL_GROUP
                    Dim fd As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(GetFieldName, HostFramework)
                Case ACTData.ACTTableName.TBL_OPPORTUNITY
                    Dim fd As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(GetFieldName, HostFramework)
                Case ACTData.ACTTableName.TBL_PRODUCTS
                    Dim fd As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(GetFieldName, HostFramework)
                Case ACTData.ACTTableName.TBL_CUSTOM
                    ' Only this branch can turn the description option on: the selected custom
                    ' field must resolve to a descriptor that has a pick list.
                    If Not EntityManager Is Nothing Then
                        Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(GetFieldName, EntityManager)
                        If Not fd Is Nothing Then
                            Dim fieldPickList As PickList = HostFramework.PickLists.GetPickLists.Item(fd)
                            If Not fieldPickList Is Nothing Then
                                ShowDescriptionFields = True
                            Else
                                ShowDescriptionFields = False
                            End If
                        End If
                    End If

                Case ACTData.ACTTableName.TBL_ACTIVITY
                    Dim fd As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY("", HostFramework)
            End Select

            ' Runs for every table so the description controls always match the flag just
            ' computed.
            UpdateDescriptionUI()

        Catch ex As Exception
            LogError.Write(ex, "lstFields_SelectedIndexChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Finds each top-level tab control on the parent form whose name, cut by the same rule as in
    ''' the constructor, equals the selected tab name. It gives that control the field's pick list
    ''' and sets the designer flag, so LoadPreferences runs with both already in place.
    ''' </summary>
    Private Sub IButton1_Click(sender As Object, e As EventArgs) Handles btnTabProperty.Click
        ' The button is made visible only inside the parent-form branch of the full constructor.
        For Each c As Control In parentForm.Controls
            If TypeOf c Is TabControlGallanex Then
                If GetTabControlName = c.ToString.Substring(0, c.ToString.IndexOf("[") - 1) Then
                    CType(c, TabControlGallanex).FieldPickList = tabPickList
                    CType(c, TabControlGallanex).RunDesignerWizard = True
                    CType(c, TabControlGallanex).LoadPreferences()
                End If
            End If
        Next
    End Sub
End Class
