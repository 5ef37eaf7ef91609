#Region " Summary "

''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
' Class:        frmSelectColumnEdit
' ------------------------------------------------------------------
'
' Responsible for selecting the options for a selected column.
'
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
#End Region

#Region " Imports "

Imports Act.Framework.Contacts
Imports Act.Framework.Activities
Imports Act.Framework.Database

Imports Janus.Windows.GridEX
Imports Act.Framework.Events
Imports Act.Framework.Companies
Imports Act.Framework.CustomEntities
Imports Act.Framework.ComponentModel
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities

#End Region

''' <summary>
''' Modal WinForms dialog that loads one grid column's current settings into its controls and
''' exposes the user's choices through read-only Get properties. The caller constructs it with the
''' host application and framework, then calls SetNewValues or one of the SetValues overloads to
''' fill the combos, shows the dialog, and reads the Get properties after OK. SetValues stores the
''' column, resolves an entity manager and field descriptor from the entity name, and picks the ACT
''' record type whose numeric and date fields fill the math combos. It then branches on the column's
''' DataMember prefix to find a field type and hands it to SetUIValues, which rebuilds the format,
''' casing and math lists for that type. The stored column and FieldDescriptor are shared state:
''' GetFormatString behaves differently depending on whether SetValues found a descriptor, so
''' SetValues must run before the properties are read.
''' </summary>
Public Class frmSelectColumnEdit

    Inherits System.Windows.Forms.Form

#Region "   Constructor "

    ''' <summary>
    ''' Keeps the host application and framework for later descriptor lookups in SetValues and the
    ''' details handlers. InitializeComponent must run first so the button, panel and form size set
    ''' below exist.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)
        MyBase.New()

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        ' The Details button, which opens a property grid over the raw column, appears only when
        ' the file named by LogError.DisplayErrorsFileName exists on disk.
        If System.IO.File.Exists(LogError.DisplayErrorsFileName) Then
            uiBtnDetails.Visible = True
        End If
        ' The condition is the constant True, so the virtual-math panel is always hidden and the
        ' form is sized 700 by 385. The taller 510-pixel layout in the Else part does not run.
        If True Then

            Me.pnlVirtualMath.Visible = False
            Me.Size = New System.Drawing.Size(700, 385)

        Else

            Me.pnlVirtualMath.Visible = True
            Me.Size = New System.Drawing.Size(700, 510)

        End If

    End Sub

#End Region

#Region "   Private Properties "

    ' Private Property to hold the current column. 
    Private Property GridexColumn() As Janus.Windows.GridEX.GridEXColumn

    ' The Entity Manager.
    Public Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    ''' <summary>
    ''' Set by SetValues when a non-empty entity name is passed. uiBtnDetails_Click passes it back
    ''' into SetValues to refresh the controls after the property grid closes.
    ''' </summary>
    Public Property EntityName() As String

    'Parent entity.
    Public Property EntityManagerParent() As Act.Framework.CustomEntities.CustomSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)
    ''' <summary>
    ''' Set only by the three-argument SetValues. Its descriptor supplies the aliases that replace
    ''' the math-field list.
    ''' </summary>
    Public Property EntityNameParent() As String

    Private HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Source of every Contacts, Companies, Groups, custom-entity, activity and opportunity
    ''' descriptor lookup in this form.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Resolved by SetValues from the column and EntityManager when an entity name is given. When
    ''' it is not Nothing, SetUIValues branches on its field type instead of its own parameter, and
    ''' GetFormatString applies the numeric-prefix rule. It keeps its earlier value when a later
    ''' SetValues call has no entity name.
    ''' </summary>
    Private FieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

#End Region

#Region "   Public ReadOnly Properties "


    ' Get the selected color.
    Public ReadOnly Property GetColumColor() As System.Drawing.Color
        Get
            ' colColor is never assigned, so it holds the default Color structure. A black
            ' selection is therefore reported as that default value and not as black. The test
            ' compares the colour's Name, so only a colour whose Name is "Black" matches. A black
            ' picked as raw ARGB from the dialog has a hex Name such as "ff000000" and is returned
            ' unchanged.
            Dim colColor As Color
            If UiColorButton1.SelectedColor.Name.ToUpper = "BLACK" Then
                Return colColor
            Else
                Return UiColorButton1.SelectedColor
            End If

        End Get
    End Property

    ' Get the selected data member.
    Public ReadOnly Property GetDataMember() As String
        Get
            ' Returns the selected field combo value as a String through implicit conversion.
            ' SetValues fills the combo from the root table's DataMembers, and SetNewValues fills
            ' it from the DataTable column names.
            Return UiCmbField.SelectedValue
        End Get
    End Property

    ' Get the selected column type.
    Public ReadOnly Property GetColumnType() As Janus.Windows.GridEX.ColumnType
        Get
            ' SelectedValue is an Object holding one of the ColumnType items that SetNewValues,
            ' SetValues or SetUIValues added. It is converted implicitly to the enum on return.
            Return UiCmbType.SelectedValue
        End Get
    End Property

    ' Display the edit button.
    Public ReadOnly Property getDisplayButton() As Boolean
        Get
            ' True when the column's ButtonDisplayMode was Always at load time, or when the user
            ' has since ticked the box.
            Return UiCheckDisplayButton.Checked
        End Get
    End Property

    ' Get the selected math field.
    Public ReadOnly Property GetMathField() As String
        Get
            ' "(none)" is the first item every SetValues path adds and maps to an empty string.
            ' Any other field is wrapped into header tooltip text, for example "Amount" becomes
            ' "Sum column up to [Amount]". SetValues later reads the text between the brackets
            ' back out of HeaderToolTip to restore the selection.
            If UiCmbMathField.SelectedValue = "(none)" Then
                Return ""
            Else
                Return ("Sum column up to [" + UiCmbMathField.SelectedValue + "]")
            End If
        End Get
    End Property

    'Get the new caption value.
    Public ReadOnly Property GetCaption() As String
        Get
            Return txtCaption.Text
        End Get
    End Property

    ' Get the selected math string.
    Public ReadOnly Property GetMathSelection() As String
        Get
            ' Returns the visible text, such as "Sum" or "StdDeviation", and not an enum value. At
            ' load the text is set from AggregateFunction.ToString, so names match the enum's
            ' member names.
            Return UiCmbMath.Text
        End Get
    End Property

    ' Get the selected group type.
    Public ReadOnly Property GetGroupSelection() As Janus.Windows.GridEX.GroupInterval
        Get
            ' The combo items are GroupInterval values added by SetNewValues, SetValues or
            ' SetUIValues, so SelectedValue converts straight back to the enum.
            Return UiCmbGroup.SelectedValue
        End Get
    End Property

    ' Get the selected casing string.
    Public ReadOnly Property GetCasing() As String
        Get
            ' Returns "Normal", "Upper" or "Lower", or whatever CharacterCasing.ToString produced
            ' at load. The casing combo is disabled in most load paths, so the returned text
            ' usually stays the loaded value.
            Return UiCmbCasing.Text
        End Get
    End Property

    ' Get the formatting code.
    Public ReadOnly Property GetFormatString() As String
        Get
            ' Builds a format string from the format combo value and the decimals spinner.
            ' "Character" (value "") collapses to empty. With a FieldDescriptor whose type code is
            ' 15, 8, 9 or 7, any value starting with N, C, P or G becomes that letter upper-cased
            ' plus the spinner: "n" with spinner 3 gives "N3". Without a descriptor, only an exact
            ' single letter gets digits appended, and its case is kept: "c" with spinner 2 gives
            ' "c2". Every other value, such as a date pattern, is returned unchanged.
            Dim sFormat As String
            Dim iFormat As Integer
            ' With nothing selected the result is String.Empty, which GetInputMask also treats as
            ' no mask.
            If Not UiCmbFormat.SelectedValue Is Nothing Then
                sFormat = ""
                sFormat = UiCmbFormat.SelectedValue.ToString
                If sFormat.ToUpper = "CHARACTER" Then
                    sFormat = ""
                End If

                If Not FieldDescriptor Is Nothing Then
                    Dim IsNumeric As Boolean = ((FieldDescriptor.ACTFieldType = 15) Or (FieldDescriptor.ACTFieldType = 8) Or (FieldDescriptor.ACTFieldType = 9) Or (FieldDescriptor.ACTFieldType = 7))
                    If IsNumeric Then
                        Dim OK As Boolean = (sFormat.ToUpper.StartsWith("N") Or sFormat.ToUpper.StartsWith("C") Or sFormat.ToUpper.StartsWith("P") Or sFormat.ToUpper.StartsWith("G"))
                        If OK Then

                            ' Only the first letter is kept, so an already numbered value such as
                            ' "N2" is rebuilt from the current spinner rather than growing to
                            ' "N23".
                            Dim ch As String = sFormat.ToUpper.Substring(0, 1)
                            iFormat = numDecimalFormat.Value
                            sFormat = ch + iFormat.ToString


                        End If

                    End If


                Else
                    ' The spinner's Enabled state is kept by UiCmbFormat_SelectedIndexChanged, so
                    ' digits are only appended while a C, G, P or N item is selected.
                    If numDecimalFormat.Enabled Then
                        Dim OK As Boolean = (sFormat.ToUpper = "N" Or sFormat.ToUpper = "C" Or sFormat.ToUpper = "P" Or sFormat.ToUpper = "G")
                        If OK Then
                            iFormat = numDecimalFormat.Value
                            sFormat += iFormat.ToString
                        End If

                    End If

                End If

                Return sFormat

            Else
                Return String.Empty
            End If

        End Get
    End Property

    ' Get the input mask.
    Public ReadOnly Property GetInputMask() As String
        Get
            ' Derives the mask from GetFormatString and expands only two-character C, G and N
            ' codes into words: "C2" becomes "Currency2", "n4" becomes "Numeric4" and "G3" becomes
            ' "General3". "P2", "N10" and date patterns come back unchanged. The empty check has
            ' to come before Substring(0, 1), which would throw on an empty string.
            Dim strInputMask As String = String.Empty
            strInputMask = GetFormatString

            If Not strInputMask = String.Empty Then
                ' The three checks run in order on the same variable. After one expansion the
                ' length is no longer 2, so a later check cannot fire on the expanded text.
                If strInputMask.ToUpper.Substring(0, 1) = "C" And strInputMask.Length = 2 Then
                    strInputMask = "Currency" + strInputMask.ToUpper.Substring(1, 1)
                End If

                If strInputMask.ToUpper.Substring(0, 1) = "G" And strInputMask.Length = 2 Then
                    strInputMask = "General" + strInputMask.ToUpper.Substring(1, 1)
                End If

                If strInputMask.ToUpper.Substring(0, 1) = "N" And strInputMask.Length = 2 Then
                    strInputMask = "Numeric" + strInputMask.ToUpper.Substring(1, 1)
                End If

            End If
            Return strInputMask
        End Get
    End Property

    ' Get the multi line value.
    Public ReadOnly Property GetMultiLineValue() As Integer
        Get
            ' The spinner's Decimal value is narrowed to Integer on return. It is loaded from the
            ' column's MaxLines.
            Return numMultiLine.Value
        End Get
    End Property

    ' Get the multi line caption value.
    Public ReadOnly Property GetMultiLineCaptionValue() As Integer
        Get
            ' Loaded by SetValues from the root table's HeaderLines, which applies to the whole
            ' grid header and not to this column alone.
            Return numMultiLineCaption.Value
        End Get
    End Property

#End Region

#Region "   Public Methods "

    ' This is called when the form is loaded. 
    Public Sub SetNewValues(ByRef column As Janus.Windows.GridEX.GridEXColumn)

        ' Fills the dialog for a column without entity lookups. Field names come from the grid's
        ' DataSource, which must be a DataTable, otherwise the cast throws. Any exception is
        ' logged and the steps after the failing one are skipped, which leaves the form partly
        ' filled. A table with no columns fails at Item(0) before any other combo is filled.
        Try
            GridexColumn = column

            For Each objColumn As DataColumn In CType(GridexColumn.Table.GridEX.DataSource, DataTable).Columns
                UiCmbField.Items.Add(objColumn.ColumnName)
            Next
            UiCmbField.SelectedValue = CType(GridexColumn.Table.GridEX.DataSource, DataTable).Columns.Item(0).ColumnName

            UiCmbCasing.Items.Add("Normal")
            UiCmbCasing.Items.Add("Upper")
            UiCmbCasing.Items.Add("Lower")

            ' Each item pairs display text with the value that GetFormatString reads, for example
            ' "Currency" carries "c".
            UiCmbFormat.Items.Add("Character", "")
            UiCmbFormat.Items.Add("Numeric", "n")
            UiCmbFormat.Items.Add("Currency", "c")
            UiCmbFormat.Items.Add("General", "G")
            UiCmbFormat.Items.Add("Percentage", "p")

            ' Casing is filled and then disabled, so the user sees the loaded casing but cannot
            ' change it.
            UiCmbCasing.Enabled = False


            UiCmbMath.Items.Add("None")
            UiCmbMath.Items.Add("Count")
            UiCmbMath.Items.Add("Sum")
            UiCmbMath.Items.Add("Average")
            UiCmbMath.Items.Add("Min")
            UiCmbMath.Items.Add("Max")
            UiCmbMath.Items.Add("StdDeviation")
            UiCmbMath.Items.Add("ValueCount")

            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)
            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)

            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Month)
            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Days)
            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.WeekOfYear)
            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)

            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Hour)
            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Alphabetical)
            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
            UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Minute)

            Try
                ' Tag is accessed late-bound. If Tag has no DisplayName member, for example when
                ' it is a String, the error is logged and the display name box keeps its previous
                ' text.
                txtDisplayName.Text = GridexColumn.Tag.DisplayName
            Catch ex As Exception
                LogError.Write(ex, "GridexColumn.Tag.DisplayName")

            End Try

            txtCaption.Text = GridexColumn.Caption

            UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Text)
            UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Empty)
            UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.CheckBox)
            UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Image)
            UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.ImageAndText)
            UiCmbType.SelectedValue = GridexColumn.ColumnType

            If GridexColumn.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always Then
                UiCheckDisplayButton.Checked = True
            End If

            UiCmbGroup.SelectedValue = GridexColumn.DefaultGroupInterval
            ' The format combo is selected from FormatString and then again from InputMask, so the
            ' InputMask assignment is the one that stays when both match an item.
            UiCmbFormat.SelectedValue = GridexColumn.FormatString
            UiCmbCasing.Text = GridexColumn.CharacterCasing.ToString
            UiCmbMath.Text = GridexColumn.AggregateFunction.ToString
            UiCmbFormat.SelectedValue = GridexColumn.InputMask
            numMultiLine.Value = GridexColumn.MaxLines

        Catch ex As Exception
            LogError.Write(ex, "SetNewValues")
        End Try

    End Sub

    ' This is called when the form is loaded. 
    Public Sub SetValues(ByRef cColumn As Janus.Windows.GridEX.GridEXColumn, ByVal sEntityName As String, ByVal sParentEntityName As String)

        ' Runs the two-argument overload first, which fills every control from the column's own
        ' entity. Then, when a parent entity name is given, the math-field list is rebuilt from
        ' the parent's fields.
        SetValues(cColumn, sEntityName)
        If Not sParentEntityName Is Nothing Then
            EntityNameParent = sParentEntityName
            ' The parent manager is set only when a descriptor is found. The field loop below
            ' reads EntityManagerParent, so a name with no descriptor leads to an exception there.
            Dim ced As CustomEntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, EntityNameParent)

            If Not ced Is Nothing Then
                Me.EntityManagerParent = HostFramework.CustomEntities.GetSubEntityManager(Of Gallanex.Common.Classes.CustomSubEntityGallanex)(ced)
            End If

            ' Clearing removes every field the two-argument overload added, including one selected
            ' from the header tooltip. Only "(none)" and the parent's fields remain, and the
            ' earlier selection is not applied again here.
            UiCmbMathField.Items.Clear()
            UiCmbMathField.Items.Add("(none)")

            ' lets create some fields.
            EntityManagerParent.GetFieldDescriptors()
            ' Each descriptor is cast to CustomEntityFieldDescriptor. A parent field is offered
            ' for math only when it has an alias, is writable and has type code 1, 8, 9 or 7.
            Dim arFieldDescriptors As DBFieldDescriptor() = EntityManagerParent.GetFieldDescriptors
            Dim fdParent As CustomEntityFieldDescriptor

            For i = 0 To (arFieldDescriptors.Length - 1)

                fdParent = CType(arFieldDescriptors(i), CustomEntityFieldDescriptor)

                If Not fdParent.Alias Is Nothing Then

                    If Not fdParent.IsReadOnly Then
                        Dim IsNumeric As Boolean = (fdParent.ACTFieldType = 1) _
                                    Or (fdParent.ACTFieldType = 1) _
                                    Or (fdParent.ACTFieldType = 8) _
                                    Or (fdParent.ACTFieldType = 9) _
                                    Or (fdParent.ACTFieldType = 7)

                        If IsNumeric Then
                            UiCmbMathField.Items.Add(fdParent.Alias)
                        End If
                    End If

                End If
            Next

        End If


    End Sub

    ' This is called when the form is loaded. 
    Public Sub SetValues(ByRef cColumn As Janus.Windows.GridEX.GridEXColumn, ByVal sEntityName As String)
        ' Loads the column into every control for an entity-aware grid. It resolves the entity
        ' manager and field descriptor, fills the date and math-field combos from contact, company
        ' or group fields, and restores colour, field, header lines and tooltip selection. It then
        ' picks a field type from the DataMember prefix and delegates to SetUIValues, or fills the
        ' lists inline for other columns. Any exception is logged and the remaining steps are
        ' skipped.
        Try
            GridexColumn = cColumn

            ' In Visual Basic, comparing a String with Nothing treats Nothing as "", so both a
            ' Nothing and an empty name skip the lookups. EntityManager and FieldDescriptor then
            ' keep whatever they held before.
            If Not sEntityName = Nothing Then
                EntityName = sEntityName
                EntityName = sEntityName
                EntityManager = CustomSubEntity.GetEntityManager(Me.HostFramework, EntityName)
                Me.FieldDescriptor = CustomSubEntity.GetFieldDescriptorByANY(cColumn, EntityManager)
            End If

            ' The date combos use "none" as their first item, unlike the math-field combo's
            ' "(none)" sentinel that GetMathField recognises.
            cboMathDateStart.Items.Add("none")
            cboMathDateEnd.Items.Add("none")

            UiCmbMathField.Items.Add("(none)")

            Dim IsMainEntity As Boolean = False
            Dim IsCompany As Boolean = False
            Dim IsGroup As Boolean = False

            If Not EntityManager Is Nothing Then
                ' Chooses which ACT record type supplies fields. Company and OpprotunityProduct
                ' parents use company fields, Group uses group fields, and every other parent uses
                ' contact fields. A missing manager also falls back to contact fields.
                Select Case EntityManager.ManagedEntity.ParentEntity

                    Case ParentEntity.Contact
                        IsMainEntity = True 'Contact, 
                    Case ParentEntity.Activity
                        IsMainEntity = True 'Contact,
                    Case ParentEntity.Company
                        IsCompany = True
                    Case ParentEntity.Group
                        IsGroup = True
                    Case ParentEntity.Opportunity
                        IsMainEntity = True 'Contact, 
                    Case ParentEntity.OpprotunityProduct
                        IsCompany = True
                    Case ParentEntity.Product
                        IsMainEntity = True 'Contact
                    Case Else

                        IsMainEntity = True 'Contact,

                End Select
            Else
                IsMainEntity = True 'Contact,
            End If

            If IsMainEntity Then
                ' For each contact field, date-typed fields go into both date combos whatever
                ' their read-only state. Writable fields with a display name and type code 1, 8, 9
                ' or 7 go into the math-field combo.
                Dim arFieldDescriptors As DBFieldDescriptor() = Me.hostFramework.Contacts.GetFieldDescriptors
                Dim fd As ContactFieldDescriptor

                For i = 0 To (arFieldDescriptors.Length - 1)

                    fd = CType(arFieldDescriptors(i), ContactFieldDescriptor)

                    Dim IsDate As Boolean = (fd.ACTFieldType = Act.Framework.Database.FieldDataType.Date) _
                        Or (fd.ACTFieldType = Act.Framework.Database.FieldDataType.DateTime) _
                            Or (fd.ACTFieldType = Act.Framework.Database.FieldDataType.TimeInSeconds) _
                            Or (fd.ACTFieldType = Act.Framework.Database.FieldDataType.UTCDateTime)

                    If IsDate Then
                        cboMathDateStart.Items.Add(fd.DisplayName)
                        cboMathDateEnd.Items.Add(fd.DisplayName)

                    End If

                    If Not fd.DisplayName Is Nothing Then

                        If Not fd.IsReadOnly Then

                            Dim IsNumeric As Boolean = (fd.ACTFieldType = 1) _
                                    Or (fd.ACTFieldType = 1) _
                                    Or (fd.ACTFieldType = 8) _
                                    Or (fd.ACTFieldType = 9) _
                                    Or (fd.ACTFieldType = 7)

                            If IsNumeric Then UiCmbMathField.Items.Add(fd.DisplayName)

                        End If
                    End If


                Next

            End If

            If IsCompany Then
                ' Company fields feed only the math-field combo, under the same writable, named
                ' and numeric-code rule. The date combos keep just their "none" item.
                Dim arFieldDescriptors As DBFieldDescriptor() = Me.hostFramework.Companies.GetFieldDescriptors
                Dim fd As CompanyFieldDescriptor

                For i = 0 To (arFieldDescriptors.Length - 1)

                    fd = CType(arFieldDescriptors(i), CompanyFieldDescriptor)

                    If Not fd.DisplayName Is Nothing Then

                        If Not fd.IsReadOnly Then

                            Dim IsNumeric As Boolean = (fd.ACTFieldType = 1) _
                                    Or (fd.ACTFieldType = 1) _
                                    Or (fd.ACTFieldType = 8) _
                                    Or (fd.ACTFieldType = 9) _
                                    Or (fd.ACTFieldType = 7)

                            If IsNumeric Then UiCmbMathField.Items.Add(fd.DisplayName)

                        End If
                    End If


                Next

            End If

            If IsGroup Then

                ' Group fields are filtered by the same rule as company fields and feed only the
                ' math-field combo.
                Dim arFieldDescriptors As DBFieldDescriptor() = Me.hostFramework.Groups.GetFieldDescriptors
                Dim fd As GroupFieldDescriptor

                For i = 0 To (arFieldDescriptors.Length - 1)

                    fd = CType(arFieldDescriptors(i), GroupFieldDescriptor)

                    If Not fd.DisplayName Is Nothing Then

                        If Not fd.IsReadOnly Then

                            Dim IsNumeric As Boolean = (fd.ACTFieldType = 1) _
                                    Or (fd.ACTFieldType = 1) _
                                    Or (fd.ACTFieldType = 8) _
                                    Or (fd.ACTFieldType = 9) _
                                    Or (fd.ACTFieldType = 7)

                            If IsNumeric Then UiCmbMathField.Items.Add(fd.DisplayName)

                        End If

                    End If
                Next

            End If

            ' Sorting happens after all additions, so "(none)" and the field names appear in
            ' sorted order and not in insertion order.
            UiCmbMathField.Sorted = True

            Try

                ' Restores the math field from the header tooltip text between the brackets. For
                ' "Sum column up to [Amount]", "[" is at index 17 and "]" at 24, so Substring(18,
                ' 6) gives "Amount". A tooltip with no brackets gives Substring(0, -1), which
                ' throws, and a Nothing tooltip throws too. Both are swallowed silently and leave
                ' the field unselected.
                UiCmbMathField.SelectedValue = cColumn.HeaderToolTip.Substring(cColumn.HeaderToolTip.IndexOf("[") + 1, cColumn.HeaderToolTip.IndexOf("]") - (cColumn.HeaderToolTip.IndexOf("[") + 1))
            Catch ex As Exception

            End Try

            ' GetColumColor maps a black selection back to the default Color, so an unset back
            ' colour survives a round trip through this control.
            UiColorButton1.SelectedColor = cColumn.CellStyle.BackColor

            ' Offers every DataMember in the grid's root table, not only the fields of this
            ' column's entity.
            For Each o As GridEXColumn In GridexColumn.Table.GridEX.RootTable.Columns
                UiCmbField.Items.Add(o.DataMember)
            Next

            UiCmbField.Sorted = True
            UiCmbField.SelectedValue = cColumn.DataMember


            numMultiLineCaption.Value = GridexColumn.GridEX.RootTable.HeaderLines
            Dim FormatString As String
            FormatString = GridexColumn.FormatString
            ' Without a manager the placeholder keeps its mixed case, and an upper-cased
            ' DataMember can never start with it. So the first branch below is taken only for
            ' columns of the managed custom entity.
            Dim CurrentEntityName As String = "CurrentEntityName"

            If Not EntityManager Is Nothing Then CurrentEntityName = EntityManager.ManagedEntity.Name.ToUpper


            ' Prefixes are tested case-insensitively, each with a trailing space, for example
            ' "COMPANY Name". The entity-name test comes first, so a custom entity whose name
            ' matches a later prefix is handled here.
            If cColumn.DataMember.ToUpper.StartsWith(CurrentEntityName + " ") Then

                Try

                    ' With no descriptor the column is treated as text. SetUIValues ignores its
                    ' type argument whenever FieldDescriptor is set.
                    If Not Me.FieldDescriptor Is Nothing Then
                        SetUIValues(Me.FieldDescriptor.ACTFieldType, GridexColumn)
                    Else
                        SetUIValues(FieldDataType.Text, GridexColumn)
                    End If


                Catch ex As Exception
                    MessageBox.Show("Column was not found in the current database.", ex.Message.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)

                End Try

            ElseIf cColumn.DataMember.ToUpper.StartsWith("CONTACT ") Then

                Try

                    ' The contact field is found from the full DataMember. When no descriptor
                    ' comes back, SetUIValues is not called, and the format, casing, math, caption
                    ' and type controls get no items or values from this path.
                    Dim myFieldDescriptor As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(cColumn.DataMember, HostFramework)
                    If Not myFieldDescriptor Is Nothing Then SetUIValues(myFieldDescriptor.ACTFieldType, GridexColumn)
                Catch ex As Exception
                    MessageBox.Show("Column was not found in the current database.", ex.Message.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)

                End Try

            ElseIf cColumn.DataMember.ToUpper.StartsWith("COMPANY ") Then

                Try
                    Dim myFieldDescriptor As CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(cColumn.DataMember, HostFramework)
                    If Not myFieldDescriptor Is Nothing Then SetUIValues(myFieldDescriptor.ACTFieldType, GridexColumn)
                Catch ex As Exception
                    MessageBox.Show("Column was not found in the current database.", ex.Message.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)

                End Try

            ElseIf cColumn.DataMember.ToUpper.StartsWith("ACTIVITY ") Then


                ' Activity columns never allow a math field.
                UiCmbMathField.Enabled = False


                ' The first lookup strips "TBL_ACTIVITY ", and if that finds nothing the second
                ' strips "ACTIVITY ". Replace is case-sensitive although the prefix test above was
                ' not. This branch has no Try of its own, so lookup errors reach the outer handler
                ' and stop the load.
                Dim myFieldDescriptor As ActivityFieldDescriptor = Gallanex.Common.Classes.Activities.GetActivityFieldDescriptorByDataMember(HostFramework, cColumn.DataMember.Replace("TBL_ACTIVITY ", ""))
                If myFieldDescriptor Is Nothing Then
                    myFieldDescriptor = Gallanex.Common.Classes.Activities.GetActivityFieldDescriptorByDataMember(HostFramework, cColumn.DataMember.Replace("ACTIVITY ", ""))
                End If
                If Not myFieldDescriptor Is Nothing Then
                    SetUIValues(myFieldDescriptor.ACTFieldType, GridexColumn)
                End If

            ElseIf cColumn.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then


                ' Opportunity columns never allow a math field. The field type defaults to Text so
                ' SetUIValues still runs when no descriptor is found.
                UiCmbMathField.Enabled = False

                Dim fieldType As FieldDataType = FieldDataType.Text

                If Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then

                    Dim myFieldDescriptorV12 As MutableEntityFieldDescriptor = Nothing


                    ' A DataMember without a dot loses its "OPPORTUNITY " prefix. One with a dot
                    ' keeps only the text after the last dot, so "TBL_OPPORTUNITY.NAME" is looked
                    ' up as "NAME".
                    If cColumn.DataMember.LastIndexOf(".") = -1 Then
                        myFieldDescriptorV12 = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, cColumn.DataMember.Replace("OPPORTUNITY ", ""))
                    Else
                        myFieldDescriptorV12 = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, cColumn.DataMember.Substring(cColumn.DataMember.LastIndexOf(".") + 1))

                    End If

                    If Not myFieldDescriptorV12 Is Nothing Then
                        fieldType = myFieldDescriptorV12.ACTFieldType
                    End If
                Else

                    ' The lookup tries the column caption as a display name, then the DataMember
                    ' without its prefix in the "OPPORTUNITY" table. Last it splits Tag at its
                    ' first dot into table and column, so "TBL_OPPORTUNITY.STAGE" gives table
                    ' "TBL_OPPORTUNITY" and column "STAGE". A Tag with no dot throws on
                    ' Substring(0, -1), and the catch falls back to Text.
                    Dim myFieldDescriptor As OpportunityFieldDescriptor

                    Try

                        myFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByDisplayName(HostFramework, cColumn.Caption)

                        If myFieldDescriptor Is Nothing Then

                            myFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, "OPPORTUNITY", cColumn.DataMember.Replace("OPPORTUNITY ", ""))
                        End If

                        If myFieldDescriptor Is Nothing Then
                            'Try to get a related field.

                            myFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByColumnName(HostFramework, cColumn.Tag.Substring(0, cColumn.Tag.indexof(".")), cColumn.Tag.Substring(cColumn.Tag.indexof(".") + 1))
                        End If

                        If Not myFieldDescriptor Is Nothing Then
                            fieldType = myFieldDescriptor.ACTFieldType
                        Else
                            ' text will allow math.
                            fieldType = FieldDataType.Text
                        End If
                    Catch ex As Exception
                        fieldType = FieldDataType.Text
                    End Try

                End If

                ' Runs for every opportunity column whatever the lookups found, using Text when
                ' none matched.
                SetUIValues(fieldType, GridexColumn)

            ElseIf cColumn.DataMember.ToUpper.StartsWith("OPPORTUNITY_PRODUCT ") Then

                ' The "OPPORTUNITY " test above needs a space after the word, so
                ' "OPPORTUNITY_PRODUCT " columns reach this branch. They only get a message, and
                ' their controls are not filled.
                MessageBox.Show("Unsupported feature: OpportunityProductFieldDescriptor")

            Else

                ' Columns with no known prefix are filled inline. The two duration columns get
                ' duration format codes and only "Normal" casing. All other columns get the
                ' generic character and numeric formats.
                If cColumn.DataMember = "ActivitiesOpenDuration" Or cColumn.DataMember = "ActivitiesClosedDuration" Then

                    UiCmbCasing.Items.Add("Normal")

                    UiCmbFormat.Items.Add("Seconds (#,### secs)", "S")
                    UiCmbFormat.Items.Add("Minutes (## mins)", "M")
                    UiCmbFormat.Items.Add("Hours (## hrs)", "H")
                    UiCmbFormat.Items.Add("Days (## days)", "D")
                    UiCmbFormat.Items.Add("Hours:Minutes (##:##)", "HH:MM")
                    UiCmbFormat.Items.Add("Days:Hours (##:##)", "DD:HH")
                    UiCmbFormat.Items.Add("Days:Hours:Minutes (##:##:##)", "DD:HH:MM")
                    UiCmbFormat.Items.Add("Hours and Minutes (## hrs : ## mins)", "HM")
                    UiCmbFormat.Items.Add("Days and Hours (## days : ## hrs)", "DHM")
                    UiCmbFormat.Items.Add("Days, Hours and Minutes (## days : ## hrs: ## mins)", "DHM")
                    UiCmbFormat.Items.Add("Days-Hours:Minutes (##-##:##)", "D-HH:MM")
                    UiCmbFormat.Items.Add("Days-Hours (## days - ## hrs)", "DD-HH")
                    UiCmbFormat.Items.Add("Days-Hours-Minutes (## days - ## hrs - ## mins)", "DD-HH-MM")

                    UiCmbCasing.Enabled = False


                    UiCmbMath.Items.Add("None")
                    UiCmbMath.Items.Add("Count")
                    UiCmbMath.Items.Add("Sum")
                    UiCmbMath.Items.Add("Average")
                    UiCmbMath.Items.Add("Min")
                    UiCmbMath.Items.Add("Max")
                    UiCmbMath.Items.Add("StdDeviation")
                    UiCmbMath.Items.Add("ValueCount")

                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)

                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Month)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Days)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.WeekOfYear)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)

                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Hour)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Alphabetical)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Minute)


                Else

                    UiCmbCasing.Items.Add("Normal")
                    UiCmbCasing.Items.Add("Upper")
                    UiCmbCasing.Items.Add("Lower")

                    UiCmbFormat.Items.Add("Character", "")
                    UiCmbFormat.Items.Add("Numeric", "n")
                    UiCmbFormat.Items.Add("Currency", "c")
                    UiCmbFormat.Items.Add("General", "G")
                    UiCmbFormat.Items.Add("Percentage", "p")

                    UiCmbCasing.Enabled = False


                    UiCmbMath.Items.Add("None")
                    UiCmbMath.Items.Add("Count")
                    UiCmbMath.Items.Add("Sum")
                    UiCmbMath.Items.Add("Average")
                    UiCmbMath.Items.Add("Min")
                    UiCmbMath.Items.Add("Max")
                    UiCmbMath.Items.Add("StdDeviation")
                    UiCmbMath.Items.Add("ValueCount")

                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)

                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Month)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Days)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.WeekOfYear)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)

                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Hour)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Alphabetical)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                    UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Minute)


                End If
                ' A Tag without DisplayName throws here and is logged, leaving the display name
                ' box unchanged.
                Try

                    txtDisplayName.Text = GridexColumn.Tag.DisplayName

                Catch ex As Exception
                    LogError.Write(ex, "GridexColumn.Tag.DisplayName")

                End Try

                txtCaption.Text = GridexColumn.Caption

                UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Text)
                UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Empty)
                UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.CheckBox)
                UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Image)
                UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.ImageAndText)
                UiCmbType.SelectedValue = GridexColumn.ColumnType

                If GridexColumn.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always Then

                    UiCheckDisplayButton.Checked = True

                End If

                UiCmbGroup.SelectedValue = GridexColumn.DefaultGroupInterval
                ' Splits a two-character C, G or N format into a lower-case combo value and the
                ' spinner digits so the combo item matches: "N4" selects "n" with spinner 4. Any
                ' other format, such as "p2" or "d", is selected as it stands with the spinner at
                ' 2. The digit string is converted to Integer implicitly, so a non-digit second
                ' character throws into the outer handler.
                Dim SpinNum As Integer = 2
                Dim ch As String = GridexColumn.FormatString
                If GridexColumn.FormatString <> String.Empty Then

                    If GridexColumn.FormatString.ToUpper.Substring(0, 1) = "C" And GridexColumn.FormatString.Length = 2 Then
                        ch = "c"
                        SpinNum = GridexColumn.FormatString.ToUpper.Substring(1, 1)

                    End If

                    If GridexColumn.FormatString.ToUpper.Substring(0, 1) = "G" And GridexColumn.FormatString.Length = 2 Then
                        ch = "G"
                        SpinNum = GridexColumn.FormatString.ToUpper.Substring(1, 1)

                    End If

                    If GridexColumn.FormatString.ToUpper.Substring(0, 1) = "N" And GridexColumn.FormatString.Length = 2 Then
                        ch = "n"
                        SpinNum = GridexColumn.FormatString.ToUpper.Substring(1, 1)

                    End If

                End If

                UiCmbFormat.SelectedValue = ch
                numDecimalFormat.Value = SpinNum

                UiCmbCasing.Text = GridexColumn.CharacterCasing.ToString
                UiCmbMath.Text = GridexColumn.AggregateFunction.ToString
                numMultiLine.Value = GridexColumn.MaxLines

            End If

        Catch ex As Exception
            ' Catches everything not handled inside the branches above. Controls already filled
            ' keep their values, and later steps are skipped.
            LogError.Write(ex, "SetValues")

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the format, casing and math lists for one field type, then loads the column's
    ''' remaining settings into the controls. FieldDescriptor's type, when present, is used instead
    ''' of the ACTFieldType argument. The group combo is appended to and not cleared. This method
    ''' writes to the column it is given: it sets a default FormatString when empty and rewrites
    ''' numbered formats such as "C3" to "c".
    ''' </summary>
    Private Sub SetUIValues(ByVal ACTFieldType As Act.Framework.Database.FieldDataType, ByVal GridexColumn As Janus.Windows.GridEX.GridEXColumn)
        Dim iDecimals As Integer = 2

        Try

            UiCmbFormat.Items.Clear()
            UiCmbCasing.Items.Clear()
            UiCmbMath.Items.Clear()

            ' In the descriptor path there is no Case Else. A type outside the listed codes and
            ' enum values leaves the cleared combos empty apart from the group and type lists.
            If Not FieldDescriptor Is Nothing Then

                Select Case FieldDescriptor.ACTFieldType

                    ' Text-like type codes get all three casings, only None and ValueCount
                    ' aggregates, and a single format item. That item is "Memo" for memo fields,
                    ' otherwise "Character", both with an empty value.
                    Case 0, 1, 2, 3, 4, 5, 6, 14, 15, 16, 17

                        UiCmbCasing.Items.Add("Normal")
                        UiCmbCasing.Items.Add("Upper")
                        UiCmbCasing.Items.Add("Lower")

                        UiCmbMath.Items.Add("None")

                        UiCmbMath.Items.Add("ValueCount")


                        If Me.FieldDescriptor.ACTFieldType = Act.Framework.Database.FieldDataType.Memo Then
                            UiCmbFormat.Items.Add("Memo", "")
                        Else
                            UiCmbFormat.Items.Add("Character", "")

                        End If


                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Alphabetical)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)

                    Case Act.Framework.Database.FieldDataType.Date, _
                                                Act.Framework.Database.FieldDataType.DateTime, _
                                                Act.Framework.Database.FieldDataType.TimeInSeconds, _
                                                Act.Framework.Database.FieldDataType.UTCDateTime

                        ' Each date item shows today's date rendered with its pattern as a live
                        ' example, while the item value is the pattern itself that ends up in
                        ' FormatString.
                        UiCmbFormat.Items.Add(Date.Now.ToString("d"), "d")
                        UiCmbFormat.Items.Add(Date.Now.ToString("MMMM dd, yyyy"), "MMMM dd, yyyy")
                        UiCmbFormat.Items.Add(Date.Now.ToString("g"), "g")
                        UiCmbFormat.Items.Add(Date.Now.ToString("dddd, MMMM dd, yyyy"), "dddd, MMMM dd, yyyy")
                        UiCmbFormat.Items.Add(Date.Now.ToString("f"), "f")
                        UiCmbFormat.Items.Add(Date.Now.ToString("F"), "F")

                        UiCmbFormat.Items.Add(Date.Now.ToString("t"), "t")
                        UiCmbFormat.Items.Add(Date.Now.ToString("T"), "T")
                        UiCmbFormat.Items.Add(Date.Now.ToString("r"), "r")
                        UiCmbFormat.Items.Add(Date.Now.ToString("s"), "s")
                        UiCmbFormat.Items.Add(Date.Now.ToString("yyyy-MM-dd"), "yyyy-MM-dd")


                        UiCmbFormat.Items.Add(Date.Now.ToString("M"), "m")
                        UiCmbFormat.Items.Add(Date.Now.ToString("Y"), "Y")
                        UiCmbFormat.Items.Add((Date.Now.ToString("yyyy") + " {4 digit year}"), "yyyy")
                        UiCmbFormat.Items.Add((Date.Now.ToString("yy") + " {2 digit year}"), "yy")
                        UiCmbFormat.Items.Add(Date.Now.ToString("MMM"), "MMM")
                        UiCmbFormat.Items.Add(Date.Now.ToString("MMM dd"), "MMM dd")
                        UiCmbFormat.Items.Add(Date.Now.ToString("MMM, yyyy"), "MMM, yyyy")

                        UiCmbFormat.Items.Add(Date.Now.ToString("MM-yyyy"), "MM-yyyy")
                        UiCmbFormat.Items.Add(Date.Now.ToString("dd") + " {Day of month}", "dd")
                        UiCmbFormat.Items.Add(Date.Now.ToString("MM") + " {Month of year}", "MM")
                        UiCmbFormat.Items.Add(Date.Now.ToString("ddd") + " {Day Name}", "ddd")
                        UiCmbFormat.Items.Add(Date.Now.ToString("dddd") + " {Day Name Long}", "dddd")

                        ' The "AGE:" values are format codes stored as items like the date
                        ' patterns.
                        UiCmbFormat.Items.Add("Age {Days}", "AGE:D")
                        UiCmbFormat.Items.Add("Age {Months}", "AGE:M")
                        UiCmbFormat.Items.Add("Age {Months, Days}", "AGE:MD")

                        UiCmbFormat.Items.Add("Age {Years}", "AGE:Y")
                        UiCmbFormat.Items.Add("Age {Years, Months}", "AGE:YM")
                        UiCmbFormat.Items.Add("Age {Years, Months, Days}", "AGE:YMD")

                        UiCmbCasing.Enabled = False

                        UiCmbMath.Items.Add("None")
                        UiCmbMath.Items.Add("ValueCount")

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Month)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Days)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.WeekOfYear)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Hour)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Alphabetical)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Minute)


                        ' An empty date format is written back to the column as "d", so the combo
                        ' has an item to select at the end.
                        If GridexColumn.FormatString = String.Empty Then
                            GridexColumn.FormatString = "d"
                        End If

                    Case Act.Framework.Database.FieldDataType.Currency, _
                        Act.Framework.Database.FieldDataType.Double, _
                        Act.Framework.Database.FieldDataType.Decimal

                        UiCmbFormat.Items.Add("Numeric", "n")
                        UiCmbFormat.Items.Add("Currency", "c")
                        UiCmbFormat.Items.Add("General", "G")

                        UiCmbFormat.Items.Add("Percentage", "p")

                        UiCmbCasing.Enabled = False

                        UiCmbMath.Items.Add("None")

                        UiCmbMath.Items.Add("Count")
                        UiCmbMath.Items.Add("Sum")
                        UiCmbMath.Items.Add("Average")
                        UiCmbMath.Items.Add("Min")
                        UiCmbMath.Items.Add("Max")

                        UiCmbMath.Items.Add("StdDeviation")

                        UiCmbMath.Items.Add("ValueCount")


                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Alphabetical)

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        ' When empty, the format is defaulted by type code: 8 gives "c", 9 gives
                        ' "d" and 7 gives "g". Other codes in this case leave it empty.
                        If GridexColumn.FormatString = String.Empty Then
                            Select Case Me.FieldDescriptor.ACTFieldType
                                Case 8
                                    GridexColumn.FormatString = "c"

                                Case 9
                                    GridexColumn.FormatString = "d"

                                Case 7
                                    GridexColumn.FormatString = "g"

                            End Select
                        End If

                End Select

            Else
                ' Without a descriptor the caller's type is used. This path has a Case Else that
                ' offers the generic format, casing, math and group lists for any other type.
                Select Case ACTFieldType

                    Case 0, 1, 2, 3, 4, 5, 6, 14, 15, 16, 17

                        UiCmbCasing.Items.Add("Normal")
                        UiCmbCasing.Items.Add("Upper")
                        UiCmbCasing.Items.Add("Lower")

                        UiCmbMath.Items.Add("None")

                        UiCmbMath.Items.Add("ValueCount")


                        UiCmbFormat.Items.Add("Character", "")

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Alphabetical)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)


                    Case Act.Framework.Database.FieldDataType.Date, _
                                               Act.Framework.Database.FieldDataType.DateTime, _
                                               Act.Framework.Database.FieldDataType.TimeInSeconds, _
                                               Act.Framework.Database.FieldDataType.UTCDateTime

                        UiCmbFormat.Items.Add(Date.Now.ToString("d"), "d")
                        UiCmbFormat.Items.Add(Date.Now.ToString("MMMM dd, yyyy"), "MMMM dd, yyyy")
                        UiCmbFormat.Items.Add(Date.Now.ToString("g"), "g")
                        UiCmbFormat.Items.Add(Date.Now.ToString("dddd, MMMM dd, yyyy"), "dddd, MMMM dd, yyyy")
                        UiCmbFormat.Items.Add(Date.Now.ToString("f"), "f")
                        UiCmbFormat.Items.Add(Date.Now.ToString("F"), "F")

                        UiCmbFormat.Items.Add(Date.Now.ToString("t"), "t")
                        UiCmbFormat.Items.Add(Date.Now.ToString("T"), "T")
                        UiCmbFormat.Items.Add(Date.Now.ToString("r"), "r")
                        UiCmbFormat.Items.Add(Date.Now.ToString("s"), "s")
                        UiCmbFormat.Items.Add(Date.Now.ToString("yyyy-MM-dd"), "yyyy-MM-dd")

                        UiCmbFormat.Items.Add(Date.Now.ToString("M"), "m")
                        UiCmbFormat.Items.Add(Date.Now.ToString("Y"), "Y")
                        UiCmbFormat.Items.Add(Date.Now.ToString("MMM"), "MMM")
                        UiCmbFormat.Items.Add(Date.Now.ToString("MMM dd"), "MMM dd")
                        UiCmbFormat.Items.Add(Date.Now.ToString("MMM, yyyy"), "MMM, yyyy")

                        UiCmbFormat.Items.Add(Date.Now.ToString("MM-yyyy"), "MM-yyyy")
                        UiCmbFormat.Items.Add(Date.Now.ToString("dd") + " {Day of month}", "dd")
                        UiCmbFormat.Items.Add(Date.Now.ToString("MM") + " {Month of year}", "MM")
                        UiCmbFormat.Items.Add(Date.Now.ToString("ddd") + " {Day Name}", "ddd")
                        UiCmbFormat.Items.Add(Date.Now.ToString("dddd") + " {Day Name Long}", "dddd")


                        UiCmbFormat.Items.Add("Age {Days}", "AGE:D")
                        UiCmbFormat.Items.Add("Age {Months}", "AGE:M")
                        UiCmbFormat.Items.Add("Age {Months, Days}", "AGE:MD")

                        UiCmbFormat.Items.Add("Age {Years}", "AGE:Y")
                        UiCmbFormat.Items.Add("Age {Years, Months}", "AGE:YM")
                        UiCmbFormat.Items.Add("Age {Years, Months, Days}", "AGE:YMD")

                        UiCmbCasing.Enabled = False

                        UiCmbMath.Items.Add("None")
                        UiCmbMath.Items.Add("ValueCount")

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Month)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Days)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.WeekOfYear)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Hour)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Alphabetical)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Minute)


                        ' As in the descriptor path, an empty date format becomes "d" on the
                        ' column itself.
                        If GridexColumn.FormatString = String.Empty Then
                            GridexColumn.FormatString = "d"
                        End If


                    Case Act.Framework.Database.FieldDataType.Currency, _
                        Act.Framework.Database.FieldDataType.Double, _
                        Act.Framework.Database.FieldDataType.Decimal

                        UiCmbFormat.Items.Add("Numeric", "n")
                        UiCmbFormat.Items.Add("Currency", "c")
                        UiCmbFormat.Items.Add("General", "G")
                        UiCmbFormat.Items.Add("Percentage", "p")

                        UiCmbCasing.Enabled = False

                        UiCmbMath.Items.Add("None")

                        UiCmbMath.Items.Add("Count")
                        UiCmbMath.Items.Add("Sum")
                        UiCmbMath.Items.Add("Average")
                        UiCmbMath.Items.Add("Min")
                        UiCmbMath.Items.Add("Max")

                        UiCmbMath.Items.Add("StdDeviation")

                        UiCmbMath.Items.Add("ValueCount")


                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Alphabetical)

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        ' Same code-based defaulting as the descriptor path, but keyed on the
                        ' ACTFieldType argument.
                        If GridexColumn.FormatString = String.Empty Then
                            Select Case ACTFieldType
                                Case 8
                                    GridexColumn.FormatString = "c"

                                Case 9
                                    GridexColumn.FormatString = "d"

                                Case 7
                                    GridexColumn.FormatString = "g"

                            End Select
                        End If


                    Case Else
                        UiCmbCasing.Items.Add("Normal")
                        UiCmbCasing.Items.Add("Upper")
                        UiCmbCasing.Items.Add("Lower")

                        UiCmbFormat.Items.Add("Character", "")
                        UiCmbFormat.Items.Add("Numeric", "n")
                        UiCmbFormat.Items.Add("Currency", "c")
                        UiCmbFormat.Items.Add("General", "G")
                        UiCmbFormat.Items.Add("Percentage", "p")

                        UiCmbCasing.Enabled = False


                        UiCmbMath.Items.Add("None")
                        UiCmbMath.Items.Add("Count")
                        UiCmbMath.Items.Add("Sum")
                        UiCmbMath.Items.Add("Average")
                        UiCmbMath.Items.Add("Min")
                        UiCmbMath.Items.Add("Max")
                        UiCmbMath.Items.Add("StdDeviation")
                        UiCmbMath.Items.Add("ValueCount")

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Default)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Year)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Text)

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Quarter)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Month)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Days)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.WeekOfYear)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.DayOfWeek)

                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Hour)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Alphabetical)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Value)
                        UiCmbGroup.Items.Add(Janus.Windows.GridEX.GroupInterval.Minute)


                End Select
            End If


            Try
                ' A String Tag is skipped up front, because only non-string Tags are expected to
                ' carry DisplayName. Other Tags without that member are still caught and logged.
                If Not TypeOf (GridexColumn.Tag) Is String Then
                    txtDisplayName.Text = GridexColumn.Tag.DisplayName
                End If

            Catch ex As Exception
                LogError.Write(ex, "GridexColumn.Tag.DisplayName")

            End Try

            txtCaption.Text = GridexColumn.Caption

            UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Text)
            UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Empty)
            UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.CheckBox)
            UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.Image)
            UiCmbType.Items.Add(Janus.Windows.GridEX.ColumnType.ImageAndText)
            UiCmbType.SelectedValue = GridexColumn.ColumnType

            ' Unlike the other load paths, this one also clears the check box, so a repeated load
            ' does not keep a stale tick.
            If GridexColumn.ButtonDisplayMode = Janus.Windows.GridEX.CellButtonDisplayMode.Always Then

                UiCheckDisplayButton.Checked = True

            Else

                UiCheckDisplayButton.Checked = False

            End If

            UiCmbGroup.SelectedValue = GridexColumn.DefaultGroupInterval
            Dim SpinNum As Integer = 2

            ' Splits "C", "G" or "N" followed by one digit into the spinner value and a bare
            ' letter that is written back to the column, so the combo value matches an item. For
            ' example "N4" sets the spinner to 4 and the column's FormatString to "n". Longer
            ' codes such as "N10" are left as they are.
            If GridexColumn.FormatString <> String.Empty Then

                If GridexColumn.FormatString.ToUpper.Substring(0, 1) = "C" And GridexColumn.FormatString.Length = 2 Then
                    SpinNum = Convert.ToInt32(GridexColumn.FormatString.ToUpper.Substring(1, 1))
                    GridexColumn.FormatString = "c"
                End If


                If GridexColumn.FormatString.ToUpper.Substring(0, 1) = "G" And GridexColumn.FormatString.Length = 2 Then
                    SpinNum = Convert.ToInt32(GridexColumn.FormatString.ToUpper.Substring(1, 1))
                    GridexColumn.FormatString = "G"
                End If

                If GridexColumn.FormatString.ToUpper.Substring(0, 1) = "N" And GridexColumn.FormatString.Length = 2 Then
                    SpinNum = Convert.ToInt32(GridexColumn.FormatString.ToUpper.Substring(1, 1))
                    GridexColumn.FormatString = "n"
                End If
            End If
            ' Selecting the format raises UiCmbFormat_SelectedIndexChanged, which enables the
            ' spinner only for C, G, P or N values.
            UiCmbFormat.SelectedValue = GridexColumn.FormatString
            numDecimalFormat.Value = SpinNum
            UiCmbCasing.Text = GridexColumn.CharacterCasing.ToString
            UiCmbMath.Text = GridexColumn.AggregateFunction.ToString
            numMultiLine.Value = GridexColumn.MaxLines
        Catch ex As Exception
            LogError.Write(ex, "SetUIValues")

        End Try

    End Sub

#End Region

#Region "   Private Event Handlers "

    ' Lets the user pick a custom color.
    Private Sub UiColorButton1_MoreColorsButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiColorButton1.MoreColorsButtonClick

        ' Seeds a standard ColorDialog with the button's current colour and writes the new colour
        ' back only on OK. The sender is cast to UIColorButton because this handler is bound to
        ' UiColorButton1 alone.
        Try
            Dim MyDialog As ColorDialog = New ColorDialog()
            ' Sets the initial color select to the current color.
            MyDialog.Color = CType(sender, Janus.Windows.EditControls.UIColorButton).SelectedColor

            ' Update the color if the user clicks OK 
            If (MyDialog.ShowDialog() = DialogResult.OK) Then
                CType(sender, Janus.Windows.EditControls.UIColorButton).SelectedColor = MyDialog.Color
            End If
        Catch ex As Exception
            LogError.Write(ex, "UiColorButton1_MoreColorsButtonClick")
        End Try


    End Sub

    ' Shows the advanced properties of the column.
    Private Sub uiBtnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDetails.Click

        ' Lets the user edit the GridEX column object directly in a property grid. SetValues then
        ' reloads the controls from the edited column with the stored EntityName, so the parent
        ' math-field list from the three-argument overload is not rebuilt.
        Try
            Dim myform As New frmSelectColumnDetails
            myform.propertyGrid1.SelectedObject = Me.GridexColumn
            myform.ShowDialog()
            SetValues(GridexColumn, EntityName)

        Catch ex As Exception
            LogError.Write(ex, "uiBtnDetails_Click")
        End Try

    End Sub

    Private Sub uiBtnDetailsACT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnDetailsACT.Click

        Try
            ' Lets check if the data member is from the main table.
            Dim sTempEntityName As String = CStr(GridexColumn.Tag)
            If sTempEntityName Is Nothing Then sTempEntityName = ""
            If GridexColumn.Tag.indexof(".") <> -1 Then
                sTempEntityName = GridexColumn.Tag.Substring(0, GridexColumn.Tag.indexof("."))
            End If

            ' Contact and opportunity tables open the matching ACT field descriptor in a property
            ' grid. Product, web-service, custom and unknown tags get a message instead. In Visual
            ' Basic, Case Nothing also matches an empty string, so a Tag that is empty goes to the
            ' opportunity branch.
            Select Case sTempEntityName
                Case "TBL_CONTACT"
                    ' Contact descriptors are looked up by display name using the column's
                    ' DataMember.
                    Dim myFieldDescriptor As ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByDisplayName(Me.HostFramework, GridexColumn.DataMember)

                    If Not myFieldDescriptor Is Nothing Then
                        Dim myform As New frmSelectColumnDetails
                        myform.propertyGrid1.SelectedObject = myFieldDescriptor
                        myform.ShowDialog()
                    Else
                        MessageBox.Show("Could not edit this column : " + GridexColumn.Tag, "Format Column", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Case "TBL_OPPORTUNITY", Nothing
                    ' Cannot format a JOINED opportunity.
                    Dim myFieldDescriptor As OpportunityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByColumnName(Me.HostFramework, sTempEntityName, GridexColumn.DataMember)

                    If Not myFieldDescriptor Is Nothing Then
                        Dim myform As New frmSelectColumnDetails
                        myform.propertyGrid1.SelectedObject = myFieldDescriptor
                        myform.ShowDialog()
                    Else
                        MessageBox.Show("Could not edit this column : " + GridexColumn.Tag, "Format Column", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Case "TBL_OPPORTUNITY_PRODUCT"
                    MessageBox.Show("Unsupported feature: OpportunityProductFieldDescriptor")

                Case "WEB_SERVICES"

                    MessageBox.Show("Could not edit this column because its a web service column.", "Edit Column", MessageBoxButtons.OK)

                Case "FLD_CUSTOM"

                    MessageBox.Show("Could not edit this column because its a custom column.", "Edit Column", MessageBoxButtons.OK)

                Case Else

                    MessageBox.Show("Could not edit this column.", "Edit Column", MessageBoxButtons.OK)

            End Select

        Catch ex As Exception
            LogError.Write(ex, "uiBtnDetails_Click")
        End Try

    End Sub

    'Close form. 
    Private Sub UiBtnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnOK.Click
        ' Setting OK lets the caller know the Get properties hold accepted choices.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    'Cancel.
    Private Sub UiBtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiBtnCancel.Click
        ' Closing a modal form without setting DialogResult makes ShowDialog return Cancel, so the
        ' caller can ignore the Get properties.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Copies every value of the given enum into an Object array and adds them to the combo in one
    ''' AddRange call. An enum with no members yields a zero-length array and adds nothing.
    ''' </summary>
    Private Sub FillComboWithEnumValues(ByVal combo As Janus.Windows.EditControls.UIComboBox, ByVal enumType As Type)
        Try

            Dim startValues As Array

            startValues = System.Enum.GetValues(enumType)
            Dim values(startValues.Length - 1) As Object

            startValues.CopyTo(values, 0)
            combo.Items.AddRange(values)
        Catch ex As Exception
            LogError.Write(ex, "FillComboWithEnumValues")

        End Try

    End Sub


    Private Sub UiCmbFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiCmbFormat.SelectedIndexChanged

        ' The comparison is case-insensitive, so both the numeric items ("n", "c", "p", "G") and a
        ' date pattern value "g" enable the spinner. Every other value disables it.
        If UiCmbFormat.SelectedValue.ToString.ToUpper = "C" Or _
                UiCmbFormat.SelectedValue.ToString.ToUpper = "G" Or _
                UiCmbFormat.SelectedValue.ToString.ToUpper = "P" Or _
                UiCmbFormat.SelectedValue.ToString.ToUpper = "N" Then
            numDecimalFormat.Enabled = True
        Else
            numDecimalFormat.Enabled = False
        End If
    End Sub

    Private Sub UiCmbField_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UiCmbField.SelectedIndexChanged
        ' Picking the separator entry does nothing. Picking "New ACT Field..." only shows a
        ' message, and the selection itself is left as chosen.
        If UiCmbField.SelectedValue = "__________________________" Then
            Exit Sub
        End If

        If UiCmbField.SelectedValue = "New ACT Field..." Then
            MessageBox.Show("New ACT Field not implemented in this build.", "New ACT Field", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


#End Region

End Class
