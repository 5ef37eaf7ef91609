' Provides a date entry control bound to one field of the current ACT! custom sub-entity record,
' built from the child controls MaskedTextBox1, btnCal, cboTime and lblAge. Binding is set up by
' assigning EntityBindingSource, EntityDescriptor, EntityName and ACTField, and then
' EntityManager, whose setter runs RefreshUI. RefreshUI resolves the field descriptor and
' subscribes to the binding source's CurrentItemChanged. DateValue converts between the stored
' value and the shown one: for DateTime fields it shifts by the host framework's time-zone bias in
' opposite directions on write and read, and it fills defaults for new records. Text changes read
' DateValue back, push it into the record and refresh the age label.
Imports Gallanex.Common.Utilities
Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.Objects

Namespace CustomControls
    ''' <summary>
    ''' Value, a nullable Date, holds the shown date and cboTime holds the time text. Most
    ''' properties below only rearrange these child controls or translate between them and the bound
    ''' ACT! field.
    ''' </summary>
    <ToolboxBitmap(GetType(DateTimePicker))> Public Class DateTimePickerGallanex

#Region "Properties"
#Region "Internal Controls Properties"
        <System.ComponentModel.Browsable(True)> Public Property DropDownCalendar() As String
            Get
                Return String.Empty
            End Get
            Set(ByVal value As String)
            End Set
        End Property
#End Region
#Region "My Properties"
        ''' <summary>
        ''' Stays False until the first VisibleChanged event (see sss). Until then, setting ShowAge
        ''' or ShowTime in the designer leaves the width alone.
        ''' </summary>
        Private _AutoResizeOnShow As Boolean = False
        Private _isnullDate As Boolean = False

        ''' <summary>
        ''' Used only when the bound record is new and DateValue is set to an empty value. It wins
        ''' over every offset property, giving today's date with no offsets applied.
        ''' </summary>
        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue(False)>
        <System.ComponentModel.Description("Set the default value to today is this field is empty.")>
        Public Property DefaultToToday As Boolean = False


        ''' <summary>
        ''' The DateValue setter applies the calendar offsets in the order years, then months, then
        ''' days. A month step from day 31 lands on the last day of a shorter month before the days
        ''' are added.
        ''' </summary>
        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue(0)>
        <System.ComponentModel.Description("Default value plus(+) or minus(-) this number of days.")>
        Public Property DefaultDaystoAdd As Integer = 0


        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue(0)>
        <System.ComponentModel.Description("Default value plus(+) or minus(-) this number of months.")>
        Public Property DefaultMonthstoAdd As Integer = 0

        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue(0)>
        <System.ComponentModel.Description("Default value plus(+) or minus(-) this number of years.")>
        Public Property DefaultYearstoAdd As Integer = 0

        ''' <summary>
        ''' When on, the DateValue setter passes only DefaultDaystoAdd to
        ''' DateString.GetBusinessDays. It is checked after DefaultToToday but before the plain
        ''' calendar offsets.
        ''' </summary>
        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue(False)>
        <System.ComponentModel.Description("Use business days when calculation the default value. ( Does not support DefaultMonthstoAdd or DefaultYearstoAdd )")>
        Public Property DefaultBusinessDays As Boolean = False

        <System.ComponentModel.Category("ACT!")>
        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Description("Is this control read-Only")>
        Public Property IsReadOnly As Boolean
            Get
                Return _IsReadOnly
            End Get
            Set(value As Boolean)
                _IsReadOnly = value
                ' Read-only blocks typing in the text box and also disables the time combo and
                ' btnCal, so neither can change the value.
                Me.MaskedTextBox1.ReadOnly = value
                Me.cboTime.Enabled = Not value
                Me.btnCal.Enabled = Not value
            End Set
        End Property

        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue(False)>
        <System.ComponentModel.Description("Show the age calculation")>
        Public Property ShowAge As Boolean
            Get
                Return _ShowAge
            End Get
            Set(ByVal value As Boolean)
                _ShowAge = value
                Dim isChanging As Boolean
                ' The label's visibility is read before it is updated, so isChanging is True only
                ' on a real show/hide toggle.
                isChanging = Not (Me.lblAge.Visible = _ShowAge)
                If _ShowAge = False Then
                    Me.lblAge.Visible = _ShowAge
                Else
                    Me.lblAge.Visible = _ShowAge
                    ' Brought to the front so the label draws over the text box it overlaps.
                    Me.lblAge.BringToFront()
                End If


                ' Width changes only in the designer, after the first VisibleChanged, and only on
                ' a real toggle. Showing widens a narrower control to 150 (100 becomes 150, 200
                ' stays 200); hiding takes 85 off.
                If Me.DesignMode And isChanging And _AutoResizeOnShow Then
                    If _ShowAge Then
                        If Me.Width < 150 Then
                            Me.Width = 150
                        End If

                    Else
                        Me.Width = Me.Width - 85
                    End If
                End If
            End Set
        End Property

        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue(False)>
        <System.ComponentModel.Description("Show only the Time portion")>
        Public Property ShowOnlyTime As Boolean
            Get
                Return _ShowOnlyTime
            End Get
            Set(ByVal value As Boolean)
                _ShowOnlyTime = value
                If _ShowOnlyTime Then
                    Me.cboTime.Visible = True
                    ' The combo is moved to the origin and given the whole control's size so it
                    ' covers the date text box. The text box then leaves the tab order so Tab does
                    ' not stop on the covered field.
                    Me.cboTime.Location = New Drawing.Point(0, 0)
                    Me.cboTime.Size = Me.Size
                    Me.cboTime.BringToFront()
                    Me.btnCal.Visible = False
                    Me.MaskedTextBox1.TabStop = False
                Else
                    Me.btnCal.Visible = True
                    Me.MaskedTextBox1.TabStop = True
                End If
            End Set
        End Property


        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.DefaultValue(False)>
        <System.ComponentModel.Description("Show the time dropdown")>
        Public Property ShowTime As Boolean
            Get
                Return _ShowTime
            End Get
            Set(ByVal value As Boolean)
                _ShowTime = value
                Dim isChanging As Boolean
                isChanging = Not (Me.cboTime.Visible = _ShowTime)
                ' While ShowOnlyTime is on, the combo must stay visible, so ShowTime only records
                ' its flag. The designer width still changes by 85 on a real toggle.
                If Not Me.ShowOnlyTime Then
                    Me.cboTime.Visible = _ShowTime
                End If

                If Me.DesignMode And isChanging And _AutoResizeOnShow Then
                    If _ShowTime Then
                        Me.Width = Me.Width + 85
                    Else
                        Me.Width = Me.Width - 85
                    End If
                End If
            End Set
        End Property


        <System.ComponentModel.Category("ACT!")>
        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Description("Set the date format")>
        <System.ComponentModel.TypeConverter(GetType(DateTimePickerFormat))>
        Public Property DateFormat() As DateTimePickerFormat
            Get
                Return DateTimePickerFormat.Short
            End Get
            Set(ByVal value As DateTimePickerFormat)
            End Set
        End Property

        Private _ShowAgeFormat As String = String.Empty
        <System.ComponentModel.Category("Custom")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Description("Set the age format")>
        <System.ComponentModel.TypeConverter(GetType(ACTAgeFormatConverter))>
        Public Property ShowAgeFormat As String
            Get
                Return _ShowAgeFormat
            End Get
            Set(ByVal value As String)
                _ShowAgeFormat = value
                ' The format code itself is shown in the label until the next text change replaces
                ' it with the computed age.
                Me.lblAge.Text = value.ToString
                ' AutoSize is set after the text so that the Width read below matches the new
                ' text.
                Me.lblAge.AutoSize = True
                Me.lblAge.TextAlign = ContentAlignment.MiddleRight
                Me.lblAge.Height = Me.MaskedTextBox1.Height - 4
                ' Right-aligns the label just left of btnCal. With a 150 wide text box, a 20 wide
                ' button and a 40 wide label: Left = 150 - 20 + 2 - 40 = 92.
                Me.lblAge.Left = Me.MaskedTextBox1.Width - Me.btnCal.Width + 2 - Me.lblAge.Width
                Me.lblAge.Top = 2
                Me.lblAge.Anchor = AnchorStyles.Right
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property ACTPropertyName() As Object
            Get
                ' Fixed name of the property that carries this control's bound value.
                Return "DateValue"
            End Get
        End Property

        <System.ComponentModel.Browsable(False)>
        Public Property DateValue() As Object
            Get
                ' For DateTime fields the getter subtracts the framework's time-zone bias in
                ' minutes, undoing the addition made in the setter; Date fields come back as they
                ' are. With a bias of 300, a shown 19:00 is returned as 14:00. Any exception is
                ' swallowed and the raw Value is returned instead.
                Try
                    Dim tempDate As Date?
                    tempDate = Nothing
                    tempDate = Me.Value

                    ' An empty date yields DBNull, unless only the time is shown. In that case
                    ' today's date is joined with the combo's time text and parsed.
                    If tempDate Is Nothing Then
                        If Me.ShowOnlyTime Then
                            ' In the time-only case a DateTime field also has the bias subtracted,
                            ' while other field types return the parsed date and time unchanged.
                            If Me.ACTFieldDescriptor.ACTFieldType = FieldDataType.DateTime Then
                                If Me.Value Is Nothing OrElse Not Me.Value.HasValue Then
                                    Return Convert.ToDateTime(Now.Date + " " + Me.cboTime.Text).AddMinutes(-Me.HostFramework.FrameworkCurrentTimeZone.TZStruct.Bias)
                                Else
                                    Return Convert.ToDateTime(Me.Value.Value + " " + Me.cboTime.Text).AddMinutes(-Me.HostFramework.FrameworkCurrentTimeZone.TZStruct.Bias)
                                End If
                            Else
                                If Me.Value Is Nothing OrElse Not Me.Value.HasValue Then
                                    Return Convert.ToDateTime(Now.Date + " " + Me.cboTime.Text)
                                Else
                                    Return Convert.ToDateTime(Me.Value.Value + " " + Me.cboTime.Text)
                                End If
                            End If
                        Else
                            Return DBNull.Value
                        End If
                    Else
                        ' Without a field descriptor none of these branches returns, so control
                        ' falls through to Return Me.Value.
                        If Not Me.ACTFieldDescriptor Is Nothing Then
                            If Me.ACTFieldDescriptor.ACTFieldType = FieldDataType.DateTime Then
                                If IsDate(tempDate) Then
                                    Return Convert.ToDateTime(tempDate).AddMinutes(-Me.HostFramework.FrameworkCurrentTimeZone.TZStruct.Bias)
                                Else
                                    Return Convert.ToDateTime(Me.Value.Value + " " + Me.cboTime.Text).AddMinutes(-Me.HostFramework.FrameworkCurrentTimeZone.TZStruct.Bias)

                                End If

                            Else
                                If IsDate(tempDate) Then
                                    Return tempDate
                                Else
                                    Return Convert.ToDateTime(Me.Value.Value + " " + Me.cboTime.Text)
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' Reached after a swallowed exception or when no descriptor is set. In the
                ' time-only branch a Nothing descriptor throws and also ends up here.
                Return Me.Value

            End Get

            Set(ByVal value As Object)
                ' Ignored in the designer, so design-time assignments never touch Value or the
                ' time combo.
                If Me.DesignMode Then
                Else
                    Try
                        ' Comparing an Object with Nothing also matches an empty string or the
                        ' default Date value, so those count as empty just like DBNull.
                        If value Is System.DBNull.Value OrElse value = Nothing Then
                            Me.Value = Nothing
                            ' Defaults are filled only when the binding source's current item
                            ' reports isnew. With no binding source or no current item, or with no
                            ' default flag or offset set, the field stays empty.
                            If Me.EntityBindingSource Is Nothing OrElse Me.EntityBindingSource.Current Is Nothing Then
                            ElseIf Me.EntityBindingSource.Current.isnew = True Then
                                If Me.DefaultToToday = True Then
                                    Me.Value = Now.Date
                                ElseIf Me.DefaultBusinessDays Then
                                    Me.Value = DateString.GetBusinessDays(Now.Date, Me.DefaultDaystoAdd)
                                ElseIf Me.DefaultYearstoAdd <> 0 OrElse Me.DefaultDaystoAdd <> 0 OrElse Me.DefaultMonthstoAdd <> 0 Then
                                    Me.Value = Now.Date.AddYears(Me.DefaultYearstoAdd).AddMonths(Me.DefaultMonthstoAdd).AddDays(Me.DefaultDaystoAdd)
                                End If

                            End If
                        Else
                            If Not Me.ACTFieldDescriptor Is Nothing Then
                                If Me.ACTFieldDescriptor.ACTFieldType = FieldDataType.DateTime Then
                                    ' DateTime fields are shifted forward by the bias for display.
                                    ' The getter subtracts the same amount, so a write followed by
                                    ' a read returns the original value: 14:00 with bias 300 shows
                                    ' as 19:00.
                                    value = value.AddMinutes(Me.HostFramework.FrameworkCurrentTimeZone.TZStruct.Bias)
                                End If
                            End If
                            ' Both calls here are late-bound on Object. A value lacking these
                            ' members throws, the exception is swallowed, and Value is left
                            ' unchanged.
                            Me.cboTime.Text = value.ToShortTimeString
                            Me.Value = value
                        End If
                    Catch ee As Exception
                    End Try
                End If
            End Set
        End Property

        Public Property Format As String
            Get
                Return Nothing
            End Get
            Set(value As String)

            End Set
        End Property
        Public Sub SetDateValue(ByVal value As Date)
            Try
            Catch ex As Exception
                LogError.Write(ex, "DateTimePickerGallanex:SetDateValue")
            End Try
        End Sub

        Public Function GetDateValue() As Date
            Try
            Catch ex As Exception
                LogError.Write(ex, "DateTimePickerGallanex:GetDateValue")
            End Try
        End Function

#End Region

        ''' <summary>
        ''' Turns on the design-time auto resize the first time the control's visibility changes;
        ''' nothing resets the flag afterwards.
        ''' </summary>
        Private Sub sss(sender As Object, e As EventArgs) Handles Me.VisibleChanged
            _AutoResizeOnShow = True
        End Sub

#End Region
#Region "Constructor"
        Public Sub New()
            MyBase.New()

            Me.BorderStyle = BorderStyle.None
            Me.Width = 100
            ' The time combo starts hidden; only ShowTime or ShowOnlyTime make it visible.
            Me.cboTime.Visible = False

        End Sub

#End Region
#Region "Procedures and Functions"

        Private Sub SetVisibleControls()
            Try
            Catch ex As Exception

            End Try
        End Sub
        Private Sub SetVisiblePanels(ByVal FieldDataType As FieldDataType)
        End Sub

#End Region
#Region "ACT! Attributes"

        <System.ComponentModel.Browsable(False)>
        Public Property HostFramework() As Act.Framework.ActFramework
            Get
                Return _HostFramework
            End Get
            Set(ByVal value As Act.Framework.ActFramework)
                _HostFramework = value
                ' Clearing the framework detaches the CurrentItemChanged handler that RefreshUI
                ' attached, provided a binding source was set.
                If value Is Nothing And Not _EntityBindingSource Is Nothing Then
                    RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                End If
            End Set
        End Property
        Private _HostFramework As Act.Framework.ActFramework

        Private _EntityName As String = String.Empty
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("ACT!")>
        <System.ComponentModel.TypeConverter(GetType(ACTTableTypeConverterWithEntity))>
        Public Overloads Property EntityName() As String
            Get
                Return _EntityName
            End Get
            Set(ByVal value As String)
                ' In the designer this looks up the field by alias through the entity's manager
                ' and passes its type to SetVisiblePanels. It is skipped for an empty ACTField (an
                ' empty string equals Nothing in Visual Basic), for PRODUCT_SERVICE, or without a
                ' host framework. Lookup errors are swallowed.
                _EntityName = value
                Try
                    If Me.DesignMode Then
                        If Not Me.EntityName Is Nothing And Not Me.ACTField = Nothing And Not Me._EntityName = "PRODUCT_SERVICE" Then
                            If Not Me.HostFramework Is Nothing Then

                                Dim tempFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = Act.Framework.CustomEntities.CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Act.Framework.CustomEntities.CustomSubEntity.GetEntityManager(Me.HostFramework, Me._EntityName))
                                If Not tempFieldDescriptor Is Nothing Then
                                    SetVisiblePanels(tempFieldDescriptor.ACTFieldType)
                                End If
                            End If
                        End If
                    End If

                Catch ex As Exception

                End Try
            End Set
        End Property

        <System.ComponentModel.Browsable(True)>
        Public Overloads Property EntityDescriptor() As Act.Framework.CustomEntities.CustomEntityDescriptor
            Get
                Return _EntityDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityDescriptor)
                _EntityDescriptor = value
            End Set
        End Property
        Private _EntityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor

        <System.ComponentModel.Browsable(False)>
        Public Overloads Property EntityBindingSource() As System.Windows.Forms.BindingSource
            Get
                Return _EntityBindingSource
            End Get
            Set(ByVal value As System.Windows.Forms.BindingSource)
                _EntityBindingSource = value
            End Set
        End Property
        Private _EntityBindingSource As System.Windows.Forms.BindingSource

        <System.ComponentModel.Browsable(False)>
        Public Overloads Property EntityManager() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return _EntityManager
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
                _EntityManager = value
                ' Assigning a manager starts binding, so EntityBindingSource, EntityDescriptor,
                ' EntityName and ACTField must already be set, because RefreshUI reads them all.
                If Not value Is Nothing Then
                    RefreshUI(Nothing)
                End If
            End Set
        End Property
        Private _EntityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)

        <System.ComponentModel.Browsable(False)>
        Public Overloads Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
            Get
                Return _EntityList
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
                _EntityList = value
            End Set
        End Property
        Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

        <System.ComponentModel.Browsable(False)>
        Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Requires EntityDescriptor to be set; reading this while it is Nothing throws
                ' NullReferenceException.
                Return Me.EntityDescriptor.DisplayName
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> Public Overloads Property EntityIcon() As System.Drawing.Icon
            Get
                Return _EntityIcon
            End Get
            Set(ByVal value As System.Drawing.Icon)
                _EntityIcon = value
            End Set
        End Property
        Private _EntityIcon As System.Drawing.Icon

        <System.ComponentModel.Browsable(False)> Public Overloads Property EntityBitMap() As System.Drawing.Bitmap
            Get
                Return _EntityBitMap
            End Get
            Set(ByVal value As System.Drawing.Bitmap)
                _EntityBitMap = value
            End Set
        End Property
        Private _EntityBitMap As System.Drawing.Bitmap

        Private _ACTField As String = String.Empty
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("ACT!")>
        <System.ComponentModel.Description("Set the ACT! field to bind to")>
        <System.ComponentModel.TypeConverter(GetType(ACTCustomTableFieldList))>
        Public Property ACTField() As String
            Get
                Return _ACTField
            End Get
            Set(ByVal value As String)
                _ACTField = value
            End Set
        End Property

        Private _ACTSecurity As String = String.Empty
        <System.ComponentModel.Category("ACT!")>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Description("The users and/or teams which have privileges to this feild")>
        <System.ComponentModel.Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(Drawing.Design.UITypeEditor))>
        Public Property ACTSecurity As String
            Get
                Return _ACTSecurity
            End Get
            Set(value As String)
                _ACTSecurity = value
            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        Public Property ACTFieldDescriptor() As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
            Get
                Return _ACTFieldDescriptor
            End Get
            Set(ByVal value As Act.Framework.CustomEntities.CustomEntityFieldDescriptor)
                _ACTFieldDescriptor = value
            End Set
        End Property
        Private _ACTFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

        <System.ComponentModel.Browsable(False)>
        Public Property ACTFieldType() As FieldDataType
            Get
                Return _ACTFieldType
            End Get
            Set(ByVal value As FieldDataType)
                ' Stored on its own and defaulting to Date. DateValue and Me_Changed take the
                ' field type from ACTFieldDescriptor instead.
                _ACTFieldType = value
            End Set
        End Property
        Private _ACTFieldType As FieldDataType = FieldDataType.Date

        <System.ComponentModel.Browsable(False)>
        Public Property FieldDescriptor As CustomEntityFieldDescriptor
            Get
                ' Reads the same backing field as ACTFieldDescriptor.
                Return _ACTFieldDescriptor
            End Get
            Set(value As CustomEntityFieldDescriptor)

            End Set
        End Property

        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Description("Is this control bindable to an ACT! field ")>
        Public Property ACTBindable() As Boolean
            Get 'Accessor:  Reads the value of the field
                Return _ACTBindable
            End Get
            Set(ByVal value As Boolean) 'Mutator:  Assigns a new value to the field
                _ACTBindable = value
            End Set
        End Property
        Private _ACTBindable As Boolean = True

        Private _ACTisRemovable As Boolean = True
        <System.ComponentModel.Category("ACT!")>
        <System.ComponentModel.DefaultValue(True)>
        <System.ComponentModel.Browsable(False)>
        <System.ComponentModel.Description("Can the end-user remove this control from the form.")>
        <System.ComponentModel.TypeConverter(GetType(DesignerTypeConverter))>
        Public Overloads Property ACTisRemovable() As String
            Get
                ' The Boolean backing field is exposed as a String. Reads give True or False text
                ' and writes are converted back, so text that is not a Boolean throws
                ' InvalidCastException.
                Return _ACTisRemovable
            End Get
            Set(ByVal value As String)
                _ACTisRemovable = value
            End Set
        End Property

        Private imgNotEnabled As Drawing.Bitmap = Nothing
        Private imgNotVisible As Drawing.Bitmap = Nothing

        <System.ComponentModel.Browsable(False)>
        Public Property isEnabled As Boolean
            Get
                Return _isEnabled
            End Get
            Set(ByVal value As Boolean)
                _isEnabled = value
                ' Comparing a Boolean with Nothing tests for False. Disabled takes the parent's
                ' back color and enabled paints white; setting False on a control without a parent
                ' throws here.
                If value = Nothing Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If

                Me.Invalidate()
            End Set
        End Property
        Private _isEnabled As Boolean = True

        <System.ComponentModel.Browsable(False)>
        Public Property isVisible As Boolean
            Get
                Return _isVisible
            End Get
            Set(ByVal value As Boolean)
                _isVisible = value
                ' Only stores the flag and repaints; the control's own Visible property is not
                ' changed.
                Me.Invalidate()
            End Set
        End Property
        Private _isVisible As Boolean = True

        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("Custom")>
        Public Property Tooltip As String
            Get
                Return _tooltip
            End Get
            Set(ByVal value As String)
                _tooltip = value
                Me.Invalidate()
            End Set
        End Property
        Private _tooltip As String = String.Empty


        Private _DateTimeString As String = String.Empty
        Private _ShowAge As Boolean = False
        Private _ShowTime As Boolean = False
        Private _ShowOnlyTime As Boolean = False
        Private _IsReadOnly As Boolean = False

        Private Sub Me_Changed() Handles MyBase.TextChanged
            Try
                ' Every text change that parses as a date is written straight to the current
                ' record, unless the field is read-only. The binding source's Current must be a
                ' CustomSubEntityGallanex.
                If IsDate(Me.DateValue) Then
                    If Not Me.ACTFieldDescriptor Is Nothing Then
                        If Me.ACTFieldDescriptor.IsReadOnly = False Then
                            Me.ACTFieldDescriptor.SetValue(DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Me.DateValue)
                        End If
                    End If
                End If

                ' The age display has its own Try, so a failing age calculation is only logged.
                ' Errors from the record write above reach the outer handler and are rethrown to
                ' the caller.
                Try
                    If Me.ShowAge = False Then
                        Me.lblAge.Visible = _ShowAge
                    Else
                        Me.lblAge.Visible = _ShowAge
                        Me.lblAge.BringToFront()
                    End If
                    ' The age is computed from the shown text, not from DateValue, so no time-zone
                    ' shift applies to it.
                    If Me.lblAge.Visible Then
                        If IsDate(Me.Text) Then
                            Me.lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.AllParts, #1/1/1700#)
                            ' Format codes are matched case-insensitively, and an empty or unknown
                            ' code shows all parts, like AGE:YMD. A Nothing format throws on
                            ' ToString and is only logged.
                            Select Case Me.ShowAgeFormat.ToString.ToUpper
                                Case "AGE:D"
                                    Me.lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.Days, #1/1/1700#)
                                Case "AGE:M"
                                    Me.lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.Months, #1/1/1700#)
                                Case "AGE:MD"
                                    Me.lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.MonthsAndDays, #1/1/1700#)
                                Case "AGE:Y"
                                    Me.lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.Years, #1/1/1700#)
                                Case "AGE:YM"
                                    Me.lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.YearsAndMonths, #1/1/1700#)
                                Case "AGE:YMD"
                                    Me.lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.AllParts, #1/1/1700#)
                                Case Else
                                    Me.lblAge.Text = DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.AllParts, #1/1/1700#)
                            End Select
                        End If
                    End If
                Catch ex As Exception
                    Common.Utilities.LogError.Write(ex, "MaskedTextBox1_TextChanged")
                End Try
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region
#Region "Binding Methods"
        Private Sub RefreshUI(ByVal sender As Object)
            Try
                ' Once ACTFieldDescriptor is resolved this returns at once, so later
                ' CurrentItemChanged events do not repeat the lookup.
                If Not Me.ACTFieldDescriptor Is Nothing Then Exit Sub
                ' Removing before adding keeps exactly one subscription however often this runs. A
                ' Nothing binding source throws here, and the catch only logs it.
                RemoveHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged : AddHandler _EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                ' If the descriptor, manager or name is missing, an unbound control (empty
                ' ACTField) is left alone, while a bound one raises an error that the catch below
                ' logs.
                If Me.EntityDescriptor Is Nothing Or Me.EntityManager Is Nothing Or Me.EntityName Is Nothing Then
                    If Me.ACTField = String.Empty Then
                    Else
                        Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                    End If
                Else
                    ' Finds the field by its alias in the manager. On success, SetAttributes.ck
                    ' and SetVisibleControls run with the resolved descriptor.
                    Me.ACTFieldDescriptor = Act.Framework.CustomEntities.CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)
                    If Not Me.ACTFieldDescriptor Is Nothing Then
                        SetAttributes.ck(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)
                        Me.SetVisibleControls()
                    Else
                        ' A field that cannot be resolved is hidden and disabled, except aliases
                        ' starting with ACTIVITY or TBL_ACTIVITY followed by a space, which are
                        ' left as they are.
                        If Me.ACTField.StartsWith("ACTIVITY ") Or Me.ACTField.StartsWith("TBL_ACTIVITY ") Then
                        Else
                            Me.Enabled = False
                            Me.Visible = False
                        End If
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "CalendarComboGallanex:RefreshUI")
            End Try
        End Sub
        ''' <summary>
        ''' Handler that RefreshUI subscribes to the binding source's current item changes.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.RefreshUI(sender)
        End Sub

#End Region
    End Class
End Namespace
