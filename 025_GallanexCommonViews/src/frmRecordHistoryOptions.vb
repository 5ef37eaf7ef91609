' Shows and edits timer and threshold options held in a Preferences_Impact object. The constructor
' that receives the host objects copies stored values into the controls, then attaches change
' handlers, so loading does not write anything back. After that, each checkbox, text box and
' colour pick writes its value straight into Preferences as soon as it changes. The OK button only
' closes the form. Colours are stored as ARGB integers and shown as label swatches.
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Public Class frmRecordHistoryOptions
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private Thres1TimeSpan As TimeSpan

    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact
    ''' <summary>
    ''' This constructor only builds the controls. It loads no preferences and attaches none of the
    ''' change handlers, so edits made on a form built this way are not stored.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Sub New(ByVal HostApplication As ActApplication, _
            ByVal HostFramework As ActFramework, _
            ByVal Preferences As Preferences_Impact)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        LoadPreferences()

    End Sub

    ''' <summary>
    ''' An empty stored value leaves the control at its designer default. All reads share one Try,
    ''' so the first failure (for example a colour string that CInt cannot convert) logs the error
    ''' and skips the remaining reads. The handlers below are still attached.
    ''' </summary>
    Private Sub LoadPreferences()

        Try
            ' Only the exact text "TRUE" checks the box. Any other value, including empty,
            ' unchecks it.
            If Preferences.GetValue("AutoRunTimer") = "TRUE" Then
                Me.UiChkStartTimerAuto.Checked = True
            Else
                Me.UiChkStartTimerAuto.Checked = False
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
                SetColorToLabel(lblBkgColor1, System.Drawing.Color.FromArgb(CInt(Preferences.GetValue("Thres1Color"))))
            End If

            If Preferences.GetValue("Thres2Color") <> String.Empty Then
                SetColorToLabel(lblBkgColor2, System.Drawing.Color.FromArgb(CInt(Preferences.GetValue("Thres2Color"))))
            End If

            If Preferences.GetValue("Thres3Color") <> String.Empty Then
                SetColorToLabel(lblBkgColor3, System.Drawing.Color.FromArgb(CInt(Preferences.GetValue("Thres3Color"))))
            End If

        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences")
        End Try

        ' The handlers are attached only after the controls are filled, so setting Text and
        ' Checked above does not call SetValue.
        AddHandler Me.UiChkStartTimerAuto.CheckedChanged, AddressOf UiChkStartTimerAuto_CheckedChanged

        AddHandler Me.numRoundTime.TextChanged, AddressOf numRoundTime_TextChanged
        AddHandler Me.numThres1.TextChanged, AddressOf numThres1_TextChanged
        AddHandler Me.numThres2.TextChanged, AddressOf numThres2_TextChanged
        AddHandler Me.numThres3.TextChanged, AddressOf numThres3_TextChanged

    End Sub

    ''' <summary>
    ''' Back and fore colours are set equal, so the label shows a solid swatch. An empty colour
    ''' shows white with gray text instead.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As Label, ByVal color As Drawing.Color)
        If color.IsEmpty Then
            label.BackColor = Drawing.Color.White
            label.ForeColor = Drawing.Color.Gray
        Else
            ' A colour built from ARGB 0 (fully transparent) has the name "0". It is replaced by
            ' opaque black so the swatch stays visible.
            If color.Name = "0" Then
                color = Drawing.Color.Black
            End If
            label.BackColor = color
            label.ForeColor = color
        End If
    End Sub

    Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Stores "TRUE" or "FALSE", the same text LoadPreferences compares against. The sender is
        ' read late-bound through its checked property.
        Preferences.SetValue("AutoRunTimer", IIf(sender.checked = True, "TRUE", "FALSE"))
    End Sub

    Private Sub UibtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every text change stores the raw text as typed, without numeric checks.
    ''' </summary>
    Private Sub numRoundTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Preferences.SetValue("RoundTimer", numRoundTime.Text)

    End Sub
    ''' <summary>
    ''' The button and the swatch label both open the picker, preset to the stored colour. The
    ''' preference changes only on OK. cldStyle is shared by all three pickers, so when nothing is
    ''' stored it opens on the last colour picked. For example, opaque red is stored as -65536, and
    ''' CInt then FromArgb turns it back into red.
    ''' </summary>
    Private Sub btnBkgColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor1.Click, lblBkgColor1.Click

        If Preferences.GetValue("Thres1Color") <> String.Empty Then
            cldStyle.Color = System.Drawing.Color.FromArgb(CInt(Preferences.GetValue("Thres1Color")))
        End If

        If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Preferences.SetValue("Thres1Color", cldStyle.Color.ToArgb)
            SetColorToLabel(lblBkgColor1, cldStyle.Color)
        End If

    End Sub

    ''' <summary>
    ''' Same flow as threshold 1, using the Thres2Color key and lblBkgColor2.
    ''' </summary>
    Private Sub lblBkgColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor2.Click, lblBkgColor2.Click
        If Preferences.GetValue("Thres2Color") <> String.Empty Then
            cldStyle.Color = System.Drawing.Color.FromArgb(CInt(Preferences.GetValue("Thres2Color")))
        End If

        If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Preferences.SetValue("Thres2Color", cldStyle.Color.ToArgb)
            SetColorToLabel(lblBkgColor2, cldStyle.Color)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as threshold 1, using the Thres3Color key and lblBkgColor3.
    ''' </summary>
    Private Sub btnBkgColor3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor3.Click, lblBkgColor3.Click
        If Preferences.GetValue("Thres3Color") <> String.Empty Then
            cldStyle.Color = System.Drawing.Color.FromArgb(CInt(Preferences.GetValue("Thres3Color")))
        End If

        If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Preferences.SetValue("Thres3Color", cldStyle.Color.ToArgb)
            SetColorToLabel(lblBkgColor3, cldStyle.Color)
        End If
    End Sub

    ''' <summary>
    ''' Threshold times are stored as typed, and LoadPreferences puts them back into numThres1 to
    ''' numThres3 unchanged.
    ''' </summary>
    Private Sub numThres1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Preferences.SetValue("Thres1Time", numThres1.Text)

    End Sub

    Private Sub numThres2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Preferences.SetValue("Thres2Time", numThres2.Text)

    End Sub

    Private Sub numThres3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Preferences.SetValue("Thres3Time", numThres3.Text)

    End Sub

End Class
