' This form edits how one GridEX column is displayed: its bound field, caption, column type,
' format string and decimal places, casing, grouping interval, aggregate, back colour, alignment,
' header and cell line counts, and bound image size. The caller builds it with the host
' application, the host framework and the column. It then calls SetValues, or SetNewValues for a
' grid bound to a DataTable, to fill the combos from the column and its field descriptor. After
' ShowDialog returns OK, the caller reads the choices through the read-only Get properties.
' SetValues picks a field data type from the DataMember prefix and passes it to SetUIValues, which
' rebuilds the format and casing lists and loads the column's current values. Within this form,
' the column's FormatString is the only column property written; every other choice stays in
' controls and private backing fields until the caller reads it.
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls
Imports Act.Framework.CustomEntities
Imports Act.Framework.ComponentModel
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports System.Reflection

Public Class frmSelectColumnEdit
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    ''' <summary>
    ''' The column being edited. The constructor sets it and SetValues and SetNewValues replace it.
    ''' GetFormatString and UiCmbFormat_SelectedIndexChanged read its DataTypeCode, so they assume
    ''' it is not Nothing.
    ''' </summary>
    Private mGridexColumn As GridEXColumn
    ''' <summary>
    ''' Private wrapper over mGridexColumn. SetUIValues and the constructor have parameters of the
    ''' same name that shadow it, which is why those places use Me.GridexColumn explicitly.
    ''' </summary>
    Private Property GridexColumn() As GridEXColumn
        Get
            Return mGridexColumn
        End Get
        Set(ByVal value As GridEXColumn)
            mGridexColumn = value
        End Set
    End Property
    ''' <summary>
    ''' Sub-entity manager resolved from EntityName in the two-argument SetValues. It is used to
    ''' find FieldDescriptor and to get the managed entity name that SetValues tests as a DataMember
    ''' prefix.
    ''' </summary>
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Stays Nothing until SetValues runs with a non-empty entity name. The prefix test in
    ''' SetValues then falls back to a placeholder that cannot match.
    ''' </summary>
    Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManager = value
        End Set
        Get
            Return Me._EntityManager
        End Get
    End Property
    ''' <summary>
    ''' Name of the entity whose fields back the grid. A FieldDescriptor tag on the column overrides
    ''' the name the caller passes.
    ''' </summary>
    Private _EntityName As String
    Property EntityName() As String
        Set(ByVal value As String)
            Me._EntityName = value
        End Set
        Get
            Return Me._EntityName
        End Get
    End Property

    ''' <summary>
    ''' Manager for the parent entity. Only the three-argument SetValues fills it, and only when the
    ''' parent descriptor is found.
    ''' </summary>
    Private _EntityManagerParent As CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' When set, its field descriptors replace the record-type fields in the math field combo.
    ''' </summary>
    Property EntityManagerParent() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            Me._EntityManagerParent = value
        End Set
        Get
            Return Me._EntityManagerParent
        End Get
    End Property
    ''' <summary>
    ''' Parent entity name from the three-argument SetValues. It is stored before the descriptor
    ''' lookup, so it keeps its value even when no parent manager is found.
    ''' </summary>
    Private _EntityNameParent As String
    Property EntityNameParent() As String
        Set(ByVal value As String)
            Me._EntityNameParent = value
        End Set
        Get
            Return Me._EntityNameParent
        End Get
    End Property
    ''' <summary>
    ''' Late-bound host application object. SetValues reads its CurrentViewName to choose which
    ''' record type's fields fill the math and date combos.
    ''' </summary>
    Private HostApplication As Object
    ''' <summary>
    ''' Host framework used for every descriptor lookup and for the backup call when OK is pressed.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Custom entity field matched to the column in SetValues; it can be Nothing. When set,
    ''' SetUIValues uses its type instead of its own argument, and GetFormatString takes its numeric
    ''' branch instead of the spinner-enabled branch.
    ''' </summary>
    Private FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

    Public ReadOnly Property GetColumColor() As System.Drawing.Color
        Get
            ' A default-constructed Color is Color.Empty, so callers can test IsEmpty to mean that
            ' no colour was chosen.
            Dim oEmptyColor As New System.Drawing.Color
            ' Black is treated as no colour. The test compares Name, so it matches the named
            ' colour Black; a black built from ARGB values has a hexadecimal Name and is returned
            ' unchanged.
            If UiColorButton1.SelectedColor.Name.ToUpper = "BLACK" Then
                Return oEmptyColor
            Else
                Return UiColorButton1.SelectedColor
            End If
        End Get
    End Property
    Public ReadOnly Property GetTextAlignment() As Janus.Windows.GridEX.TextAlignment
        Get
            ' Returns the backing field that the alignment buttons and SetValues set, not a value
            ' read from the buttons themselves.
            Return _SetAlignmnetSelections
        End Get
    End Property

    ''' <summary>
    ''' Holds the enum's default value until SetValues loads the column's alignment through
    ''' SetAlignmnetSelections.
    ''' </summary>
    Private _SetAlignmnetSelections As Janus.Windows.GridEX.TextAlignment
    'Work-around to deal with the buttons to set the alignment selector
    Private Sub SetAlignmnetSelections(ByVal txtAlignment As Janus.Windows.GridEX.TextAlignment)
        ' Stores the choice first, then sets all three buttons back to the control colour before
        ' highlighting one, so only one button ever looks selected.
        _SetAlignmnetSelections = txtAlignment

        btnAlignLeft.BackColor = System.Drawing.SystemColors.Control
        btnAlignCenter.BackColor = System.Drawing.SystemColors.Control
        btnAlignRight.BackColor = System.Drawing.SystemColors.Control

        ' Any value other than Center or Far, including Near, highlights the Left button.
        Select Case txtAlignment
            Case Janus.Windows.GridEX.TextAlignment.Center
                btnAlignCenter.BackColor = System.Drawing.Color.White
            Case Janus.Windows.GridEX.TextAlignment.Far
                btnAlignRight.BackColor = System.Drawing.Color.White
            Case Else
                btnAlignLeft.BackColor = System.Drawing.Color.White
        End Select
    End Sub
    Public ReadOnly Property GetDataMember() As String
        Get
            ' The combo holds DataMember strings in SetValues, or DataTable column names in
            ' SetNewValues, so the caller gets back the same kind of name that was loaded.
            Return Me.UiCmbField.SelectedValue
        End Get
    End Property

    Public ReadOnly Property GetColumnType() As Janus.Windows.GridEX.ColumnType
        Get
            ' SelectedValue is an Object converted implicitly to the enum; the type combo is
            ' filled with ColumnType values, so the conversion lines up with what was added.
            Return Me.UiCmbType.SelectedValue
        End Get
    End Property

    Public ReadOnly Property getDisplayButton() As Boolean

        Get
            ' SetValues and SetUIValues tick this box when the column's ButtonDisplayMode is
            ' DisplayWhenSelected, so the caller can map the check state back to that mode.
            Return Me.UiCheckDisplayButton.Checked
        End Get
    End Property
    Public ReadOnly Property GetMathField() As String
        Get
            ' "(none)" is the seed entry that SetValues and the three-argument overload put first
            ' in the list; choosing it means no running sum.
            If Me.UiCmbMathField.SelectedValue = "(none)" Then
                Return ""
            Else
                ' Example: choosing Amount gives "Sum column up to [Amount]". SetValues later
                ' takes the text between the first "[" and the first "]" of the header tooltip to
                ' reselect Amount, so this wording and that parsing must change together.
                Return "Sum column up to [" + Me.UiCmbMathField.SelectedValue + "]"
            End If
        End Get
    End Property
    Public ReadOnly Property GetCaption() As String
        Get
            ' Plain caption text; SetValues, SetNewValues and SetUIValues load it from the
            ' column's Caption.
            Return Me.txtCaption.Text
        End Get
    End Property

    ''' <summary>
    ''' True when the edited field is text or date-like. It decides whether the Total button counts
    ''' values or sums them.
    ''' </summary>
    Private _AggregateFunctionCharacter As Boolean = False

    Private Property AggregateFunctionCharacter() As Boolean
        Get
            Return Me._AggregateFunctionCharacter
        End Get

        Set(ByVal Value As Boolean)
            ' The setter also reconfigures the aggregate buttons. In character mode it hides
            ' Average and relabels Total as "Count"; in numeric mode it shows Average and restores
            ' "Total".
            Me._AggregateFunctionCharacter = Value
            If Value Then
                btnMathAverage.Visible = False
                btnMathTotal.Text = "Count"
            Else
                btnMathAverage.Visible = True
                btnMathTotal.Text = "Total"
            End If
        End Set

    End Property

    ''' <summary>
    ''' Stores the aggregate in _AggregateFunction for GetMathSelection and mirrors it on the three
    ''' buttons.
    ''' </summary>
    Private Sub SetMathSelection(ByVal value As AggregateFunction)
        _AggregateFunction = value

        ' Resets all three buttons before highlighting one, so an earlier highlight never lingers.
        btnMathTotal.BackColor = System.Drawing.SystemColors.Control
        btnMathAverage.BackColor = System.Drawing.SystemColors.Control
        btnMathNone.BackColor = System.Drawing.SystemColors.Control

        ' Count, Sum and ValueCount all light the Total button, so the highlight alone does not
        ' tell them apart; the backing field keeps the exact value. Any value not listed lights
        ' None.
        Select Case value
            Case AggregateFunction.Average
                btnMathAverage.BackColor = System.Drawing.Color.White
            Case AggregateFunction.Count
                btnMathTotal.BackColor = System.Drawing.Color.White
            Case AggregateFunction.Sum
                btnMathTotal.BackColor = System.Drawing.Color.White
            Case AggregateFunction.ValueCount
                btnMathTotal.BackColor = System.Drawing.Color.White
            Case Else
                btnMathNone.BackColor = System.Drawing.Color.White
        End Select

    End Sub
    ''' <summary>
    ''' Backing field for the aggregate choice. It is set only through SetMathSelection, from the
    ''' column or from the three aggregate buttons.
    ''' </summary>
    Private _AggregateFunction As AggregateFunction
    Public ReadOnly Property GetMathSelection() As Janus.Windows.GridEX.AggregateFunction
        Get
            Return _AggregateFunction
        End Get
    End Property

    Public ReadOnly Property GetGroupSelection() As Janus.Windows.GridEX.GroupInterval
        Get
            ' SelectedValue is converted implicitly to GroupInterval; the group combo is filled
            ' with GroupInterval values.
            Return Me.UiCmbGroup.SelectedValue
        End Get
    End Property
    Public ReadOnly Property GetCasing() As String
        Get
            ' Returns the combo text rather than a value: "Normal", "Upper", "Lower", or whatever
            ' CharacterCasing.ToString wrote when the column was loaded.
            Return Me.UiCmbCasing.Text
        End Get
    End Property
    ''' <summary>
    ''' Builds the final format string from the format combo value and, for numeric-style formats,
    ''' the decimal spinner. It returns String.Empty when nothing is selected.
    ''' </summary>
    Public ReadOnly Property GetFormatString() As String
        Get
            If Not Me.UiCmbFormat.SelectedValue Is Nothing Then
                Dim sValue As String = ""
                ' Combo values are short format codes such as "n", "c", "G", "p" or a date
                ' pattern; the display labels are not returned.
                sValue = (Me.UiCmbFormat.SelectedValue).ToString

                ' Old entries would be "Character" which is blank value.
                If sValue.ToUpper = "CHARACTER" Then sValue = ""

                ' With a field descriptor, the decision follows the field's type. Without one, it
                ' follows whether UiCmbFormat_SelectedIndexChanged left the spinner enabled for a
                ' non-date column.
                If Not Me.FieldDescriptor Is Nothing Then
                    ' Only Percent, Currency, Decimal and Number fields whose code starts with N,
                    ' C, P or G take the spinner value. Other codes, such as date patterns, pass
                    ' through unchanged.
                    If (Me.FieldDescriptor.ACTFieldType = FieldDataType.Percent Or Me.FieldDescriptor.ACTFieldType = FieldDataType.Currency _
                        Or Me.FieldDescriptor.ACTFieldType = FieldDataType.Decimal _
                        Or Me.FieldDescriptor.ACTFieldType = FieldDataType.Number) _
                        AndAlso _
                        (sValue.ToUpper.StartsWith("N") Or sValue.ToUpper.StartsWith("C") Or sValue.ToUpper.StartsWith("P") Or sValue.ToUpper.StartsWith("G")) Then
                        ' Example: a Currency field with "c" selected and the spinner at 2 gives
                        ' "C2". The letter is upper-cased and any characters after it are replaced
                        ' by the spinner value.
                        sValue = sValue.ToUpper.Substring(0, 1) & Me.numDecimalFormat.Value.ToString
                    End If
                Else
                    'If current column type is not date then we update format so
                    'the decimal value is updated via the dropdown menu
                    If Not (Me.GridexColumn.DataTypeCode = TypeCode.DateTime) And _
                    numDecimalFormat.Enabled Then
                        ' Only an exact single-letter code gets the spinner appended, and its case
                        ' is kept. Example: "n" with the spinner at 3 gives "n3", while "MMM dd"
                        ' or "" are returned as they are.
                        If sValue.ToUpper = "N" Or sValue.ToUpper = "C" Or sValue.ToUpper = "P" Or sValue.ToUpper = "G" Then
                            sValue = sValue & Me.numDecimalFormat.Value.ToString
                        End If
                    End If
                End If
                ' Empty string for the Character entry, otherwise the code, with decimals appended
                ' where the rules above apply.
                Return sValue
            Else
                Return String.Empty
            End If
        End Get
    End Property
    ''' <summary>
    ''' Derives an input mask name from GetFormatString. Two-character C, G and N formats become a
    ''' word plus the digit; anything else is returned unchanged.
    ''' </summary>
    Public ReadOnly Property GetInputMask() As String
        Get
            Dim sInputMask As String = String.Empty
            sInputMask = Me.GetFormatString
            ' The non-empty check keeps Substring(0, 1) from throwing on an empty format.
            If sInputMask <> String.Empty Then
                ' Example: "C2" becomes "Currency2". Each later test runs on the rewritten value,
                ' whose length is no longer 2, so a string is rewritten at most once.
                If sInputMask.ToUpper.Substring(0, 1) = "C" And sInputMask.Length = 2 Then
                    sInputMask = "Currency" & sInputMask.ToUpper.Substring(1, 1)

                End If
                ' Example: "g4" becomes "General4", because the test upper-cases the first letter.
                If sInputMask.ToUpper.Substring(0, 1) = "G" And sInputMask.Length = 2 Then
                    sInputMask = "General" & sInputMask.ToUpper.Substring(1, 1)

                End If
                ' Example: "n0" becomes "Numeric0". Percent codes such as "p2" and longer codes
                ' such as "C10" are not rewritten.
                If sInputMask.ToUpper.Substring(0, 1) = "N" And sInputMask.Length = 2 Then
                    sInputMask = "Numeric" & sInputMask.ToUpper.Substring(1, 1)
                End If
            End If
            Return sInputMask
        End Get
    End Property
    Public ReadOnly Property GetMultiLineValue() As Integer
        Get
            ' Maximum cell lines, loaded from the column's MaxLines.
            Return Me.numMultiLine.Value
        End Get
    End Property
    Public ReadOnly Property GetMultiLineCaptionValue() As Integer
        Get
            ' Loaded from the root table's HeaderLines, so it describes header height for the
            ' whole grid rather than this one column.
            Return Me.numMultiLineCaption.Value
        End Get
    End Property

    Public ReadOnly Property GetBoundImageSize() As System.Drawing.Size
        Get
            ' Width and height come from spinners loaded from the column's BoundImageSize. They
            ' are visible only while the type combo is on BoundImage.
            Dim intImageSize As System.Drawing.Size = New System.Drawing.Size(Me.intWidth.Value, Me.intHeight.Value)
            Return intImageSize
        End Get
    End Property

    Public Sub New(ByVal HostApplication As Object, ByVal HostFramework As Act.Framework.ActFramework, ByVal GridexColumn As Janus.Windows.GridEX.GridEXColumn)
        ' Runs the base form constructor before the designer builds controls, so the designer code
        ' runs on an initialized form.
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        ' Stored for descriptor lookups in SetValues and for the backup call in the OK handler.
        Me.HostFramework = HostFramework
        ' Stored before any SetValues call, so the event handlers that read the column have one
        ' from construction on.
        Me.GridexColumn = GridexColumn

        ' The details button becomes visible only when the file named by
        ' LogError.DisplayErrorsFileName exists; otherwise it keeps its designer visibility.
        If System.IO.File.Exists(LogError.DisplayErrorsFileName) Then
            Me.uiBtnDetails.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Loader for a grid whose DataSource is a DataTable. It fills the combos with fixed lists and
    ''' the table's column names, then copies the column's current settings into them. Any exception
    ''' is logged and stops the remaining steps.
    ''' </summary>
    Public Sub SetNewValues(ByRef column As GridEXColumn)

        Try
            ' Replaces the column given to the constructor, so later getters and handlers work on
            ' this one.
            Me.GridexColumn = column
            ' Fill Database Fields
            For Each oColumn As DataColumn In CType(Me.GridexColumn.Table.GridEX.DataSource, DataTable).Columns
                ' Casting DataSource to DataTable throws when the grid is bound to anything else;
                ' the outer Catch logs that and leaves the form mostly empty.
                Me.UiCmbField.Items.Add(oColumn.ColumnName)
            Next
            ' Preselects the table's first column, not the column being edited. Columns(0) throws
            ' on a table with no columns, which the outer Catch handles.
            Me.UiCmbField.SelectedValue = CType(Me.GridexColumn.Table.GridEX.DataSource, DataTable).Columns(0).ColumnName


            ' Casing entries are added but the combo is disabled a few lines below, so the value
            ' loaded from the column is shown but not editable.
            Me.UiCmbCasing.Items.Add("Normal")
            Me.UiCmbCasing.Items.Add("Upper")
            Me.UiCmbCasing.Items.Add("Lower")

            ' Value "" stands for character formatting. GetFormatString also maps a legacy
            ' "Character" value to "".
            Me.UiCmbFormat.Items.Add("Character", "")
            Me.UiCmbFormat.Items.Add("Numeric", "n")
            Me.UiCmbFormat.Items.Add("Currency", "c")
            Me.UiCmbFormat.Items.Add("General", "G")
            Me.UiCmbFormat.Items.Add("Percentage", "p")
            Me.UiCmbCasing.Enabled = False

            ' Every GroupInterval the form offers is listed here, whatever the column's data type.
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Day)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DistinctValues)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstDayOfWeek)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstHalfOfYear)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.LastDayOfWeek)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.MonthAndYear)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
            Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)

            Try
                ' Tag is late bound. A Nothing Tag, or one without DisplayName, throws; only the
                ' display name is skipped and logged, and loading continues.
                Me.txtDisplayName.Text = Me.GridexColumn.Tag.DisplayName
            Catch ex As Exception
                LogError.Write(ex, "GridexColumn.Tag.DisplayName")
            End Try
            Me.txtCaption.Text = Me.GridexColumn.Caption

            ' Keep this order: UiCmbType_SelectedIndexChanged treats index 2, the third item, as
            ' BoundImage.
            Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Text)
            Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Image)
            Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.BoundImage)
            Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Button)
            Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Link)
            Me.UiCmbType.SelectedValue = GridexColumn.ColumnType

            ' The box is only ever ticked here, never cleared, so it otherwise keeps its designer
            ' state.
            If Me.GridexColumn.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.DisplayWhenSelected Then Me.UiCheckDisplayButton.Checked = True

            Me.UiCmbGroup.SelectedValue = Me.GridexColumn.DefaultGroupInterval
            ' Selects the format from FormatString; the InputMask assignment below runs later and
            ' replaces this selection.
            Me.UiCmbFormat.SelectedValue = Me.GridexColumn.FormatString

            Me.UiCmbCasing.Text = Me.GridexColumn.CharacterCasing.ToString
            ' Goes through SetMathSelection so that the Total, Average and None buttons are
            ' highlighted as well as stored.
            Me.SetMathSelection(GridexColumn.AggregateFunction)
            Me.UiCmbFormat.SelectedValue = Me.GridexColumn.InputMask

            Me.numMultiLine.Value = Me.GridexColumn.MaxLines
        Catch ex As Exception
            ' Logged with this method's name; controls filled before the failure keep their
            ' values.
            LogError.Write(ex, "SetNewValues")
        End Try
    End Sub

    Public Sub SetValues(ByRef cColumn As GridEXColumn, ByVal sEntityName As String, ByVal sParentEntityName As String)
        ' Runs the full two-argument load first, so the parent step below only replaces the math
        ' field list.
        SetValues(cColumn, sEntityName)
        ' Without a parent name, the form keeps the record-type math fields that the two-argument
        ' load added.
        If sParentEntityName Is Nothing Then Exit Sub

        Me.EntityNameParent = sParentEntityName

        ' The parent is looked up by name in the host framework; a missing descriptor leaves
        ' EntityManagerParent unchanged.
        Dim oDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.EntityNameParent)
        If Not oDescriptor Is Nothing Then _
            Me.EntityManagerParent = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(oDescriptor)
        ' Exits when no parent manager is available, keeping the math list from the two-argument
        ' load.
        If Me.EntityManagerParent Is Nothing Then Exit Sub

        ' Fill Database Fields
        Me.UiCmbMathField.Items.Clear()
        ' Clearing discards the record-type fields and the selection the two-argument load made;
        ' "(none)" is put back first so GetMathField can return empty.
        Me.UiCmbMathField.Items.Add("(none)")
        ' This overload has no Try block, so a failed lookup or cast in this loop propagates to
        ' the caller.
        Dim oFields() As Act.Framework.ComponentModel.DBFieldDescriptor = Me.EntityManagerParent.GetFieldDescriptors
        Dim eField As CustomEntityFieldDescriptor
        For Each dbFieldDescriptor As Act.Framework.ComponentModel.DBFieldDescriptor In oFields
            ' Each descriptor is cast to CustomEntityFieldDescriptor to reach Alias, IsReadOnly
            ' and ACTFieldType.
            eField = CType(dbFieldDescriptor, CustomEntityFieldDescriptor)
            ' Fields without an alias are skipped because the alias is the text shown and returned
            ' by GetMathField.
            If Not eField.Alias Is Nothing Then
                If Not eField.IsReadOnly _
                 And (eField.ACTFieldType = Act.Framework.Database.FieldDataType.Character _
                    Or eField.ACTFieldType = Act.Framework.Database.FieldDataType.Character _
                    Or eField.ACTFieldType = Act.Framework.Database.FieldDataType.Currency _
                    Or eField.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                    Or eField.ACTFieldType = Act.Framework.Database.FieldDataType.Number) Then
                    ' Only writable Character, Currency, Decimal or Number fields are offered as
                    ' running-sum targets.
                    Me.UiCmbMathField.Items.Add(eField.Alias)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Main loader. It resolves the entity manager and field descriptor, fills the math and date
    ''' combos from the current view's record type, and loads colour, alignment, field list and
    ''' header lines. It then picks a data type from the DataMember prefix and, in most branches,
    ''' lets SetUIValues fill the format, casing and group lists. Exceptions are logged at the end,
    ''' skipping the steps that follow.
    ''' </summary>
    Public Sub SetValues(ByRef cColumn As GridEXColumn, ByVal sEntityName As String)
        Try
            Me.GridexColumn = cColumn

            ' VB string comparison treats Nothing and "" as equal, so both skip the entity lookup
            ' and leave EntityManager and FieldDescriptor as they were.
            If sEntityName <> Nothing Then
                If TypeOf cColumn.Tag Is Act.Framework.Database.FieldDescriptor Then
                    ' A column tagged with a FieldDescriptor names its own entity; the late-bound
                    ' entityname replaces the argument.
                    EntityName = cColumn.Tag.entityname
                Else
                    EntityName = sEntityName
                End If
                EntityManager = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Me.EntityName)

                ' Result may be Nothing. SetUIValues and GetFormatString then follow the data type
                ' passed in instead of a descriptor.
                FieldDescriptor = Gallanex.Common.Classes.CustomSubEntity.GetFieldDescriptorByANY(cColumn, Me.EntityManager)

            End If

            ' Seed entries: "(none)" is the value GetMathField maps to an empty result. Items are
            ' appended without clearing, so each call, including the one from uiBtnDetails_Click,
            ' adds these seeds and the field lists again.
            Me.cboMathDateStart.Items.Add("none")
            Me.cboMathDateEnd.Items.Add("none")
            Me.UiCmbMathField.Items.Add("(none)")

            Dim bIsContact As Boolean = False
            Dim bIsCompany As Boolean = False

            Dim bIsGroup As Boolean = False
            Dim bIsOpportunity As Boolean = False


            ' Late-bound call on the host. Any view name not listed, including an empty one, falls
            ' back to contact fields.
            Select Case Me.HostApplication.CurrentViewName
                Case "Act.UI.IContactListView"
                    bIsContact = True
                Case "Act.UI.IContactDetailView"
                    bIsContact = True
                Case "Act.UI.ICompanyListView"
                    bIsCompany = True
                Case "Act.UI.ICompanyDetailView"
                    bIsCompany = True
                Case "Act.UI.IGroupDetailView"
                    bIsGroup = True
                Case "Act.UI.IGroupListView"
                    bIsGroup = True
                Case "Act.UI.IOpportunityDetailView"
                    bIsOpportunity = True
                Case "Act.UI.IOpportunityView"
                    bIsOpportunity = True
                Case Else
                    bIsContact = True
            End Select

            'Fill database fields for math operations
            If bIsContact Then
                ' Only the contact branch fills the start and end date combos. Date, Time,
                ' DateTime and AnnualEvent fields go into both of them.
                For Each oField As Act.Framework.Contacts.ContactFieldDescriptor In Me.HostFramework.Contacts.GetFieldDescriptors
                    If oField.ACTFieldType = Act.Framework.Database.FieldDataType.AnnualEvent Or _
                        oField.ACTFieldType = Act.Framework.Database.FieldDataType.Date _
                        Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Time _
                        Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime Then
                        Me.cboMathDateStart.Items.Add(oField.DisplayName)
                        Me.cboMathDateEnd.Items.Add(oField.DisplayName)
                    End If
                    ' Fields without a display name cannot be shown or matched by GetMathField, so
                    ' they are left out of the math list.
                    If Not oField.DisplayName Is Nothing Then
                        ' Same filter as the parent-entity list: writable Character, Currency,
                        ' Decimal or Number fields only.
                        If Not oField.IsReadOnly _
                            And (oField.ACTFieldType = Act.Framework.Database.FieldDataType.Character _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Character _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Currency _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Number) Then
                            Me.UiCmbMathField.Items.Add(oField.DisplayName)
                        End If
                    End If
                Next
            End If
            ' Company fields feed only the math list; the date combos keep just their "none" seed.
            If bIsCompany Then
                'Fill company fields for math operations
                For Each oField As Act.Framework.Companies.CompanyFieldDescriptor In Me.HostFramework.Companies.GetFieldDescriptors
                    If Not oField.DisplayName Is Nothing Then
                        If Not oField.IsReadOnly _
                            And (oField.ACTFieldType = Act.Framework.Database.FieldDataType.Character _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Character _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Currency _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Number) Then
                            Me.UiCmbMathField.Items.Add(oField.DisplayName)
                        End If
                    End If
                Next
            End If
            ' Group fields use the same display-name and type filter as contacts and companies.
            If bIsGroup Then
                For Each oField As Act.Framework.Groups.GroupFieldDescriptor In Me.HostFramework.Groups.GetFieldDescriptors
                    If Not oField.DisplayName Is Nothing Then
                        If Not oField.IsReadOnly _
                            And (oField.ACTFieldType = Act.Framework.Database.FieldDataType.Character _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Character _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Currency _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Number) Then
                            Me.UiCmbMathField.Items.Add(oField.DisplayName)
                        End If
                    End If
                Next
            End If

            ' Opportunity fields come back as mutable entity descriptors but use the same filter.
            If bIsOpportunity Then
                For Each oField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor In Me.HostFramework.Opportunities.GetFieldDescriptors
                    If Not oField.DisplayName Is Nothing Then
                        If Not oField.IsReadOnly _
                            And (oField.ACTFieldType = Act.Framework.Database.FieldDataType.Character _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Character _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Currency _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Decimal _
                               Or oField.ACTFieldType = Act.Framework.Database.FieldDataType.Number) Then
                            Me.UiCmbMathField.Items.Add(oField.DisplayName)
                        End If
                    End If
                Next
            End If

            ' Sorting after the fills mixes the seed "(none)" in with the field names
            ' alphabetically.
            Me.UiCmbMathField.Sorted = True
            Try
                ' Recovers the running-sum field from the tooltip written with GetMathField's
                ' format. Example: in "Sum column up to [Amount]", "[" is at 17 and "]" is at 24,
                ' giving Substring(18, 6) = "Amount". A missing bracket or a Nothing tooltip
                ' throws and the selection is left unchanged.
                Me.UiCmbMathField.SelectedValue = (cColumn.HeaderToolTip.Substring((cColumn.HeaderToolTip.IndexOf("[") + 1), cColumn.HeaderToolTip.IndexOf("]") - (cColumn.HeaderToolTip.IndexOf("[") + 1)))
            Catch ex As Exception
                'Nothing to do, column not available
            End Try


            ' Colour and alignment load before any branching, so every DataMember prefix shows
            ' them.
            UiColorButton1.SelectedColor = cColumn.CellStyle.BackColor
            SetAlignmnetSelections(cColumn.TextAlignment)

            ' Fill Database Fields
            For Each oColumn As Janus.Windows.GridEX.GridEXColumn In GridexColumn.Table.GridEX.RootTable.Columns
                Me.UiCmbField.Items.Add(oColumn.DataMember)
            Next
            Me.UiCmbField.Sorted = True
            ' Selects the edited column's own field in the sorted list.
            Me.UiCmbField.SelectedValue = cColumn.DataMember

            ' Header lines are a root-table setting, so changing this affects every column's
            ' header.
            numMultiLineCaption.Value = Me.GridexColumn.GridEX.RootTable.HeaderLines

            Dim sFormatString As String = Me.GridexColumn.FormatString

            ' The placeholder is mixed-case while DataMember is upper-cased before the test, so
            ' without an entity manager the entity branch below cannot match.
            Dim sCurrentEntityName As String = "CurrentEntityName"
            ' Entity name is upper-cased to match the upper-cased DataMember. DirectCast throws if
            ' the manager is not a CustomEntityManager; the outer Catch handles that.
            If Not Me.EntityManager Is Nothing Then sCurrentEntityName = DirectCast(Me.EntityManager, CustomEntityManager(Of CustomSubEntityGallanex)).ManagedEntity.Name.ToUpper

            ' Branch order matters. The entity prefix is tested first, then HISTORY, NOTE,
            ' CONTACT, COMPANY, ACTIVITY and OPPORTUNITY, each with a trailing space. Anything
            ' else falls to the DataTypeCode branch, which fills the lists itself.
            If cColumn.DataMember.ToUpper.StartsWith(sCurrentEntityName & " ") Then 'check if starts with a tablename.

                Try
                    If Not Me.FieldDescriptor Is Nothing Then
                        ' With a descriptor its type is passed, although SetUIValues would prefer
                        ' the descriptor anyway; without one, the column is handled as Character.
                        SetUIValues(FieldDescriptor.ACTFieldType, Me.GridexColumn)
                    Else
                        SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                    End If
                Catch ex As Exception
                    ' The exception message becomes the dialog caption; only the inner steps are
                    ' skipped, so the bound image size is still loaded.
                    MessageBox.Show("Column was not found in the current database.", ex.Message.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            ElseIf cColumn.DataMember.ToUpper.StartsWith("HISTORY ") Then
                Try
                    ' Looks the history field up first. If that fails, the table below maps known
                    ' column names to types, and unknown names are treated as Character.
                    Dim historyFieldDescriptor As Act.Framework.Histories.HistoryFieldDescriptor = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(cColumn.DataMember, Me.HostFramework)
                    If Not historyFieldDescriptor Is Nothing Then
                        SetUIValues(historyFieldDescriptor.ACTFieldType, Me.GridexColumn)
                    Else
                        ' Example: "history duration" upper-cases to "HISTORY DURATION", maps to
                        ' Number, and the format list becomes Numeric, Currency, General and
                        ' Percentage.
                        If cColumn.DataMember.ToUpper = "HISTORY DETAILS" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Memo, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY CREATE_DATE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Date, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY EDIT_DATE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Date, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY HISTORY_TYPE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Number, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY DURATION" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Number, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY START_DATE_TIME" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Date, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY END_DATE_TIME" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Date, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY HISTORYID" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Number, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY HISTORYTYPEID" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Number, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY IS_PRIVATE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY LAST_EDITED_BY" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY PRIVATE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.YesNo, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY RECORD_CREATOR" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "HISTORY RECORD_MANAGER" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                        Else
                            SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show("Column was not found in the current database.", ex.Message.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            ElseIf cColumn.DataMember.ToUpper.StartsWith("NOTE ") Then

                Try
                    ' Notes use the same pattern: descriptor lookup first, then fixed names, then
                    ' Character.
                    Dim noteFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor = Gallanex.Common.Classes.Notes.GetNoteFieldDescriptorByANY(cColumn.DataMember, Me.HostFramework)

                    If Not noteFieldDescriptor Is Nothing Then
                        SetUIValues(noteFieldDescriptor.ACTFieldType, Me.GridexColumn)
                    Else
                        ' Example: "NOTE NOTE_DATE" maps to Date, so SetUIValues offers date
                        ' patterns and sets an empty column format to "d".
                        If cColumn.DataMember.ToUpper = "NOTE NOTE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Memo, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "NOTE CREATE_DATE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Date, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "NOTE EDIT_DATE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Date, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "NOTE IS_PRIVATE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "NOTE NOTE_DATE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Date, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "NOTE NOTE_TYPE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Number, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "NOTE NOTEID" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Number, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "NOTE NOTETYPEID" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Number, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "NOTE PRIVATE" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.YesNo, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "NOTE RECORD_CREATOR" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                        ElseIf cColumn.DataMember.ToUpper = "NOTE RECORD_MANAGER" Then
                            SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                        Else
                            SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show("Column was not found in the current database.", ex.Message.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            ElseIf cColumn.DataMember.ToUpper.StartsWith("CONTACT ") Then
                Try
                    ' A column tagged with a FieldDescriptor is formatted as Character through a
                    ' descriptor built on the spot; an untagged column is looked up by DataMember.
                    If TypeOf (cColumn.Tag) Is Act.Framework.Database.FieldDescriptor Then
                        Dim fldCont = New  _
                            Act.Framework.Database.FieldDescriptor("CONTACTID", "CONTACTID", _
                            Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.Character)
                        ' A New expression never yields Nothing, so this path always calls
                        ' SetUIValues with Character.
                        If Not fldCont Is Nothing Then SetUIValues(fldCont.FieldDataType, Me.GridexColumn)
                    Else
                        Dim oFieldDescriptor As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(cColumn.DataMember, Me.HostFramework)
                        ' When the lookup finds nothing, SetUIValues is not called, so the format,
                        ' casing and type lists are not refilled for this column.
                        If Not oFieldDescriptor Is Nothing Then SetUIValues(oFieldDescriptor.ACTFieldType, Me.GridexColumn)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Column was not found in the current database.", ex.Message.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            ElseIf cColumn.DataMember.ToUpper.StartsWith("COMPANY ") Then
                Try
                    If TypeOf (cColumn.Tag) Is Act.Framework.Database.FieldDescriptor Then
                        Dim fldComp = New  _
                            Act.Framework.Database.FieldDescriptor("COMPANYID", "COMPANYID", _
                             Act.Framework.RecordType.Company, Act.Framework.Database.FieldDataType.Character)
                        ' Company columns follow the contact logic: a tagged column becomes
                        ' Character, an untagged one is looked up and skipped when not found.
                        If Not fldComp Is Nothing Then SetUIValues(fldComp.FieldDataType, Me.GridexColumn)
                    Else
                        Dim oFieldDescriptor As Act.Framework.Companies.CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(cColumn.DataMember, Me.HostFramework)
                        If Not oFieldDescriptor Is Nothing Then SetUIValues(oFieldDescriptor.ACTFieldType, Me.GridexColumn)
                    End If
                Catch ex As Exception
                    MessageBox.Show("Column was not found in the current database.", ex.Message.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Try
            ElseIf cColumn.DataMember.ToUpper.StartsWith("ACTIVITY ") Then
                ' Running sums are switched off for activity columns. This branch has no inner
                ' Try, so a lookup failure goes to the outer Catch and skips the bound image size
                ' step.
                Me.UiCmbMathField.Enabled = False
                Dim oFieldDescriptor As Act.Framework.Activities.ActivityFieldDescriptor = Gallanex.Common.Classes.Activities.GetActivityFieldDescriptorByANY(Me.HostFramework, cColumn.DataMember)
                If Not oFieldDescriptor Is Nothing Then
                    SetUIValues(oFieldDescriptor.ACTFieldType, Me.GridexColumn)
                Else
                    ' Unknown activity fields are formatted as Character.
                    SetUIValues(Act.Framework.Database.FieldDataType.Character, Me.GridexColumn)
                End If
            ElseIf cColumn.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then
                ' Opportunity columns also disable running sums. dataType starts as Character and
                ' each path below may narrow it before the single SetUIValues call.
                Me.UiCmbMathField.Enabled = False
                Dim dataType As FieldDataType = Act.Framework.Database.FieldDataType.Character

                If Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                    Dim fldOpportunity As Act.Framework.Database.FieldDescriptor

                    If TypeOf (cColumn.Tag) Is Act.Framework.Database.FieldDescriptor Then
                        fldOpportunity = New  _
                            Act.Framework.Database.FieldDescriptor("OPPORTUNITYID", "OPPORTUNITYID", _
                            Act.Framework.RecordType.Company, Act.Framework.Database.FieldDataType.Character)
                        If Not fldOpportunity Is Nothing Then dataType = fldOpportunity.FieldDataType
                    Else
                        Dim mutableFieldDescriptorOpportunity As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                        'this line supports multiple tables in hierarchy
                        If cColumn.DataMember.LastIndexOf(".") = -1 Then
                            mutableFieldDescriptorOpportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, cColumn.DataMember.Replace("OPPORTUNITY ", ""))
                        Else
                            mutableFieldDescriptorOpportunity = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, cColumn.DataMember.Substring(cColumn.DataMember.LastIndexOf(".") + 1))
                        End If
                        If Not mutableFieldDescriptorOpportunity Is Nothing Then dataType = mutableFieldDescriptorOpportunity.ACTFieldType
                    End If

                Else
                    'this is for backwards compatibility
                    Try
                        Dim fldOpportunity As Act.Framework.Database.FieldDescriptor

                        If TypeOf (cColumn.Tag) Is Act.Framework.Database.FieldDescriptor Then
                            fldOpportunity = New  _
                                Act.Framework.Database.FieldDescriptor("OPPORTUNITYID", "OPPORTUNITYID", _
                                Act.Framework.RecordType.Company, Act.Framework.Database.FieldDataType.Character)
                            dataType = Act.Framework.Database.FieldDataType.Character
                        Else
                            Dim oFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor

                            'first search
                            oFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByDisplayName(Me.HostFramework, cColumn.Caption)
                            'second  search
                            If oFieldDescriptor Is Nothing Then oFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByColumnName(Me.HostFramework, "OPPORTUNITY", cColumn.DataMember.Replace("OPPORTUNITY ", ""))
                            'third search
                            If oFieldDescriptor Is Nothing Then oFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByColumnName(Me.HostFramework, cColumn.Tag.Substring(0, cColumn.Tag.indexof(".")), cColumn.Tag.Substring(cColumn.Tag.indexof(".") + 1))
                            'set data type
                            If Not oFieldDescriptor Is Nothing Then
                                dataType = oFieldDescriptor.ACTFieldType
                            Else
                                dataType = Act.Framework.Database.FieldDataType.Character
                            End If

                        End If
                    Catch ex As Exception
                        dataType = Act.Framework.Database.FieldDataType.Character
                    End Try
                End If

                ' Single call for every opportunity path, with Character when nothing better was
                ' found.
                SetUIValues(dataType, Me.GridexColumn)

            ElseIf cColumn.DataMember.ToUpper.StartsWith("OPPORTUNITY_PRODUCT ") Then
                ' The test needs the underscore, so "OPPORTUNITY_PRODUCT " never matches the
                ' "OPPORTUNITY " branch above; here only a message is shown and no format lists
                ' are filled.
                MessageBox.Show("Unsupported feature: OpportunityProductFieldDescriptor")

            Else


                ''Exception for Date type class so localized short version changes can be made
                Select Case cColumn.DataTypeCode
                    ' Fallback by the column's .NET type code; SetUIValues is not called, so this
                    ' branch loads caption, type, grouping, format and casing itself. DateTime
                    ' columns get duration formats and keep the aggregate mode set earlier.
                    Case TypeCode.DateTime
                        Me.UiCmbCasing.Items.Add("Normal")


                        ' Duration codes, not .NET date patterns. Each label shows the layout the
                        ' code stands for.
                        Me.UiCmbFormat.Items.Add("Seconds (#,### secs)", "S")
                        Me.UiCmbFormat.Items.Add("Minutes (## mins)", "M")
                        Me.UiCmbFormat.Items.Add("Hours (## hrs)", "H")
                        Me.UiCmbFormat.Items.Add("Days (## days)", "D")
                        Me.UiCmbFormat.Items.Add("Hours:Minutes (##:##)", "HH:MM")
                        Me.UiCmbFormat.Items.Add("Days:Hours (##:##)", "DD:HH")
                        Me.UiCmbFormat.Items.Add("Days:Hours:Minutes (##:##:##)", "DD:HH:MM")

                        Me.UiCmbFormat.Items.Add("Hours and Minutes (## hrs : ## mins)", "HM")
                        Me.UiCmbFormat.Items.Add("Days and Hours (## days : ## hrs)", "DHM")
                        Me.UiCmbFormat.Items.Add("Days, Hours and Minutes (## days : ## hrs: ## mins)", "DHM")

                        Me.UiCmbFormat.Items.Add("Days-Hours:Minutes (##-##:##)", "D-HH:MM")
                        Me.UiCmbFormat.Items.Add("Days-Hours (## days - ## hrs)", "DD-HH")
                        Me.UiCmbFormat.Items.Add("Days-Hours-Minutes (## days - ## hrs - ## mins)", "DD-HH-MM")

                        ' Casing is listed with "Normal" only and disabled for date columns.
                        Me.UiCmbCasing.Enabled = False

                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Day)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DistinctValues)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstDayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstHalfOfYear)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.LastDayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.MonthAndYear)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)

                    Case Else
                        ' Every non-date column gets the full casing and character/numeric format
                        ' lists.
                        Me.UiCmbCasing.Items.Add("Normal")
                        Me.UiCmbCasing.Items.Add("Upper")
                        Me.UiCmbCasing.Items.Add("Lower")


                        Me.UiCmbFormat.Items.Add("Character", "")
                        Me.UiCmbFormat.Items.Add("Numeric", "n")
                        Me.UiCmbFormat.Items.Add("Currency", "c")
                        Me.UiCmbFormat.Items.Add("General", "G")
                        Me.UiCmbFormat.Items.Add("Percentage", "p")


                        Me.UiCmbCasing.Enabled = False
                        ' Numeric aggregate mode: Total sums and Average is visible.
                        AggregateFunctionCharacter = False

                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Day)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DistinctValues)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstDayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstHalfOfYear)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.LastDayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.MonthAndYear)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)

                End Select

                Try
                    ' Late-bound DisplayName read, guarded like the one in SetNewValues; on
                    ' failure the display name is left unchanged and loading continues.
                    Me.txtDisplayName.Text = Me.GridexColumn.Tag.DisplayName
                Catch ex As Exception
                    LogError.Write(ex, "GridexColumn.Tag.DisplayName")
                End Try
                Me.txtCaption.Text = Me.GridexColumn.Caption

                Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Text)
                Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Image)
                Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.BoundImage)
                Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Button)
                Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Link)
                Me.UiCmbType.SelectedValue = Me.GridexColumn.ColumnType

                ' Only ticks the box; it is never cleared on this path.
                If Me.GridexColumn.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.DisplayWhenSelected Then Me.UiCheckDisplayButton.Checked = True

                Me.UiCmbGroup.SelectedValue = Me.GridexColumn.DefaultGroupInterval
                ' Splits a two-character C, G or N format into a lower-case code for the combo and
                ' a digit for the spinner, defaulting to 2 decimals. Example: "C3" selects "c"
                ' with the spinner at 3; "p2" stays as it is with 2. Unlike SetUIValues, this path
                ' leaves the column's FormatString untouched.
                sFormatString = Me.GridexColumn.FormatString
                Dim iDecimal As Integer = 2
                If sFormatString <> String.Empty Then
                    If Me.GridexColumn.FormatString.ToUpper.Substring(0, 1) = "C" And Me.GridexColumn.FormatString.Length = 2 Then
                        sFormatString = "c"
                        ' The one-character string is converted implicitly to Integer; a non-digit
                        ' such as "Cx" throws and the outer Catch skips the rest of the load.
                        iDecimal = Me.GridexColumn.FormatString.ToUpper.Substring(1, 1)

                    End If
                    If Me.GridexColumn.FormatString.ToUpper.Substring(0, 1) = "G" And Me.GridexColumn.FormatString.Length = 2 Then
                        sFormatString = "G"
                        iDecimal = Me.GridexColumn.FormatString.ToUpper.Substring(1, 1)

                    End If
                    If Me.GridexColumn.FormatString.ToUpper.Substring(0, 1) = "N" And Me.GridexColumn.FormatString.Length = 2 Then
                        sFormatString = "n"
                        iDecimal = Me.GridexColumn.FormatString.ToUpper.Substring(1, 1)
                    End If
                End If
                ' Selects the code so GetFormatString can rebuild the full format from it and the
                ' spinner.
                Me.UiCmbFormat.SelectedValue = sFormatString
                Me.numDecimalFormat.Value = iDecimal

                Me.UiCmbCasing.Text = Me.GridexColumn.CharacterCasing.ToString
                ' Loads the column's aggregate into the buttons and the backing field.
                SetMathSelection(GridexColumn.AggregateFunction)

                Me.numMultiLine.Value = Me.GridexColumn.MaxLines
            End If

            ' Separate Try so a failure here is logged without discarding the rest of the load.
            Try
                Me.intHeight.Value = Me.GridexColumn.BoundImageSize.Height
                Me.intWidth.Value = Me.GridexColumn.BoundImageSize.Width
            Catch ex As Exception
                LogError.Write(ex, "SetValues:BoundImageSize")
            End Try

        Catch ex As Exception
            LogError.Write(ex, "SetValues")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the format, casing and group lists for a field data type and copies the column's
    ''' settings into the controls. When FieldDescriptor is set, its type decides and the
    ''' ACTFieldType argument is ignored. The descriptor branch has no Case Else, so other types
    ''' leave the format list empty.
    ''' </summary>
    Private Sub SetUIValues(ByVal ACTFieldType As FieldDataType, ByVal GridexColumn As GridEXColumn)
        Try
            ' Only the format and casing lists are cleared. The group and type lists are appended
            ' to, so each call adds their items again.
            Me.UiCmbFormat.Items.Clear()
            Me.UiCmbCasing.Items.Clear()
            If Not Me.FieldDescriptor Is Nothing Then
                Select Case Me.FieldDescriptor.ACTFieldType
                    ' Text-like types, Percent among them, get the three casing options,
                    ' count-style aggregates and a single blank-format entry; the group list is
                    ' limited to Day, Default, Text and Value.
                    Case FieldDataType.YesNo, FieldDataType.Character, FieldDataType.Email, FieldDataType.Phone, FieldDataType.URL _
                        , FieldDataType.Memo, FieldDataType.Picture _
                        , FieldDataType.InitialCaps _
                    , FieldDataType.Percent _
                    , FieldDataType.Lowercase _
                    , FieldDataType.Uppercase
                        Me.UiCmbCasing.Items.Add("Normal")
                        Me.UiCmbCasing.Items.Add("Upper")
                        Me.UiCmbCasing.Items.Add("Lower")
                        AggregateFunctionCharacter = True
                        ' Memo fields label the blank format "Memo"; the argument branch below
                        ' always uses "Character".
                        If Me.FieldDescriptor.ACTFieldType = FieldDataType.Memo Then
                            Me.UiCmbFormat.Items.Add("Memo", "")
                        Else
                            Me.UiCmbFormat.Items.Add("Character", "")
                        End If

                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Day)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                    ' Each date entry shows today's date rendered with the pattern as its label
                    ' and stores the pattern as its value, so labels follow the current culture
                    ' while values stay fixed.
                    Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.AnnualEvent
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("d"), "d")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMMM dd, yyyy"), "MMMM dd, yyyy")

                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("g"), "g")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("dddd, MMMM dd, yyyy"), "dddd, MMMM dd, yyyy")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("f"), "f")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("F"), "F")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("t"), "t")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("T"), "T")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("r"), "r")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("s"), "s")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("yyyy-MM-dd"), "yyyy-MM-dd")


                        ' The label uses "M" and the value "m"; in .NET both standard specifiers
                        ' produce the month-day pattern.
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("M"), "m")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("Y"), "Y")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("yyyy") & " {4 digit year}", "yyyy")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("yy") & " {2 digit year}", "yy")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM"), "MMM")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM dd"), "MMM dd")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM, yyyy"), "MMM, yyyy")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MM-yyyy"), "MM-yyyy")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("dd") & " {Day of month}", "dd")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MM") & " {Month of year}", "MM")

                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("ddd") & " {Day Name}", "ddd")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("dddd") & " {Day Name Long}", "dddd")
                        ' "AGE:" values are not .NET date format strings; they are stored as codes
                        ' like the duration codes.
                        Me.UiCmbFormat.Items.Add("Age {Days}", "AGE:D")
                        Me.UiCmbFormat.Items.Add("Age {Months}", "AGE:M")
                        Me.UiCmbFormat.Items.Add("Age {Months, Days}", "AGE:MD")
                        Me.UiCmbFormat.Items.Add("Age {Years}", "AGE:Y")
                        Me.UiCmbFormat.Items.Add("Age {Years, Months}", "AGE:YM")
                        Me.UiCmbFormat.Items.Add("Age {Years, Months, Days}", "AGE:YMD")

                        Me.UiCmbCasing.Enabled = False
                        ' Date columns use count-style aggregates, so Total becomes Count and
                        ' Average is hidden.
                        AggregateFunctionCharacter = True

                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Day)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DistinctValues)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstDayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstHalfOfYear)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.LastDayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.MonthAndYear)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)


                        ' Writes straight to the grid column, so an empty format becomes "d" even
                        ' if the dialog is later cancelled.
                        If GridexColumn.FormatString = String.Empty Then GridexColumn.FormatString = "d"
                    ' Numeric types have no Character entry, so the blank format cannot be chosen
                    ' for them.
                    Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.Decimal
                        Me.UiCmbFormat.Items.Add("Numeric", "n")
                        Me.UiCmbFormat.Items.Add("Currency", "c")
                        Me.UiCmbFormat.Items.Add("General", "G")
                        Me.UiCmbFormat.Items.Add("Percentage", "p")
                        Me.UiCmbCasing.Enabled = False
                        AggregateFunctionCharacter = False

                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Day)

                        ' Defaults set on the column when it has no format: Currency gets "c",
                        ' Decimal "d" and Number "g"; any other type in this case is left empty.
                        If GridexColumn.FormatString = String.Empty Then
                            Select Case Me.FieldDescriptor.ACTFieldType
                                Case FieldDataType.Currency
                                    GridexColumn.FormatString = "c"
                                Case FieldDataType.Decimal
                                    GridexColumn.FormatString = "d"
                                Case FieldDataType.Number
                                    GridexColumn.FormatString = "g"
                            End Select
                        End If
                End Select
            Else


                ' Used when no descriptor matched: the argument decides, and Case Else offers the
                ' full character and numeric list for any other type.
                Select Case ACTFieldType
                    Case FieldDataType.YesNo, FieldDataType.Character, FieldDataType.Email, FieldDataType.Phone, FieldDataType.URL _
                        , FieldDataType.Memo, FieldDataType.Picture _
                        , FieldDataType.InitialCaps _
                    , FieldDataType.Percent _
                    , FieldDataType.Lowercase _
                    , FieldDataType.Uppercase
                        Me.UiCmbCasing.Items.Add("Normal")
                        Me.UiCmbCasing.Items.Add("Upper")
                        Me.UiCmbCasing.Items.Add("Lower")
                        AggregateFunctionCharacter = True
                        ' Every text-like type, Memo included, gets a single "Character" entry
                        ' here.
                        Me.UiCmbFormat.Items.Add("Character", "")

                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Day)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                    Case FieldDataType.Date, FieldDataType.DateTime, FieldDataType.Time, FieldDataType.AnnualEvent
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("d"), "d")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMMM dd, yyyy"), "MMMM dd, yyyy")

                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("g"), "g")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("dddd, MMMM dd, yyyy"), "dddd, MMMM dd, yyyy")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("f"), "f")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("F"), "F")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("t"), "t")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("T"), "T")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("r"), "r")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("s"), "s")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("yyyy-MM-dd"), "yyyy-MM-dd")


                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("M"), "m")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("Y"), "Y")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM"), "MMM")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM dd"), "MMM dd")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MMM, yyyy"), "MMM, yyyy")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MM-yyyy"), "MM-yyyy")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("dd") & " {Day of month}", "dd")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("MM") & " {Month of year}", "MM")

                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("ddd") & " {Day Name}", "ddd")
                        Me.UiCmbFormat.Items.Add(DateTime.Now.ToString("dddd") & " {Day Name Long}", "dddd")
                        Me.UiCmbFormat.Items.Add("Age {Days}", "AGE:D")
                        Me.UiCmbFormat.Items.Add("Age {Months}", "AGE:M")
                        Me.UiCmbFormat.Items.Add("Age {Months, Days}", "AGE:MD")
                        Me.UiCmbFormat.Items.Add("Age {Years}", "AGE:Y")
                        Me.UiCmbFormat.Items.Add("Age {Years, Months}", "AGE:YM")
                        Me.UiCmbFormat.Items.Add("Age {Years, Months, Days}", "AGE:YMD")

                        Me.UiCmbCasing.Enabled = False
                        AggregateFunctionCharacter = True
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Day)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DistinctValues)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstDayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstHalfOfYear)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.LastDayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.MonthAndYear)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)


                        ' Same rule as the descriptor branch: an empty column format becomes "d".
                        If GridexColumn.FormatString = String.Empty Then GridexColumn.FormatString = "d"
                    Case FieldDataType.Number, FieldDataType.Currency, FieldDataType.Decimal
                        Me.UiCmbFormat.Items.Add("Numeric", "n")
                        Me.UiCmbFormat.Items.Add("Currency", "c")
                        Me.UiCmbFormat.Items.Add("General", "G")
                        Me.UiCmbFormat.Items.Add("Percentage", "p")
                        Me.UiCmbCasing.Enabled = False
                        AggregateFunctionCharacter = False

                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Day)

                        ' Same defaults as the descriptor branch, keyed on the argument instead.
                        If GridexColumn.FormatString = String.Empty Then
                            Select Case ACTFieldType
                                Case FieldDataType.Currency
                                    GridexColumn.FormatString = "c"
                                Case FieldDataType.Decimal
                                    GridexColumn.FormatString = "d"
                                Case FieldDataType.Number
                                    GridexColumn.FormatString = "g"
                            End Select
                        End If
                    ' For types not listed, such as ones this form has no special list for, the
                    ' combo offers every character and numeric code with numeric-style aggregates.
                    Case Else
                        Me.UiCmbCasing.Items.Add("Normal")
                        Me.UiCmbCasing.Items.Add("Upper")
                        Me.UiCmbCasing.Items.Add("Lower")


                        Me.UiCmbFormat.Items.Add("Character", "")
                        Me.UiCmbFormat.Items.Add("Numeric", "n")
                        Me.UiCmbFormat.Items.Add("Currency", "c")
                        Me.UiCmbFormat.Items.Add("General", "G")
                        Me.UiCmbFormat.Items.Add("Percentage", "p")


                        Me.UiCmbCasing.Enabled = False
                        AggregateFunctionCharacter = False

                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Day)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DistinctValues)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstDayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.FirstHalfOfYear)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.LastDayOfWeek)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.MonthAndYear)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        Me.UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)

                End Select
            End If
            Try
                ' A String Tag leaves the display name unchanged. A FieldDescriptor Tag supplies
                ' Name, any other object supplies a late-bound DisplayName, and no Tag falls back
                ' to the DataMember.
                If TypeOf (GridexColumn.Tag) Is System.String Then
                ElseIf Not GridexColumn.Tag Is Nothing Then ' Assume this is an Dictionary object
                    If TypeOf (GridexColumn.Tag) Is Act.Framework.Database.FieldDescriptor Then
                        Me.txtDisplayName.Text = GridexColumn.Tag.Name

                    Else
                        Me.txtDisplayName.Text = GridexColumn.Tag.DisplayName
                    End If
                Else
                    Me.txtDisplayName.Text = GridexColumn.DataMember
                End If

            Catch ex As Exception
                LogError.Write(ex, "GridexColumn.Tag.DisplayName")
            End Try
            ' Caption is reloaded here, so every branch that reaches SetUIValues shows it.
            Me.txtCaption.Text = GridexColumn.Caption

            Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Text)
            Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Image)
            Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.BoundImage)
            Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Button)
            Me.UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Link)
            ' Item order must stay as added, because UiCmbType_SelectedIndexChanged treats index 2
            ' as BoundImage.
            Me.UiCmbType.SelectedValue = GridexColumn.ColumnType

            ' Unlike SetNewValues, this sets the box both ways, so a reload after the details
            ' dialog can untick it.
            If GridexColumn.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.DisplayWhenSelected Then
                Me.UiCheckDisplayButton.Checked = True
            Else
                Me.UiCheckDisplayButton.Checked = False
            End If

            Me.UiCmbGroup.SelectedValue = GridexColumn.DefaultGroupInterval
            ' Splits a two-character C, G or N format into its digit and a one-letter code, and
            ' writes the short code back to the column. Example: "N0" sets the spinner to 0 and
            ' the column format to "n"; GetFormatString later rebuilds "n0". A non-digit second
            ' character makes Convert.ToInt32 throw and the outer Catch skip the remaining steps.
            Dim iDecimal As Integer = 2
            If GridexColumn.FormatString <> String.Empty Then
                If GridexColumn.FormatString.ToUpper.Substring(0, 1) = "C" And GridexColumn.FormatString.Length = 2 Then
                    iDecimal = Convert.ToInt32(GridexColumn.FormatString.ToUpper.Substring(1, 1))
                    GridexColumn.FormatString = "c"
                End If
                ' Each test reads the already rewritten FormatString, whose length is now 1, so at
                ' most one rewrite happens.
                If GridexColumn.FormatString.ToUpper.Substring(0, 1) = "G" And GridexColumn.FormatString.Length = 2 Then
                    iDecimal = Convert.ToInt32(GridexColumn.FormatString.ToUpper.Substring(1, 1))
                    GridexColumn.FormatString = "G"
                End If
                If GridexColumn.FormatString.ToUpper.Substring(0, 1) = "N" And GridexColumn.FormatString.Length = 2 Then
                    iDecimal = Convert.ToInt32(GridexColumn.FormatString.ToUpper.Substring(1, 1))
                    GridexColumn.FormatString = "n"
                End If
            End If
            Me.UiCmbFormat.SelectedValue = GridexColumn.FormatString
            ' Default of 2 decimals applies when the format has no digit to extract.
            Me.numDecimalFormat.Value = iDecimal

            Me.UiCmbCasing.Text = GridexColumn.CharacterCasing.ToString

            ' Sets the backing field and the button highlight from the column's aggregate.
            SetMathSelection(GridexColumn.AggregateFunction)

            Me.numMultiLine.Value = GridexColumn.MaxLines

        Catch ex As Exception
            ' Logged with this method's name; controls already filled keep their values.
            LogError.Write(ex, "SetUIValues")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the standard colour dialog seeded with the current colour. Only OK writes the choice
    ''' back, and the button is reached through sender, so any UIColorButton wired to this handler
    ''' works.
    ''' </summary>
    Private Sub UiColorButton1_MoreColorsButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiColorButton1.MoreColorsButtonClick
        Try


            Dim UiDialog As New ColorDialog
            UiDialog.Color = CType(sender, Janus.Windows.EditControls.UIColorButton).SelectedColor
            If UiDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                CType(sender, Janus.Windows.EditControls.UIColorButton).SelectedColor = UiDialog.Color
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiColorButton1_MoreColorsButtonClick")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the details form for the column modally, disposes it, then reruns the two-argument
    ''' SetValues so the controls reflect any change; that reload appends the list items again.
    ''' </summary>
    Private Sub uiBtnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDetails.Click
        Try

            Dim oFrmDetail As New Gallanex.Common.GridEx.frmSelectColumnDetails(Me.GridexColumn)
            oFrmDetail.ShowDialog()
            oFrmDetail.Dispose()
            SetValues(Me.GridexColumn, Me.EntityName)
        Catch ex As Exception
            LogError.Write(ex, "uiBtnDetails_Click")
        End Try

    End Sub
    ''' <summary>
    ''' Opens a field editor chosen by the table part of the Tag, expected as "TABLE.COLUMN". The
    ''' part before the first dot selects the case; a Tag with no dot is used whole.
    ''' </summary>
    Private Sub uiBtnDetailsACT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDetailsACT.Click
        Dim sStartname As String
        Try
            ' Late-bound conversion of Tag to String; a Tag of another type throws and the Catch
            ' logs it.
            sStartname = Me.GridexColumn.Tag

            If sStartname Is Nothing Then sStartname = ""
            ' A Nothing Tag reaches this late-bound indexof call, which throws and ends in the
            ' Catch rather than the Select.
            If Me.GridexColumn.Tag.indexof(".") <> -1 Then
                sStartname = Me.GridexColumn.Tag.Substring(0, Me.GridexColumn.Tag.indexof("."))
            End If
            Select Case sStartname


                ' Contact fields are found by display name, using the column's DataMember as that
                ' name.
                Case "TBL_CONTACT"
                    Dim fld As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(HostFramework, Me.GridexColumn.DataMember)
                    If Not fld Is Nothing Then
                        Dim oEditDetailFrm As New Gallanex.Common.GridEx.frmSelectColumnDetails(fld)
                        oEditDetailFrm.ShowDialog()
                        oEditDetailFrm.Dispose()

                    Else
                        MessageBox.Show("Could not edit this column : " + Me.GridexColumn.Tag, "Format Column", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                ' VB string matching treats Nothing as "", so this case also catches an empty
                ' start name.
                Case "TBL_OPPORTUNITY", Nothing
                    ' The table name from the Tag and the DataMember are passed as the lookup
                    ' keys.
                    Dim OpportunityFieldDescriptor As Act.Framework.Opportunities.OpportunityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByColumnName( _
                                           Me.HostFramework, sStartname, Me.GridexColumn.DataMember)
                    If Not OpportunityFieldDescriptor Is Nothing Then
                        Dim oEditDetailFrm As New Gallanex.Common.GridEx.frmSelectColumnDetails(OpportunityFieldDescriptor)
                        oEditDetailFrm.ShowDialog()
                        oEditDetailFrm.Dispose()

                    Else
                        MessageBox.Show("Could not edit this column : " + Me.GridexColumn.Tag, "Format Column", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Case "TBL_OPPORTUNITY_PRODUCT"
                    MessageBox.Show("Unsupported feature: OpportunityProductFieldDescriptor")
                ' Table prefixes handled only with a message; nothing is edited for them.
                Case "WEB_SERVICES"
                    MessageBox.Show("Could not edit this column because its a web service column.", "Edit Column", MessageBoxButtons.OK)
                Case "FLD_CUSTOM"
                    MessageBox.Show("Could not edit this column because its a custom column.", "Edit Column", MessageBoxButtons.OK)
                Case Else
                    MessageBox.Show("Could not edit this column.", "Edit Column", MessageBoxButtons.OK)

            End Select

        Catch ex As System.Exception
            ' Logged under the name of the other details handler.
            LogError.Write(ex, "uiBtnDetails_Click")
        End Try
    End Sub
#Region "Button Control events"

    ''' <summary>
    ''' OK saves the backup settings through the toolkit, then closes with DialogResult.OK. Callers
    ''' should read the Get properties only after that result.
    ''' </summary>
    Private Sub UiBtnClose_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles UiBtnOK.Click

        'Update the backup settings.
        Gallanex.Common.Toolkit.Backup.BackupImpactSettings(HostFramework)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub UiBtnCancel_Click( _
        ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles UiBtnCancel.Click

        ' Closing a modal form without setting DialogResult makes ShowDialog return Cancel, and no
        ' backup is made.
        Me.Close()
    End Sub

#End Region

#Region "Scope Changes"

    ''' <summary>
    ''' Fills a combo with every value of an enum type. The values are copied into an Object array
    ''' so that AddRange accepts them.
    ''' </summary>
    Private Sub FillComboWithEnumValues( _
        ByVal combo As Janus.Windows.EditControls.UIComboBox, _
        ByVal enumType As System.Type)
        Try

            Dim oAry As Array = System.Enum.GetValues(enumType)
            Dim ary() As Object
            ' For an enum with no values, ReDim with upper bound -1 yields an empty array, so
            ' nothing is added.
            ReDim ary(oAry.Length - 1)
            oAry.CopyTo(ary, 0)
            combo.Items.AddRange(ary)
        Catch ex As Exception
            LogError.Write(ex, "FillComboWithEnumValues")
        End Try
    End Sub


    Private Sub UiCmbFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiCmbFormat.SelectedIndexChanged
        ' The decimal spinner is enabled only for an exact single-letter C, G, P or N code, in
        ' either case. GetFormatString's descriptor-less branch checks this Enabled state before
        ' appending digits.
        If Me.UiCmbFormat.SelectedValue IsNot Nothing AndAlso (Me.UiCmbFormat.SelectedValue.ToString.ToUpper = "C" Or Me.UiCmbFormat.SelectedValue.ToString.ToUpper = "G" Or Me.UiCmbFormat.SelectedValue.ToString.ToUpper = "P" _
        Or Me.UiCmbFormat.SelectedValue.ToString.ToUpper = "N") Then
            Me.numDecimalFormat.Enabled = True
        Else
            Me.numDecimalFormat.Enabled = False
        End If

        ' Date columns keep the spinner disabled whatever code is chosen, matching
        ' GetFormatString's DateTime check.
        If Me.GridexColumn.DataTypeCode = TypeCode.DateTime Then
            numDecimalFormat.Enabled = False
        End If
    End Sub

    Private Sub UiCmbField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiCmbField.SelectedIndexChanged
        ' Returns early for this separator value, so it does nothing when picked.
        If UiCmbField.SelectedValue = "__________________________" Then
            Exit Sub
        End If
        If UiCmbField.SelectedValue = "New ACT Field..." Then
            ' Only a message is shown; the selection stays on this entry, and GetDataMember would
            ' return it.
            MessageBox.Show("New ACT Field not implemented in this build.", "New ACT Field", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnAlignLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlignLeft.Click
        ' Near is shown on the Left button, matching the default case of SetAlignmnetSelections.
        SetAlignmnetSelections(Janus.Windows.GridEX.TextAlignment.Near)
    End Sub

    Private Sub btnAlignCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlignCenter.Click
        SetAlignmnetSelections(Janus.Windows.GridEX.TextAlignment.Center)
    End Sub

    Private Sub btnAlignRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlignRight.Click
        SetAlignmnetSelections(Janus.Windows.GridEX.TextAlignment.Far)
    End Sub
    Private Sub btnMathTotal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMathTotal.Click
        ' In character mode Total means ValueCount, otherwise Sum; both light the Total button.
        ' Focus then moves to OK.
        If AggregateFunctionCharacter Then
            SetMathSelection(AggregateFunction.ValueCount)
        Else
            SetMathSelection(AggregateFunction.Sum)
        End If
        Me.UiBtnOK.Focus()
    End Sub

    Private Sub btnMathAverage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMathAverage.Click
        ' Average is hidden in character mode, so this applies only to numeric-style fields.
        SetMathSelection(AggregateFunction.Average)
        Me.UiBtnOK.Focus()
    End Sub

    Private Sub btnMathNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMathNone.Click
        ' Clears the aggregate; None is the only button lit afterward.
        SetMathSelection(AggregateFunction.None)
        Me.UiBtnOK.Focus()
    End Sub

    Private Sub UiCmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiCmbType.SelectedIndexChanged
        ' Index 2 is BoundImage in every type list this form builds. That type shows the width and
        ' height spinners, relabels Label5 as "Image:", and hides the casing and grouping
        ' controls; any other type restores them.
        If Me.UiCmbType.SelectedIndex = 2 Then
            Me.intWidth.Visible = True
            Me.intHeight.Visible = True
            Me.lblWidth.Visible = True
            Me.lblHeight.Visible = True
            Me.Label5.Text = "Image:"
            Me.UiCmbCasing.Visible = False
            Me.lblGrouping.Visible = False
            Me.UiCmbGroup.Visible = False
        Else
            Me.intWidth.Visible = False
            Me.intHeight.Visible = False
            Me.lblWidth.Visible = False
            Me.lblHeight.Visible = False
            Me.Label5.Text = "Casing:"
            Me.UiCmbCasing.Visible = True
            Me.lblGrouping.Visible = True
            Me.UiCmbGroup.Visible = True
        End If
    End Sub

#End Region
End Class
