' Provides a borderless Windows Forms date picker that sits on the nullable base picker and binds
' to one field of a custom Act framework entity, with an optional time dropdown, an age label and
' computed defaults for new records. The host assigns HostFramework, EntityBindingSource,
' EntityDescriptor, EntityName and ACTField before EntityManager, because setting a non-null
' EntityManager runs RefreshUI, which resolves ACTFieldDescriptor and subscribes to the binding
' source. Reads and writes of the bound value go through DateValue, which merges the date part
' with the time dropdown text. Each TextChanged pushes DateValue into the current entity and
' recomputes the age label. Several setters also resize the control, but only in the designer.
Imports Gallanex.Common.Classes.CustomControls
Imports Gallanex.Common.Utilities
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.ComponentModel.Design.CollectionEditor

Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework

Namespace CustomControls
''' <summary>
''' The toolbox shows the standard DateTimePicker icon for this control.
''' </summary>
<Global.System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.DateTimePicker))> _
Public Class DateTimePickerGallanex
    Inherits DateTimePickerNullable

    ''' <summary>
    ''' Stays False until the first VisibleChanged event. Until then, the ShowAge and ShowTime
    ''' setters leave Width unchanged.
    ''' </summary>
    Private _AutoResizeOnShow As Boolean = False
    Private _isnullDate As Boolean = False
    Private _ShowAge As Boolean = False
    Private _ShowTime As Boolean = False
    Private _ShowOnlyTime As Boolean = False
    Private _DefaultToToday As Boolean = False
    Private _DefaultDaystoAdd As Integer = 0
    Private _DefaultMonthstoAdd As Integer = 0
    Private _DefaultYearstoAdd As Integer = 0
    Private _DefaultBusinessDays As Boolean = False
    Private _IsReadOnly As Boolean = False
    Private _ShowAgeFormat As String = String.Empty
    Private _DateTimeString As String = String.Empty

    <System.ComponentModel.Browsable(True)> _
   Public Property DropDownCalendar() As String
        Get
            Return String.Empty
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' Only read by the DateValue setter, when a DBNull value arrives for a record whose isnew flag
    ''' is True and the picker still has no value.
    ''' </summary>
    <Category("Custom"), Description("Set the default value to today is this field is empty."), DefaultValue(False), System.ComponentModel.Browsable(True)> _
    Public Property DefaultToToday() As Boolean
        Get
            Return _DefaultToToday
        End Get
        Set(ByVal value As Boolean)
            _DefaultToToday = value
        End Set
    End Property

    ''' <summary>
    ''' May be negative. In the business-day branch of the default calculation, this is the only
    ''' offset passed on; the year and month offsets are not used there.
    ''' </summary>
    <Category("Custom"), Description("Default value plus(+) or minus(-) this number of days."), DefaultValue(0), System.ComponentModel.Browsable(True)> _
    Public Property DefaultDaystoAdd() As Integer
        Get
            Return _DefaultDaystoAdd
        End Get
        Set(ByVal value As Integer)
            _DefaultDaystoAdd = value
        End Set
    End Property
    <Category("Custom"), Description("Default value plus(+) or minus(-) this number of months."), DefaultValue(0), System.ComponentModel.Browsable(True)> _
    Public Property DefaultMonthstoAdd() As Integer
        Get
            Return _DefaultMonthstoAdd
        End Get
        Set(ByVal value As Integer)
            _DefaultMonthstoAdd = value
        End Set
    End Property

    <Category("Custom"), Description("Default value plus(+) or minus(-) this number of years."), DefaultValue(0), System.ComponentModel.Browsable(True)> _
    Public Property DefaultYearstoAdd() As Integer
        Get
            Return _DefaultYearstoAdd
        End Get
        Set(ByVal value As Integer)
            _DefaultYearstoAdd = value
        End Set
    End Property

    <Category("Custom"), Description("Use business days when calculation the default value. ( Does not support DefaultMonthstoAdd or DefaultYearstoAdd )"), DefaultValue(False), System.ComponentModel.Browsable(True)> _
    Public Property DefaultBusinessDays() As Boolean
        Get
            Return _DefaultBusinessDays
        End Get
        Set(ByVal value As Boolean)
            _DefaultBusinessDays = value
        End Set
    End Property

    <Category("ACT!"), Description("Is this control read-Only"), System.ComponentModel.Browsable(False)> _
    Public Property IsReadOnly() As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            _IsReadOnly = value
            ' The read-only state is spread across the child controls: the text box becomes
            ' read-only, and the time dropdown and calendar button are disabled.
            MaskedTextBox1.ReadOnly = value
            cboTime.Enabled = Not (value)
            btnCal.Enabled = Not (value)
        End Set
    End Property

    <Category("Custom"), Description("Show the age calculation"), DefaultValue(False), System.ComponentModel.Browsable(True)> _
    Public Property [ShowAge]() As Boolean
        Get
            Return _ShowAge
        End Get
        Set(ByVal value As Boolean)
            _ShowAge = value
            ' Captured before lblAge.Visible changes, so it records whether this assignment
            ' actually toggles the label. Re-assigning the same value leaves the width alone.
            Dim isWidthChanged As Boolean = Not (lblAge.Visible = _ShowAge)
            If Not Me.ShowAge Then
                Me.lblAge.Visible = _ShowAge
            Else
                ' BringToFront keeps the label drawn above the masked text box it overlaps.
                Me.lblAge.Visible = _ShowAge
                Me.lblAge.BringToFront()
            End If

            ' Design-time width adjustment. Showing the age only widens a narrow control up to 150
            ' px (for example, 100 becomes 150). Hiding it always subtracts 85 px, so 150 becomes
            ' 65.
            If DesignMode And isWidthChanged And _AutoResizeOnShow Then
                If value Then
                    If Me.Width < 150 Then Width = 150
                Else
                    Width = Width - 85
                End If
            End If
        End Set
    End Property

    <Category("Custom"), Description("Show only the Time portion"), DefaultValue(False), System.ComponentModel.Browsable(True)> _
    Public Property [ShowOnlyTime]() As Boolean
        Get
            Return _ShowOnlyTime
        End Get
        Set(ByVal value As Boolean)
            _ShowOnlyTime = value
            ' Time-only mode stretches the time dropdown over the whole control from the top-left
            ' corner. It hides the calendar button and removes the text box from the tab order, so
            ' focus lands on the dropdown.
            If _ShowOnlyTime Then
                Me.cboTime.Visible = True
                Me.cboTime.Location = New Point(0, 0)
                Me.cboTime.Size = Me.Size()

                Me.cboTime.BringToFront()
                Me.btnCal.Visible = False
                Me.MaskedTextBox1.TabStop = False
            Else
                Me.btnCal.Visible = True
                Me.MaskedTextBox1.TabStop = True
            End If

        End Set
    End Property

    <Category("Custom"), Description("Show the time dropdown"), DefaultValue(False), System.ComponentModel.Browsable(True)> _
    Public Property [ShowTime]() As Boolean
        Get
            Return _ShowTime
        End Get
        Set(ByVal value As Boolean)
            _ShowTime = value
            ' Compared against the dropdown's visibility before it changes. In time-only mode the
            ' visibility is left as ShowOnlyTime set it.
            Dim isWidthChanged As Boolean = Not (cboTime.Visible = _ShowTime)
            If Not ShowOnlyTime Then
                Me.cboTime.Visible = _ShowTime
            End If

            ' In the designer, showing or hiding the time dropdown adds or removes 85 px. A round
            ' trip (for example 100 to 185 and back) restores the original width.
            If DesignMode And isWidthChanged And _AutoResizeOnShow Then
                If value Then
                    Me.Width = Width + 85
                Else
                    Width = Width - 85
                End If
            End If
        End Set
    End Property

    <TypeConverterAttribute(GetType(System.Windows.Forms.DateTimePickerFormat)), Category("ACT!"), Description("Set the date format"), System.ComponentModel.Browsable(False)> _
    Public Property DateFormat() As DateTimePickerFormat
        Get
            Return Windows.Forms.DateTimePickerFormat.Short
        End Get
        Set(ByVal value As DateTimePickerFormat)

        End Set
    End Property

    <Category("Custom"), Description("Set the age format"), System.ComponentModel.Browsable(True), TypeConverterAttribute(GetType(ACTAgeFormatConverter))> _
    Public Property ShowAgeFormat() As String
        Get
            Return _ShowAgeFormat
        End Get
        Set(ByVal value As String)
            ' Until the text first changes, the label shows the format string itself. AutoSize is
            ' set before Left is computed, so lblAge.Width already matches that text.
            _ShowAgeFormat = value
            lblAge.Text = value.ToString
            lblAge.AutoSize = True
            lblAge.TextAlign = ContentAlignment.MiddleRight
            lblAge.Height = Me.MaskedTextBox1.Height - 4
            ' Right-aligns the label inside the text box, just left of the calendar button. With a
            ' text box 100 px wide, a button 20 px wide and a label 40 px wide, Left = 100 - 20 +
            ' 2 - 40 = 42. The right anchor keeps that gap when the control is resized.
            lblAge.Left = Me.MaskedTextBox1.Width - Me.btnCal.Width + 2 - lblAge.Width
            lblAge.Top = 2
            lblAge.Anchor = AnchorStyles.Right
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property ACTPropertyName() As Object
        Get
            ' Returns the name of the property that carries the bound value, so callers can reach
            ' DateValue by name.
            Return "DateValue"
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property DateValue() As Object
        Get
            Try
                ' The base Value is a Nullable(Of Date). An empty picker yields DBNull, except in
                ' time-only mode, where today's date is combined with the dropdown's time text.
                Dim aDate As Nullable(Of Date) = Nothing
                aDate = Me.Value
                If Not aDate.HasValue Then
                    If ShowOnlyTime Then
                        If Not Me.Value.HasValue Then
                            Dim d As Date = Now
                            ' The date and time are joined as a string and parsed back by
                            ' Convert.ToDateTime, so the result depends on the current culture.
                            ' For example, the date part followed by " 9:30 AM" gives that day at
                            ' 09:30.
                            Return Convert.ToDateTime(d.Date & " " & Me.cboTime.Text)
                        Else
                            Return Convert.ToDateTime(CType(Me.Value, Date) & " " & Me.cboTime.Text)
                        End If
                    Else
                        Return System.DBNull.Value
                    End If
                Else

                    ' Requires ACTFieldDescriptor to be a MutableEntityFieldDescriptor. If it is
                    ' Nothing, the cast throws, and the getter falls back to returning Me.Value
                    ' after the Catch.
                    If (CType(Me.ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = Global.Act.Framework.Database.FieldDataType.DateTime) Or (CType(Me.ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType = Global.Act.Framework.Database.FieldDataType.DateOnly) Then
                        ' DateTime and DateOnly fields get the dropdown's time merged in. Any
                        ' other field type gets the bare nullable date.
                        Return Convert.ToDateTime(CType(Me.Value, Date) & " " & Me.cboTime.Text)
                    Else
                        Return aDate
                    End If
                End If

            Catch ex As Exception
            End Try
            ' Reached only when the Try block threw, for example on a null descriptor or time text
            ' that cannot be parsed. It returns the raw nullable Value.
            Return Me.Value

        End Get
        Set(ByVal value As Object)
            ' Ignored in the designer and whenever no field descriptor has been resolved. Errors
            ' are swallowed, so a failed assignment leaves the previous state.
            If Not Me.DesignMode Then
                Try
                    If Not Me.ACTFieldDescriptor Is Nothing Then
                        If value Is DBNull.Value Then
                            ' DBNull clears the picker first. The default date is then only
                            ' applied to a new record that is still empty.
                            Me.Value = Nothing
                            If Me.DefaultToToday Then
                                If Me.EntityBindingSource.Current.isnew = True Then
                                    If Not Me.Value.HasValue Then
                                        If Me.DefaultBusinessDays Then
                                            ' Business-day defaults come from
                                            ' DateString.GetBusinessDays using only
                                            ' DefaultDaystoAdd.
                                            Me.Value = DateString.GetBusinessDays(Now.Date, DefaultDaystoAdd)
                                        Else
                                            ' Offsets apply in the order years, months, days.
                                            ' AddMonths clamps to the month's last day, so a 31st
                                            ' moved into a 30-day month becomes the 30th before
                                            ' the days are added. For example, with 1, -2 and 3,
                                            ' the result is today plus one year, minus two months,
                                            ' plus three days.
                                            Me.Value = Now.Date.AddYears(DefaultYearstoAdd).AddMonths(DefaultMonthstoAdd).AddDays(DefaultDaystoAdd)
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' value is an Object, so ToShortTimeString is late-bound and succeeds
                            ' only for a DateTime. Anything else throws and is swallowed before
                            ' Value is set. The time dropdown is filled before Value, so the text
                            ' change raised by Value already sees the new time.
                            Me.cboTime.Text = value.ToShortTimeString
                            Me.Value = value
                        End If
                    End If
                Catch ex As Exception
                End Try
            End If

        End Set
    End Property

    Public Property Format() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Sub SetDateValue(ByVal value As DateTime)
        Try
        Catch ex As Exception
            LogError.Write(ex, "DateTimePickerGallanex:SetDateValue")
        End Try
    End Sub

    Public Function GetDateValue() As DateTime
        Try
        Catch ex As Exception
            LogError.Write(ex, "DateTimePickerGallanex:GetDateValue")
        End Try
    End Function

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me._tooltip = String.Empty

        ' Loads the red and blue marker bitmaps from embedded resources, with fuchsia as the
        ' transparent color, and switches to user painting so MyPaint can overlay them.
        If Me.DesignMode Then
            imgNotEnabled = New System.Drawing.Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_RedON.bmp"))
            imgNotVisible = New System.Drawing.Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Gallanex.Common.Classes.ButtonMarker_BlueON.bmp"))
            imgNotEnabled.MakeTransparent(Color.Fuchsia)
            imgNotVisible.MakeTransparent(Color.Fuchsia)
            Me.SetStyle(ControlStyles.UserPaint, True)
            AddHandler Paint, AddressOf MyPaint
        End If

        ' The time dropdown stays hidden until ShowTime or ShowOnlyTime reveals it.
        Me.BorderStyle = Windows.Forms.BorderStyle.None
        Me.Width = 100
        cboTime.Visible = False
    End Sub

    Private Sub sss(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Marks the control as shown, which enables the design-time width changes in ShowAge and
        ' ShowTime.
        _AutoResizeOnShow = True
    End Sub

    Private Sub SetVisibleControls()
        Try
        Catch ex As Exception
        End Try
    End Sub
    Private Sub SetVisiblePanels(ByVal FieldDataType As Act.Framework.Database.FieldDataType)
    End Sub

    <System.ComponentModel.Browsable(False)> _
    Public Property HostFramework() As Act.Framework.ActFramework
        Get
            Return Me._HostFramework
        End Get
        Set(ByVal value As Act.Framework.ActFramework)
            Me._HostFramework = value
        End Set
    End Property
    Private _HostFramework As Act.Framework.ActFramework

    <System.ComponentModel.Browsable(True), TypeConverterAttribute(GetType(ACTTableTypeConverterWithEntity)), Category("ACT!")> _
  Public Property EntityName() As String
        Get
            Return _EntityName
        End Get
        Set(ByVal value As String)
            _EntityName = value
            Try
                If Me.DesignMode Then
                    ' Comparing a String with = Nothing is also True for an empty string in Visual
                    ' Basic, so an empty ACTField skips the lookup just like an unset one.
                    If Not _EntityName Is Nothing And Not ACTField = Nothing Then
                        ' Resolves the field by its alias within the named entity's manager. The
                        ' result sets which panels are visible only while designing. Exceptions
                        ' are swallowed, so the name is stored even if the lookup fails.
                        Dim fieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(ACTField, CustomSubEntity.GetEntityManager(Me.HostFramework, _EntityName))
                        If Not fieldDescriptor Is Nothing Then
                            SetVisiblePanels(CType(fieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).ACTFieldType)
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try
        End Set
    End Property
    Private _EntityName As String = String.Empty
    <System.ComponentModel.Browsable(True)> _
    Public Property EntityDescriptor() As CustomEntityDescriptor
        Get
            Return _EntityDescriptor
        End Get
        Set(ByVal value As CustomEntityDescriptor)
            _EntityDescriptor = value
        End Set
    End Property
    Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    <System.ComponentModel.Browsable(False)> _
  Public Property EntityBindingSource() As BindingSource
        Get
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property
    Private _EntityBindingSource As BindingSource
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            Return _EntityManager
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManager = value
            ' Assigning the manager is the trigger that binds the control. Everything RefreshUI
            ' reads (binding source, descriptor, name, ACTField) must already be set.
            If Not value Is Nothing Then
                RefreshUI(Nothing)
            End If
        End Set
    End Property
    Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property EntityDisplayName() As String
        Get
            ' Throws NullReferenceException when no EntityDescriptor has been assigned.
            Return Me.EntityDescriptor.DisplayName
        End Get
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityIcon() As System.Drawing.Icon
        Get
            Return _EntityIcon
        End Get
        Set(ByVal value As System.Drawing.Icon)
            _EntityIcon = value
        End Set
    End Property
    Private _EntityIcon As System.Drawing.Icon
    <System.ComponentModel.Browsable(False)> _
    Public Property EntityBitMap() As System.Drawing.Bitmap
        Get
            Return _EntityBitMap
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            _EntityBitMap = value
        End Set
    End Property
    Private _EntityBitMap As System.Drawing.Bitmap

    ''' <summary>
    ''' Holds the field alias, which RefreshUI passes to CustomSubEntity.GetFieldDescriptorByAlias
    ''' against the current EntityManager.
    ''' </summary>
    Private _ACTField As String = String.Empty
    <Category("ACT!"), Description("Set the ACT! field to bind to"), System.ComponentModel.Browsable(True)> _
    <TypeConverterAttribute(GetType(ACTCustomTableFieldList))> _
    Public Property ACTField() As String
        Get
            Return Me._ACTField
        End Get
        Set(ByVal value As String)
            Me._ACTField = value
        End Set
    End Property

    <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor)), _
Category("ACT!"), Description("The users and/or teams which have privileges to this feild"), _
System.ComponentModel.Browsable(True)> _
    Public Property ACTSecurity() As String
        Get
            Return Me._ACTSecurity
        End Get
        Set(ByVal value As String)
            Me._ACTSecurity = value
        End Set
    End Property

    Private _ACTSecurity As String = String.Empty

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
            Me._ACTFieldDescriptor = value
        End Set
    End Property
    Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

    <System.ComponentModel.Browsable(False)> _
    Public Property ACTFieldType() As Act.Framework.Database.FieldDataType
        Get
            Return Me._ACTFieldType
        End Get
        Set(ByVal value As Act.Framework.Database.FieldDataType)
            Me._ACTFieldType = value
        End Set
    End Property
    Private _ACTFieldType As FieldDataType = FieldDataType.Undefined

    <System.ComponentModel.Browsable(False)> _
    Public Property FieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
        Get
            ' Returns the same backing field as ACTFieldDescriptor. Assignments through this
            ' property are discarded.
            Return Me._ACTFieldDescriptor
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
        End Set
    End Property

    Private _ACTBindable As Boolean = True
    <Description("Is this control bindable to an ACT! field "), Category("ACT!"), System.ComponentModel.Browsable(False)> _
    Public Property ACTBindable() As Boolean
        Get
            Return Me._ACTBindable
        End Get
        Set(ByVal value As Boolean)
            Me._ACTBindable = value
        End Set
    End Property

    <TypeConverterAttribute(GetType(DesignerTypeConverter)), Category("ACT!"), DefaultValue(True), Description("Can the end-user remove this control from the form."), System.ComponentModel.Browsable(False)> _
   Public Property ACTisRemovable() As String
        Get
            ' Stored as a Boolean but exposed as the strings "True" and "False" for the designer
            ' converter. The setter's CBool throws InvalidCastException for any text that is
            ' neither a boolean string nor a number.
            Return CType(_ACTisRemovable, String)
        End Get
        Set(ByVal value As String)
            _ACTisRemovable = CBool(value)
        End Set
    End Property

    Private _ACTisRemovable As Boolean = True

    <System.ComponentModel.Browsable(False)> _
    Public Property isEnabled() As Boolean
        Get
            Return Me._isEnabled
        End Get
        Set(ByVal value As Boolean)
            Me._isEnabled = value
            If Not value Then
                ' A disabled look copies the parent's background color, or resets to the default
                ' when there is no Parent yet.
                If Me.Parent Is Nothing Then Me.ResetBackColor() Else Me.BackColor = Me.Parent.BackColor
            Else
                ' Re-enabling always restores a white background, whatever color was in place
                ' before it was disabled.
                Me.BackColor = Drawing.Color.White

            End If
            Invalidate()
        End Set
    End Property
    Dim imgNotEnabled As System.Drawing.Bitmap = Nothing
    Dim imgNotVisible As System.Drawing.Bitmap = Nothing
    Private _isEnabled As Boolean = True

    ' This has been added to represent whether the attached control can be seen
    <System.ComponentModel.Browsable(False)> _
    Public Property isVisible() As Boolean
        Get
            Return Me._isVisible
        End Get
        Set(ByVal value As Boolean)
            ' Only stores the flag and repaints. The control's own Visible property is not
            ' changed.
            Me._isVisible = value
            Me.Invalidate()
        End Set
    End Property

    Private _isVisible As Boolean = True

    <Category("Custom"), System.ComponentModel.Browsable(True)> _
    Public Property Tooltip() As String
        Get
            Return Me._tooltip
        End Get
        Set(ByVal value As String)
            ' Stores the text and repaints. The constructor resets it to an empty string.
            Me._tooltip = value
            Invalidate()
        End Set
    End Property

    Private _tooltip As String = String.Empty

    Protected Sub MyPaint(ByVal sender As Object, ByVal e As PaintEventArgs)

        ' Each marker is placed by the clip rectangle's size, so on a full repaint it sits in the
        ' lower-right corner. On a partial repaint it lands relative to the invalidated area's
        ' dimensions.
        If Not Me.Enabled Then
            e.Graphics.DrawImage(imgNotEnabled, e.ClipRectangle.Width - imgNotEnabled.Width, e.ClipRectangle.Height - imgNotEnabled.Height)
        End If
        If Not Me.Enabled Then
            e.Graphics.DrawImage(imgNotVisible, e.ClipRectangle.Width - imgNotVisible.Width, e.ClipRectangle.Height - imgNotVisible.Height)
        End If

    End Sub
    Private Sub Me_Changed() Handles Me.TextChanged
        Try
            ' Only a value that IsDate accepts is written back. DBNull and unparsable merges are
            ' skipped, so clearing the picker does not push a null into the entity.
            If IsDate(Me.DateValue) Then
                If Not Me.ACTFieldDescriptor Is Nothing Then
                    ' Writes into whatever entity the binding source currently points at. Current
                    ' must therefore be a CustomSubEntityGallanex, or the cast throws and is
                    ' rethrown by the outer Catch.
                    CType(Me.ACTFieldDescriptor, Act.Framework.MutableEntities.MutableEntityFieldDescriptor).SetValue(CType(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Me.DateValue)
                End If
            End If
            Try
                If lblAge.Visible Then

                    ' The age is recomputed from the visible text only when that text parses as a
                    ' date. The first assignment is overwritten by the Select below, whose Case
                    ' Else uses the same years-months-days interval.
                    If IsDate(Me.Text) Then
                        lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.YearsMonthsDays, #1/1/1700#)
                        ' The format is matched case-insensitively. An empty or unrecognised
                        ' format falls through to years, months and days.
                        Select Case Me.ShowAgeFormat.ToString.ToUpper
                            Case "AGE:D"
                                lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.Days, #1/1/1700#)
                            Case "AGE:M"
                                lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.Months, #1/1/1700#)
                            Case "AGE:MD"
                                lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.MonthsDays, #1/1/1700#)
                            Case "AGE:Y"
                                lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.Years, #1/1/1700#)
                            Case "AGE:YM"
                                lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.YearsMonths, #1/1/1700#)
                            Case "AGE:YMD"
                                lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.YearsMonthsDays, #1/1/1700#)
                            Case Else
                                lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.YearsMonthsDays, #1/1/1700#)
                        End Select
                    End If
                End If
            Catch ex As Exception
                ' Age-calculation failures are logged here without stopping the entity update
                ' above. Failures in that update reach the outer Catch and are rethrown.
                LogError.Write(ex, "MaskedTextBox1_TextChanged")
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub RefreshUI(ByVal sender As Object)
        Try
            ' Once a descriptor has been resolved, later calls, including every CurrentItemChanged
            ' event, return immediately.
            If Not Me.ACTFieldDescriptor Is Nothing Then
                Return
            End If

            ' Removing the handler before adding it keeps exactly one subscription, even when
            ' RefreshUI runs several times before a descriptor is found. If no binding source is
            ' set, this throws and the exception is logged.
            RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
            AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

            ' Or evaluates all three checks. Any missing piece aborts binding with an exception
            ' that is caught and logged below.
            If Me.EntityDescriptor Is Nothing Or Me.EntityManager Is Nothing Or Me.EntityName Is Nothing Then
                Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
            End If

            Me.ACTFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
            If Not Me.ACTFieldDescriptor Is Nothing Then
                ' Passes the host framework, this control, the resolved descriptor and the manager
                ' to SetAttributes.bi before updating visible controls.
                SetAttributes.bi(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager)
                SetVisibleControls()
            Else
                ' An alias that cannot be resolved hides and disables the control, unless it names
                ' an activity field ("ACTIVITY " or "TBL_ACTIVITY " prefix). Those stay visible so
                ' they can be retried on the next CurrentItemChanged.
                If Not Me.ACTField.StartsWith("ACTIVITY ") And Not Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                    Me.Enabled = False
                    Me.Visible = False
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "CalendarComboGallanex:RefreshUI")
        End Try
    End Sub

    Private Sub EntityChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Each record change on the binding source retries RefreshUI until a field descriptor has
        ' been resolved.
        RefreshUI(sender)
    End Sub

End Class
End Namespace
