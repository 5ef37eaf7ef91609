' A modal dialog for editing the display settings of a Janus TimeLine control. ShowSettingForm
' refills the combo lists, copies the timeline's current values into the controls and into private
' clones of its four fonts, then blocks in ShowDialog. The four font properties own the font each
' holds: replacing one disposes the old font and refreshes a preview textbox through
' ChangeTextBox. Only the OK button calls SaveValues, which writes the controls back and gives the
' timeline fresh clones of the fonts. After the dialog closes, the form's own font copies are
' disposed, so closing any other way leaves the timeline as it was.
Imports Janus.Windows.TimeLine
Imports Gallanex.Common.Utilities

Public Class TimeLineSettingsForm

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#Region " Private Properties "

    ''' <summary>
    ''' Set by ShowSettingForm and read by SaveValues, which writes the edited values back into this
    ''' same timeline object.
    ''' </summary>
    Private mTimeLine As TimeLine = Nothing

    ''' <summary>
    ''' Each font field owns its object: the matching property setter disposes it when it is
    ''' replaced, and ShowSettingForm releases it and resets it to Nothing once the dialog has
    ''' closed.
    ''' </summary>
    Private mTopTierScaleFont As Font = Nothing
    Private mMiddleTierScaleFont As Font = Nothing
    Private mBottomTierScaleFont As Font = Nothing
    Private mItemsFont As Font = Nothing

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Fill the combo boxes with the appropriate values.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillCombos()
        ' Clearing first stops repeated calls from adding duplicate entries.
        Me.cboLabelBorderStyle.Items.Clear()
        Me.cboFirstDay.Items.Clear()
        Me.cboFirstWeek.Items.Clear()

        ' The lists hold the enum values themselves, so ShowSettingForm can select by assigning an
        ' enum value and SaveValues can cast SelectedItem straight back.
        Me.cboLabelBorderStyle.Items.Add(ItemsLineStyle.None)
        Me.cboLabelBorderStyle.Items.Add(ItemsLineStyle.ThreeD)
        Me.cboLabelBorderStyle.Items.Add(ItemsLineStyle.FlatBorder)

        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Monday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Tuesday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Wednesday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Thursday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Friday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Saturday)
        Me.cboFirstDay.Items.Add(Janus.Windows.TimeLine.DayOfWeek.Sunday)

        ' The position of each entry is the mapping ShowSettingForm and SaveValues rely on: 0 is
        ' FirstDay, 1 is FirstFourDayWeek and 2 is FirstFullWeek.
        Me.cboFirstWeek.Items.Add("Starts on Jan 1")
        Me.cboFirstWeek.Items.Add("First 4-day week")
        Me.cboFirstWeek.Items.Add("First full week")
    End Sub

    ''' <summary>
    ''' Gets or Sets the TopTierScaleFont and also updates the textbox
    ''' with a description of the Font.
    ''' </summary>
    ''' <remarks></remarks>
    Private Property TopTierScaleFont() As Font
        Get
            Return mTopTierScaleFont
        End Get
        Set(ByVal Value As Font)
            ' Font.Equals compares values rather than references, so a font equal to the one held
            ' is ignored; the held object is kept and the new one is not stored.
            If mTopTierScaleFont Is Nothing OrElse Not mTopTierScaleFont.Equals(Value) Then
                'Dispose of old font object.
                If Not mTopTierScaleFont Is Nothing Then
                    ' The old font is owned by this form, so it is disposed here; nothing else may
                    ' keep using it after it is replaced.
                    mTopTierScaleFont.Dispose()
                End If

                mTopTierScaleFont = Value

                ' Refreshes the preview textbox so it shows the new size, family and style.
                ChangeTextBox(txtTopTierFont, mTopTierScaleFont)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the MiddleTierScaleFont and also updates the textbox
    ''' with a description of the Font.
    ''' </summary>
    ''' <remarks></remarks>
    Private Property MiddleTierScaleFont() As Font
        Get
            Return mMiddleTierScaleFont
        End Get
        Set(ByVal Value As Font)
            ' Same ownership and equality rule as TopTierScaleFont.
            If mMiddleTierScaleFont Is Nothing OrElse Not mMiddleTierScaleFont.Equals(Value) Then
                'Dispose of old font object.
                If Not mMiddleTierScaleFont Is Nothing Then
                    mMiddleTierScaleFont.Dispose()
                End If

                mMiddleTierScaleFont = Value

                ChangeTextBox(txtMiddleTierFont, mMiddleTierScaleFont)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the BottomTierScaleFont and also updates the textbox
    ''' with a description of the Font.
    ''' </summary>
    ''' <remarks></remarks>
    Private Property BottomTierScaleFont() As Font
        Get
            Return mBottomTierScaleFont
        End Get
        Set(ByVal Value As Font)
            ' Same ownership and equality rule as TopTierScaleFont.
            If mBottomTierScaleFont Is Nothing OrElse Not mBottomTierScaleFont.Equals(Value) Then
                'Dispose of old font object.
                If Not mBottomTierScaleFont Is Nothing Then
                    mBottomTierScaleFont.Dispose()
                End If

                mBottomTierScaleFont = Value

                ChangeTextBox(txtBottomTierFont, mBottomTierScaleFont)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or Sets the ItemsFont and also updates the textbox
    ''' with a description of the Font.
    ''' </summary>
    ''' <remarks></remarks>
    Private Property ItemsFont() As Font
        Get
            Return mItemsFont
        End Get
        Set(ByVal Value As Font)
            ' Same ownership and equality rule as TopTierScaleFont.
            If mItemsFont Is Nothing OrElse Not mItemsFont.Equals(Value) Then
                'Dispose of old font object.
                If Not mItemsFont Is Nothing Then
                    mItemsFont.Dispose()
                End If

                mItemsFont = Value

                ChangeTextBox(txtItemsFont, mItemsFont)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the setting form for the timeline provided.
    ''' </summary>
    ''' <param name="timeLine"></param>
    ''' <remarks></remarks>
    Public Sub ShowSettingForm(ByVal timeLine As TimeLine)
        ' The lists are cleared and refilled on each call. The SelectedItem assignments below
        ' match only items already in the lists.
        FillCombos()

        mTimeLine = timeLine

        Try
            ' Only AllowItemToExceedWidthInternal checks the box; any other mode leaves it
            ' unchecked.
            Me.chkLabelLonger.Checked = (mTimeLine.ItemSizeMode = Janus.Windows.TimeLine.ItemSizeMode.AllowItemToExceedWidthInternal)

            Me.cboLabelBorderStyle.SelectedItem = mTimeLine.ItemsLineStyle

            ' WorkWeek is a flag combination and each checkbox tests its own day bit; for example,
            ' a work week of Monday Or Friday checks only those two boxes.
            Me.chkMonday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Monday) <> 0
            Me.chkTuesday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Tuesday) <> 0
            Me.chkWednesday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Wednesday) <> 0
            Me.chkThursday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Thursday) <> 0
            Me.chkFriday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Friday) <> 0
            Me.chkSaturday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Saturday) <> 0
            Me.chkSunday.Checked = (mTimeLine.WorkWeek And Janus.Windows.TimeLine.DayOfWeek.Sunday) <> 0

            Me.chkShowDuration.Checked = timeLine.ShowItemsDurationBar
            Me.chkShowLabel.Checked = timeLine.ShowLabel

            Me.cboFirstDay.SelectedItem = timeLine.FirstDayOfWeek

            ' The three week rules map to the list positions set up in FillCombos.
            Select Case timeLine.WeekRule
                Case System.Globalization.CalendarWeekRule.FirstDay
                    Me.cboFirstWeek.SelectedIndex = 0
                Case System.Globalization.CalendarWeekRule.FirstFourDayWeek
                    Me.cboFirstWeek.SelectedIndex = 1
                Case System.Globalization.CalendarWeekRule.FirstFullWeek
                    Me.cboFirstWeek.SelectedIndex = 2
            End Select

            ' The TimeSpan is added to today's midnight so the date-time control can show it;
            ' SaveValues reads back only TimeOfDay. For example, a start time of 8:30 shows as
            ' today at 8:30.
            Me.jsccStartTime.Value = Date.Today.Date.Add(timeLine.WorkStartTime)
            Me.jsccEndTime.Value = Date.Today.Date.Add(timeLine.WorkEndTime)

            ' Clones are taken so the setters and ReleaseFont dispose only the form's copies,
            ' never the fonts the timeline is using.
            Me.TopTierScaleFont = CType(mTimeLine.TopTier.Font.Clone, Font)
            Me.MiddleTierScaleFont = CType(mTimeLine.MiddleTier.Font.Clone, Font)
            Me.BottomTierScaleFont = CType(mTimeLine.BottomTier.Font.Clone, Font)
            Me.ItemsFont = CType(mTimeLine.Font.Clone, Font)

            ' A value of zero or less leaves the control at 0, which means automatic. A length
            ' above the control's maximum raises that maximum so the length is kept.
            If mTimeLine.MaximumLabelLength > 0 Then
                ' For example, a length of 500 against a maximum of 100 raises the maximum to 500
                ' before the value is set.
                If mTimeLine.MaximumLabelLength > Me.numericUpDown1.Maximum Then
                    Me.numericUpDown1.Maximum = mTimeLine.MaximumLabelLength
                End If
                Me.numericUpDown1.Value = mTimeLine.MaximumLabelLength
            End If

        Catch ex As Exception
            ' An exception stops the remaining values from being copied, but the dialog is still
            ' shown.
            LogError.Write(ex, "ShowSettingForm")
        End Try

        ' The dialog always opens on the general tab.
        Me.tabControl1.SelectedTab = Me.tabGeneralSettings

        ' Blocks until the form closes; the OK handler saves while it is still open.
        Me.ShowDialog()

        ' ReleaseFont takes each field ByRef, so the fields become Nothing and the setters have
        ' nothing to dispose again on the next call.
        ReleaseFont(mTopTierScaleFont)
        ReleaseFont(mMiddleTierScaleFont)
        ReleaseFont(mBottomTierScaleFont)
        ReleaseFont(mItemsFont)
    End Sub

    ''' <summary>
    ''' Saves the setting values to the timeline object.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveValues()
        Try
            If Me.chkLabelLonger.Checked = True Then
                mTimeLine.ItemSizeMode = Janus.Windows.TimeLine.ItemSizeMode.AllowItemToExceedWidthInternal
            Else
                ' An unchecked box always writes ItemWidthLimitedByDay, whatever mode the timeline
                ' had before.
                mTimeLine.ItemSizeMode = Janus.Windows.TimeLine.ItemSizeMode.ItemWidthLimitedByDay
            End If

            mTimeLine.ItemsLineStyle = CType(Me.cboLabelBorderStyle.SelectedItem, Janus.Windows.TimeLine.ItemsLineStyle)

            mTimeLine.ShowLabel = chkShowLabel.Checked
            mTimeLine.ShowItemsDurationBar = chkShowDuration.Checked

            ' The timeline gets its own clones because the form disposes its copies after the
            ' dialog closes.
            mTimeLine.TopTier.Font = CType(Me.TopTierScaleFont.Clone, Font)
            mTimeLine.MiddleTier.Font = CType(Me.MiddleTierScaleFont.Clone, Font)
            mTimeLine.BottomTier.Font = CType(Me.BottomTierScaleFont.Clone, Font)
            mTimeLine.Font = CType(Me.ItemsFont.Clone, Font)

            ' A value of 0 means automatic and is stored as -1; for example, 0 is saved as -1 and
            ' 40 as 40.
            If numericUpDown1.Value > 0 Then
                mTimeLine.MaximumLabelLength = CInt(Me.numericUpDown1.Value)
            Else
                mTimeLine.MaximumLabelLength = -1
            End If

            ' Starts with no days and ORs in each checked day; with Monday and Tuesday checked the
            ' result is Monday Or Tuesday, and with none checked it is zero.
            Dim workweek As Janus.Windows.TimeLine.DayOfWeek = Nothing

            If chkMonday.Checked Then
                workweek = workweek Or Janus.Windows.TimeLine.DayOfWeek.Monday
            End If
            If chkTuesday.Checked Then
                workweek = workweek Or Janus.Windows.TimeLine.DayOfWeek.Tuesday
            End If
            If chkWednesday.Checked Then
                workweek = workweek Or Janus.Windows.TimeLine.DayOfWeek.Wednesday
            End If
            If chkThursday.Checked Then
                workweek = workweek Or Janus.Windows.TimeLine.DayOfWeek.Thursday
            End If
            If chkFriday.Checked Then
                workweek = workweek Or Janus.Windows.TimeLine.DayOfWeek.Friday
            End If
            If chkSaturday.Checked Then
                workweek = workweek Or Janus.Windows.TimeLine.DayOfWeek.Saturday
            End If
            If chkSunday.Checked Then
                workweek = workweek Or Janus.Windows.TimeLine.DayOfWeek.Sunday
            End If
            mTimeLine.WorkWeek = workweek

            mTimeLine.FirstDayOfWeek = CType(Me.cboFirstDay.SelectedItem, Janus.Windows.TimeLine.DayOfWeek)

            ' Case Else also catches an index of -1, so no selection saves FirstFullWeek.
            Select Case cboFirstWeek.SelectedIndex
                Case 0
                    mTimeLine.WeekRule = System.Globalization.CalendarWeekRule.FirstDay
                Case 1
                    mTimeLine.WeekRule = System.Globalization.CalendarWeekRule.FirstFourDayWeek
                Case Else
                    mTimeLine.WeekRule = System.Globalization.CalendarWeekRule.FirstFullWeek
            End Select

            ' Only the time part is kept; the date part of the control is ignored.
            mTimeLine.WorkStartTime = jsccStartTime.Value.TimeOfDay
            mTimeLine.WorkEndTime = jsccEndTime.Value.TimeOfDay

        Catch ex As Exception
            ' Values assigned before the exception stay applied to the timeline, and those after
            ' it are skipped.
            LogError.Write(ex, "SaveValues")
        End Try
    End Sub

    ''' <summary>
    ''' Change the textbox specified to display the font specified.
    ''' </summary>
    ''' <param name="textBox"></param>
    ''' <param name="font"></param>
    ''' <remarks></remarks>
    Private Sub ChangeTextBox(ByVal textBox As TextBox, ByVal font As Font)
        Try
            ' For example, a 12-point font shows as "12 pt. " followed by the family name; the
            ' size is formatted with the current culture.
            textBox.Text = font.Size.ToString + " pt. " + font.FontFamily.Name
            Dim oldFont As Font = textBox.Font
            ' The preview takes the chosen family and style but keeps the textbox's own size, so
            ' the layout does not change.
            Dim newFont As New Font(font.FontFamily, textBox.Font.Size, font.Style)
            textBox.Font = newFont
            ' A textbox that has not been given its own font uses its parent's font, so the old
            ' font is disposed only when it is not the parent's.
            If Not textBox.Parent Is Nothing AndAlso Not oldFont Is textBox.Parent.Font Then oldFont.Dispose()
        Catch ex As Exception
            LogError.Write(ex, "ChangeTextBox")
        End Try
    End Sub

    ''' <summary>
    ''' Takes the field ByRef so the caller's variable is set to Nothing after disposal.
    ''' </summary>
    Private Sub ReleaseFont(ByRef font As Font)
        If font IsNot Nothing Then
            font.Dispose()
            font = Nothing
        End If
    End Sub

#End Region

#Region " Form Events "

    Private Sub btnTopTierFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTopTierFont.Click
        Try
            ' The dialog opens with the current font. On OK the setter takes over the dialog's
            ' Font object, which the form later disposes.
            fontDialog1.Font = Me.TopTierScaleFont
            If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
                Me.TopTierScaleFont = CType(Me.fontDialog1.Font, Font)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnTopTierFont_Click")
        End Try
    End Sub

    Private Sub btnMiddleTierFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMiddleTierFont.Click
        Try
            Me.fontDialog1.Font = Me.MiddleTierScaleFont
            If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
                Me.MiddleTierScaleFont = CType(Me.fontDialog1.Font, Font)
            End If
        Catch ex As Exception
            LogError.Write(ex, "btnMiddleTierFont_Click")
        End Try
    End Sub

    Private Sub btnBottomTierFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBottomTierFont.Click
        Try
            Me.fontDialog1.Font = Me.BottomTierScaleFont
            If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
                Me.BottomTierScaleFont = CType(Me.fontDialog1.Font, Font)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnBottomTierFont_Click")
        End Try
    End Sub

    Private Sub btnItemFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnItemFont.Click
        Try
            Me.fontDialog1.Font = Me.ItemsFont
            If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
                Me.ItemsFont = CType(Me.fontDialog1.Font, Font)
            End If

        Catch ex As Exception
            LogError.Write(ex, "btnItemFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' The only path that writes the settings back to the timeline.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        SaveValues()
        Me.Close()
    End Sub

    ''' <summary>
    ''' The label options are enabled only while labels are shown; the handler also runs when
    ''' ShowSettingForm changes Checked.
    ''' </summary>
    Private Sub chkShowLabel_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowLabel.CheckedChanged
        Me.lblBorderStyle.Enabled = Me.chkShowLabel.Checked
        Me.lblMaxWidth.Enabled = Me.chkShowLabel.Checked
        Me.cboLabelBorderStyle.Enabled = Me.chkShowLabel.Checked
        Me.numericUpDown1.Enabled = Me.chkShowLabel.Checked
        Me.lblCharacters.Enabled = Me.chkShowLabel.Checked
    End Sub

#End Region
End Class
