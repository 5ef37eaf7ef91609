' Provides a settings form for calendar fonts, colours, print fonts and timeline options. The
' constructor stores the host and preference objects, fills the first-day-of-week list, calls
' LoadPreferences, opens a requested tab and disables saving in demo mode. Each font property owns
' its Font: assigning a different one disposes the previous instance, and most setters then
' refresh a preview label through ChangeFontlabel. The click handlers open FontDialog1 at the
' current backing font and write an accepted choice back through the matching property. Colour
' choices go straight into a swatch label's BackColor, which serves as the stored colour.
Imports Act.Shared.Collections
Imports Gallanex.Common.Classes
Imports Janus.Windows.Schedule
Imports Janus.Windows.TimeLine
Imports System.Drawing
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports DevExpress.XtraEditors
Imports Act.UI

Partial Public Class frmDesignerCal
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region " Page Level Members "
    Dim odsTypesEditForms As New Gallanex.Common.GridEx.Rules()
    Dim odsTypesProjects As New Gallanex.Common.GridEx.Rules()
    Dim AvailViewsDataTable As New Gallanex.Common.Classes.ModuleOptions.AvailViewsDataTable()
    Dim oDSCalendarGoogle As New Gallanex.Common.GridEx.Rules()
    Dim odsAvailUsers As New Gallanex.Common.GridEx.Rules()
    Dim odsResouces As New Gallanex.Common.GridEx.Rules()
    Dim odsTypes As New Gallanex.Common.GridEx.Rules()
    Dim odsPriorities As New Gallanex.Common.GridEx.Rules()
    Dim sDescriptionMembers As String = String.Empty
    'Notes: Set the Font labels directly when you set the font. 
    'We don't want to display any text changes when they preview the settings.

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal PreferencesCVP As Gallanex.Common.Classes.Preferences_Calendar, ByVal PreferencesToolkit As Gallanex.Common.Classes.Preferences_Impact, ByVal PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode, ByVal ApplicationMode As Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode, ByVal Timeline1 As Janus.Windows.TimeLine.TimeLine, ByVal SelectedTabKey As String)
        InitializeComponent()
        ' These are assigned before LoadPreferences runs further down, so any reads it makes of
        ' these members see the values passed in rather than defaults.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.PreferencesCVP = PreferencesCVP
        Me.PreferencesToolkit = PreferencesToolkit
        Me.PluginMode = PluginMode
        Me.ApplicationMode = ApplicationMode
        Me.Timeline1 = Timeline1
        ' Without a timeline there is nothing for the scale and option settings to act on, so both
        ' panels are disabled instead of hidden; the rest of the form still works.
        If Me.Timeline1 Is Nothing Then
            pnlTimelineScale.Enabled = False
            pnlTimelineOptions.Enabled = False
        End If
        ' Clearing first means designer-time items cannot appear twice. The list order is 7, then
        ' 1 through 6, then 0, and each item is the enum value itself, so a selected item casts
        ' straight back to CalendarDayOfWeek.
        cboFirstDay.Items.Clear()
        cboFirstDay.Items.Add(CType(7, Janus.Windows.Schedule.CalendarDayOfWeek))
        cboFirstDay.Items.Add(CType(1, Janus.Windows.Schedule.CalendarDayOfWeek))
        cboFirstDay.Items.Add(CType(2, Janus.Windows.Schedule.CalendarDayOfWeek))
        cboFirstDay.Items.Add(CType(3, Janus.Windows.Schedule.CalendarDayOfWeek))
        cboFirstDay.Items.Add(CType(4, Janus.Windows.Schedule.CalendarDayOfWeek))
        cboFirstDay.Items.Add(CType(5, Janus.Windows.Schedule.CalendarDayOfWeek))
        cboFirstDay.Items.Add(CType(6, Janus.Windows.Schedule.CalendarDayOfWeek))
        cboFirstDay.Items.Add(CType(0, Janus.Windows.Schedule.CalendarDayOfWeek))
        ' Called after the first-day list is filled, so any first-day value it selects can match
        ' an item already in the list.
        LoadPreferences()
        ' Pages are matched by control Name, not caption. A Nothing key skips the search and an
        ' unmatched key leaves the default tab. Any exception is swallowed, so a bad key never
        ' stops the form from opening.
        Try
            If SelectedTabKey IsNot Nothing Then
                For Each tabPage As DevExpress.XtraTab.XtraTabPage In XtraTabControl1.TabPages
                    ' The loop does not stop at the first match, so if two pages shared a name the
                    ' later one would be selected.
                    If tabPage.Name = SelectedTabKey Then XtraTabControl1.SelectedTabPage = tabPage
                Next
            End If
        Catch ex As Exception
        End Try
        ' In demo mode the form can still be opened and edited, but the save button stays
        ' disabled.
        If ApplicationMode = Gallanex.Common.Utilities.GallanexEnumorators.ApplicationMode.Demo Then uiBtnSave.Enabled = False
        ' Wired here rather than with Handles, so colour changes on UiColorButtonUsers run
        ' UiColorButton2_Click.
        AddHandler UiColorButtonUsers.SelectedColorChanged, AddressOf UiColorButton2_Click
    End Sub

    ''' <summary>
    ''' Every font property below uses the same setter rule. When the stored font is Nothing, or
    ''' Font.Equals reports a difference, the old font is disposed and the new one is stored.
    ''' Otherwise the passed instance is ignored and the stored one is kept. The property owns the
    ''' stored font, so code must not keep using a font after assigning a different one.
    ''' </summary>
    Private Property PrintHeaderFont() As System.Drawing.Font
        Get
            Return _PrintHeaderFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If _PrintHeaderFont Is Nothing OrElse Not _PrintHeaderFont.Equals(Value) Then
                If Not _PrintHeaderFont Is Nothing Then
                    _PrintHeaderFont.Dispose()
                    _PrintHeaderFont = Nothing
                End If
                _PrintHeaderFont = Value
                ' The preview gets its own copy from ChangeFontlabel, so disposing this font later
                ' leaves the label's font intact.
                ChangeFontlabel(Me.lblPrintDateHeadingFont, _PrintHeaderFont)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Follows the same dispose-and-replace rule as the other font properties, but no preview label
    ''' is refreshed here.
    ''' </summary>
    Private Property PrintFooterFont() As System.Drawing.Font
        Get
            Return _PrintFooterFont
        End Get
        Set(ByVal Value As System.Drawing.Font)

            If _PrintFooterFont Is Nothing OrElse Not _PrintFooterFont.Equals(Value) Then
                If Not _PrintFooterFont Is Nothing Then
                    _PrintFooterFont.Dispose()
                    _PrintFooterFont = Nothing
                End If
                _PrintFooterFont = Value
            End If
        End Set
    End Property
    Private Property PrintDateHeadingFont() As System.Drawing.Font
        Get
            Return _PrintDateHeadingFont
        End Get
        Set(ByVal Value As System.Drawing.Font)

            ' Example: reopening the dialog and accepting the same family, size and style gives an
            ' equal font, so nothing is disposed and the label is left as it is.
            If _PrintDateHeadingFont Is Nothing OrElse Not _PrintDateHeadingFont.Equals(Value) Then
                If Not _PrintDateHeadingFont Is Nothing Then
                    _PrintDateHeadingFont.Dispose()
                    _PrintDateHeadingFont = Nothing
                End If
                _PrintDateHeadingFont = Value
                ChangeFontlabel(Me.lblPrintDateHeadingFont, _PrintDateHeadingFont)
            End If
        End Set
    End Property
    Private Property PrintDayFont() As System.Drawing.Font
        Get
            Return _PrintDayFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If _PrintDayFont Is Nothing OrElse Not _PrintDayFont.Equals(Value) Then
                If Not _PrintDayFont Is Nothing Then
                    _PrintDayFont.Dispose()
                    _PrintDayFont = Nothing
                End If
                _PrintDayFont = Value
                ChangeFontlabel(Me.lblPrintDayFont, _PrintDayFont)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shown in lblPrintWeekFont; the same rule applies as in PrintDayFont and PrintMonthFont.
    ''' </summary>
    Private Property PrintWeekFont() As System.Drawing.Font
        Get
            Return _PrintWeekFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If _PrintWeekFont Is Nothing OrElse Not _PrintWeekFont.Equals(Value) Then
                If Not _PrintWeekFont Is Nothing Then
                    _PrintWeekFont.Dispose()
                    _PrintWeekFont = Nothing
                End If
                _PrintWeekFont = Value
                ChangeFontlabel(Me.lblPrintWeekFont, _PrintWeekFont)
            End If
        End Set
    End Property
    Private Property PrintMonthFont() As System.Drawing.Font
        Get
            Return _PrintMonthFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If _PrintMonthFont Is Nothing OrElse Not _PrintMonthFont.Equals(Value) Then
                If Not _PrintMonthFont Is Nothing Then
                    _PrintMonthFont.Dispose()
                    _PrintMonthFont = Nothing
                End If
                _PrintMonthFont = Value
                ChangeFontlabel(Me.lblPrintMonthFont, _PrintMonthFont)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Pairs with TooltipFont; each updates its own supertooltip preview label.
    ''' </summary>
    Private Property TooltipFooterFont() As System.Drawing.Font
        Get
            Return _tooltipFooterFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If _tooltipFooterFont Is Nothing OrElse Not _tooltipFooterFont.Equals(Value) Then
                If Not _tooltipFooterFont Is Nothing Then
                    _tooltipFooterFont.Dispose()
                    _tooltipFooterFont = Nothing
                End If
                _tooltipFooterFont = Value
                ChangeFontlabel(lblSuperTooltipFooterFont, _tooltipFooterFont)
            End If
        End Set
    End Property
    Private Property TooltipFont() As System.Drawing.Font
        Get
            Return _tooltipFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If _tooltipFont Is Nothing OrElse Not _tooltipFont.Equals(Value) Then
                If Not _tooltipFont Is Nothing Then
                    _tooltipFont.Dispose()
                    _tooltipFont = Nothing
                End If
                _tooltipFont = Value
                ChangeFontlabel(lblSuperTooltipFont, _tooltipFont)
            End If

        End Set
    End Property
    ''' <summary>
    ''' DayViewFont and DayFont are separate settings with separate labels, lblDayViewFont and
    ''' lblDayFont.
    ''' </summary>
    Private Property DayViewFont() As System.Drawing.Font
        Get
            Return _dayViewFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If _dayViewFont Is Nothing OrElse Not _dayViewFont.Equals(Value) Then
                If Not _dayViewFont Is Nothing Then
                    _dayViewFont.Dispose()
                    _dayViewFont = Nothing
                End If
                _dayViewFont = Value
                ChangeFontlabel(Me.lblDayViewFont, _dayViewFont)
            End If
        End Set
    End Property
    Private Property DayFont() As System.Drawing.Font
        Get
            Return _dayFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If _dayFont Is Nothing OrElse Not _dayFont.Equals(Value) Then
                If Not _dayFont Is Nothing Then
                    _dayFont.Dispose()
                    _dayFont = Nothing
                End If
                _dayFont = Value
                ChangeFontlabel(lblDayFont, _dayFont)
            End If
        End Set
    End Property
    Private Property WeekFont() As System.Drawing.Font
        Get
            Return _weekFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If _weekFont Is Nothing OrElse Not _weekFont.Equals(Value) Then
                If Not _weekFont Is Nothing Then
                    _weekFont.Dispose()
                    _weekFont = Nothing
                End If
                _weekFont = Value
                ChangeFontlabel(lblWeekFont, _weekFont)
            End If
        End Set
    End Property
    Private Property MonthFont() As System.Drawing.Font
        Get
            Return _monthFont
        End Get
        Set(ByVal Value As System.Drawing.Font)
            If _monthFont Is Nothing OrElse Not _monthFont.Equals(Value) Then
                If Not _monthFont Is Nothing Then
                    _monthFont.Dispose()
                    _monthFont = Nothing
                End If
                _monthFont = Value
                ChangeFontlabel(lblMonthFont, _monthFont)
            End If

        End Set
    End Property
    ''' <summary>
    ''' Builds a fresh Font from family, size and style so the label never shares the instance a
    ''' property may later dispose. Example: a 9.75 pt Arial font gives the text "9.75 pt. Arial". A
    ''' Nothing font throws on the text line, so the error is logged under the tag "ChangeTextBox"
    ''' and the label keeps its old text and font.
    ''' </summary>
    Private Sub ChangeFontlabel(ByVal lbl As System.Windows.Forms.Label, ByVal font As Font)
        Try
            Dim newFont = New Font(font.FontFamily, font.Size, font.Style)
            lbl.Text = font.Size.ToString & " pt. " & font.FontFamily.Name
            lbl.Font = newFont
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ChangeTextBox")
        End Try
    End Sub
#End Region
#Region "Event levels"
    ''' <summary>
    ''' One handler serves eight controls, and a swatch label and its button both edit the same
    ''' swatch. Any sender that is not a day, day-view or week control falls through to the month
    ''' swatch. Cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub EditColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDayColor.Click, lblMonthColor.Click, btnDayColor.Click, btnWeekColor.Click, btnDayViewColor.Click, lblDayViewColor.Click, btnMonthColor.Click, lblWeekColor.Click
        Try
            If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                If sender Is btnDayColor Or sender Is lblDayColor Then
                    lblDayColor.BackColor = ColorDialog1.Color
                ElseIf sender Is btnDayViewColor Or sender Is lblDayViewColor Then
                    lblDayViewColor.BackColor = ColorDialog1.Color
                ElseIf sender Is btnWeekColor Or sender Is lblWeekColor Then
                    lblWeekColor.BackColor = ColorDialog1.Color
                Else
                    lblMonthColor.BackColor = ColorDialog1.Color
                End If
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "EditColor_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Seeding the dialog with the backing field opens it at the current week font. The accepted
    ''' font goes through the WeekFont property, so the old font is disposed and lblWeekFont is
    ''' refreshed.
    ''' </summary>
    Private Sub btnWeekfont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWeekfont.Click
        Try
            FontDialog1.Font = _weekFont
            If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                WeekFont = FontDialog1.Font
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnWeekfont_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as the week font handler, but the result goes to TooltipFooterFont and
    ''' lblSuperTooltipFooterFont.
    ''' </summary>
    Private Sub btnSuperTooltipFooterFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuperTooltipFooterFont.Click
        Try
            FontDialog1.Font = _tooltipFooterFont
            If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                TooltipFooterFont = FontDialog1.Font
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnSuperTooltipFooterFont_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Accepting a font equal to the current one leaves the stored tooltip font and its label
    ''' unchanged, because of the setter's Equals check.
    ''' </summary>
    Private Sub btnSuperTooltipFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuperTooltipFont.Click
        Try
            FontDialog1.Font = _tooltipFont
            If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                TooltipFont = FontDialog1.Font
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnSuperTooltipFont_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Feeds DayViewFont, which is kept separate from the plain day font edited by btnDayFont.
    ''' </summary>
    Private Sub btnDayViewFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDayViewFont.Click
        Try
            FontDialog1.Font = _dayViewFont
            If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                DayViewFont = FontDialog1.Font
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDayViewFont_Click")
        End Try
    End Sub
    ''' <summary>
    ''' Errors, including dialog failures, are logged with the handler's name and do not close the
    ''' form.
    ''' </summary>
    Private Sub btnDayFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDayFont.Click
        Try
            FontDialog1.Font = _dayFont
            If FontDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                DayFont = FontDialog1.Font
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "btnDayFont_Click")
        End Try
    End Sub
#End Region

End Class
