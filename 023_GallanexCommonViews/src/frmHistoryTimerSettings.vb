' A settings dialog for timer preferences: Load reads string preferences into its controls, and
' each later change is written straight back to the Preferences object, so OK only closes the
' form. Load fills the controls first and only then attaches the handlers for start-on-open,
' rounding and threshold times. The duration combo and round-up checkbox are wired with Handles
' clauses, so they are already active while Load runs. Colours are kept as the decimal text of an
' ARGB integer and shown on swatch labels through SetColorToLabel.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.CustomControls
Imports Janus.Windows.GridEX
Imports Act.UI
Imports Act.Framework
Public Class frmHistoryTimerSettings
    Inherits FormGallanex

    Private Thres1TimeSpan As System.TimeSpan
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Key/value string store that every handler reads from or writes to.
    ''' </summary>
    Private Preferences As Preferences_Impact


    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Preferences As Preferences_Impact)
        MyBase.New()
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
    End Sub

    Private Sub frmHistoryTimerSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only the exact text "TRUE" checks the box; any other value, including empty, leaves it
        ' unchecked.
        If Preferences.GetValue("AutoRunTimer.StartOnOpen") = "TRUE" Then
            UiChkStartTimerAuto.Checked = True
        Else
            UiChkStartTimerAuto.Checked = False
        End If

        If Preferences.GetValue("AutoRunTimer.Default") <> String.Empty Then
            ' Builds a new item whose display text and value are both the stored string.
            cboDurationValue.SelectedItem = New Janus.Windows.EditControls.UIComboBoxItem(Preferences.GetValue("AutoRunTimer.Default"), Preferences.GetValue("AutoRunTimer.Default"))
        End If

        If Preferences.GetValue("AutoRunTimer.RoundUp") = "TRUE" Then
            UiChkTimerRoundUp.Checked = True
        Else
            UiChkTimerRoundUp.Checked = False
        End If

        If Preferences.GetValue("RoundTimer") <> String.Empty Then
            numRoundTime.Text = Preferences.GetValue("RoundTimer")
        End If

        If Preferences.GetValue("Thres1Time") <> String.Empty Then
            numThres1.Text = Preferences.GetValue("Thres1Time")
        End If

        If Preferences.GetValue("Thres2Time") <> String.Empty Then
            numThres2.Text = Preferences.GetValue("Thres2Time")
        End If

        If Preferences.GetValue("Thres3Time") <> String.Empty Then
            numThres3.Text = Preferences.GetValue("Thres3Time")
        End If

        If Preferences.GetValue("Thres1Color") <> String.Empty Then
            ' The stored text is parsed back with CInt, so a value such as "-16777216" gives
            ' opaque black, and non-numeric text raises an exception here.
            SetColorToLabel(lblBkgColor1, Color.FromArgb(CInt(Preferences.GetValue("Thres1Color"))))
        End If

        If Preferences.GetValue("Thres2Color") <> String.Empty Then
            SetColorToLabel(lblBkgColor2, Color.FromArgb(CInt(Preferences.GetValue("Thres2Color"))))
        End If

        If Preferences.GetValue("Thres3Color") <> String.Empty Then
            SetColorToLabel(lblBkgColor3, Color.FromArgb(CInt(Preferences.GetValue("Thres3Color"))))
        End If
        ' Attaching these only after the fields are filled keeps the assignments above from
        ' writing the same values back.
        AddHandler UiChkStartTimerAuto.CheckedChanged, AddressOf UiChkStartTimerAuto_CheckedChanged
        AddHandler numRoundTime.TextChanged, AddressOf numRoundTime_TextChanged
        AddHandler numThres1.TextChanged, AddressOf numThres1_TextChanged
        AddHandler numThres2.TextChanged, AddressOf numThres2_TextChanged
        AddHandler numThres3.TextChanged, AddressOf numThres3_TextChanged
    End Sub

    ''' <summary>
    ''' ForeColor is set equal to BackColor so the label reads as a solid swatch; an empty colour
    ''' shows white with gray text.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As Label, ByVal color As Color)

        If color.IsEmpty Then
            label.BackColor = Color.White
            label.ForeColor = Color.Gray
        Else
            ' A colour that is not a named colour has its hex ARGB as Name, so a stored "0"
            ' (FromArgb(0)) gives Name "0" and is shown as black.
            If color.Name = "0" Then
                color = Color.Black
            End If
            label.BackColor = color
            label.ForeColor = color
        End If
    End Sub

    Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The checkbox state is read late-bound from sender and saved as "TRUE" or "FALSE",
        ' matching the test in Load.
        Preferences.SetValue("AutoRunTimer.StartOnOpen", CStr(IIf(sender.checked = True, "TRUE", "FALSE")))
    End Sub

    Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        ' Nothing is saved here; every control has already written its value as it changed.
        Me.Close()
    End Sub

    Private Sub numRoundTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The raw text is stored as typed, with no range or number check.
        Preferences.SetValue("RoundTimer", numRoundTime.Text)
    End Sub

    Private Sub btnBkgColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor1.Click, lblBkgColor1.Click

        ' Seeds the dialog with the current colour, so cancelling leaves both the preference and
        ' the swatch unchanged.
        If Preferences.GetValue("Thres1Color") <> String.Empty Then
            cldStyle.Color = Color.FromArgb(CInt(Preferences.GetValue("Thres1Color")))
        End If

        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            ' ToArgb is stored as decimal text, the same format Load and the seeding step parse
            ' with CInt.
            Preferences.SetValue("Thres1Color", CStr(cldStyle.Color.ToArgb()))
            SetColorToLabel(lblBkgColor1, cldStyle.Color)
        End If
    End Sub

    Private Sub lblBkgColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor2.Click, lblBkgColor2.Click

        If Preferences.GetValue("Thres2Color") <> String.Empty Then
            cldStyle.Color = Color.FromArgb(CInt(Preferences.GetValue("Thres2Color")))
        End If

        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            Preferences.SetValue("Thres2Color", CStr(cldStyle.Color.ToArgb()))
            SetColorToLabel(lblBkgColor2, cldStyle.Color)
        End If
    End Sub

    Private Sub btnBkgColor3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor3.Click, lblBkgColor3.Click

        If Preferences.GetValue("Thres3Color") <> String.Empty Then
            cldStyle.Color = Color.FromArgb(CInt(Preferences.GetValue("Thres3Color")))
        End If

        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            Preferences.SetValue("Thres3Color", CStr(cldStyle.Color.ToArgb()))
            SetColorToLabel(lblBkgColor3, cldStyle.Color)
        End If
    End Sub

    Private Sub numThres1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each keystroke stores the current text, so partial input is saved as well.
        Preferences.SetValue("Thres1Time", numThres1.Text)
    End Sub

    Private Sub numThres2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Preferences.SetValue("Thres2Time", numThres2.Text)
    End Sub

    Private Sub numThres3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Preferences.SetValue("Thres3Time", numThres3.Text)
    End Sub

    Private Sub cboDurationValue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDurationValue.SelectedIndexChanged
        ' Stores the selected item's Value, the same string Load uses for both text and value.
        Preferences.SetValue("AutoRunTimer.Default", CStr(cboDurationValue.SelectedItem.Value))
    End Sub

    Private Sub UiChkTimerRoundUp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UiChkTimerRoundUp.CheckedChanged

        ' Boolean.ToString gives "True" or "False"; ToUpper turns these into "TRUE" or "FALSE" to
        ' match the test in Load.
        Preferences.SetValue("AutoRunTimer.RoundUp", UiChkTimerRoundUp.Checked.ToString.ToUpper)
    End Sub


End Class
