''' <summary>
''' Dialog for editing the settings of a timeline control: it copies them into its controls, lets
''' the user change them, and writes them back when OK is pressed. ShowSettingForm fills the combo
''' boxes and reads each setting from the timeline it is given into check boxes, combos, time
''' pickers and four private font copies. It then shows itself modally. The font buttons replace
''' those copies through the font properties, which also refresh a text box preview, and SaveValues
''' pushes every value back to the stored timeline. Once the modal call returns, the held fonts are
''' disposed, so ShowSettingForm is the entry point for each use.
''' </summary>
Public Class TimeLineSettingsForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Timeline under edit. ShowSettingForm sets it and SaveValues reads it, so SaveValues relies
    ''' on ShowSettingForm having run first.
    ''' </summary>
    Private mTimeLine As Janus.Windows.TimeLine.TimeLine = Nothing
    ''' <summary>
    ''' Working copies of the tier and item fonts, owned by this form. The setters dispose the value
    ''' they replace, and ShowSettingForm disposes whatever is left after the dialog closes.
    ''' </summary>
    Private mTopTierScaleFont As Drawing.Font = Nothing
    Private mMiddleTierScaleFont As Drawing.Font = Nothing
    Private mBottomTierScaleFont As Drawing.Font = Nothing
    Private mItemsFont As Drawing.Font = Nothing

    ''' <summary>
    ''' Clearing before adding keeps repeated calls to ShowSettingForm on the same form from
    ''' duplicating entries.
    ''' </summary>
    Private Sub FillCombos()
        Me.cboLabelBorderStyle.Items.Clear()
        Me.cboFirstDay.Items.Clear()
        Me.cboFirstWeek.Items.Clear()

        Me.cboLabelBorderStyle.Items.Add(Janus.Windows.TimeLine.ItemsLineStyle.None)
        Me.cboLabelBorderStyle.Items.Add(Janus.Windows.TimeLine.ItemsLineStyle.Flat)
        Me.cboLabelBorderStyle.Items.Add(Janus.Windows.TimeLine.ItemsLineStyle.Raised)

        ' The combo holds the enum values themselves, so SelectedItem can be set from and written
        ' back to FirstDayOfWeek directly.
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Monday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Tuesday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Wednesday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Thursday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Friday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Saturday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Sunday)

        ' The order of these texts is the index mapping used on load and save: 0 is the first day,
        ' 1 the first four-day week and 2 the first full week.
        Me.cboFirstWeek.Items.Add("Starts on Jan 1")
        Me.cboFirstWeek.Items.Add("First 4-day week")
        Me.cboFirstWeek.Items.Add("First full week")
    End Sub
    Private Property TopTierScaleFont() As Drawing.Font
        Get
            Return mTopTierScaleFont
        End Get
        Set(ByVal Value As Drawing.Font)
            ' The font is replaced only when the new value differs by Equals. The old copy is
            ' disposed because the form owns it, and then the preview box is updated. An equal
            ' value keeps the existing object.
            If mTopTierScaleFont Is Nothing OrElse Not mTopTierScaleFont.Equals(Value) Then
                If Not mTopTierScaleFont Is Nothing Then mTopTierScaleFont.Dispose()
                mTopTierScaleFont = Value
                ChangeTextBox(txtTopTierFont, mTopTierScaleFont)
            End If
        End Set
    End Property
    Private Property MiddleTierScaleFont() As Drawing.Font
        Get
            Return mMiddleTierScaleFont
        End Get
        Set(ByVal Value As Drawing.Font)
            ' Same replace, dispose and preview steps as TopTierScaleFont, applied to the middle
            ' tier.
            If mMiddleTierScaleFont Is Nothing OrElse Not mMiddleTierScaleFont.Equals(Value) Then
                If Not mMiddleTierScaleFont Is Nothing Then mMiddleTierScaleFont.Dispose()
                mMiddleTierScaleFont = Value
                ChangeTextBox(txtMiddleTierFont, mMiddleTierScaleFont)
            End If
        End Set
    End Property
    Private Property BottomTierScaleFont() As Drawing.Font
        Get
            Return mBottomTierScaleFont
        End Get
        Set(ByVal Value As Drawing.Font)
            If mBottomTierScaleFont Is Nothing OrElse Not mBottomTierScaleFont.Equals(Value) Then
                If Not mBottomTierScaleFont Is Nothing Then mBottomTierScaleFont.Dispose()
                mBottomTierScaleFont = Value
                ChangeTextBox(txtBottomTierFont, mBottomTierScaleFont)
            End If
        End Set
    End Property
    Private Property ItemsFont() As Drawing.Font
        Get
            Return mItemsFont
        End Get
        Set(ByVal Value As Drawing.Font)
            If mItemsFont Is Nothing OrElse Not mItemsFont.Equals(Value) Then
                If Not mItemsFont Is Nothing Then mItemsFont.Dispose()
                mItemsFont = Value
                ChangeTextBox(txtItemsFont, mItemsFont)
            End If
        End Set
    End Property
    Public Sub ShowSettingForm(ByVal timeLine As Janus.Windows.TimeLine.TimeLine)
        FillCombos()
        mTimeLine = timeLine
        Try

            ' Only StartupSize checks the box; any other size mode leaves it unchecked.
            Me.chkLabelLonger.Checked = (mTimeLine.ItemSizeMode = Janus.Windows.TimeLine.ItemSizeMode.StartupSize)
            cboLabelBorderStyle.SelectedItem = mTimeLine.ItemsLineStyle
            ' WorkWeek is a flag set, and each box shows whether its day's bit is present. For
            ' example, a work week of Monday Or Friday checks just those two boxes.
            chkMonday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Monday) <> 0
            chkTuesday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Tuesday) <> 0
            chkWednesday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Wednesday) <> 0
            chkThursday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Thursday) <> 0
            chkFriday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Friday) <> 0
            chkSaturday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Saturday) <> 0
            chkSunday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Sunday) <> 0
            chkShowDuration.Checked = timeLine.ShowItemsDurationBar
            chkShowLabel.Checked = timeLine.ShowLabel
            cboFirstDay.SelectedItem = timeLine.FirstDayOfWeek

            ' A rule outside these three cases leaves the combo's selection as it was.
            Select Case timeLine.WeekRule
                Case Globalization.CalendarWeekRule.FirstDay
                    cboFirstWeek.SelectedIndex = 0
                Case Globalization.CalendarWeekRule.FirstFourDayWeek
                    cboFirstWeek.SelectedIndex = 1
                Case Globalization.CalendarWeekRule.FirstFullWeek
                    cboFirstWeek.SelectedIndex = 2
            End Select
            ' Work times are offsets from midnight, so they are added to today's date to give the
            ' pickers a full date and time. SaveValues reads back only TimeOfDay.
            Me.jsccStartTime.Value = date.Today.Date.add(timeLine.WorkStartTime)
            Me.jsccEndTime.Value = date.Today.Date.add(timeLine.WorkEndTime)

            ' Clones are stored so that the setters and ReleaseFont can dispose the form's copies
            ' without touching the fonts the timeline is using.
            Me.TopTierScaleFont = mTimeLine.TopTier.Font.Clone
            Me.MiddleTierScaleFont = mTimeLine.MiddleTier.Font.Clone
            Me.BottomTierScaleFont = mTimeLine.BottomTier.Font.Clone
            Me.ItemsFont = mTimeLine.Font.Clone
            ' Zero or less leaves the box at its default. The label beside it shows that 0 means
            ' automatic. A length above the box's maximum raises that maximum.
            If mTimeLine.MaximumLabelLength > 0 Then
                If mTimeLine.MaximumLabelLength > numericUpDown1.Maximum Then numericUpDown1.Maximum = mTimeLine.MaximumLabelLength
                numericUpDown1.Value = mTimeLine.MaximumLabelLength
            End If
        Catch ex As Exception
            ' A failure here is logged, and the dialog still opens with whatever values were
            ' loaded before it.
            Utilities.LogError.Write(ex, "ShowSettingForm")
        End Try
        tabControl1.SelectedTab = tabGeneralSettings
        ' This call blocks until the form closes, and the OK handler saves during it, so the held
        ' fonts are released only after saving is done.
        Me.ShowDialog()
        ReleaseFont(mTopTierScaleFont)
        ReleaseFont(mMiddleTierScaleFont)
        ReleaseFont(mBottomTierScaleFont)
        ReleaseFont(mItemsFont)
    End Sub


    Private Sub SaveValues()
        Try
            If chkLabelLonger.Checked Then
                mTimeLine.ItemSizeMode = Janus.Windows.TimeLine.ItemSizeMode.StartupSize
            Else
                mTimeLine.ItemSizeMode = Janus.Windows.TimeLine.ItemSizeMode.CurrentSize
            End If
            mTimeLine.ItemsLineStyle = cboLabelBorderStyle.SelectedItem
            mTimeLine.ShowLabel = chkShowLabel.Checked

            mTimeLine.ShowItemsDurationBar = chkShowDuration.Checked
            ' The timeline gets fresh clones, so the form's copies can be disposed after the
            ' dialog without affecting it.
            mTimeLine.TopTier.Font = TopTierScaleFont.Clone
            mTimeLine.MiddleTier.Font = MiddleTierScaleFont.Clone
            mTimeLine.BottomTier.Font = BottomTierScaleFont.Clone
            mTimeLine.Font = ItemsFont.Clone
            ' A box value of 0 is written as -1, and 25 is written as 25. On load, any length of
            ' zero or less leaves the box at its default.
            If numericUpDown1.Value > 0 Then
                mTimeLine.MaximumLabelLength = CInt(numericUpDown1.Value)
            Else
                mTimeLine.MaximumLabelLength = -1
            End If
            ' The set is rebuilt from None by OR-ing in each checked day. Checking Monday through
            ' Friday gives exactly those five flags, and checking nothing gives None.
            Dim workWeekDays As Janus.Windows.TimeLine.DayOfWeek = Janus.Windows.TimeLine.DayOfWeek.None
            If chkMonday.Checked Then workWeekDays = workWeekDays Or Janus.Windows.TimeLine.DayOfWeek.Monday
            If chkTuesday.Checked Then workWeekDays = workWeekDays Or Janus.Windows.TimeLine.DayOfWeek.Tuesday
            If chkWednesday.Checked Then workWeekDays = workWeekDays Or Janus.Windows.TimeLine.DayOfWeek.Wednesday
            If chkThursday.Checked Then workWeekDays = workWeekDays Or Janus.Windows.TimeLine.DayOfWeek.Thursday
            If chkFriday.Checked Then workWeekDays = workWeekDays Or Janus.Windows.TimeLine.DayOfWeek.Friday
            If chkSaturday.Checked Then workWeekDays = workWeekDays Or Janus.Windows.TimeLine.DayOfWeek.Saturday
            If chkSunday.Checked Then workWeekDays = workWeekDays Or Janus.Windows.TimeLine.DayOfWeek.Sunday

            mTimeLine.WorkWeek = workWeekDays

            mTimeLine.FirstDayOfWeek = cboFirstDay.SelectedItem
            ' Index 2 and no selection (-1) both fall to Case Else and give FirstFullWeek.
            Select Case cboFirstWeek.SelectedIndex
                Case 0
                    mTimeLine.WeekRule = Globalization.CalendarWeekRule.FirstDay
                Case 1
                    mTimeLine.WeekRule = Globalization.CalendarWeekRule.FirstFourDayWeek
                Case Else
                    mTimeLine.WeekRule = Globalization.CalendarWeekRule.FirstFullWeek
            End Select
            mTimeLine.WorkStartTime = jsccStartTime.Value.TimeOfDay
            mTimeLine.WorkEndTime = jsccEndTime.Value.TimeOfDay

        Catch ex As Exception
            Utilities.LogError.Write(ex, "SaveValues")

        End Try
    End Sub

    Private Sub ChangeTextBox(ByVal textBox As TextBox, ByVal font As Drawing.Font)
        Try
            ' The text shows the size and then the family name, so a 9-point Arial font reads "9
            ' pt. Arial".
            textBox.Text = font.Size.ToString & " pt. " & font.FontFamily.Name
            Dim oldFont As Drawing.Font = textBox.Font
            ' The preview takes only the family and style and keeps the box's own size, so
            ' choosing a large font does not change the box's height.
            Dim f As New Drawing.Font(font.FontFamily, textBox.Font.Size, font.Style)
            textBox.Font = f
            ' The old font is disposed only when it is not the parent's font. A box with no font
            ' of its own returns the inherited one, which the parent still uses.
            If Not textBox.Parent Is Nothing AndAlso Not oldFont Is textBox.Parent.Font Then oldFont.Dispose()
        Catch ex As Exception
            Utilities.LogError.Write(ex, "ChangeTextBox")

        End Try
    End Sub

    ''' <summary>
    ''' ByRef lets the caller's field be cleared along with the disposal, so a later font setter
    ''' sees Nothing and does not dispose the font a second time.
    ''' </summary>
    Private Sub ReleaseFont(ByRef font As Drawing.Font)
        If font IsNot Nothing Then
            font.Dispose()
            font = Nothing
        End If
    End Sub

    Private Sub btnTopTierFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTopTierFont.Click
        Try
            ' The dialog opens at the current font. On OK, the setter takes the returned font and
            ' disposes the previous copy if the two differ.
            fontDialog1.Font = TopTierScaleFont
            If fontDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                TopTierScaleFont = fontDialog1.Font
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "btnTopTierFont_Click")
        End Try
    End Sub

    Private Sub btnMiddleTierFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMiddleTierFont.Click
        Try
            fontDialog1.Font = MiddleTierScaleFont
            If fontDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                MiddleTierScaleFont = fontDialog1.Font
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "btnMiddleTierFont_Click")
        End Try
    End Sub

    Private Sub btnBottomTierFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBottomTierFont.Click
        Try
            fontDialog1.Font = BottomTierScaleFont
            If fontDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                BottomTierScaleFont = fontDialog1.Font
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "btnBottomTierFont_Click")
        End Try
    End Sub

    Private Sub btnItemFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemFont.Click
        Try
            fontDialog1.Font = ItemsFont
            If fontDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ItemsFont = fontDialog1.Font
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "btnItemFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Only this handler calls SaveValues, so closing the form any other way leaves the timeline
    ''' unchanged.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        SaveValues()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The label-related controls are usable only while labels are shown. Setting chkShowLabel in
    ''' ShowSettingForm runs this handler whenever that changes the box's state.
    ''' </summary>
    Private Sub chkShowLabel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowLabel.CheckedChanged
        lblBorderStyle.Enabled = chkShowLabel.Checked
        lblMaxWidth.Enabled = chkShowLabel.Checked
        cboLabelBorderStyle.Enabled = chkShowLabel.Checked
        numericUpDown1.Enabled = chkShowLabel.Checked
        lblCharacters.Enabled = chkShowLabel.Checked
    End Sub

End Class
