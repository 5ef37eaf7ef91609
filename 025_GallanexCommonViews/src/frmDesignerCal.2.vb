' Calendar options dialog. The constructor keeps the host application, framework, preference
' objects and timeline it is given, fills the first-day list, loads saved preferences and opens
' the requested tab. Font properties hold the chosen fonts in backing fields, dispose the font
' they replace and show its size and family on a preview label through ChangeFontlabel. Click
' handlers run the shared fontDialog1 or colorDialog1 and write the result back through those
' properties or onto a swatch label's BackColor. InitializeComponent must run first because the
' later steps touch designer-created controls.
Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Classes.ModuleOptions
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTab

Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Global Objects and Properties"

    Private odsTypesEditForms As New Rules()
    Private odsTypesProjects As New Rules()
    Private AvailViewsDataTable As New Gallanex.Common.Classes.ModuleOptions.AvailViewsDataTable()
    Private oDSCalendarGoogle As New Rules()
    Private odsAvailUsers As New Rules()
    Private odsResouces As New Rules()
    Private odsTypes As New Rules()
    Private odsPriorities As New Rules()
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it need no null
    ''' check.
    ''' </summary>
    Private sDescriptionMembers As String = String.Empty
#End Region


    ''' <summary>
    ''' SelectedTabKey is matched against a tab page's Name, not its caption; passing Nothing keeps
    ''' the designer's default tab.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal PreferencesCVP As Preferences_Calendar, ByVal PreferencesToolkit As Preferences_Impact, ByVal PluginMode As GallanexEnumorators.PluginMode, ByVal ApplicationMode As GallanexEnumorators.ApplicationMode, ByVal Timeline1 As TimeLine, ByVal SelectedTabKey As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesCVP = PreferencesCVP
        Me.PreferencesToolkit = PreferencesToolkit
        Me.PluginMode = PluginMode
        Me.Timeline1 = Timeline1

        ' With no timeline passed in, the timeline scale and option panels are disabled rather
        ' than hidden, so they stay visible but can't be edited.
        If Me.Timeline1 Is Nothing Then
            Me.pnlTimelineScale.Enabled = False
            Me.pnlTimelineOptions.Enabled = False
        End If

        '//Day of the Week
        cboFirstDay.Items.Clear()
        ' Items go in Sunday to Saturday with None last, so index 0 is Sunday and index 7 is None;
        ' the list is filled before LoadPreferences runs, so the items already exist when
        ' preferences are loaded.
        cboFirstDay.Items.Add(CalendarDayOfWeek.Sunday)
        cboFirstDay.Items.Add(CalendarDayOfWeek.Monday)
        cboFirstDay.Items.Add(CalendarDayOfWeek.Tuesday)
        cboFirstDay.Items.Add(CalendarDayOfWeek.Wednesday)
        cboFirstDay.Items.Add(CalendarDayOfWeek.Thursday)
        cboFirstDay.Items.Add(CalendarDayOfWeek.Friday)
        cboFirstDay.Items.Add(CalendarDayOfWeek.Saturday)
        cboFirstDay.Items.Add(CalendarDayOfWeek.None)

        'load settings
        LoadPreferences()

        'Select a tab
        Try
            ' Compares each page's Name with the key; a key that matches no page leaves the
            ' current selection, and any exception is swallowed so a bad key does not stop the
            ' form from opening.
            If SelectedTabKey IsNot Nothing Then
                For Each tabpage As XtraTabPage In XtraTabControl1.TabPages
                    If tabpage.Name = SelectedTabKey Then
                        XtraTabControl1.SelectedTabPage = tabpage
                    End If
                Next
            End If
        Catch ex As Exception

        End Try


        ' The users color button's SelectedColorChanged event is handled by UiColorButton2_Click,
        ' wired here in code rather than with Handles.
        AddHandler UiColorButtonUsers.SelectedColorChanged, AddressOf UiColorButton2_Click

    End Sub

#Region " Private Properties"
    Private WithEvents lblTmelineWarning As System.Windows.Forms.Label

    ''' <summary>
    ''' Print header font; its setter refreshes lblPrintDateHeadingFont, the same preview label
    ''' PrintDateHeadingFont uses, so that label shows whichever of the two was set last.
    ''' </summary>
    Private Property PrintHeaderFont() As Font
        Get
            Return _PrintHeaderFont
        End Get
        Set(ByVal value As Font)
            ' Does nothing when the new font equals the current one, so picking an identical font
            ' neither disposes nor redraws; when nothing is stored yet, the value is taken as is.
            If _PrintHeaderFont Is Nothing OrElse Not _PrintHeaderFont.Equals(value) Then
                If _PrintHeaderFont IsNot Nothing Then
                    ' The replaced font is disposed here; the preview label draws with its own
                    ' copy made in ChangeFontlabel, so disposing it does not affect the label.
                    _PrintHeaderFont.Dispose()
                    _PrintHeaderFont = Nothing
                End If

                ' Assigning Nothing over a stored font disposes the old one and stores Nothing;
                ' ChangeFontlabel then fails on the null font, logs it and leaves the label as it
                ' was.
                _PrintHeaderFont = value
                ChangeFontlabel(Me.lblPrintDateHeadingFont, _PrintHeaderFont)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Footer print font follows the same replace-and-dispose rule, but no preview label is
    ''' refreshed when it changes.
    ''' </summary>
    Private Property PrintFooterFont() As Font
        Get
            Return _PrintFooterFont
        End Get
        Set(ByVal value As Font)
            If _PrintFooterFont Is Nothing OrElse Not _PrintFooterFont.Equals(value) Then
                If _PrintFooterFont IsNot Nothing Then
                    _PrintFooterFont.Dispose()
                    _PrintFooterFont = Nothing
                End If

                _PrintFooterFont = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Date heading print font, previewed on lblPrintDateHeadingFont.
    ''' </summary>
    Private Property PrintDateHeadingFont() As Font
        Get
            Return _PrintDateHeadingFont
        End Get
        Set(ByVal value As Font)
            If _PrintDateHeadingFont Is Nothing OrElse Not _PrintDateHeadingFont.Equals(value) Then
                If _PrintDateHeadingFont IsNot Nothing Then
                    _PrintDateHeadingFont.Dispose()
                    _PrintDateHeadingFont = Nothing
                End If

                _PrintDateHeadingFont = value
                ChangeFontlabel(Me.lblPrintDateHeadingFont, _PrintDateHeadingFont)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The day, week and month print fonts follow the same pattern, each refreshing its own preview
    ''' label.
    ''' </summary>
    Private Property PrintDayFont() As Font
        Get
            Return _PrintDayFont
        End Get
        Set(ByVal value As Font)
            If _PrintDayFont Is Nothing OrElse Not _PrintDayFont.Equals(value) Then
                If _PrintDayFont IsNot Nothing Then
                    _PrintDayFont.Dispose()
                    _PrintDayFont = Nothing
                End If

                _PrintDayFont = value
                ChangeFontlabel(Me.lblPrintDayFont, _PrintDayFont)
            End If
        End Set
    End Property

    Private Property PrintWeekFont() As Font
        Get
            Return _PrintWeekFont
        End Get
        Set(ByVal value As Font)
            If _PrintWeekFont Is Nothing OrElse Not _PrintWeekFont.Equals(value) Then
                If _PrintWeekFont IsNot Nothing Then
                    _PrintWeekFont.Dispose()
                    _PrintWeekFont = Nothing
                End If

                _PrintWeekFont = value
                ChangeFontlabel(Me.lblPrintWeekFont, _PrintWeekFont)
            End If
        End Set
    End Property

    Private Property PrintMonthFont() As Font
        Get
            Return _PrintMonthFont
        End Get
        Set(ByVal value As Font)
            If _PrintMonthFont Is Nothing OrElse Not _PrintMonthFont.Equals(value) Then
                If _PrintMonthFont IsNot Nothing Then
                    _PrintMonthFont.Dispose()
                    _PrintMonthFont = Nothing
                End If

                _PrintMonthFont = value
                ChangeFontlabel(Me.lblPrintMonthFont, _PrintMonthFont)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Tooltip footer font, previewed on lblSuperTooltipFooterFont; it and TooltipFont are both
    ''' chosen through the shared fontDialog1.
    ''' </summary>
    Private Property TooltipFooterFont() As Font
        Get
            Return _tooltipFooterFont
        End Get
        Set(ByVal value As Font)
            If _tooltipFooterFont Is Nothing OrElse Not _tooltipFooterFont.Equals(value) Then
                If _tooltipFooterFont IsNot Nothing Then
                    _tooltipFooterFont.Dispose()
                    _tooltipFooterFont = Nothing
                End If

                _tooltipFooterFont = value
                ChangeFontlabel(Me.lblSuperTooltipFooterFont, _tooltipFooterFont)
            End If
        End Set
    End Property

    Private Property TooltipFont() As Font
        Get
            Return _tooltipFont
        End Get
        Set(ByVal value As Font)
            If _tooltipFont Is Nothing OrElse Not _tooltipFont.Equals(value) Then
                If _tooltipFont IsNot Nothing Then
                    _tooltipFont.Dispose()
                    _tooltipFont = Nothing
                End If

                _tooltipFont = value
                ChangeFontlabel(Me.lblSuperTooltipFont, _tooltipFont)
            End If
        End Set
    End Property

    ''' <summary>
    ''' This and the next three properties (day view, day, week, month) use the same
    ''' replace-and-dispose setter, each refreshing its matching label.
    ''' </summary>
    Private Property DayViewFont() As Font
        Get
            Return _dayViewFont
        End Get
        Set(ByVal value As Font)
            If _dayViewFont Is Nothing OrElse Not _dayViewFont.Equals(value) Then
                If _dayViewFont IsNot Nothing Then
                    _dayViewFont.Dispose()
                    _dayViewFont = Nothing
                End If

                _dayViewFont = value
                ChangeFontlabel(Me.lblDayViewFont, _dayViewFont)
            End If
        End Set
    End Property

    Private Property DayFont() As Font
        Get
            Return _dayFont
        End Get
        Set(ByVal value As Font)
            If _dayFont Is Nothing OrElse Not _dayFont.Equals(value) Then
                If _dayFont IsNot Nothing Then
                    _dayFont.Dispose()
                    _dayFont = Nothing
                End If

                _dayFont = value
                ChangeFontlabel(Me.lblDayFont, _dayFont)
            End If
        End Set
    End Property

    Private Property WeekFont() As Font
        Get
            Return _weekFont
        End Get
        Set(ByVal value As Font)
            If _weekFont Is Nothing OrElse Not _weekFont.Equals(value) Then
                If _weekFont IsNot Nothing Then
                    _weekFont.Dispose()
                    _weekFont = Nothing
                End If

                _weekFont = value
                ChangeFontlabel(Me.lblWeekFont, _weekFont)
            End If
        End Set
    End Property

    Private Property MonthFont() As Font
        Get
            Return _monthFont
        End Get
        Set(ByVal value As Font)
            If _monthFont Is Nothing OrElse Not _monthFont.Equals(value) Then
                If _monthFont IsNot Nothing Then
                    _monthFont.Dispose()
                    _monthFont = Nothing
                End If

                _monthFont = value
                ChangeFontlabel(Me.lblMonthFont, _monthFont)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows a font on a label as size, " pt. " and family name, and draws the label in that font;
    ''' for example, a bold 9 pt Segoe UI gives the text "9 pt. Segoe UI" drawn in bold 9 pt.
    ''' </summary>
    Private Sub ChangeFontlabel(ByVal lbl As Label, ByVal font As Font)
        Try
            ' Builds a separate Font from family, size and style instead of assigning the passed
            ' font, so the label keeps a font that the property setters will not dispose later.
            Dim mfont As Font = New Font(font.FontFamily, font.Size, font.Style)
            ' Size is a Single, so 8.25 shows as "8.25 pt.", and the decimal separator follows the
            ' current culture.
            lbl.Text = font.Size.ToString & " pt. " & font.FontFamily.Name
            lbl.Font = mfont


        Catch ex As Exception
            ' A null font or a failing Font constructor ends up here; the error is logged and the
            ' label keeps its previous text and font.
            Gallanex.Common.Utilities.LogError.Write(ex, "ChangeTextBox")
        End Try
    End Sub
#End Region

#Region " Private Methods  "

#End Region

#Region " Form Events "

#End Region

#Region "Event Handling Procedures"
    ''' <summary>
    ''' One handler serves the four color buttons and their swatch labels, so clicking either a
    ''' button or its label opens the same dialog; the chosen color is kept only as the matching
    ''' label's BackColor.
    ''' </summary>
    Private Sub EditColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDayColor.Click, lblMonthColor.Click, btnDayColor.Click, btnWeekColor.Click, btnDayViewColor.Click, lblDayViewColor.Click, btnMonthColor.Click, lblWeekColor.Click
        Try
            ' Cancel leaves every swatch unchanged.
            If colorDialog1.ShowDialog() = DialogResult.OK Then
                ' A button and its label share one branch; any sender not matched by the tests
                ' above falls through to the month swatch.
                If sender Is btnDayColor Or sender Is lblDayColor Then
                    lblDayColor.BackColor = colorDialog1.Color
                ElseIf sender Is btnDayViewColor Or sender Is lblDayViewColor Then
                    lblDayViewColor.BackColor = colorDialog1.Color
                ElseIf sender Is btnWeekColor Or sender Is lblWeekColor Then
                    lblWeekColor.BackColor = colorDialog1.Color
                Else
                    ' Reached by btnMonthColor and lblMonthColor, the only handled senders left
                    ' after the earlier tests.
                    lblMonthColor.BackColor = colorDialog1.Color
                End If

            End If
        Catch ex As Exception
            LogError.Write(ex, "EditColor_Click")

        End Try

    End Sub

    ''' <summary>
    ''' Seeds the dialog with the current week font so it opens on it; Cancel keeps the old font,
    ''' and the font handlers below share this shape.
    ''' </summary>
    Private Sub btnWeekfont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWeekfont.Click
        Try
            Me.fontDialog1.Font = _weekFont
            If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
                ' Assigns through WeekFont rather than _weekFont, so the old font is disposed and
                ' the preview label is redrawn.
                WeekFont = Me.fontDialog1.Font

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnWeekfont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Tooltip footer font picker; an error from the dialog is logged under this handler's name and
    ''' the font stays as it was.
    ''' </summary>
    Private Sub btnSuperTooltipFooterFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSuperTooltipFooterFont.Click
        Try
            Me.fontDialog1.Font = _tooltipFooterFont
            If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
                TooltipFooterFont = Me.fontDialog1.Font

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnSuperTooltipFooterFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Same flow for the tooltip body font, updated through TooltipFont.
    ''' </summary>
    Private Sub btnSuperTooltipFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSuperTooltipFont.Click
        Try
            Me.fontDialog1.Font = _tooltipFont
            If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
                TooltipFont = Me.fontDialog1.Font

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnSuperTooltipFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Day view font picker; assigning through DayViewFont handles disposal and the preview.
    ''' </summary>
    Private Sub btnDayViewFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDayViewFont.Click
        Try
            Me.fontDialog1.Font = _dayViewFont
            If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
                DayViewFont = Me.fontDialog1.Font

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDayViewFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Day font picker; the result goes through DayFont so lblDayFont is refreshed.
    ''' </summary>
    Private Sub btnDayFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDayFont.Click
        Try
            Me.fontDialog1.Font = _dayFont
            If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
                DayFont = Me.fontDialog1.Font

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDayFont_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Month font picker; the result goes through MonthFont so lblMonthFont is refreshed.
    ''' </summary>
    Private Sub btnMonthFont_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMonthFont.Click
        Try
            Me.fontDialog1.Font = _monthFont
            If Me.fontDialog1.ShowDialog() = DialogResult.OK Then
                MonthFont = Me.fontDialog1.Font

            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnMonthFont_Click")
        End Try
    End Sub


#End Region

End Class
