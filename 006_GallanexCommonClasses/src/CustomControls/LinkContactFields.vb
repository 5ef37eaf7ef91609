' Provides a Windows Forms button for Act! layouts and sub-entity edit forms. When clicked, it
' lets the user pick one record from a source and copies mapped values from that record into the
' record being edited. The source is an Excel file, a built-in Act table, the product list, or a
' custom table. The mapping is LinkedFields, a "|"-separated list of "name:name" pairs, filled at
' design time by the wizard in LoadPreferences or in the property grid. btn_Click chooses one
' Populate method; each opens a picker dialog, reads the mapped values, and writes them either to
' the current record of the shown Act detail view or to EntityBindingSource.Current through
' EntityManager's field descriptors, then refreshes the binding and, on some paths, runs math
' rows. The hosting form must assign EntityManager and EntityBindingSource before a click can
' write to custom sub-entity fields; most per-field failures are shown in a message box while
' other failures are logged.
Imports ComponentModel = System.ComponentModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.IO
Imports Act.Framework.Contacts.Contact
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports Act.Shared.Collections
Imports System.ComponentModel.Design
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls
Imports FieldDataType = Act.Framework.Database.FieldDataType


Namespace CustomControls
''' <summary>
''' The toolbox shows the standard Button icon for this control. The IHostControlBoundComponent
''' implementation reduces to HostControl, which returns this instance.
''' </summary>
<ToolboxBitmap(GetType(Button))> _
Public Class LinkContactFields
    Inherits Button
    Implements Act.Shared.ComponentModel.IHostControlBoundComponent
    ''' <summary>
    ''' Passed unchanged to every frmEntityPicker opened here. The current-contact path in
    ''' PopulateFieldsFromContact passes ApplicationMode.Impact to GetContactsfromPicker instead of
    ''' this value.
    ''' </summary>
    Private ApplicationMode As GallanexEnumorators.ApplicationMode = GallanexEnumorators.ApplicationMode.Gallanex
    ''' <summary>
    ''' Compared case-insensitively in btn_Click to choose the picker, but only when LinkedExcelFile
    ''' does not name an existing file.
    ''' </summary>
    Private _LinkedTable As String = String.Empty
    Private _LinkedFields As String = String.Empty
    Private _LinkedExcelFile As String = String.Empty
    ''' <summary>
    ''' Default sheet name. The getter also falls back to it whenever the stored value is empty.
    ''' </summary>
    Private _LinkedExcelSheetName As String = "Sheet1"
    Private _buttontext As String = String.Empty
    ''' <summary>
    ''' Set to True around the wizard run in RunWizard and again at the end of LoadPreferences. The
    ''' shown click paths do not read it.
    ''' </summary>
    Private _RunDesignerWizard As Boolean = True
    ''' <summary>
    ''' Checked only after the custom table and Excel paths. The products path recalculates on the
    ''' form regardless of this flag.
    ''' </summary>
    Private _RunMathOnClick As Boolean = True

#Region " 1. Properties "

    ''' <summary>
    ''' Used two ways: PopulateFieldsFromContact compares it against "CONTACT", "COMPANY", "GROUP"
    ''' and "OPPORTUNITY", and RunMath uses it as the folder name under the workgroup's
    ''' Gallanex\Toolkit folder.
    ''' </summary>
    Private _EntityName As String = String.Empty

#Region " 2. Designer Properties  "

    ''' <summary>
    ''' Stores the field map as pairs separated by "|". A value written with ";" separators is
    ''' normalised, so "Phone:Tel;City:Town" is stored as "Phone:Tel|City:Town". Assigning Nothing
    ''' keeps the previous map instead of clearing it.
    ''' </summary>
    <Category("Custom"), DescriptionAttribute("Set the field to link to"), ComponentModel.Browsable(True), Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(UITypeEditor))> _
    Public Property LinkedFields As String
        Get
            Return _LinkedFields
        End Get
        Set(value As String)
            If value IsNot Nothing Then
                _LinkedFields = value.Replace(";", "|")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Because VB string comparison treats Nothing as equal to String.Empty, both an empty value
    ''' and Nothing are replaced by "Sheet1" on the next read, and that replacement is stored back
    ''' into the field.
    ''' </summary>
    Public Property LinkedExcelSheetName As String
        Get
            If _LinkedExcelSheetName = String.Empty Then _LinkedExcelSheetName = "Sheet1"
            Return _LinkedExcelSheetName
        End Get
        Set(value As String)
            _LinkedExcelSheetName = value
        End Set
    End Property

    ''' <summary>
    ''' btn_Click tests File.Exists on this path at every click. When the file exists, the Excel
    ''' path wins over LinkedTable; an empty or missing path falls through to the table dispatch.
    ''' </summary>
    <Category("Custom"), DescriptionAttribute("Set the field to link to"), ComponentModel.Browsable(True)> _
    Public Property LinkedExcelFile As String
        Get
            Return _LinkedExcelFile
        End Get
        Set(value As String)
            _LinkedExcelFile = value
        End Set
    End Property

    ''' <summary>
    ''' Matched in btn_Click after ToUpper against Company, Contact, Group, Opportunity and
    ''' Products. Any other text, including an empty string, is passed as the custom table name to
    ''' the custom-table picker.
    ''' </summary>
    <Category("Custom"), DescriptionAttribute("Set the linked table to pull the fields from"), ComponentModel.Browsable(True), TypeConverterAttribute(GetType(ACTLinkTableList))> _
    Public Property LinkedTable As String
        Get
            Return _LinkedTable
        End Get
        Set(value As String)
            _LinkedTable = value
        End Set
    End Property

    ''' <summary>
    ''' When True, the custom table and Excel paths call RunMath after resetting the bound item.
    ''' Nothing runs if EntityBindingSource is Nothing.
    ''' </summary>
    <Category("Custom"), DescriptionAttribute("Run all math functions after selecting."), ComponentModel.Browsable(True), DefaultValue(True)> _
    Public Property RunMathOnClick As Boolean
        Get
            Return _RunMathOnClick
        End Get
        Set(value As Boolean)
            _RunMathOnClick = value
        End Set
    End Property

    ''' <summary>
    ''' Fixed name reported to the host and hidden from the property grid. It always answers "Text"
    ''' and has no setter.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName As String
        Get
            Return "Text"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the control's Text. An empty value is ignored, and so is Nothing, because VB's
    ''' &lt;&gt; treats Nothing as equal to String.Empty, so the caption cannot be blanked through
    ''' this property.
    ''' </summary>
    <Category("Custom"), DescriptionAttribute("The text on the button."), ComponentModel.Browsable(True)> _
    Public Property ButtonText As String
        Get
            Return Me.Text
        End Get
        Set(value As String)
            If value <> String.Empty Then Me.Text = value
        End Set
    End Property

    Public Property RunDesignerWizard As Boolean
        Get
            Return _RunDesignerWizard
        End Get
        Set(value As Boolean)
            _RunDesignerWizard = value
        End Set
    End Property

    ''' <summary>
    ''' Runs the configuration wizard only when the control is sited in a designer. LoadPreferences
    ''' sets RunDesignerWizard to True at its end, and the assignment that follows it here leaves
    ''' the flag False. Any exception is swallowed without logging.
    ''' </summary>
    Public Sub RunWizard()
        Try
            If Me.DesignMode Then
                RunDesignerWizard = True
                LoadPreferences()
                RunDesignerWizard = False
            End If
        Catch ex As Exception

        End Try
    End Sub


#End Region

    ''' <summary>
    ''' The getter falls back to the running application's framework when nothing is held. Assigning
    ''' Nothing also detaches EntityChanged from the binding source's CurrentItemChanged if a
    ''' binding source is set; because `And` does not short-circuit, both operands are evaluated.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Property HostFramework As Act.Framework.ActFramework
        Get
            If _HostFramework Is Nothing Then _HostFramework = Act.UI.ActApplication.Instance.ActFramework
            Return _HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            _HostFramework = value
            If value Is Nothing And _EntityBindingSource IsNot Nothing Then RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
        End Set
    End Property
    Private _HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Lazily falls back to ActApplication.Instance when nothing has been assigned. The value is
    ''' held in an Object field and converted back to ActApplication on each read.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Property HostApplication As Act.UI.ActApplication
        Get
            If _HostApplication Is Nothing Then _HostApplication = Act.UI.ActApplication.Instance
            Return _HostApplication
        End Get
        Set(ByVal value As Act.UI.ActApplication)
            _HostApplication = value
        End Set
    End Property
    Private _HostApplication As Object

    ''' <summary>
    ''' The host sets this to the table name of the record being edited. See _EntityName for how it
    ''' steers the contact path and RunMath.
    ''' </summary>
    <ComponentModel.Browsable(True), Category("ACT!"), TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity))> _
    Public Property EntityName As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
        End Set
    End Property

    ''' <summary>
    ''' Read here only by EntityDisplayName.
    ''' </summary>
    <ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    Private _EntityDescriptor As CustomEntityDescriptor

    ''' <summary>
    ''' Current is the target object for every write through an EntityManager field descriptor, and
    ''' ResetItem(Position) is called after writes so bound controls re-read the item. The group,
    ''' opportunity and non-current-contact paths use it without a null check, so a missing binding
    ''' source ends in the logged exception handler.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Property EntityBindingSource As System.Windows.Forms.BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(value As System.Windows.Forms.BindingSource)
            _EntityBindingSource = value
        End Set
    End Property
    Private _EntityBindingSource As System.Windows.Forms.BindingSource

    ''' <summary>
    ''' Assigning a non-null manager immediately calls RefreshUI, which enables the button. The same
    ''' manager resolves destination field names for custom sub-entity writes and is passed to the
    ''' math engine.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Property EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            If value IsNot Nothing Then RefreshUI(Nothing)
        End Set
    End Property
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)

    <ComponentModel.Browsable(False)> _
    Public Property EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManagerLookup
        End Get
        Set(value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerLookup = value
        End Set
    End Property
    Private _EntityManagerLookup As CustomSubEntityManager(Of CustomSubEntityGallanex)

    <ComponentModel.Browsable(False)> _
    Public Property EntityList As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)

    <ComponentModel.Browsable(False)> _
    Public Property EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityListLookup
        End Get
        Set(value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityListLookup = value
        End Set
    End Property
    Private _EntityListLookup As CustomEntityList(Of CustomSubEntityGallanex)

    ''' <summary>
    ''' Returns an empty string when no descriptor has been assigned, so callers never get Nothing.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName As String
        Get
            If EntityDescriptor IsNot Nothing Then
                Return EntityDescriptor.DisplayName
            Else
                Return ""
            End If
        End Get
    End Property

    <ComponentModel.Browsable(False)> _
    Public Property EntityIcon As Icon
        Get
            Return _EntityIcon
        End Get
        Set(value As Icon)
            _EntityIcon = value
        End Set
    End Property
    Private _EntityIcon As Icon

    <ComponentModel.Browsable(False)> _
    Public Property EntityBitMap As Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(value As Bitmap)
            _EntityBitMap = value
        End Set
    End Property
    Private _EntityBitMap As Bitmap

#End Region

    ''' <summary>
    ''' Takes the application and framework from the running Act instance, so the lazy getters only
    ''' fall back again if Nothing is assigned later. Default appearance is a 200 by 30 button
    ''' captioned "Lookup Contacts", left out of tab navigation with TabIndex 999 and drawn with the
    ''' system flat style.
    ''' </summary>
    Public Sub New()
        HostApplication = Act.UI.ActApplication.Instance
        HostFramework = Act.UI.ActApplication.Instance.ActFramework
        Me.Text = "Lookup Contacts"
        Me.UseVisualStyleBackColor = True
        Me.DialogResult = Windows.Forms.DialogResult.None
        Me.Width = 200
        Me.Height = 30
        Me.TabStop = False
        Me.TabIndex = 999
        If Me.DesignMode Then
            Me.SetStyle(ControlStyles.UserPaint, True)
        End If
        Me.FlatStyle = Windows.Forms.FlatStyle.System
    End Sub

    ''' <summary>
    ''' The only shown effect is enabling the button. It is reached from RefreshUI once an
    ''' EntityManager is present.
    ''' </summary>
    Private Sub SetVisibleControls()
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' The single entry point for a click. An existing Excel file takes priority, otherwise
    ''' LinkedTable selects the populate routine. Errors from the dispatch itself, such as
    ''' LinkedTable being Nothing so ToUpper fails, are logged rather than shown.
    ''' </summary>
    Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        Try


            Dim myargs As New CustomEventArgs()
            If Not myargs.Cancel Then
                If File.Exists(LinkedExcelFile) Then
                    PopulateFieldsFromExcelFile()
                Else
                    ' Both sides are upper-cased, so "contact", "CONTACT" and "Contact" all reach
                    ' PopulateFieldsFromContact. An unmatched name such as "Invoices" goes to
                    ' PopulateFieldsFromCustomTable.
                    Select Case LinkedTable.ToUpper
                        Case "Company".ToUpper
                            PopulateFieldsFromCompany()
                        Case "Contact".ToUpper
                            PopulateFieldsFromContact()
                        Case "Group".ToUpper
                            PopulateFieldsFromGroup()
                        Case "Opportunity".ToUpper
                            PopulateFieldsFromOpportunity()
                        Case "Products".ToUpper
                            PopulateFieldsFromProducts()
                        Case Else
                            PopulateFieldsFromCustomTable()
                    End Select
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "btn_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Branches on EntityName rather than on the current view. "CONTACT" maps from contacts into
    ''' the current Act contact and commits it with Update. COMPANY, GROUP and OPPORTUNITY do
    ''' nothing. Any other entity opens a contact picker and copies into the bound sub-entity item,
    ''' then resets that item.
    ''' </summary>
    Private Sub PopulateFieldsFromContact()
        Try

            Select Case EntityName
                Case "CONTACT" 'Entity is current Contact
                    Dim cContactList As Act.Framework.Contacts.ContactList
                    'check to see if the user wants to use the picker or return all contacts.
                    Dim ShowpickerIfCurrentContact As Boolean = False
                    ' With the show-picker flag passed as False, the helper decides which contacts
                    ' come back without asking the user first. The result may be Nothing, in which
                    ' case nothing is written.
                    cContactList = CustomSubEntity.GetContactsfromPicker(HostApplication, HostFramework, Nothing, "Contact", ShowpickerIfCurrentContact, False, False, GallanexEnumorators.ApplicationMode.Impact)
                    If cContactList IsNot Nothing Then
                        ' Zero contacts writes nothing. One contact copies values directly.
                        ' Several contacts are merged by PopulateContacts into "; "-joined text
                        ' per field.
                        If cContactList.Count = 0 Then

                        ElseIf cContactList.Count = 1 Then
                            PopulateContact(cContactList(0))
                        ElseIf cContactList.Count > 1 Then
                            PopulateContacts(cContactList)

                        End If
                    End If
                Case "COMPANY"
                Case "GROUP"
                Case "OPPORTUNITY"
                Case Else
                    ' Picker over the contact table. LinkedTable is passed through, and
                    ' ApplicationMode comes from the field.
                    Dim entPicker As New Gallanex.Common.Views.frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CONTACT, LinkedTable, Nothing, False, GallanexEnumorators.HostApplicationType.Act, False, ApplicationMode)
                    If entPicker.ShowDialog(HostApplication) = DialogResult.OK Then
                        ' Only the first selected contact is used, even if the picker allowed more
                        ' than one.
                        Dim CONTACT As Act.Framework.Contacts.Contact = entPicker.SelectedContactList(0)
                        If LinkedFields <> String.Empty Then

                            ' Each "|" entry is split on ":" with part 0 read and part 1 written.
                            ' For "Company:Account|Notes", only the first entry is processed,
                            ' because "Notes" has no colon. For "a:b:c", the destination is "b"
                            ' and "c" is ignored.
                            For LoopField As Integer = 0 To Split(LinkedFields, "|").Length - 1
                                If Split(LinkedFields, "|")(LoopField).ToString.Contains(":") Then
                                    'get the destination field
                                    Dim DestinationFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(1)
                                    'get the source field name
                                    Dim SourceFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(0)
                                    'populate the destination field with the value obtained from the source field

                                    Try
                                        ' The source is looked up by any accepted contact field
                                        ' name and read from the picked contact. The value is then
                                        ' written unconverted into the bound item through
                                        ' EntityManager's descriptor, and a failure is reported
                                        ' for this pair only.
                                        Dim v = Contacts.GetContactFieldDescriptorByANY(SourceFieldName, HostFramework).GetValue(CONTACT)
                                        CustomSubEntity.GetFieldDescriptorByANYString(DestinationFieldName, EntityManager).SetValue(EntityBindingSource.Current, v)
                                    Catch ex As Exception
                                        MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & SourceFieldName & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End Try
                                End If
                            Next


                        End If

                        ' cleanupMemory is called only after OK, but the form is disposed whether
                        ' the dialog was accepted or cancelled.
                        entPicker.cleanupMemory()

                    End If
                    entPicker.Dispose()
            End Select

            ' A second pass on the same EntityName commits the changes. The current Act contact is
            ' saved with Update, and for sub-entities the bound row is reset so its controls
            ' redisplay the copied values.
            Select Case EntityName
                Case "CONTACT" 'Entity is current Contact 
                    HostApplication.ApplicationState.CurrentContact.Update()
                Case "COMPANY"
                Case "GROUP"
                Case "OPPORTUNITY"
                Case Else
                    EntityBindingSource.ResetItem(EntityBindingSource.Position)
            End Select

        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromContact")
        End Try
    End Sub

    ''' <summary>
    ''' Merges one source field across many contacts into a single text value, then writes it to the
    ''' current record of the detail view on screen. With contacts "Smith" and "Jones", the joined
    ''' Answer is "Smith; Jones", because the separator is added only once Answer is no longer
    ''' Nothing.
    ''' </summary>
    Private Function PopulateContacts(ByVal cContactList As Act.Framework.Contacts.ContactList) As Boolean
        Try
            Dim Answer As Object
            If LinkedFields <> String.Empty Then

                For LoopField As Integer = 0 To Split(LinkedFields, "|").Length - 1
                    If Split(LinkedFields, "|")(LoopField).ToString.Contains(":") Then
                        'get the destination field
                        Dim DestinationFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(1)
                        'get the source field name
                        Dim SourceFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(0)
                        'populate the destination field with the value obtained from the source field

                        Try
                            For Each CONTACT As Act.Framework.Contacts.Contact In cContactList
                                If SourceFieldName = "CONTACTID" Then
                                    Answer = CONTACT.ID.ToString
                                Else
                                    Dim v = Contacts.GetContactFieldDescriptorByANY(SourceFieldName, HostFramework).GetValue(CONTACT)
                                    ' Answer starts as Nothing for each pair, so the IIf yields ""
                                    ' on the first contact and "; " afterwards. The values are
                                    ' joined with late-bound +.
                                    Answer = Answer + IIf(Answer Is Nothing, "", "; ") + v
                                End If
                                If Answer Is Nothing Then Answer = ""
                            Next

                            ' The destination is resolved against whichever Act detail view is
                            ' active. In any other view the joined value is built but not written
                            ' anywhere.
                            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                                Contacts.GetContactFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentContact, Answer)
                            ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                                Companies.GetCompanyFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentCompany, Answer)
                            ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                                Groups.GetGroupFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentGroup, Answer)
                            ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                                Opportunities.GetOpportunityFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentOpportunity, Answer)
                            Else

                            End If
                            ' Cleared so the next mapping pair starts its join from nothing rather
                            ' than appending to this pair's text.
                            Answer = Nothing
                        Catch ex As Exception
                            MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & SourceFieldName & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                    End If
                Next


            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Single-contact counterpart of PopulateContacts. CONTACTID is answered from the contact's ID,
    ''' every other name goes through the field descriptor, and a Nothing value becomes "" before it
    ''' is written to the active detail view's record.
    ''' </summary>
    Private Function PopulateContact(ByVal cContact As Act.Framework.Contacts.Contact) As Boolean
        Try
            Dim Answer As Object
            If LinkedFields <> String.Empty Then

                For LoopField As Integer = 0 To Split(LinkedFields, "|").Length - 1
                    If Split(LinkedFields, "|")(LoopField).ToString.Contains(":") Then
                        'get the destination field
                        Dim DestinationFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(1)
                        'get the source field name
                        Dim SourceFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(0)
                        'populate the destination field with the value obtained from the source field

                        Try

                            If SourceFieldName = "CONTACTID" Then
                                Answer = cContact.ID.ToString
                            Else
                                Answer = Contacts.GetContactFieldDescriptorByANY(SourceFieldName, HostFramework).GetValue(cContact)
                            End If
                            If Answer Is Nothing Then Answer = ""

                            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                                Contacts.GetContactFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentContact, Answer)
                            ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                                Companies.GetCompanyFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentCompany, Answer)
                            ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                                Groups.GetGroupFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentGroup, Answer)
                            ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                                Opportunities.GetOpportunityFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentOpportunity, Answer)
                            Else

                            End If
                        Catch ex As Exception
                            MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & SourceFieldName & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                    End If
                Next


            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Copies mapped fields from a company chosen in a picker. Where the values land depends on the
    ''' parent control: an Act layout panel means the current record of the detail view, otherwise
    ''' the bound sub-entity item. Afterwards it refreshes either the binding or all loaded Act
    ''' views.
    ''' </summary>
    Private Sub PopulateFieldsFromCompany()
        Try

            Dim entPicker As New Gallanex.Common.Views.frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_COMPANY, LinkedTable, Nothing, False, GallanexEnumorators.HostApplicationType.Act, False, ApplicationMode)
            If entPicker.ShowDialog(HostApplication) = DialogResult.OK Then
                Dim COMPANY As Act.Framework.Companies.Company = entPicker.SelectedCompanyList(0)
                If LinkedFields <> String.Empty Then

                    For LoopField As Integer = 0 To Split(LinkedFields, "|").Length - 1

                        If Split(LinkedFields, "|")(LoopField).ToString.Contains(":") Then
                            'get the destination field
                            Dim DestinationFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(1)
                            'get the source field name
                            Dim SourceFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(0)
                            'populate the destination field with the value obtained from the source field

                            Dim Answer = Companies.GetCompanyFieldDescriptorByANY(SourceFieldName, HostFramework).GetValue(COMPANY)

                            Try
                                ' The parent's type name tells whether the button sits directly on
                                ' an Act layout panel. If so, writes go to the Act record of the
                                ' active view instead of a sub-entity.
                                Dim tt = Me.Parent.ToString
                                If tt.Contains("Act.UI.Designer.Controls.Panel") Then
                                    If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                                        Contacts.GetContactFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentContact, Answer)

                                        ' Only the contact branch commits with Update. Company,
                                        ' group and opportunity values are set without a save call
                                        ' here.
                                        HostApplication.ApplicationState.CurrentContact.Update()
                                    ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                                        Companies.GetCompanyFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentCompany, Answer)
                                    ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                                        Groups.GetGroupFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentGroup, Answer)
                                    ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                                        Opportunities.GetOpportunityFieldDescriptorByANY(DestinationFieldName, HostFramework).SetValue(HostApplication.ApplicationState.CurrentOpportunity, Answer)
                                    Else

                                    End If
                                Else

                                    ' Outside an Act panel the destination must be a field of the
                                    ' bound sub-entity. A missing descriptor produces a "not
                                    ' found" message instead of an exception.
                                    Dim MyFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                                    MyFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(DestinationFieldName, EntityManager)
                                    If MyFieldDescriptor Is Nothing Then
                                        MessageBox.Show("Field was not found." & vbCr & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Else
                                        MyFieldDescriptor.SetValue(EntityBindingSource.Current, Answer)
                                    End If

                                    ' Reads the value back and warns if it differs from what was
                                    ' written, for example when the destination field rejected or
                                    ' reshaped it.
                                    If MyFieldDescriptor.GetValue(EntityBindingSource.Current) <> Answer Then
                                        MessageBox.Show("Field was not updated." & vbCr & vbCr & "Source Field = " & SourceFieldName & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End If

                                End If
                            Catch ex As Exception
                                MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & SourceFieldName & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Try
                        End If
                    Next


                End If

            End If
            entPicker.Dispose()

            ' With no binding source, the button is assumed to be on an Act layout, so every
            ' loaded Act view is refreshed to show the new values.
            If EntityBindingSource IsNot Nothing Then
                EntityBindingSource.ResetItem(EntityBindingSource.Position)
            Else
                HostApplication.RefreshLoadedViews()
            End If

        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromCompany")
        End Try


    End Sub

    ''' <summary>
    ''' Same flow as the company path but always writes into the bound sub-entity item. This picker
    ''' is shown without an owner window, unlike the company and contact pickers.
    ''' </summary>
    Private Sub PopulateFieldsFromGroup()
        Try

            Dim entPicker As New Gallanex.Common.Views.frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_GROUP, LinkedTable, Nothing, False, GallanexEnumorators.HostApplicationType.Act, False, ApplicationMode)
            If entPicker.ShowDialog() = DialogResult.OK Then
                Dim GROUP As Act.Framework.Groups.Group = entPicker.SelectedGroupList(0)
                If LinkedFields <> String.Empty Then

                    For LoopField As Integer = 0 To Split(LinkedFields, "|").Length - 1
                        If Split(LinkedFields, "|")(LoopField).ToString.Contains(":") Then
                            'get the destination field
                            Dim DestinationFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(1)
                            'get the source field name
                            Dim SourceFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(0)
                            'populate the destination field with the value obtained from the source field

                            Try

                                ' The group field is looked up by any accepted name and read from
                                ' the first selected group. Its value is written unconverted into
                                ' EntityBindingSource.Current.
                                Dim v = Groups.GetGroupFieldDescriptorByANY(SourceFieldName, HostFramework).GetValue(GROUP)
                                CustomSubEntity.GetFieldDescriptorByANYString(DestinationFieldName, EntityManager).SetValue(EntityBindingSource.Current, v)


                            Catch ex As Exception
                                MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & SourceFieldName & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Try
                        End If
                    Next
                End If
            End If
            entPicker.Dispose()
            ' Runs even when the dialog was cancelled. With no binding source this throws, and the
            ' outer handler logs it.
            EntityBindingSource.ResetItem(EntityBindingSource.Position)

        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromGroups")
        End Try

    End Sub

    ''' <summary>
    ''' Copies mapped fields from the first selected opportunity into the bound sub-entity item,
    ''' then resets that item, whether or not the dialog was accepted.
    ''' </summary>
    Private Sub PopulateFieldsFromOpportunity()
        Try

            Dim entPicker As New Gallanex.Common.Views.frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_OPPORTUNITY, LinkedTable, Nothing, False, GallanexEnumorators.HostApplicationType.Act, False, ApplicationMode)
            If entPicker.ShowDialog() = DialogResult.OK Then
                Dim OPP As Act.Framework.Opportunities.Opportunity = entPicker.SelectedOpportunityList(0)
                If LinkedFields <> String.Empty Then

                    For LoopField As Integer = 0 To Split(LinkedFields, "|").Length - 1
                        If Split(LinkedFields, "|")(LoopField).ToString.Contains(":") Then
                            'get the destination field
                            Dim DestinationFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(1)
                            'get the source field name
                            Dim SourceFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(0)
                            'populate the destination field with the value obtained from the source field

                            Try

                                ' The mutable-descriptor lookup takes the framework first and the
                                ' field name second, the reverse of the other descriptor helpers
                                ' used in this class.
                                Dim v = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, SourceFieldName).GetValue(OPP)
                                CustomSubEntity.GetFieldDescriptorByANYString(DestinationFieldName, EntityManager).SetValue(EntityBindingSource.Current, v)


                            Catch ex As Exception
                                MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & SourceFieldName & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End Try
                        End If
                    Next
                End If
            End If
            entPicker.Dispose()
            EntityBindingSource.ResetItem(EntityBindingSource.Position)

        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromOpportunity")
        End Try


    End Sub

    ''' <summary>
    ''' Opens the product list chooser and copies columns of the chosen row into the hosting edit
    ''' form. The form's full math recalculation then always runs, independent of RunMathOnClick.
    ''' </summary>
    Private Sub PopulateFieldsFromProducts()
        Try
            ' Defaults used when nobody is logged on: an empty workgroup path and "_Startup" as
            ' the database name for the product preferences.
            Dim WorkgroupPath = String.Empty
            Dim CurrentDBName = "_Startup"
            If HostFramework.IsLoggedOn Then
                WorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDBName = HostFramework.CurrentDatabase
            End If

            ' Preferences for the product list are read from GetPreferencePath, then the support
            ' folder, then "Gallanex.Views.Product_ServiceList\". They are declared as Object, so
            ' the CurrentDatabaseName assignment that follows is late-bound.
            Dim PRODUCTPREFERENCES As Object = New Preferences_View(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.Views.Product_ServiceList\", WorkgroupPath, CurrentDBName, "Product_Service", False, String.Empty)
            PRODUCTPREFERENCES.CurrentDatabaseName = CurrentDBName
            Dim LookupProduct As New Gallanex.Common.Views.frmSetProducts(HostApplication, HostFramework, Nothing, PRODUCTPREFERENCES, 0)
            If LookupProduct.ShowDialog = DialogResult.OK Then
                ' RowSelected is treated below as a DataRowView, and source names are DataRow
                ' column names. A Nothing selection leaves every field untouched.
                Dim LookupProductChoices = LookupProduct.RowSelected
                If LookupProductChoices Is Nothing Then

                Else
                    If LinkedFields <> String.Empty Then

                        For LoopField As Integer = 0 To Split(LinkedFields, "|").Length - 1
                            If Split(LinkedFields, "|")(LoopField).ToString.Contains(":") Then
                                'get the destination field
                                Dim DestinationFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(1)
                                'get the source field name
                                Dim SourceFieldName As String = Split(Split(LinkedFields, "|")(LoopField), ":")(0)
                                'populate the destination field with the value obtained from the source field

                                Try
                                    ' Product edit forms take values through their own SetValue,
                                    ' keyed by destination name. Other forms go through the
                                    ' EntityManager descriptor on the bound item.
                                    If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexProducts Then
                                        Dim ValueSource As String = String.Empty
                                        Try
                                            ValueSource = Convert.ToString(CType(LookupProduct.RowSelected, DataRowView).Row.Item(SourceFieldName))
                                        Catch ex As Exception
                                            ' If the column lookup fails, it retries without the
                                            ' "Product " prefix, so "Product Name" falls back to
                                            ' the column "Name".
                                            ValueSource = Convert.ToString(CType(LookupProduct.RowSelected, DataRowView).Row.Item(SourceFieldName.Replace("Product ", ""))) 'For Legacy Fields
                                        End Try

                                        CType(Me.FindForm(), frmSubEntityItemEditGallanexProducts).SetValue(Me.FindForm(), DestinationFieldName, ValueSource)
                                    Else
                                        ' An empty (DBNull) cell gives an empty string.
                                        Dim ParentID As String = Convert.ToString(CType(LookupProduct.RowSelected, DataRowView).Row.Item(SourceFieldName))
                                        CustomSubEntity.GetFieldDescriptorByANYString(DestinationFieldName, EntityManager).SetValue(EntityBindingSource.Current, ParentID)
                                    End If

                                Catch ex As Exception
                                    MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & SourceFieldName & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                End Try
                            End If
                        Next

                        ' Resets the bound row first so the math sees the copied values. The
                        ' FindForm casts then throw if the button is on neither edit form type,
                        ' and that exception is logged by the outer handler.
                        If EntityBindingSource IsNot Nothing Then EntityBindingSource.ResetItem(EntityBindingSource.Position)
                        If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexProducts Then
                            CType(Me.FindForm, frmSubEntityItemEditGallanexProducts).CalculateMathFunctions(frmSubEntityItemEditGallanexProducts.MathMode.All)
                        Else
                            CType(Me.FindForm, frmSubEntityItemEditGallanex).CalculateMathFunctions(frmSubEntityItemEditGallanex.MathMode.All)
                        End If

                    End If

                End If

            End If
            LookupProduct.Dispose()


        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromContact")
        End Try
    End Sub


    ''' <summary>
    ''' Copies from a record of the custom table named by LinkedTable. Here the part before the
    ''' colon is read from the picked record through that table's own manager, and the part after
    ''' the colon is written into the record being edited.
    ''' </summary>
    Private Sub PopulateFieldsFromCustomTable()
        Try
            Dim entPicker As New Gallanex.Common.Views.frmEntityPicker(HostApplication, HostFramework, ACTData.ACTTableName.TBL_CUSTOM, LinkedTable, Nothing, False, GallanexEnumorators.HostApplicationType.Act, False, ApplicationMode)
            If entPicker.ShowDialog(HostApplication) = DialogResult.OK Then
                Dim ENTITY As CustomEntity = entPicker.SelectedEntityList(0)
                ' A separate manager for the linked table, used only for reading. Writes still use
                ' EntityManager, which describes the record being edited.
                Dim MyEntityManager = CustomSubEntity.GetEntityManager(HostFramework, LinkedTable)
                If LinkedFields <> String.Empty Then
                    For Each LoopFieldItem In Split(LinkedFields, "|")
                        ' IndexOf(":") splits at the first colon, so "Code:Ref:X" reads "Code" and
                        ' writes "Ref:X". An entry without a colon makes Substring throw before
                        ' the per-field Try, which stops the loop in the outer handler.
                        Dim DestinationFieldName As String = LoopFieldItem.Substring(0, LoopFieldItem.IndexOf(":"))
                        Dim SourceFieldName As String = LoopFieldItem.Substring(LoopFieldItem.IndexOf(":") + 1)
                        Try
                            'populate the destination field with the value obtained from the source field
                            Dim Answer = CustomSubEntity.GetFieldDescriptorByANYString(DestinationFieldName, MyEntityManager).GetValue(ENTITY)
                            ' Product edit forms receive the raw value through their SetValue,
                            ' keyed by the name after the colon.
                            If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexProducts Then
                                CType(Me.FindForm, frmSubEntityItemEditGallanexProducts).SetValue(Me.FindForm(), SourceFieldName, Answer)
                            Else
                                ' Set when the active detail view's table has no field with the
                                ' target name. The value then falls through to the bound
                                ' sub-entity item further down.
                                Dim UseCustomEntity As Boolean = False
                                If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                                    Dim MyFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                                    MyFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(SourceFieldName, HostFramework)
                                    If MyFieldDescriptor Is Nothing Then
                                        UseCustomEntity = True
                                    Else
                                        ' The descriptor's numeric type code selects a conversion:
                                        ' 8 to Double, 9 to Decimal, 7 to Int32 and 1 to text;
                                        ' anything else is passed unchanged. Convert.ToInt32
                                        ' rounds half to even, so 12.5 stores 12 and 13.5 stores
                                        ' 14. A non-numeric string throws and is reported for this
                                        ' pair.
                                        Select Case MyFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Convert.ToDouble(Answer))
                                            Case CType(9, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Convert.ToDecimal(Answer))
                                            Case CType(7, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Convert.ToInt32(Answer))
                                            Case CType(1, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Answer.ToString)
                                            Case Else
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Answer)
                                        End Select
                                        ' Each successful contact write is saved immediately, so a
                                        ' run over several pairs issues one Update per pair.
                                        HostApplication.ApplicationState.CurrentContact.Update()
                                    End If

                                ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                                    Dim MyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
                                    MyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(SourceFieldName, HostFramework)
                                    If MyFieldDescriptor Is Nothing Then
                                        UseCustomEntity = True
                                    Else
                                        Select Case MyFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Convert.ToDouble(Answer))
                                            Case CType(9, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Convert.ToDecimal(Answer))
                                            Case CType(7, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Convert.ToInt32(Answer))
                                            Case CType(1, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Answer.ToString)
                                            Case Else
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Answer)
                                        End Select
                                        HostApplication.ApplicationState.CurrentCompany.Update()
                                    End If

                                ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                                    Dim MyFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Nothing
                                    MyFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(SourceFieldName, HostFramework)
                                    If MyFieldDescriptor Is Nothing Then
                                        UseCustomEntity = True
                                    Else
                                        Select Case MyFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Convert.ToDouble(Answer))
                                            Case CType(9, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Convert.ToDecimal(Answer))
                                            Case CType(7, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Convert.ToInt32(Answer))
                                            Case CType(1, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Answer.ToString)
                                            Case Else
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Answer)
                                        End Select
                                        HostApplication.ApplicationState.CurrentGroup.Update()
                                    End If

                                ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                                    Dim MyFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = Nothing
                                    MyFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY(SourceFieldName, HostFramework)
                                    If MyFieldDescriptor Is Nothing Then
                                        UseCustomEntity = True
                                    Else
                                        Select Case MyFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Convert.ToDouble(Answer))
                                            Case CType(9, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Convert.ToDecimal(Answer))
                                            Case CType(7, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Convert.ToInt32(Answer))
                                            Case CType(1, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Answer.ToString)
                                            Case Else
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Answer)
                                        End Select
                                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                                    End If

                                Else
                                    ' Outside the four Act detail views, the target is always
                                    ' looked up in EntityManager and written with the same
                                    ' conversions to the bound item.
                                    Dim MyFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                                    MyFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(SourceFieldName, EntityManager)

                                    Select Case MyFieldDescriptor.ACTFieldType
                                        Case CType(8, FieldDataType)
                                            MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToDouble(Answer))
                                        Case CType(9, FieldDataType)
                                            MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToDecimal(Answer))
                                        Case CType(7, FieldDataType)
                                            MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToInt32(Answer))
                                        Case CType(1, FieldDataType)
                                            MyFieldDescriptor.SetValue(EntityBindingSource.Current, Answer.ToString)
                                        Case Else
                                            MyFieldDescriptor.SetValue(EntityBindingSource.Current, Answer)
                                    End Select

                                End If
                                ' Fallback for names missing from the Act table. It uses the same
                                ' type-driven conversion against the bound sub-entity item, with
                                ' its own Try so a failure here is reported for this pair only.
                                If UseCustomEntity Then
                                    Dim MyFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                                    MyFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(SourceFieldName, EntityManager)
                                    Try

                                        Select Case MyFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToDouble(Answer))
                                            Case CType(9, FieldDataType)
                                                MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToDecimal(Answer))
                                            Case CType(7, FieldDataType)
                                                MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToInt32(Answer))
                                            Case CType(1, FieldDataType)
                                                MyFieldDescriptor.SetValue(EntityBindingSource.Current, Answer.ToString)
                                            Case Else
                                                MyFieldDescriptor.SetValue(EntityBindingSource.Current, Answer)
                                        End Select

                                    Catch ex As Exception
                                        MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & DestinationFieldName & vbCr & "Destination Field = " & SourceFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End Try
                                End If
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & DestinationFieldName & vbCr & "Destination Field = " & SourceFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                    Next
                End If
                ' Refresh and optional math happen only when a binding source exists and only
                ' after OK. A cancelled picker changes nothing.
                If EntityBindingSource IsNot Nothing Then
                    EntityBindingSource.ResetItem(EntityBindingSource.Position)

                    If RunMathOnClick Then
                        RunMath()
                    End If
                End If

            End If
            entPicker.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromContact")
        End Try
    End Sub
    ''' <summary>
    ''' Lets the user pick one row of LinkedExcelFile in a grid and copies mapped cells into the
    ''' record being edited. The write logic matches the custom table path, except that here the
    ''' part before the colon is the column read and the part after it is the field written.
    ''' </summary>
    Private Sub PopulateFieldsFromExcelFile()
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim entPicker As New Gallanex.Common.Views.frmExcelPicker(LinkedExcelFile)
            If entPicker.ShowDialog(HostApplication) = DialogResult.OK Then
                ' The picked row is a GridEX grid row, and cells are addressed by column name, so
                ' source names must match the sheet's column captions as loaded by the picker.
                Dim ROW As Janus.Windows.GridEX.GridEXRow = entPicker.GetSelectedRow()
                If LinkedFields <> String.Empty Then
                    For Each LoopFieldItem In Split(LinkedFields, "|")
                        ' Splits at the first colon. "Price:Unit Price" reads column "Price" and
                        ' writes field "Unit Price". An entry without a colon throws before the
                        ' per-field Try.
                        Dim SourceFieldName As String = LoopFieldItem.Substring(0, LoopFieldItem.IndexOf(":")) 'get the source field name
                        Dim DestinationFieldName As String = LoopFieldItem.Substring(LoopFieldItem.IndexOf(":") + 1) 'get the destination field
                        Try
                            'populate the destination field with the value obtained from the source field
                            Dim Answer = ROW.Cells(SourceFieldName).Value
                            If TypeOf Me.FindForm Is frmSubEntityItemEditGallanexProducts Then
                                CType(Me.FindForm, frmSubEntityItemEditGallanexProducts).SetValue(Me.FindForm(), DestinationFieldName, Answer)
                            Else
                                Dim UseCustomEntity As Boolean = False
                                If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                                    Dim MyFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
                                    ' The destination is looked up first among the active Act
                                    ' view's fields. A miss sets UseCustomEntity so the value goes
                                    ' to the bound sub-entity item instead.
                                    MyFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(DestinationFieldName, HostFramework)
                                    If MyFieldDescriptor Is Nothing Then
                                        UseCustomEntity = True
                                    Else
                                        ' The conversions follow the destination's type code as in
                                        ' the custom table path: 8 to Double, 9 to Decimal, 7 to
                                        ' Int32 with half-to-even rounding, and 1 to text.
                                        Select Case MyFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Convert.ToDouble(Answer))
                                            Case CType(9, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Convert.ToDecimal(Answer))
                                            Case CType(7, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Convert.ToInt32(Answer))
                                            Case CType(1, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Answer.ToString)
                                            Case Else
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentContact, Answer)
                                        End Select
                                        HostApplication.ApplicationState.CurrentContact.Update()
                                    End If

                                ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                                    Dim MyFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Nothing
                                    MyFieldDescriptor = Companies.GetCompanyFieldDescriptorByANY(DestinationFieldName, HostFramework)
                                    If MyFieldDescriptor Is Nothing Then
                                        UseCustomEntity = True
                                    Else
                                        Select Case MyFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Convert.ToDouble(Answer))
                                            Case CType(9, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Convert.ToDecimal(Answer))
                                            Case CType(7, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Convert.ToInt32(Answer))
                                            Case CType(1, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Answer.ToString)
                                            Case Else
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentCompany, Answer)
                                        End Select
                                        HostApplication.ApplicationState.CurrentCompany.Update()
                                    End If

                                ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                                    Dim MyFieldDescriptor As Act.Framework.Groups.GroupFieldDescriptor = Nothing
                                    MyFieldDescriptor = Groups.GetGroupFieldDescriptorByANY(DestinationFieldName, HostFramework)
                                    If MyFieldDescriptor Is Nothing Then
                                        UseCustomEntity = True
                                    Else
                                        Select Case MyFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Convert.ToDouble(Answer))
                                            Case CType(9, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Convert.ToDecimal(Answer))
                                            Case CType(7, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Convert.ToInt32(Answer))
                                            Case CType(1, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Answer.ToString)
                                            Case Else
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentGroup, Answer)
                                        End Select
                                        HostApplication.ApplicationState.CurrentGroup.Update()
                                    End If

                                ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                                    Dim MyFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = Nothing
                                    MyFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY(DestinationFieldName, HostFramework)
                                    If MyFieldDescriptor Is Nothing Then
                                        UseCustomEntity = True
                                    Else
                                        Select Case MyFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Convert.ToDouble(Answer))
                                            Case CType(9, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Convert.ToDecimal(Answer))
                                            Case CType(7, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Convert.ToInt32(Answer))
                                            Case CType(1, FieldDataType)
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Answer.ToString)
                                            Case Else
                                                MyFieldDescriptor.SetValue(HostApplication.ApplicationState.CurrentOpportunity, Answer)
                                        End Select
                                        HostApplication.ApplicationState.CurrentOpportunity.Update()
                                    End If

                                Else
                                    ' In any view other than the four Act detail views, the
                                    ' destination must be a field of EntityManager. A missing
                                    ' descriptor fails on ACTFieldType and is reported for this
                                    ' pair.
                                    Dim MyFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                                    MyFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(DestinationFieldName, EntityManager)

                                    Select Case MyFieldDescriptor.ACTFieldType
                                        Case CType(8, FieldDataType)
                                            MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToDouble(Answer))
                                        Case CType(9, FieldDataType)
                                            MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToDecimal(Answer))
                                        Case CType(7, FieldDataType)
                                            MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToInt32(Answer))
                                        Case CType(1, FieldDataType)
                                            MyFieldDescriptor.SetValue(EntityBindingSource.Current, Answer.ToString)
                                        Case Else
                                            MyFieldDescriptor.SetValue(EntityBindingSource.Current, Answer)
                                    End Select

                                End If
                                ' Same conversion against the bound item for names the active Act
                                ' table does not have.
                                If UseCustomEntity Then
                                    Dim MyFieldDescriptor As CustomEntityFieldDescriptor = Nothing
                                    MyFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString(DestinationFieldName, EntityManager)
                                    Try

                                        Select Case MyFieldDescriptor.ACTFieldType
                                            Case CType(8, FieldDataType)
                                                MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToDouble(Answer))
                                            Case CType(9, FieldDataType)
                                                MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToDecimal(Answer))
                                            Case CType(7, FieldDataType)
                                                MyFieldDescriptor.SetValue(EntityBindingSource.Current, Convert.ToInt32(Answer))
                                            Case CType(1, FieldDataType)
                                                MyFieldDescriptor.SetValue(EntityBindingSource.Current, Answer.ToString)
                                            Case Else
                                                MyFieldDescriptor.SetValue(EntityBindingSource.Current, Answer)
                                        End Select

                                    Catch ex As Exception
                                        MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & SourceFieldName & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    End Try
                                End If

                            End If

                        Catch ex As Exception
                            MessageBox.Show("Field was not linked. REASON: " & ex.Message & vbCr & vbCr & "Source Field = " & SourceFieldName & vbCr & "Destination Field = " & DestinationFieldName, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                    Next


                End If
                ' As in the custom table path, the bound row is reset before RunMath so the
                ' calculations read the values just copied.
                If EntityBindingSource IsNot Nothing Then
                    EntityBindingSource.ResetItem(EntityBindingSource.Position)

                    If RunMathOnClick Then
                        RunMath()
                    End If
                End If

            End If
            entPicker.Dispose()


        Catch ex As Exception
            LogError.Write(ex, "PopulateFieldsFromExcelFile")
        End Try

    End Sub
    ''' <summary>
    ''' Applies the active rows of the table's math definition file to the bound item, in ascending
    ''' OrderID. Each row is handed to Math.CalculateMathRow together with EntityManager and the
    ''' hosting form.
    ''' </summary>
    Private Sub RunMath()
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim Datamd As New DataSet
            ' Math definitions are kept per table in
            ' <workgroup>\Gallanex\Toolkit\<EntityName>\mathfunctions.xml. With no file there is no
            ' recalculation and no message.
            If File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName & "\mathfunctions.xml") Then
                Dim WorkgroupPath = String.Empty
                Dim CurrentDBName = "_Startup"
                If HostFramework.IsLoggedOn Then
                    WorkgroupPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    CurrentDBName = HostFramework.CurrentDatabase
                End If
                Datamd.ReadXml(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntityName & "\mathfunctions.xml")
                ' An empty filter returns every row of the first table, sorted ascending by the
                ' OrderID column.
                For Each row In Datamd.Tables(0).Select("", "OrderID")
                    ' Inactive rows are skipped. The comparison is late-bound on the DataRow
                    ' value.
                    If row("Active") = True Then
                        Math.CalculateMathRow(HostApplication, HostFramework, row, EntityBindingSource.Current, EntityManager, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, ACTData.ACTTableName.TBL_CUSTOM, Me.FindForm)
                    End If
                Next

            End If
            Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            LogError.Write(ex, "RunMath")
        End Try
    End Sub

    ''' <summary>
    ''' Colour state only. Toggling it never changes Enabled, so the button stays clickable.
    ''' </summary>
    Private _isEnabled As Boolean = True
    <ComponentModel.Browsable(False)> _
    Public Property isEnabled As Boolean
        Get
            Return _isEnabled
        End Get
        Set(value As Boolean)
            _isEnabled = value
            'Control colors when control is disabled.
            If value = False Then
                ' Only colours change here, and Enabled is left as it is. The disabled colour is
                ' taken from the parent, or the inherited default when there is no parent yet.
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
                ' An enabled look is a white background regardless of the parent.
                Me.BackColor = Color.White
            End If
            ' Forces a repaint so the colour change shows at once.
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Stores the flag and repaints. It does not change the control's Visible property.
    ''' </summary>
    Private _isVisible As Boolean = True
    <ComponentModel.Browsable(False)> _
    Public Property isVisible As Boolean
        Get
            Return _isVisible
        End Get
        Set(value As Boolean)
            _isVisible = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Stored and repainted only. The shown code attaches it to no ToolTip component.
    ''' </summary>
    Private _tooltip As String = String.Empty
    <ComponentModel.Browsable(True)> _
    <ComponentModel.Category("Custom")> _
    Public Property Tooltip As String
        Get
            Return _tooltip
        End Get
        Set(value As String)
            _tooltip = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Always returns this button. Values assigned by the host are ignored.
    ''' </summary>
    Public Property HostControl As System.Windows.Forms.Control Implements Act.Shared.ComponentModel.IHostControlBoundComponent.HostControl
        Get
            Return Me
        End Get
        Set(value As System.Windows.Forms.Control)

        End Set
    End Property

    Private Sub Me_Changed() Handles Me.TextChanged
        Try

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Enables the button once an EntityManager is available and does nothing without one. Errors
    ''' are logged with the linked table name for context.
    ''' </summary>
    Private Sub RefreshUI(ByVal sender As Object)
        Try
            If EntityManager Is Nothing Then


            Else
                SetVisibleControls()


            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshUI: ACTFIELD:" & LinkedTable)
        End Try
    End Sub

    ''' <summary>
    ''' Adapter from the binding source's CurrentItemChanged event signature to RefreshUI.
    ''' </summary>
    Private Sub EntityChanged(sender As Object, e As EventArgs)
        RefreshUI(sender)
    End Sub
#Region " LoadPreferences"

    ''' <summary>
    ''' Opens the configuration wizard for this button. On OK it copies the mapping, Excel file and
    ''' sheet, source table, caption and math option back into the properties. It returns True when
    ''' no exception occurs, even if the wizard was cancelled, and False after logging one.
    ''' </summary>
    Friend Function LoadPreferences() As Boolean
        Try

            Dim myWzd As New wzdDropdownCascade(Me, HostFramework)
            If myWzd.ShowDialog(Me.FindForm) = DialogResult.OK Then
                ' Goes through the LinkedFields setter, so a ";"-separated answer from the wizard
                ' is stored with "|" separators.
                LinkedFields = myWzd.GetFieldsString.ToString
                LinkedExcelFile = myWzd.GetCascadingExcelFile
                LinkedExcelSheetName = myWzd.GetCascadingExcelSheetName
                LinkedTable = myWzd.GetPickListTable
                ' Sets Text directly rather than ButtonText, so an empty caption from the wizard
                ' does blank the button.
                Me.Text = myWzd.GetButtonText.ToString
                RunMathOnClick = myWzd.GetRunMath
            End If
            ' Runs whether or not the wizard was accepted. RunWizard sets the flag back to False
            ' immediately afterwards.
            RunDesignerWizard = True
            Return True
        Catch ex As Exception
            LogError.Write(ex, "LookupContact:LoadPreferences")
        End Try
        Return False
    End Function

#End Region

End Class
End Namespace
