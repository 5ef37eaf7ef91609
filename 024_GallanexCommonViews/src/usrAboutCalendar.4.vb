' Holds the fonts chosen for printing, tooltips and the day, week and month views in the calendar
' settings control, lets the user pick fonts and colors through shared dialogs, and fills the
' registration fields from a file. Each font property setter ignores a value equal to the one it
' holds, disposes the font it replaces, stores the new one and, in all but the footer property,
' shows the result on a label through ChangeFontlabel. The click handlers seed fontDialog1 with
' the current font and, on OK, assign the dialog's font through the property, so the
' dispose-and-label steps always run. Colors are kept only as label back colors. Failures are
' logged through LogError.Write instead of being raised.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports System.IO


Partial Public Class usrAboutCalendar
    Inherits System.Windows.Forms.UserControl


#Region "Printing Fonts"
#Region "Print Header Font"
    ''' <summary>
    ''' The stored font is owned by this property and is disposed when it is replaced. The equality
    ''' test comes first, so that assigning the same instance, or an equal one, never disposes the
    ''' font that is about to be kept. The caller should not dispose a font after assigning it here.
    ''' </summary>
    Private Property PrintHeaderFont() As Font
        Get
            Return _PrintHeaderFont
        End Get
        Set(ByVal value As Font)
            If Not _PrintHeaderFont Is Nothing AndAlso _
                _PrintHeaderFont.Equals(value) Then Exit Property

            ' The old font is disposed before the new reference is stored. Anything else still
            ' holding the old instance, such as a dialog, sees a disposed font.
            If Not _PrintHeaderFont Is Nothing Then
                _PrintHeaderFont.Dispose()
                _PrintHeaderFont = Nothing
            End If
            _PrintHeaderFont = value
            ' The label gets its own copy of the font from ChangeFontlabel, so a later Dispose of
            ' _PrintHeaderFont does not break the label's drawing.
            ChangeFontlabel(lblPrintDateHeadingFont, _PrintHeaderFont)
        End Set
    End Property
#End Region

#Region "Print Footer Font"
    ''' <summary>
    ''' Follows the same replace-and-dispose rule as the other font properties, but no label shows
    ''' this font, so setting it only changes the stored value.
    ''' </summary>
    Private Property PrintFooterFont() As Font
        Get
            Return _PrintFooterFont
        End Get
        Set(ByVal value As Font)
            If Not _PrintFooterFont Is Nothing AndAlso _
                _PrintFooterFont.Equals(value) Then Exit Property

            If Not _PrintFooterFont Is Nothing Then
                _PrintFooterFont.Dispose()
                _PrintFooterFont = Nothing
            End If
            _PrintFooterFont = value

        End Set
    End Property


#End Region


#Region "Print Date Heading Font"
    ''' <summary>
    ''' Same ownership rule as PrintHeaderFont: an equal value is ignored, otherwise the old font is
    ''' disposed and the new one is shown on lblPrintDateHeadingFont.
    ''' </summary>
    Private Property PrintDateHeadingFont() As Font
        Get
            Return _PrintDateHeadingFont
        End Get
        Set(ByVal value As Font)
            If Not _PrintDateHeadingFont Is Nothing AndAlso _
                _PrintDateHeadingFont.Equals(value) Then Exit Property

            If Not _PrintDateHeadingFont Is Nothing Then
                _PrintDateHeadingFont.Dispose()
                _PrintDateHeadingFont = Nothing
            End If
            _PrintDateHeadingFont = value
            ChangeFontlabel(lblPrintDateHeadingFont, _PrintDateHeadingFont)
        End Set
    End Property
#End Region


#Region "Print Day Font"
    ''' <summary>
    ''' Same pattern: an equal value exits early, and a new value disposes the previous font and
    ''' refreshes lblPrintDayFont.
    ''' </summary>
    Private Property PrintDayFont() As Font
        Get
            Return _PrintDayFont
        End Get
        Set(ByVal value As Font)
            If Not _PrintDayFont Is Nothing AndAlso _
                _PrintDayFont.Equals(value) Then Exit Property

            If Not _PrintDayFont Is Nothing Then
                _PrintDayFont.Dispose()
                _PrintDayFont = Nothing
            End If
            _PrintDayFont = value
            ChangeFontlabel(lblPrintDayFont, _PrintDayFont)
        End Set
    End Property


#End Region


#Region "Print Week Font"
    Private Property PrintWeekFont() As Font
        Get
            Return _PrintWeekFont
        End Get
        Set(ByVal value As Font)
            If Not _PrintWeekFont Is Nothing AndAlso _
                _PrintWeekFont.Equals(value) Then Exit Property

            If Not _PrintWeekFont Is Nothing Then
                _PrintWeekFont.Dispose()
                _PrintWeekFont = Nothing
            End If
            _PrintWeekFont = value
            ChangeFontlabel(lblPrintWeekFont, _PrintWeekFont)
        End Set
    End Property

#End Region


#Region "Print Month Font"
    Private Property PrintMonthFont() As Font
        Get
            Return _PrintMonthFont
        End Get
        Set(ByVal value As Font)
            If Not _PrintMonthFont Is Nothing AndAlso _
                _PrintMonthFont.Equals(value) Then Exit Property

            If Not _PrintMonthFont Is Nothing Then
                _PrintMonthFont.Dispose()
                _PrintMonthFont = Nothing
            End If
            _PrintMonthFont = value
            ChangeFontlabel(lblPrintMonthFont, _PrintMonthFont)
        End Set
    End Property
#End Region


#End Region
#Region "Tooltip Footer Font"
    ''' <summary>
    ''' Backs the tooltip footer setting. It is set from btnSuperTooltipFooterFont_Click, and its
    ''' label shows size and family, for example "9 pt. Tahoma".
    ''' </summary>
    Private Property TooltipFooterFont() As Font
        Get
            Return _tooltipFooterFont
        End Get
        Set(ByVal value As Font)
            If Not _tooltipFooterFont Is Nothing AndAlso _
                _tooltipFooterFont.Equals(value) Then Exit Property

            If Not _tooltipFooterFont Is Nothing Then
                _tooltipFooterFont.Dispose()
                _tooltipFooterFont = Nothing
            End If
            _tooltipFooterFont = value
            ChangeFontlabel(lblSuperTooltipFooterFont, _tooltipFooterFont)
        End Set
    End Property

    ''' <summary>
    ''' The dialog is seeded with the current font so that it opens on it. On OK the result goes
    ''' through the TooltipFooterFont setter rather than the field. If the user presses OK without
    ''' changing anything and the returned font equals the stored one, the setter exits and nothing
    ''' is disposed. Cancel leaves everything as it was.
    ''' </summary>
    Private Sub btnSuperTooltipFooterFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSuperTooltipFooterFont.Click
        Try
            fontDialog1.Font = _tooltipFooterFont
            If fontDialog1.ShowDialog() = DialogResult.OK Then TooltipFooterFont = fontDialog1.Font

        Catch ex As Exception
            LogError.Write(ex, "btnSuperTooltipFooterFont_Click")
        End Try

    End Sub
#End Region

#Region "Tooltip Font"
    Private Property TooltipFont() As Font
        Get
            Return _tooltipFont
        End Get
        Set(ByVal value As Font)
            If Not _tooltipFont Is Nothing AndAlso _
                _tooltipFont.Equals(value) Then Exit Property

            If Not _tooltipFont Is Nothing Then
                _tooltipFont.Dispose()
                _tooltipFont = Nothing
            End If
            _tooltipFont = value
            ChangeFontlabel(lblSuperTooltipFont, _tooltipFont)
        End Set
    End Property


    ''' <summary>
    ''' Same flow as the footer handler: the dialog is seeded with _tooltipFont, and only an OK
    ''' result is routed through TooltipFont.
    ''' </summary>
    Private Sub btnSuperTooltipFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSuperTooltipFont.Click
        Try
            fontDialog1.Font = _tooltipFont
            If fontDialog1.ShowDialog() = DialogResult.OK Then TooltipFont = fontDialog1.Font

        Catch ex As Exception
            LogError.Write(ex, "btnSuperTooltipFont_Click")
        End Try

    End Sub


#End Region


#Region "Day View Font"
    Private Property DayViewFont() As Font
        Get
            Return _dayViewFont
        End Get
        Set(ByVal value As Font)
            If Not _dayViewFont Is Nothing AndAlso _
                _dayViewFont.Equals(value) Then Exit Property

            If Not _dayViewFont Is Nothing Then
                _dayViewFont.Dispose()
                _dayViewFont = Nothing
            End If
            _dayViewFont = value
            ChangeFontlabel(lblDayViewFont, _dayViewFont)
        End Set
    End Property

    ''' <summary>
    ''' On OK the chosen font goes through DayViewFont, so the old font is disposed and
    ''' lblDayViewFont is updated.
    ''' </summary>
    Private Sub btnDayViewFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDayViewFont.Click
        Try
            fontDialog1.Font = _dayViewFont
            If fontDialog1.ShowDialog() = DialogResult.OK Then DayViewFont = fontDialog1.Font
        Catch ex As Exception
            LogError.Write(ex, "btnDayViewFont_Click")
        End Try

    End Sub


#End Region

#Region "Day Font"
    Private Property DayFont() As Font
        Get
            Return _dayFont
        End Get
        Set(ByVal value As Font)
            If Not _dayFont Is Nothing AndAlso _
                _dayFont.Equals(value) Then Exit Property

            If Not _dayFont Is Nothing Then
                _dayFont.Dispose()
                _dayFont = Nothing
            End If
            _dayFont = value
            ChangeFontlabel(lblDayFont, _dayFont)
        End Set
    End Property

    ''' <summary>
    ''' On OK the chosen font goes through DayFont. An unchanged, equal font leaves the stored
    ''' instance untouched.
    ''' </summary>
    Private Sub btnDayFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDayFont.Click
        Try
            fontDialog1.Font = _dayFont
            If fontDialog1.ShowDialog() = DialogResult.OK Then DayFont = fontDialog1.Font
        Catch ex As Exception
            LogError.Write(ex, "btnDayFont_Click")
        End Try

    End Sub


#End Region

#Region "Week Font"
    Private Property WeekFont() As Font
        Get
            Return _weekFont
        End Get
        Set(ByVal value As Font)
            If Not _weekFont Is Nothing AndAlso _
                _weekFont.Equals(value) Then Exit Property

            If Not _weekFont Is Nothing Then
                _weekFont.Dispose()
                _weekFont = Nothing
            End If
            _weekFont = value
            ChangeFontlabel(lblWeekFont, _weekFont)
        End Set
    End Property

    ''' <summary>
    ''' Same dialog flow for the week view font, routed through WeekFont.
    ''' </summary>
    Private Sub btnWeekfont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnWeekfont.Click
        Try
            fontDialog1.Font = _weekFont
            If fontDialog1.ShowDialog() = DialogResult.OK Then WeekFont = fontDialog1.Font
        Catch ex As Exception
            LogError.Write(ex, "btnWeekfont_Click")
        End Try

    End Sub

#End Region


#Region "Month Font"
    Private Property MonthFont() As Font
        Get
            Return _monthFont
        End Get
        Set(ByVal value As Font)
            If Not _monthFont Is Nothing AndAlso _
                _monthFont.Equals(value) Then Exit Property

            If Not _monthFont Is Nothing Then
                _monthFont.Dispose()
                _monthFont = Nothing
            End If
            _monthFont = value
            ChangeFontlabel(lblMonthFont, _monthFont)
        End Set
    End Property

    ''' <summary>
    ''' Same dialog flow for the month view font, routed through MonthFont.
    ''' </summary>
    Private Sub btnMonthFont_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMonthFont.Click
        Try
            fontDialog1.Font = _monthFont
            If fontDialog1.ShowDialog() = DialogResult.OK Then MonthFont = fontDialog1.Font
        Catch ex As Exception
            LogError.Write(ex, "btnMonthFont_Click")
        End Try

    End Sub
#End Region

#Region "ChangeFontlabel"
    ''' <summary>
    ''' Shows a font on a label by giving the label a fresh Font built from the family, size and
    ''' style, rather than the caller's instance. The properties later dispose their own instance,
    ''' and this copy stays valid. A Nothing font throws when its members are read; the exception is
    ''' caught and logged, and the label is left unchanged.
    ''' </summary>
    Private Sub ChangeFontlabel(ByVal lbl As Label, ByVal font As Font)

        Try

            Dim fontChange As Font

            fontChange = New Font(font.FontFamily, font.Size, font.Style)
            ' The text is size then family name. For example, a 9.75-point Arial font gives "9.75
            ' pt. Arial".
            lbl.Text = font.Size.ToString() + " pt. " + font.FontFamily.Name
            lbl.Font = fontChange
        Catch ex As Exception
            LogError.Write(ex, "ChangeTextBox")
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' One handler serves both the button and the swatch label for each of the four colors. The
    ''' sender decides which label's BackColor receives the picked color, and that back color is the
    ''' only place the choice is kept. The dialog is not seeded with the current color, so it opens
    ''' on whatever color colorDialog1 last held.
    ''' </summary>
    Private Sub EditColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDayColor.Click, btnDayColor.Click, lblDayViewColor.Click, btnDayViewColor.Click, lblMonthColor.Click, btnMonthColor.Click, _
                lblWeekColor.Click, btnWeekColor.Click
        Try

            If colorDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                If sender Is btnDayColor Or sender Is lblDayColor Then
                    lblDayColor.BackColor = colorDialog1.Color
                ElseIf sender Is btnDayViewColor Or sender Is lblDayViewColor Then
                    lblDayViewColor.BackColor = colorDialog1.Color
                ElseIf sender Is btnWeekColor Or sender Is lblWeekColor Then
                    lblWeekColor.BackColor = colorDialog1.Color
                Else
                    ' Every sender not matched above falls here, which covers lblMonthColor and
                    ' btnMonthColor.
                    lblMonthColor.BackColor = colorDialog1.Color
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "EditColor_Click")
        End Try

    End Sub


#Region "Registration"

    ''' <summary>
    ''' Fills the serial number, contact and email boxes from the first row of a registration XML
    ''' file. If neither candidate path exists, the boxes keep their current text.
    ''' </summary>
    Private Sub RefreshRegistration()
        Try
            Dim dtData As New WebService.Registration.RegistrationDataTable
            ' The file name is appended with no separator, so this relies on
            ' GetRegistrationDataPath returning a path that ends in one.
            Dim path As String = WebService.Registration.GetRegistrationDataPath("Gallanex.UI.Impact.Calendar.v4") + "RegistrationData.xml"
            If Not File.Exists(path) Then
                ' Fallback location under the common application data folder, used only when the
                ' first path has no file.
                path = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Gallanex Impact V4\\Gallanex.UI.Impact.Calendar.v4\RegistrationData.xml"

            End If
            If File.Exists(path) Then

                dtData.ReadXml(path)
                ' If the file holds no rows, Rows(0) throws before any box is set. If a field is
                ' DBNull, CStr throws. In both cases the exception is logged, and any boxes filled
                ' before the failing field keep their new text.
                txtSerialNumber.Text = CStr(dtData.Rows(0)("SerialNumber"))
                txtContact.Text = CStr(dtData.Rows(0)("Contact"))
                txtemail.Text = CStr(dtData.Rows(0)("Email"))

            End If

        Catch ex As Exception
            LogError.Write(ex, "FrmAbout:RefreshGUI")
        End Try

    End Sub

#End Region


End Class
