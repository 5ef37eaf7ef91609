' Hosts a page setup dialog that loads a SchedulePrintDocument's print settings into its controls,
' lets the user edit them, and writes most of them back when OK is pressed. Callers must set
' currentView and schedulePrintDocument before the form loads, because the Load handler reads
' both. Four font properties hold the chosen fonts, and each change is shown in a matching text
' box. The view decides which appointment font, layout and time controls apply and which preview
' image appears. The date header checkbox and the paper dialog change the document at once rather
' than waiting for OK.
Imports Janus.Windows.Schedule

Public Class frmPageSetup

#Region " Variables "
    ''' <summary>
    ''' Backing fields for the font properties; each stays Nothing until PageSetup_Load copies the
    ''' document's fonts in.
    ''' </summary>
    Private _headerFont As Font
    Private _footerFont As Font
    Private _headingsFont As Font
    Private _appointmentsFont As Font

    ''' <summary>
    ''' Set by the caller before showing the form; Load, SetPreviewImage and btnOK_Click all read
    ''' them.
    ''' </summary>
    Public currentView As ScheduleView
    Public schedulePrintDocument As SchedulePrintDocument
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Properties "
    Public Property HeaderFont() As Font
        Get
            Return Me._headerFont
        End Get
        Set(ByVal Value As Font)
            ' The first assignment always passes because the field is still Nothing; after that
            ' the text box is refreshed only when the new font differs by Equals.
            If Me._headerFont Is Nothing OrElse Not Me._headerFont.Equals(Value) Then
                Me._headerFont = Value
                Me.ChangeTextBox(Me.txtHeader, Me._headerFont)
            End If
        End Set
    End Property

    Public Property FooterFont() As Font
        Get
            Return Me._footerFont
        End Get
        Set(ByVal Value As Font)
            If Me._footerFont Is Nothing OrElse Not Me._footerFont.Equals(Value) Then
                Me._footerFont = Value
                Me.ChangeTextBox(Me.txtFooter, Me.FooterFont)
            End If
        End Set
    End Property

    Public Property HeadingsFont() As Font
        Get
            Return Me._headingsFont
        End Get
        Set(ByVal Value As Font)
            If Me._headingsFont Is Nothing OrElse Not Me._headingsFont.Equals(Value) Then
                Me._headingsFont = Value
                Me.ChangeTextBox(Me.txtHeadingsFont, Me.HeadingsFont)
            End If
        End Set
    End Property

    Public Property AppointmentsFont() As Font
        Get
            Return Me._appointmentsFont
        End Get
        Set(ByVal Value As Font)
            If Me._appointmentsFont Is Nothing OrElse Not Me._appointmentsFont.Equals(Value) Then
                Me._appointmentsFont = Value
                Me.ChangeTextBox(Me.txtAppointmentFont, Me.AppointmentsFont)
            End If
        End Set
    End Property
#End Region

#Region " Functions "
    ''' <summary>
    ''' The text shows size then family, so a 9.75 pt font of family F reads "9.75 pt. F". The box
    ''' takes the chosen family and style but keeps its own size, so picking a large font does not
    ''' resize the box.
    ''' </summary>
    Private Sub ChangeTextBox(ByVal textBox As TextBox, ByVal font As Font)
        textBox.Text = font.Size.ToString & " pt. " & font.FontFamily.Name
        Dim newFont As New Font(font.FontFamily, textBox.Font.Size, font.Style)
        textBox.Font = newFont
    End Sub

    ''' <summary>
    ''' Picks a preview by index: Month uses 4 or 5 and Week uses 2 or 3, one-page layout (index 0)
    ''' taking the lower one. Other views use 0 for a single date and 1 for several. Any exception
    ''' leaves the current preview as it was.
    ''' </summary>
    Private Sub SetPreviewImage()
        Try
            Dim img As Image = Nothing
            If Me.currentView = ScheduleView.Month Then
                If Me.cmbLayout.SelectedIndex = 0 Then
                    img = Me.imgPreview.Images.Item(4)
                Else
                    img = Me.imgPreview.Images.Item(5)
                End If
            ElseIf Me.currentView = ScheduleView.Week Then
                If Me.cmbLayout.SelectedIndex = 0 Then
                    img = Me.imgPreview.Images.Item(2)
                Else
                    img = Me.imgPreview.Images.Item(3)
                End If
            Else
                ' Day-style views have no layout choice, so the number of dates in the schedule
                ' chooses the picture instead.
                If Me.schedulePrintDocument.Schedule.Dates.Count = 1 Then
                    img = Me.imgPreview.Images.Item(0)
                Else
                    img = Me.imgPreview.Images.Item(1)
                End If
            End If
            Me.picPreview.Image = img
        Catch vex As Exception
        End Try
    End Sub

#End Region

#Region " Toolbar "
    ''' <summary>
    ''' Acts only when the focused control is a text box, and appends the placeholder plus a space
    ''' at the end of the text, not at the caret. Button positions 0 to 4 map to the five
    ''' placeholders; other buttons do nothing.
    ''' </summary>
    Private Sub toolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBar1.ButtonClick
        Dim txtBox As TextBox = Nothing

        If Not Me.ActiveControl Is Nothing Then
            If TypeOf Me.ActiveControl Is TextBox Then
                txtBox = CType(Me.ActiveControl, TextBox)
            End If
        End If

        If Not txtBox Is Nothing Then
            Select Case Me.toolBar1.Buttons.IndexOf(e.Button)
                Case 0
                    txtBox.Text &= "[Page #] "
                Case 1
                    txtBox.Text &= "[Total Pages] "
                Case 2
                    txtBox.Text &= "[Date Printed] "
                Case 3
                    txtBox.Text &= "[Time Printed] "
                Case 4
                    txtBox.Text &= "[User Name] "
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Together with textBox_Leave, this keeps the toolbar enabled only while one of the six header
    ''' or footer boxes has focus.
    ''' </summary>
    Private Sub textBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLeftFooter.Enter, txtCenterFooter.Enter, txtRightFooter.Enter, txtLeftHeader.Enter, txtCenterHeader.Enter, txtRightHeader.Enter
        Me.toolBar1.Enabled = True
    End Sub

    Private Sub textBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLeftFooter.Leave, txtCenterFooter.Leave, txtRightFooter.Leave, txtLeftHeader.Leave, txtCenterHeader.Leave, txtRightHeader.Leave
        Me.toolBar1.Enabled = False
    End Sub
#End Region

#Region " Fonts Buttons "
    Private Sub btnHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHeader.Click
        ' Seeding the dialog with the current font makes it open on that font; on Cancel the
        ' property is left untouched.
        Me.fontDialog1.Font = Me.HeaderFont
        If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
            Me.HeaderFont = Me.fontDialog1.Font
        End If
    End Sub

    Private Sub btnFooter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFooter.Click
        Me.fontDialog1.Font = Me.FooterFont
        If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
            Me.FooterFont = Me.fontDialog1.Font
        End If
    End Sub

    Private Sub btnHeading_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHeading.Click
        Me.fontDialog1.Font = Me.HeadingsFont
        If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
            Me.HeadingsFont = Me.fontDialog1.Font
        End If
    End Sub

    Private Sub btnAppointments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAppointments.Click
        Me.fontDialog1.Font = Me.AppointmentsFont
        If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
            Me.AppointmentsFont = Me.fontDialog1.Font
        End If
    End Sub
#End Region

#Region " Form Buttons "
    ''' <summary>
    ''' The order matters: fonts first, then the view-specific controls, then the layout selection,
    ''' then the preview. Setting cmbLayout.SelectedIndex fires cmbLayout_SelectedIndexChanged. The
    ''' explicit SetPreviewImage call still covers Day views, where the combo is not touched.
    ''' </summary>
    Private Sub PageSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.HeaderFont = Me.schedulePrintDocument.HeaderFont
        Me.FooterFont = Me.schedulePrintDocument.FooterFont
        Me.HeadingsFont = Me.schedulePrintDocument.DateHeadingsFont

        Select Case Me.currentView
            Case ScheduleView.Month
                Me.cmbLayout.Enabled = True
                Me.chbCompress.Enabled = True
                Me.chbCompress.Checked = Me.schedulePrintDocument.CompressWeekEnds
                Me.AppointmentsFont = Me.schedulePrintDocument.MonthFont
            Case ScheduleView.Week
                Me.cmbLayout.Enabled = True
                Me.AppointmentsFont = Me.schedulePrintDocument.WeekFont
            Case Else
                Me.AppointmentsFont = Me.schedulePrintDocument.DayFont
                Me.lblStartTime.Enabled = True
                Me.lblEndTime.Enabled = True
                Me.clcStartTime.Enabled = True
                Me.clcEndTime.Enabled = True
                ' The picker holds a full Date, so the document's time span is added to today's
                ' date. btnOK_Click keeps only TimeOfDay when copying it back.
                Me.clcStartTime.Value = Date.Today.Date.Add(Me.schedulePrintDocument.StartTime)
                Me.clcEndTime.Value = Date.Today.Date.Add(Me.schedulePrintDocument.EndTime)
        End Select

        ' Only the Month and Week branches above enable the combo, so layout is loaded, and later
        ' saved, only for those views.
        If Me.cmbLayout.Enabled Then
            Me.lblLayout.Enabled = True
            If Me.schedulePrintDocument.LayoutPages = LayoutPages.OnePage Then
                Me.cmbLayout.SelectedIndex = 0
            Else
                Me.cmbLayout.SelectedIndex = 1
            End If
        End If

        Me.SetPreviewImage()
        ' Appends the view name to the label's existing text, which serves as a prefix.
        Me.lblCurrentView.Text &= Me.currentView.ToString

        Me.txtLeftHeader.Text = Me.schedulePrintDocument.HeaderLeft
        Me.txtCenterHeader.Text = Me.schedulePrintDocument.HeaderCenter
        Me.txtRightHeader.Text = Me.schedulePrintDocument.HeaderRight
        Me.txtLeftFooter.Text = Me.schedulePrintDocument.FooterLeft
        Me.txtCenterFooter.Text = Me.schedulePrintDocument.FooterCenter
        Me.txtRightFooter.Text = Me.schedulePrintDocument.FooterRight

        Me.chbShading.Checked = Me.schedulePrintDocument.GrayShading
        Me.chkDateheader.Checked = Me.schedulePrintDocument.ShowDateHeader
        ' The handler is attached only after the initial Checked assignment, so loading does not
        ' write back to the document. From here on each toggle sets ShowDateHeader immediately,
        ' even if the user later cancels.
        AddHandler Me.chkDateheader.CheckedChanged, AddressOf chkDateheader_CheckedChanged
    End Sub

    ''' <summary>
    ''' Mirrors PageSetup_Load branch for branch, so only the current view's appointment font,
    ''' compression and time range are written. Settings of other views keep their values.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.schedulePrintDocument.HeaderFont = Me.HeaderFont
        Me.schedulePrintDocument.FooterFont = Me.FooterFont
        Me.schedulePrintDocument.DateHeadingsFont = Me.HeadingsFont

        Select Case Me.currentView
            Case ScheduleView.Month
                Me.schedulePrintDocument.CompressWeekEnds = Me.chbCompress.Checked
                Me.schedulePrintDocument.MonthFont = Me.AppointmentsFont
            Case ScheduleView.Week
                Me.schedulePrintDocument.WeekFont = Me.AppointmentsFont
            Case Else
                Me.schedulePrintDocument.DayFont = Me.AppointmentsFont
                ' TimeOfDay drops the date part, so the stored start and end are times within one
                ' day.
                Me.schedulePrintDocument.StartTime = Me.clcStartTime.Value.TimeOfDay
                Me.schedulePrintDocument.EndTime = Me.clcEndTime.Value.TimeOfDay
        End Select

        If Me.cmbLayout.Enabled Then
            If Me.cmbLayout.SelectedIndex = 0 Then
                Me.schedulePrintDocument.LayoutPages = LayoutPages.OnePage
            Else
                Me.schedulePrintDocument.LayoutPages = LayoutPages.TwoPages
            End If
        End If

        Me.schedulePrintDocument.HeaderLeft = Me.txtLeftHeader.Text
        Me.schedulePrintDocument.HeaderCenter = Me.txtCenterHeader.Text
        Me.schedulePrintDocument.HeaderRight = Me.txtRightHeader.Text
        Me.schedulePrintDocument.FooterLeft = Me.txtLeftFooter.Text
        Me.schedulePrintDocument.FooterCenter = Me.txtCenterFooter.Text
        Me.schedulePrintDocument.FooterRight = Me.txtRightFooter.Text

        Me.schedulePrintDocument.GrayShading = Me.chbShading.Checked

        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without copying any control values, though date header toggles and paper changes have
    ''' already reached the document.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cmbLayout_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLayout.SelectedIndexChanged
        Me.SetPreviewImage()
    End Sub

    ''' <summary>
    ''' The dialog works on the print document itself, so paper and margin changes made here do not
    ''' wait for OK.
    ''' </summary>
    Private Sub btnPaper_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPaper.Click
        Me.pageSetupDialog1.Document = Me.schedulePrintDocument
        Me.pageSetupDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' The null guard covers a toggle before a document is assigned. Any failure is logged under
    ''' the handler's name instead of being shown to the user.
    ''' </summary>
    Private Sub chkDateheader_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not (Me.schedulePrintDocument Is Nothing) Then
                Me.schedulePrintDocument.ShowDateHeader = Me.chkDateheader.Checked
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "chkDateheader.CheckedChanged")
        End Try
    End Sub
#End Region

End Class
