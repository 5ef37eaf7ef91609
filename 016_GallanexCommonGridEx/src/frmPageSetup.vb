' Edits a Janus SchedulePrintDocument through a dialog: fonts, header and footer text, page
' layout, gray shading, weekend compression and the printed time range. The caller must set
' currentView and schedulePrintDocument before the form loads, because Load copies the document's
' values into the controls and OK copies them back. Both methods use the same Select on
' currentView, so they read and write the same view-specific font and settings. The four font
' properties hold the chosen fonts and show each one in its text box through ChangeTextBox. The
' date-header checkbox and the Paper button change the document at once, so Cancel does not undo
' them.
Imports Janus.Windows.Schedule
Imports System.Drawing.Printing
Imports Act.Framework


Public Class frmPageSetup
    Inherits System.Windows.Forms.Form

#Region "Instance Variables"

    ''' <summary>
    ''' These fields are Nothing until PageSetup_Load fills them from the document, and the font
    ''' buttons read them to seed the font dialog.
    ''' </summary>
    Private _headerFont As Font
    Private _footerFont As Font
    Private _headingsFont As Font
    Private _appointmentsFont As Font

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Both fields must be set before the form is shown, because Load reads schedulePrintDocument
    ''' without checking for Nothing.
    ''' </summary>
    Public currentView As ScheduleView
    Public schedulePrintDocument As SchedulePrintDocument

#End Region

#Region "Constructor"

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Properties"

    Public Property HeaderFont() As Font
        Get
            Return _headerFont
        End Get
        Set(ByVal value As Font)
            ' The first assignment always goes through because the field starts as Nothing.
            ' Assigning an equal font skips the text box refresh. ChangeTextBox dereferences the
            ' font, so value must not be Nothing.
            If _headerFont Is Nothing OrElse Not _headerFont.Equals(value) Then
                _headerFont = value
                ChangeTextBox(txtHeader, _headerFont)
            End If
        End Set
    End Property

    Public Property FooterFont() As Font
        Get
            Return _footerFont
        End Get
        Set(ByVal value As Font)
            If _footerFont Is Nothing OrElse Not _footerFont.Equals(value) Then
                _footerFont = value
                ' The getter returns the field that was just assigned, so this matches HeaderFont
                ' passing the field directly.
                ChangeTextBox(txtFooter, FooterFont)
            End If
        End Set
    End Property

    Public Property HeadingsFont() As Font
        Get
            Return _headingsFont
        End Get
        Set(ByVal value As Font)
            If _headingsFont Is Nothing OrElse Not _headingsFont.Equals(value) Then
                _headingsFont = value
                ChangeTextBox(txtHeadingsFont, HeadingsFont)
            End If
        End Set
    End Property

    Public Property AppointmentsFont() As Font
        Get
            Return _appointmentsFont
        End Get
        Set(ByVal value As Font)
            If _appointmentsFont Is Nothing OrElse Not _appointmentsFont.Equals(value) Then
                _appointmentsFont = value
                ChangeTextBox(txtAppointmentFont, AppointmentsFont)
            End If
        End Set
    End Property

#End Region

#Region "Private Methods"

    ' method is used to display the font name and size in a text box.
    Private Sub ChangeTextBox(ByVal textBox As TextBox, ByVal _
       font As Font)
        Dim displayFont As Font

        ' For example, a 10-point Arial font shows as "10 pt. Arial".
        textBox.Text = font.Size().ToString() & " pt. " & _
           font.FontFamily.Name

        ' The sample uses the chosen family and style but keeps the text box's own size, so
        ' picking a large point size does not change the box's text size.
        displayFont = New Font(font.FontFamily(), _
           textBox.Font.Size, font.Style())
        textBox.Font = displayFont

    End Sub

    ' method is used to set the preview image based on the current view selected.
    Private Sub SetPreviewImage()
        ' Image list slots: 0 and 1 are for the day view with one or several dates, 2 and 3 for
        ' the week view, 4 and 5 for the month view. Layout index 0 matches LayoutPages.One, as in
        ' Load and OK. Any exception, such as a missing image index, is swallowed and the preview
        ' stays unchanged.
        Try
            Dim _current As Image = Nothing

            If currentView = ScheduleView.MonthView Then
                If cmbLayout.SelectedIndex = 0 Then
                    _current = imgPreview.Images.Item(4)
                Else
                    _current = imgPreview.Images.Item(5)
                End If
            ElseIf currentView = ScheduleView.WeekView Then
                If cmbLayout.SelectedIndex = 0 Then
                    _current = imgPreview.Images.Item(2)
                Else
                    _current = imgPreview.Images.Item(3)
                End If
            Else
                ' Outside the month and week views the preview depends on how many dates the
                ' schedule shows, not on the layout combo.
                If schedulePrintDocument.Schedule.Dates.Count = 1 Then
                    _current = imgPreview.Images.Item(0)
                Else
                    _current = imgPreview.Images.Item(1)
                End If
            End If

            picPreview.Image = _current
        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "Event Handlers"

    Private Sub toolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBar1.ButtonClick

        Dim _currentTextBox As TextBox = Nothing

        ' The target is whichever TextBox is still ActiveControl when the button is clicked. If it
        ' is not a TextBox, nothing is inserted.
        If Not Me.ActiveControl Is Nothing AndAlso TypeOf _
           Me.ActiveControl Is TextBox Then _
           _currentTextBox = DirectCast(Me.ActiveControl, TextBox)

        If Not _currentTextBox Is Nothing Then
            ' The button's position in the toolbar picks the placeholder. The placeholder is
            ' always added to the end of the text with a trailing space, not at the caret.
            Select Case toolBar1.Buttons.IndexOf(e.Button)
                Case 0
                    _currentTextBox.Text += "[Page #] "
                Case 1
                    _currentTextBox.Text += "[Total Pages] "
                Case 2
                    _currentTextBox.Text += "[Date Printed] "
                Case 3
                    _currentTextBox.Text += "[Time Printed] "
                Case 4
                    _currentTextBox.Text += "[User Name] "
            End Select
        End If

    End Sub 'toolBar1_ButtonClick

    ' method is called when one of the textBoxes gets the focus.
    Private Sub textBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
       txtLeftHeader.Enter, txtRightHeader.Enter, txtCenterHeader.Enter, txtLeftFooter.Enter, _
       txtCenterFooter.Enter, txtRightFooter.Enter

        ' The toolbar is enabled only while one of the six header or footer boxes has focus.
        toolBar1.Enabled = True
    End Sub

    ' method is called when one of the textBoxes loses the focus.
    Private Sub textBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
       txtLeftHeader.Leave, txtRightHeader.Leave, txtCenterHeader.Leave, txtLeftFooter.Leave, _
       txtCenterFooter.Leave, txtRightFooter.Leave
        toolBar1.Enabled = False
    End Sub

    Private Sub btnHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeader.Click
        ' The dialog starts with the current font. Only OK assigns through the property setter,
        ' which also refreshes the sample text box; Cancel leaves everything unchanged.
        fontDialog1.Font = HeaderFont

        If (fontDialog1.ShowDialog() = DialogResult.OK) Then
            HeaderFont = fontDialog1.Font
        End If
    End Sub

    Private Sub btnFooter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFooter.Click
        fontDialog1.Font = FooterFont

        If (fontDialog1.ShowDialog() = DialogResult.OK) Then
            FooterFont = fontDialog1.Font
        End If
    End Sub

    Private Sub btnHeading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeading.Click
        fontDialog1.Font = HeadingsFont

        If (fontDialog1.ShowDialog() = DialogResult.OK) Then
            HeadingsFont = fontDialog1.Font
        End If
    End Sub

    Private Sub btnAppointments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAppointments.Click
        fontDialog1.Font = AppointmentsFont

        If (fontDialog1.ShowDialog() = DialogResult.OK) Then
            AppointmentsFont = fontDialog1.Font
        End If
    End Sub

#End Region

#Region " PageSetup_Load"

    ''' <summary>
    ''' Fills every control from schedulePrintDocument. Controls specific to a view start disabled
    ''' and are enabled here only for the current view.
    ''' </summary>
    Private Sub PageSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Init appearance
        HeaderFont = schedulePrintDocument.HeaderFont
        FooterFont = schedulePrintDocument.FooterFont
        HeadingsFont = schedulePrintDocument.DateHeadingsFont

        ' determine which view is selected in the scheduler, and display it in a label.    
        Select Case currentView
            ' The month view enables layout and weekend compression, the week view enables only
            ' layout, and every other view enables the start and end time pickers.
            Case ScheduleView.MonthView
                cmbLayout.Enabled = True
                chbCompress.Enabled = True
                chbCompress.Checked = schedulePrintDocument.CompressWeekEnds
                AppointmentsFont = schedulePrintDocument.MonthFont
            Case ScheduleView.WeekView
                cmbLayout.Enabled = True
                AppointmentsFont = schedulePrintDocument.WeekFont
            Case Else
                AppointmentsFont = schedulePrintDocument.DayFont

                lblStartTime.Enabled = True
                lblEndTime.Enabled = True
                clcStartTime.Enabled = True
                clcEndTime.Enabled = True

                ' StartTime and EndTime are TimeSpans, so they are added to today's date for the
                ' pickers; OK keeps only TimeOfDay. For example, 08:00 becomes today at 08:00 and
                ' goes back as 08:00.
                clcStartTime.Value = Date.Today.Date.Add(schedulePrintDocument.StartTime)
                clcEndTime.Value = Date.Today.Date.Add(schedulePrintDocument.EndTime)
        End Select

        'Layout
        If cmbLayout.Enabled Then
            lblLayout.Enabled = True
            ' LayoutPages.One maps to index 0 and any other value to index 1. Changing
            ' SelectedIndex raises SelectedIndexChanged, which also refreshes the preview.
            If schedulePrintDocument.LayoutPages = LayoutPages.One Then
                cmbLayout.SelectedIndex = 0
            Else
                cmbLayout.SelectedIndex = 1
            End If
        End If


        ' This call also covers the day view, where the layout combo stays disabled and no index
        ' change fires.
        SetPreviewImage()
        ' The view name is added to the label's existing text.
        lblCurrentView.Text += currentView.ToString()

        'Header & Footer
        txtLeftHeader.Text = schedulePrintDocument.HeaderLeft
        txtCenterHeader.Text = schedulePrintDocument.HeaderCenter
        txtRightHeader.Text = schedulePrintDocument.HeaderRight
        txtLeftFooter.Text = schedulePrintDocument.FooterLeft
        txtCenterFooter.Text = schedulePrintDocument.FooterCenter
        txtRightFooter.Text = schedulePrintDocument.FooterRight

        chbShading.Checked = schedulePrintDocument.GrayShading
        chkDateheader.Checked = schedulePrintDocument.ShowDateHeader
        ' The handler is attached only after Checked has been set, so filling the control does not
        ' write back. After that, each toggle writes straight to the document, even if the user
        ' cancels.
        AddHandler chkDateheader.CheckedChanged, AddressOf chkDateheader_CheckedChanged

    End Sub

#End Region

#Region "Bottom Buttons"

    ''' <summary>
    ''' Writes the control values back to the document. Only the font, time and compression settings
    ''' of the current view are written; settings of other views stay as they were.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'Apply fonts
        schedulePrintDocument.HeaderFont = HeaderFont
        schedulePrintDocument.FooterFont = FooterFont
        schedulePrintDocument.DateHeadingsFont = HeadingsFont

        'Time and layout settings according to the current view
        Select Case currentView
            Case ScheduleView.MonthView
                schedulePrintDocument.CompressWeekEnds = chbCompress.Checked
                schedulePrintDocument.MonthFont = AppointmentsFont
            Case ScheduleView.WeekView
                schedulePrintDocument.WeekFont = AppointmentsFont
            Case Else
                schedulePrintDocument.DayFont = AppointmentsFont
                ' Only the time of day is kept, so the date part added in Load is dropped.
                schedulePrintDocument.StartTime = clcStartTime.Value.TimeOfDay
                schedulePrintDocument.EndTime = clcEndTime.Value.TimeOfDay
        End Select

        ' The layout is written only for the month and week views, the only views where Load
        ' enables the combo.
        If cmbLayout.Enabled Then
            If cmbLayout.SelectedIndex = 0 Then
                schedulePrintDocument.LayoutPages = LayoutPages.One
            Else
                schedulePrintDocument.LayoutPages = LayoutPages.Two
            End If
        End If

        'Apply header & footer
        schedulePrintDocument.HeaderLeft = txtLeftHeader.Text
        schedulePrintDocument.HeaderCenter = txtCenterHeader.Text
        schedulePrintDocument.HeaderRight = txtRightHeader.Text
        schedulePrintDocument.FooterLeft = txtLeftFooter.Text
        schedulePrintDocument.FooterCenter = txtCenterFooter.Text
        schedulePrintDocument.FooterRight = txtRightFooter.Text

        schedulePrintDocument.GrayShading = chbShading.Checked()

        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing the control values. Changes from the date-header checkbox or the
        ' Paper dialog are already in the document.
        Close()
    End Sub

#End Region

#Region "Layout"

    Private Sub cmbLayout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLayout.SelectedIndexChanged
        SetPreviewImage()
    End Sub

#End Region

    Private Sub btnPaper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaper.Click
        ' The page setup dialog edits the document's own page settings, so paper changes apply
        ' right away, without OK.
        pageSetupDialog1.Document = DirectCast(schedulePrintDocument, PrintDocument)
        pageSetupDialog1.ShowDialog()
    End Sub

    Private Sub chkDateheader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Errors are logged with the control's event name instead of propagating.
            If Not schedulePrintDocument Is Nothing Then schedulePrintDocument.ShowDateHeader = chkDateheader.Checked
        Catch ex As Exception
            LogError.Write(ex, "chkDateheader.CheckedChanged")
        End Try
    End Sub


End Class
