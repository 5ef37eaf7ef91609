' Edits the print settings of a Janus schedule print document in a page-setup form. The caller
' must assign currentView and schedulePrintDocument before the form loads. The Load handler copies
' fonts, header and footer texts, layout, shading and time range from the document into the
' controls, and enables only the controls that suit the current view. The font properties hold the
' chosen fonts and show them in text boxes. OK writes the settings back and Cancel only closes,
' but the date-header check box and the paper dialog change the document at once.
#Region " Imports directives "


#End Region

Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Drawing
Imports Janus.Windows.Schedule
Imports Gallanex.Common.Classes.CustomControls

Public Class frmPageSetup

#Region " Windows Form Designer generated code "

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region


#Region " Fields "

    ''' <summary>
    ''' These fonts hold the dialog choices; they reach the document only in btnOK_Click.
    ''' </summary>
    Private _headerFont As Font
    Private _footerFont As Font
    Private _headingsFont As Font
    Private _appointmentsFont As Font

#End Region

#Region " Public properties "

    ''' <summary>
    ''' Selects which view-specific settings (month, week or day fonts, weekend compression, time
    ''' range) are loaded and saved; it must be set before the form is shown.
    ''' </summary>
    Public currentView As ScheduleView
    Public schedulePrintDocument As SchedulePrintDocument

    Public Property HeaderFont() As Font
        Get
            Return Me._headerFont
        End Get

        Set(ByVal value As Font)
            ' The first assignment always passes, because the field starts as Nothing; after that,
            ' Equals compares font values, so choosing the same font again skips the text box
            ' update.
            If Me._headerFont Is Nothing OrElse Not Me._headerFont.Equals(value) Then
                Me._headerFont = value
                Me.ChangeTextBox(Me.txtHeader, Me._headerFont)
            End If
        End Set
    End Property


    Public Property FooterFont() As Font
        Get
            Return Me._footerFont
        End Get

        Set(ByVal value As Font)
            If Me._footerFont Is Nothing OrElse Not Me._footerFont.Equals(value) Then
                Me._footerFont = value
                Me.ChangeTextBox(Me.txtFooter, Me.FooterFont)
            End If
        End Set
    End Property

    Public Property HeadingsFont() As Font
        Get
            Return Me._headingsFont
        End Get

        Set(ByVal value As Font)
            If Me._headingsFont Is Nothing OrElse Not Me._headingsFont.Equals(value) Then
                Me._headingsFont = value
                Me.ChangeTextBox(Me.txtHeadingsFont, Me.HeadingsFont)
            End If
        End Set
    End Property

    Public Property AppointmentsFont() As Font
        Get
            Return Me._appointmentsFont
        End Get

        Set(ByVal value As Font)
            If Me._appointmentsFont Is Nothing OrElse Not Me._appointmentsFont.Equals(value) Then
                Me._appointmentsFont = value
                Me.ChangeTextBox(Me.txtAppointmentFont, Me.AppointmentsFont)
            End If
        End Set
    End Property

#End Region

#Region " Private methods "

    ''' <summary>
    ''' Precondition: font is not Nothing. The text shows size then family; for example, a 10 pt
    ''' Arial font gives "10 pt. Arial". The new font takes family and style from the chosen font
    ''' but keeps the text box's own size, so the box never resizes.
    ''' </summary>
    Private Sub ChangeTextBox(ByVal textBox As TextBox, ByVal font As Font)
        textBox.Text = font.Size.ToString + " pt. " + font.FontFamily.Name
        Dim newFont = New Font(font.FontFamily, textBox.Font.Size, font.Style)
        textBox.Font = newFont
    End Sub

    ''' <summary>
    ''' Picks a preview thumbnail by view and layout. Month uses images 4 and 5, Week uses 2 and 3,
    ''' and other views use 0 or 1; for example, Week view with layout index 1 shows Images(3). Any
    ''' exception is swallowed and leaves the current preview in place.
    ''' </summary>
    Private Sub SetPreviewImage()
        Try
            Dim image As Image = Nothing

            If Me.currentView = ScheduleView.Month Then
                If Me.cmbLayout.SelectedIndex = 0 Then
                    image = Me.imgPreview.Images(4)
                Else
                    image = Me.imgPreview.Images(5)
                End If
            ElseIf Me.currentView = ScheduleView.Week Then
                If Me.cmbLayout.SelectedIndex = 0 Then
                    image = Me.imgPreview.Images(2)
                Else
                    image = Me.imgPreview.Images(3)
                End If
            ElseIf Me.schedulePrintDocument.Schedule.Dates.Count = 1 Then
                image = Me.imgPreview.Images(0)
            Else
                image = Me.imgPreview.Images(1)
            End If

            picPreview.Image = image
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region " Event handlers "

    ''' <summary>
    ''' Inserts a placeholder token into the focused text box. The token depends on the button's
    ''' position in toolBar1, so reordering the buttons changes what is inserted. Tokens are
    ''' appended at the end of the text with a trailing space, not at the caret.
    ''' </summary>
    Private Sub toolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBar1.ButtonClick
        Dim textBox As TextBox = Nothing
        If Not Me.ActiveControl Is Nothing AndAlso TypeOf Me.ActiveControl Is TextBox Then
            textBox = CType(Me.ActiveControl, TextBox)
        End If

        If Not textBox Is Nothing Then
            Select Case Me.toolBar1.Buttons.IndexOf(e.Button)
                Case 0
                    textBox.Text += "[Page #] "
                Case 1
                    textBox.Text += "[Total Pages] "
                Case 2
                    textBox.Text += "[Date Printed] "
                Case 3
                    textBox.Text += "[Time Printed] "
                Case 4
                    textBox.Text += "[User Name] "
            End Select

        End If
    End Sub

    ''' <summary>
    ''' The toolbar is enabled only while one of these six header or footer boxes has focus, so the
    ''' tokens cannot go into other text boxes.
    ''' </summary>
    Private Sub textBox_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtLeftHeader.Enter, txtLeftFooter.Enter, txtCenterHeader.Enter, txtCenterFooter.Enter, txtRightHeader.Enter, txtRightFooter.Enter
        Me.toolBar1.Enabled = True
    End Sub

    Private Sub textBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtLeftHeader.Leave, txtLeftFooter.Leave, txtCenterHeader.Leave, txtCenterFooter.Leave, txtRightHeader.Leave, txtRightFooter.Leave
        Me.toolBar1.Enabled = False
    End Sub

    ''' <summary>
    ''' The shared fontDialog1 is preloaded with the current font. If the user cancels, the property
    ''' keeps its value.
    ''' </summary>
    Private Sub btnHeader_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHeader.Click
        Me.fontDialog1.Font = Me.HeaderFont
        If Me.fontDialog1.ShowDialog() = DialogResult.OK Then Me.HeaderFont = Me.fontDialog1.Font
    End Sub

    Private Sub btnFooter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFooter.Click
        Me.fontDialog1.Font = Me.FooterFont
        If Me.fontDialog1.ShowDialog() = DialogResult.OK Then Me.FooterFont = Me.fontDialog1.Font
    End Sub

    Private Sub btnHeading_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHeading.Click
        Me.fontDialog1.Font = Me.HeadingsFont
        If Me.fontDialog1.ShowDialog() = DialogResult.OK Then Me.HeadingsFont = Me.fontDialog1.Font
    End Sub

    Private Sub btnAppointments_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAppointments.Click
        Me.fontDialog1.Font = Me.AppointmentsFont
        If Me.fontDialog1.ShowDialog() = DialogResult.OK Then Me.AppointmentsFont = Me.fontDialog1.Font
    End Sub

    ''' <summary>
    ''' Fonts are loaded first. The Select then enables view-specific controls, and afterwards
    ''' cmbLayout.Enabled is used as the flag meaning Month or Week view.
    ''' </summary>
    Private Sub PageSetup_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.HeaderFont = schedulePrintDocument.HeaderFont
        Me.FooterFont = schedulePrintDocument.FooterFont
        Me.HeadingsFont = schedulePrintDocument.DateHeadingsFont

        Select Case Me.currentView
            Case ScheduleView.Month
                Me.cmbLayout.Enabled = True
                Me.chbCompress.Enabled = True
                Me.chbCompress.Checked = schedulePrintDocument.CompressWeekEnds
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
                ' The TimeSpan is added to today's date because the control holds a DateTime;
                ' btnOK_Click reads back only TimeOfDay.
                Me.clcStartTime.Value = Date.Today.Date.Add(Me.schedulePrintDocument.StartTime)
                Me.clcEndTime.Value = Date.Today.Date.Add(Me.schedulePrintDocument.EndTime)
        End Select

        If Me.cmbLayout.Enabled Then
            Me.lblLayout.Enabled = True
            Dim pages As LayoutPages = schedulePrintDocument.LayoutPages
            If pages = LayoutPages.One Then
                ' Setting SelectedIndex raises cmbLayout_SelectedIndexChanged, which refreshes the
                ' preview. The explicit call below covers the views where the combo stays
                ' disabled.
                Me.cmbLayout.SelectedIndex = 0
            Else
                Me.cmbLayout.SelectedIndex = 1
            End If
        End If

        Me.SetPreviewImage()
        ' Appends the enum name, for example "Week", to the label's designer text.
        Me.lblCurrentView.Text += CType(Me.currentView, System.Enum).ToString

        Me.txtLeftHeader.Text = schedulePrintDocument.HeaderLeft
        Me.txtCenterHeader.Text = schedulePrintDocument.HeaderCenter
        Me.txtRightHeader.Text = schedulePrintDocument.HeaderRight
        Me.txtLeftFooter.Text = schedulePrintDocument.FooterLeft
        Me.txtCenterFooter.Text = schedulePrintDocument.FooterCenter
        Me.txtRightFooter.Text = schedulePrintDocument.FooterRight

        Me.chbShading.Checked = Me.schedulePrintDocument.GrayShading


        Me.chkDateheader.Checked = Me.schedulePrintDocument.ShowDateHeader

        ' The handler is attached only after Checked has been set from the document, so loading
        ' does not write back. From here on, each toggle updates the document immediately, whether
        ' or not OK is later pressed.
        AddHandler Me.chkDateheader.CheckedChanged, AddressOf Me.chkDateheader_CheckedChanged
    End Sub

    ''' <summary>
    ''' Writes back the same per-view settings that Load read. ShowDateHeader is not handled here
    ''' because its handler already applied it.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        schedulePrintDocument.HeaderFont = Me.HeaderFont
        schedulePrintDocument.FooterFont = Me.FooterFont
        schedulePrintDocument.DateHeadingsFont = Me.HeadingsFont
        Select Case Me.currentView
            Case ScheduleView.Month
                schedulePrintDocument.CompressWeekEnds = Me.chbCompress.Checked
                schedulePrintDocument.MonthFont = Me.AppointmentsFont
            Case ScheduleView.Week
                Me.schedulePrintDocument.WeekFont = Me.AppointmentsFont
            Case Else
                Me.schedulePrintDocument.DayFont = Me.AppointmentsFont
                Me.schedulePrintDocument.StartTime = Me.clcStartTime.Value.TimeOfDay
                Me.schedulePrintDocument.EndTime = Me.clcEndTime.Value.TimeOfDay
        End Select

        If Me.cmbLayout.Enabled Then
            ' Combo index 0 maps to LayoutPages.One and any other index to Two, the same mapping
            ' Load uses in reverse.
            If Me.cmbLayout.SelectedIndex = 0 Then
                schedulePrintDocument.LayoutPages = LayoutPages.One
            Else
                schedulePrintDocument.LayoutPages = LayoutPages.Two
            End If
        End If

        schedulePrintDocument.HeaderLeft = Me.txtLeftHeader.Text
        schedulePrintDocument.HeaderCenter = Me.txtCenterHeader.Text
        schedulePrintDocument.HeaderRight = Me.txtRightHeader.Text
        schedulePrintDocument.FooterLeft = Me.txtLeftFooter.Text
        schedulePrintDocument.FooterCenter = Me.txtCenterFooter.Text
        schedulePrintDocument.FooterRight = Me.txtRightFooter.Text

        schedulePrintDocument.GrayShading = Me.chbShading.Checked

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cmbLayout_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbLayout.SelectedIndexChanged
        Me.SetPreviewImage()
    End Sub

    Private Sub btnPaper_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPaper.Click
        ' The page setup dialog works on the document itself, so the paper settings it applies do
        ' not wait for this form's OK button.
        Me.pageSetupDialog1.Document = Me.schedulePrintDocument
        Me.pageSetupDialog1.ShowDialog()
    End Sub
#End Region

    ''' <summary>
    ''' Failures are logged with this handler's name rather than rethrown, so a failing setter does
    ''' not stop the form.
    ''' </summary>
    Private Sub chkDateheader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not Me.schedulePrintDocument Is Nothing Then
                Me.schedulePrintDocument.ShowDateHeader = Me.chkDateheader.Checked
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "chkDateheader.CheckedChanged")
        End Try
    End Sub
End Class
