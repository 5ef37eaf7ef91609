' A nullable date picker that binds one date field of a custom table entity, writes each valid
' edit back to the current entity, and can show a time dropdown and an age label. When
' EntityManager is assigned, RefreshUI hooks the binding source's CurrentItemChanged event,
' resolves ACTFieldDescriptor from ACTField by alias, and applies table settings to the control.
' After that, DateValue carries the value between the entity and the control, and the TextChanged
' handler pushes edits back through ACTFieldDescriptor.SetValue. On a new record with an empty
' value, the DefaultToToday and Default*toAdd properties supply a starting date.
#Region "Imports"

Imports Gallanex.Common.Utilities
Imports System.ComponentModel
Imports Gallanex.Common.Utilities.DateStrings

Imports Act.Framework
Imports Act.Framework.CustomEntities
Imports Act.Framework.MutableEntities
Imports Act.Framework.Database
#End Region

Namespace CustomControls
    <ToolboxBitmap(GetType(DateTimePicker))> _
    Public Class DateTimePickerGallanex
        Inherits DateTimePickerNullable


#Region "Variables"

#End Region

#Region "public Properties"

        <Browsable(True)> _
        Property DropDownCalendar() As String
            Get
                Return String.Empty
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

#End Region


#Region "Custom Properties"

        Private _AutoResizeOnShow As Boolean = False

        Private _isnullDate As Boolean = False

        Private _ShowAge As Boolean = False
        Private _ShowTime As Boolean = False
        Private _ShowOnlyTime As Boolean = False

        <Browsable(True), Category("Custom"), Description("Set the default value to today is this field is empty."), DefaultValue(False)> _
        Property DefaultToToday As Boolean = False
        <Browsable(True), Category("Custom"), Description("Default value plus(+) or minus(-) this number of days."), DefaultValue(0)> _
        Property DefaultDaystoAdd As Int32 = 0
        ''' <summary>
        ''' Add months to the default value
        ''' </summary>
        ''' <value>Any whole number, can be postive or negative</value>
        <Browsable(True), Category("Custom"), Description("Default value plus(+) or minus(-) this number of months."), DefaultValue(0)> _
        Property DefaultMonthstoAdd As Int32 = 0
        <Browsable(True), Category("Custom"), Description("Default value plus(+) or minus(-) this number of years."), DefaultValue(0)> _
        Property DefaultYearstoAdd As Int32 = 0
        <Browsable(True), Category("Custom"), Description("Use business days when calculation the default value. ( Does not support DefaultMonthstoAdd or DefaultYearstoAdd )"), DefaultValue(False)> _
        Property DefaultBusinessDays As Boolean = False

        Private _IsReadOnly As Boolean = False
        Private _ShowAgeFormat As String = String.Empty
        Private _DateTimeString As String = String.Empty

        <Category("ACT!"), Description("Is this control read-Only"), Browsable(False)> _
        Property IsReadOnly() As Boolean
            Get
                Return Me._IsReadOnly
            End Get
            Set(ByVal Value As Boolean)
                Me._IsReadOnly = Value

                Me.MaskedTextBox1.ReadOnly = Value
                Me.cboTime.Enabled = Not Value
                Me.btnCal.Enabled = Not Value

            End Set
        End Property

        <Description("Show the age calculation"), Category("Custom"), DefaultValue(False), Browsable(True)> _
        Property ShowAge() As Boolean
            Get
                Return Me._ShowAge
            End Get
            Set(ByVal Value As Boolean)
                Me._ShowAge = Value

                ' Computed before the label changes, so it is True only when the requested state
                ' differs from what is currently shown; setting the same value twice never
                ' resizes.
                Dim resize As Boolean = (Me.lblAge.Visible <> Me._ShowAge)
                'resize = True If the Time or Age labels haven't been show(yet)
                'And the user isn't currently changing the time or age to visible.

                If Me.ShowAge = False Then
                    Me.lblAge.Visible = Me._ShowAge
                Else
                    Me.lblAge.Visible = Me._ShowAge
                    Me.lblAge.BringToFront()
                End If

                ' Width changes only in the designer and only after the first VisibleChanged has
                ' set _AutoResizeOnShow. Turning the label on widens the control to at least 150,
                ' so 120 becomes 150. Turning it off subtracts 85, so 150 becomes 65.
                If Me.DesignMode And resize And _AutoResizeOnShow Then
                    If Value Then
                        If Me.Width < 150 Then
                            Me.Width = 150
                        End If
                    Else
                        Me.Width = Me.Width - 85
                    End If
                End If
            End Set
        End Property


#Region "Adjust Visible"

        <Category("Custom"), Description("Show only the Time portion"), DefaultValue(False), Browsable(True)> _
        Property ShowOnlyTime() As Boolean
            Get

                Return Me._ShowOnlyTime


            End Get
            Set(ByVal Value As Boolean)
                ' In time-only mode the combo covers the whole control at the origin and sits on
                ' top of the masked text box. The calendar button is hidden and the text box
                ' leaves the tab order. Clearing the flag restores only the button and the tab
                ' stop; the combo keeps its size, position and visibility.
                Me._ShowOnlyTime = Value
                If Me._ShowOnlyTime Then

                    Me.cboTime.Visible = True
                    Me.cboTime.Location = New Point(0, 0)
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

        <Browsable(True), Category("Custom"), Description("Show the time dropdown"), DefaultValue(False)> _
        Property ShowTime() As Boolean
            Get
                Return Me._ShowTime
            End Get
            Set(ByVal Value As Boolean)
                Me._ShowTime = Value

                ' Same rule as ShowAge: True only when the combo's current visibility differs from
                ' the requested one.
                Dim resize As Boolean = (Me.cboTime.Visible <> Me._ShowTime)
                'resize = True If the Time or Age labels haven't been show(yet)
                'And the user isn't currently changing the time or age to visible.

                If Me.ShowOnlyTime = False Then Me.cboTime.Visible = Me._ShowTime


                ' Each change in the designer adds or removes a fixed 85 pixels, for example 100
                ' becomes 185 and back.
                If Me.DesignMode And resize And _AutoResizeOnShow Then
                    If Value Then
                        Me.Width = Me.Width + 85
                    Else
                        Me.Width = Me.Width - 85
                    End If
                End If
            End Set
        End Property

#End Region


        <Browsable(False), Category("ACT!"), TypeConverter(GetType(System.Windows.Forms.DateTimePickerFormat)), Description("Set the date format")> _
        Public Property DateFormat() As System.Windows.Forms.DateTimePickerFormat
            Get
                Return DateTimePickerFormat.Short
            End Get
            Set(ByVal Value As System.Windows.Forms.DateTimePickerFormat)

            End Set
        End Property

        <Browsable(True), TypeConverter(GetType(ACTAgeFormatConverter)), Category("Custom"), Description("Set the age format")> _
        Property ShowAgeFormat() As String
            Get
                Return Me._ShowAgeFormat
            End Get
            Set(ByVal Value As String)
                ' The label first shows the format code itself. The next TextChanged replaces it
                ' with a computed age when the label is visible and the text parses as a date.
                Me._ShowAgeFormat = Value
                Me.lblAge.Text = Value.ToString


                ' AutoSize must be set before Left is computed so that lblAge.Width reflects the
                ' text. The label's right edge then sits at the text box width minus the button
                ' width plus 2. Anchoring it to the right keeps it there when the control is
                ' resized.
                Me.lblAge.AutoSize = True
                Me.lblAge.TextAlign = ContentAlignment.MiddleRight
                Me.lblAge.Height = Me.MaskedTextBox1.Height - 4
                Me.lblAge.Left = Me.MaskedTextBox1.Width - Me.btnCal.Width + 2 - Me.lblAge.Width

                Me.lblAge.Top = 2

                Me.lblAge.Anchor = AnchorStyles.Right


            End Set
        End Property

#End Region



#Region "Public Methods"

        ''' <summary>
        ''' Names the property that carries this control's bound value.
        ''' </summary>
        <Browsable(False)> ReadOnly Property ACTPropertyName()
            Get
                Return "DateValue"

            End Get
        End Property

        <Browsable(False)> Property DateValue()
            Get
                ' With no date and ShowOnlyTime on, the result is today's date joined with the
                ' combo's text, so a time text like 9:30 AM yields today at 9:30. With no date
                ' otherwise, the result is DBNull.Value. With a date and a Datetime or DateOnly
                ' field, the date is joined with the combo's time text. Any failure, such as
                ' unparsable time text or ACTFieldDescriptor not yet resolved, falls through to
                ' return the raw Value.
                Try
                    Dim dateActual As Nullable(Of DateTime) = Nothing
                    dateActual = Me.Value


                    If dateActual.HasValue = False Then
                        If ShowOnlyTime Then
                            If Me.Value.HasValue = False Then
                                Return CDate(DateAndTime.Now.Date & " " & Me.cboTime.Text)

                            Else
                                Return CDate(Me.Value & " " & Me.cboTime.Text)

                            End If
                        Else
                            Return DBNull.Value
                        End If
                    Else

                        If ACTFieldDescriptor.ACTFieldType = FieldDataType.Datetime Or ACTFieldDescriptor.ACTFieldType = FieldDataType.DateOnly Then
                            Return CDate(CDate(Me.Value) & " " & Me.cboTime.Text)
                        Else

                            Return dateActual
                        End If
                    End If


                Catch ex As Exception


                End Try
                Return Me.Value

            End Get
            Set(ByVal Value)
                ' Runs only at runtime. Null and DBNull both clear the control. The defaults below
                ' apply only when the binding source's current entity reports isnew.
                If Me.DesignMode = False Then
                    Try

                        If (Value Is DBNull.Value) OrElse Value = Nothing Then
                            Me.Value = Nothing

                            If Me.EntityBindingSource.Current.isnew = True Then
                                ' Checked in order. DefaultToToday wins over everything. Business
                                ' days use only DefaultDaystoAdd. Otherwise any nonzero offset
                                ' applies years, then months, then days, so offsets 1, -2 and 3
                                ' give today plus one year, minus two months, plus three days.
                                If DefaultToToday Then
                                    Me.Value = Now.Date
                                ElseIf DefaultBusinessDays Then
                                    Me.Value = GetBusinessDays(Now.Date, DefaultDaystoAdd)
                                ElseIf DefaultYearstoAdd <> 0 OrElse DefaultDaystoAdd <> 0 OrElse DefaultMonthstoAdd <> 0 Then
                                    Me.Value = Now.Date.AddYears(DefaultYearstoAdd).AddMonths(DefaultMonthstoAdd).AddDays(DefaultDaystoAdd)
                                End If
                            End If
                        Else
                            ' Value is untyped here, so ToShortTimeString is resolved at run time.
                            ' The time combo is filled before Value is set, so DateValue reads
                            ' back both halves together.
                            Me.cboTime.Text = Value.ToShortTimeString
                            Me.Value = Value

                        End If

                    Catch ex As Exception

                    End Try
                End If


            End Set
        End Property


        Property [Format]() As String
            Get
                Return Nothing
            End Get
            Set(ByVal Value As String)

            End Set
        End Property

        Sub SetDateValue(ByVal value As Date)

            Try


            Catch ex As Exception
                LogError.Write(ex, "DateTimePickerGallanex:SetDateValue")
            End Try

        End Sub

        Function GetDateValue() As Date
            Try

            Catch ex As Exception
                LogError.Write(ex, "DateTimePickerGallanex:GetDateValue")
            End Try

        End Function

#End Region

#Region "constructor"

        ''' <summary>
        ''' The time combo starts hidden and is shown only when ShowTime or ShowOnlyTime is set.
        ''' </summary>
        Sub New()
            Me.BorderStyle = BorderStyle.None
            MyBase.Width = 100
            Me.cboTime.Visible = False
        End Sub

        ''' <summary>
        ''' Before the control first becomes visible, ShowAge and ShowTime leave Width untouched.
        ''' Property values assigned during initialization therefore keep the stored width.
        ''' </summary>
        Private Sub sss(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
            Me._AutoResizeOnShow = True
        End Sub

        Private Sub SetVisibleControls()
            Try

            Catch ex As Exception

            End Try


        End Sub

        Private Sub SetVisiblePanels(ByVal FieldDataType As Act.Framework.Database.FieldDataType)

        End Sub


#End Region

#Region "IAttachToCustomTable"

        Private _EntityName As String = String.Empty
        Private _EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Private _HostFramework As ActFramework

        <Browsable(False)> _
        Public Property HostFramework() As ActFramework
            Get
                Return Me._HostFramework
            End Get
            Set(ByVal Value As ActFramework)

                Me._HostFramework = Value


                ' Clearing the framework detaches the CurrentItemChanged handler that RefreshUI
                ' attached. EntityBindingSource's auto-property backing field is used directly
                ' here.
                If Value Is Nothing And Me._EntityBindingSource Is Nothing = False Then
                    RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf Me.EntityChanged
                End If
            End Set
        End Property

        <Browsable(True), TypeConverter(GetType(ACTTableTypeConverterWithEntity)), Category("ACT!")> _
        Public Property EntityName() As String
            Get
                Return Me._EntityName

            End Get
            Set(ByVal Value As String)

                Me._EntityName = Value
                Try
                    ' In the designer, once both a table and a field are chosen, the field
                    ' descriptor is looked up by alias through that table's entity manager, and
                    ' its data type is passed to SetVisiblePanels. Lookup failures are ignored.
                    If Me.DesignMode _
                        AndAlso (Me._EntityName Is Nothing = False _
                        And Me.ACTField = Nothing = False) Then
                        Dim fd As CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, CustomSubEntity.GetEntityManager(Me.HostFramework, Me._EntityName))
                        If fd Is Nothing = False _
                                                Then SetVisiblePanels(fd.ACTFieldType)

                    End If
                Catch ex As Exception

                End Try
            End Set
        End Property
        <Browsable(True)> _
        Public Property EntityDescriptor() As CustomEntityDescriptor

        <Browsable(False)> _
        Public Property EntityBindingSource() As BindingSource

        <Browsable(False)> _
        Public Property EntityManager() As CustomSubEntityManager(Of CustomSubEntityGallanex)
            Get
                Return Me._EntityManager
            End Get
            Set(ByVal Value As CustomSubEntityManager(Of CustomSubEntityGallanex))

                ' Assigning a non-null manager triggers RefreshUI, which resolves the bound field.
                ' EntityBindingSource, EntityDescriptor and ACTField therefore need to be set
                ' first.
                Me._EntityManager = Value

                If Value Is Nothing = False Then
                    RefreshUI(Nothing)
                End If


            End Set
        End Property

        <Browsable(False)> _
        Public Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)


        <Browsable(False)> Public ReadOnly Property EntityDisplayName() As String
            Get
                ' Requires EntityDescriptor to be assigned; otherwise reading this throws.
                Return Me.EntityDescriptor.DisplayName


            End Get
        End Property

        <Browsable(False)> _
        Public Property EntityIcon() As Icon

        <Browsable(False)> _
        Public Property EntityBitMap() As Bitmap

        <TypeConverter(GetType(ACTCustomTableFieldList))> _
        <Description("Set the ACT! field to bind to"), Category("ACT!"), Browsable(True)> _
        Public Property ACTField() As String = String.Empty

        <Description("The users and/or teams which have privileges to this feild")> _
        <Editor(GetType(_ComponentEditors.myFormPropertyEditor), GetType(System.Drawing.Design.UITypeEditor))> _
        <Category("ACT!"), Browsable(True)> _
        Public Property ACTSecurity() As String = String.Empty

        <Browsable(False)> _
        Public Property ACTFieldDescriptor() As CustomEntityFieldDescriptor

        <Browsable(False)> _
        Public Property ACTFieldType() As FieldDataType = CType(10, FieldDataType)

        <Browsable(False)> _
        Public Property FieldDescriptor() As CustomEntityFieldDescriptor
            Get
                ' Returns the auto-property backing field of ACTFieldDescriptor, so
                ' FieldDescriptor and ACTFieldDescriptor always read the same descriptor.
                Return Me._ACTFieldDescriptor
            End Get
            Set(ByVal Value As CustomEntityFieldDescriptor)

            End Set
        End Property

        <Description("Is this control bindable to an ACT! field "), Browsable(False)> _
        Public Property ACTBindable As Boolean = True

        Private _ACTisRemovable As Boolean = True

        ''' <summary>
        ''' Exposed as String but stored as Boolean. Assigning "True" or "False" converts, while any
        ''' other text throws InvalidCastException from the conversion.
        ''' </summary>
        <TypeConverter(GetType(DesignerTypeConverter))> _
        <Description("Can the end-user remove this control from the form."), DefaultValue(True), Browsable(False), Category("ACT!")> _
        Public Property ACTisRemovable() As String
            Get
                Return Me._ACTisRemovable
            End Get
            Set(ByVal Value As String)
                Me._ACTisRemovable = Value
            End Set
        End Property

        Dim imgNotEnabled As Drawing.Bitmap = Nothing
        Dim imgNotVisible As Drawing.Bitmap = Nothing

        Private _isEnabled As Boolean = True
        Private _isVisible As Boolean = True
        Private _tooltip As String = String.Empty

        <Browsable(False)> Public Property isEnabled() As Boolean
            Get
                Return Me._isEnabled
            End Get
            Set(ByVal Value As Boolean)
                ' When disabled, the control takes its parent's background color, so Parent must
                ' be set before this is assigned. Invalidate forces a repaint with the new color.
                Me._isEnabled = Value
                If Not Value Then
                    Me.BackColor = Me.Parent.BackColor
                Else
                    Me.BackColor = Color.White
                End If
                Me.Invalidate()
            End Set
        End Property

        <Browsable(False)> Public Property isVisible() As Boolean
            Get
                Return Me._isVisible
            End Get
            Set(ByVal Value As Boolean)
                ' Only records the flag and repaints; the control's own Visible property is not
                ' changed.
                Me._isVisible = Value
                Me.Invalidate()
            End Set
        End Property


        <Browsable(True), Category("Custom")> Public Property Tooltip() As String
            Get
                Return Me._tooltip
            End Get
            Set(ByVal Value As String)
                Me._tooltip = Value
                Me.Invalidate()
            End Set
        End Property
#End Region

        Private Sub Me_Changed() Handles Me.TextChanged

            Try

                ' Each text change writes DateValue back to the binding source's current entity.
                ' This happens only when DateValue is a date and the field descriptor has been
                ' resolved, so a cleared control (DBNull) leaves the entity untouched.
                If IsDate(Me.DateValue) Then
                    If Me.ACTFieldDescriptor Is Nothing = False Then

                        ' The current item must be a CustomSubEntityGallanex. Otherwise DirectCast
                        ' throws, and the outer handler rethrows it.
                        Me.ACTFieldDescriptor.SetValue(DirectCast(Me.EntityBindingSource.Current, CustomSubEntityGallanex), Me.DateValue)

                    End If
                End If


                ' Failures in the age display are logged and do not stop the write-back above.
                Try
                    If Me.lblAge.Visible Then
                        If IsDate(Me.Text) Then
                            ' YMD is computed first as the fallback. Every branch below, including
                            ' Case Else, overwrites it. The format is compared in upper case, so
                            ' "age:ym" selects the YM interval, while an empty or unknown format
                            ' keeps YMD.
                            Me.lblAge.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.YMD, #1/1/1700#)


                            Select Case Me.ShowAgeFormat.ToString.ToUpper
                                Case "AGE:D"
                                    Me.lblAge.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.Totaldays, #1/1/1700#)
                                Case "AGE:M"
                                    Me.lblAge.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.TotalMonths, #1/1/1700#)
                                Case "AGE:MD"
                                    Me.lblAge.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.MD, #1/1/1700#)
                                Case "AGE:Y"
                                    Me.lblAge.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.Years, #1/1/1700#)
                                Case "AGE:YM"
                                    Me.lblAge.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.YM, #1/1/1700#)
                                Case "AGE:YMD"
                                    Me.lblAge.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.YMD, #1/1/1700#)
                                Case Else
                                    Me.lblAge.Text = Gallanex.Common.Utilities.DateStrings.CalculateAge(DateTime.Parse(Me.Text), DateStrings.AgeInterval.YMD, #1/1/1700#)
                            End Select
                        End If
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "MaskedTextBox1_TextChanged")
                End Try
            Catch ex As Exception
                Throw ex
            End Try
        End Sub


#Region "Private Subs"

        Private Sub RefreshUI(ByVal sender As System.Object)
            Try
                ' The descriptor is resolved once. After it is found, later calls from
                ' CurrentItemChanged return immediately.
                If Me.ACTFieldDescriptor Is Nothing = False Then

                    Exit Sub
                End If



                ' Removing before adding keeps exactly one subscription, however many times
                ' RefreshUI runs. If EntityBindingSource is still Nothing, the exception lands in
                ' the catch below and nothing further runs.
                RemoveHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged
                AddHandler Me._EntityBindingSource.CurrentItemChanged, AddressOf EntityChanged

                ' With no table context, a control with no field selected is left as is. A control
                ' with a field selected raises an error, which the catch below logs.
                If Me.EntityDescriptor Is Nothing Or Me.EntityManager Is Nothing Or Me.EntityName Is Nothing Then

                    If Me.ACTField = String.Empty Then
                    Else
                        Throw New Exception("Custom View name can not be blank. AtachedToCustomTable:SetEntityManager")
                    End If

                    Exit Sub
                End If


                ' The field is matched by its alias within the current entity manager. The result
                ' drives both attribute setup and the DateValue conversions.
                Me.ACTFieldDescriptor = _
                                CustomSubEntity.GetFieldDescriptorByAlias(Me.ACTField, Me.EntityManager)

                ' A found field copies its table settings onto the control. A field that is not
                ' found and is not an ACTIVITY or TBL_ACTIVITY alias disables and hides the
                ' control.
                If Me.ACTFieldDescriptor Is Nothing = False Then

                    Gallanex.Common.Classes.SetAttributes.SetControlPropertiesFromCustomTable(Me.HostFramework, Me, Me.ACTFieldDescriptor, Me.EntityManager, Me.EntityDescriptor)

                    Me.SetVisibleControls()
                ElseIf Me.ACTField.StartsWith("ACTIVITY ") = False And Me.ACTField.StartsWith("TBL_ACTIVITY ") = False Then

                    Me.Enabled = False
                    Me.Visible = False

                End If
            Catch ex As Exception

                LogError.Write(ex, "CalendarComboGallanex:RefreshUI")
            End Try

        End Sub


        ''' <summary>
        ''' Each change of the binding source's current item re-runs RefreshUI with the event
        ''' sender.
        ''' </summary>
        Private Sub EntityChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
            Me.RefreshUI(sender)
        End Sub

#End Region

    End Class ' EOF class
End Namespace


#Region "EOF"
#End Region
