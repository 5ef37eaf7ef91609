''' <summary>
''' A settings dialog that shows and edits timer preferences kept in a Preferences_Impact store: an
''' auto-start flag, a round time, and a time and color for each of three thresholds. The
''' three-argument constructor stores the host objects and the store, then LoadPreferences copies
''' saved values into the controls and only afterwards wires the change handlers. From then on every
''' checkbox or text edit writes straight to the store under its key. Each color button or label
''' opens the shared color dialog seeded with the stored ARGB value, and on OK saves the new value
''' and repaints that label as a swatch.
''' </summary>
Public Class frmRecordHistoryOptions

    Private Thres1TimeSpan As TimeSpan

    Public Sub New()
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private HostApplication As Act.UI.ActApplication

    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Key/value store read and written by every handler; it is assigned only by the three-argument
    ''' constructor.
    ''' </summary>
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)

        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences
        ' Must run after the fields are set, since it reads Preferences.
        LoadPreferences()

    End Sub

    Private Sub LoadPreferences()
        Try
            ' Only the exact string "TRUE" checks the box; any other value, including empty,
            ' leaves it unchecked. This matches the "TRUE"/"FALSE" written by the checkbox
            ' handler.
            If Preferences.GetValue("AutoRunTimer") = "TRUE" Then
                Me.UiChkStartTimerAuto.Checked = True
            Else
                Me.UiChkStartTimerAuto.Checked = False
            End If

            ' An empty setting leaves the control's designer default in place.
            If Preferences.GetValue("RoundTimer") <> String.Empty Then
                Me.numRoundTime.Text = Preferences.GetValue("RoundTimer")
            End If

            'verify that the setting is not empty before loading
            If Preferences.GetValue("Thres1Time") <> String.Empty Then
                Me.numThres1.Text = Preferences.GetValue("Thres1Time")
            End If

            'verify that the setting is not empty before loading
            If Preferences.GetValue("Thres2Time") <> String.Empty Then
                Me.numThres2.Text = Preferences.GetValue("Thres2Time")
            End If

            'verify that the setting is not empty before loading
            If Preferences.GetValue("Thres3Time") <> String.Empty Then
                Me.numThres3.Text = Preferences.GetValue("Thres3Time")
            End If


            If Preferences.GetValue("Thres1Color") <> String.Empty Then
                ' Colors are stored as the integer from ToArgb, so "-16777216" becomes opaque
                ' black. A non-numeric value makes CInt throw, and the remaining settings are
                ' skipped.
                SetColorToLabel(Me.lblBkgColor1, Color.FromArgb(CInt(Preferences.GetValue("Thres1Color"))))
            End If

            If Preferences.GetValue("Thres2Color") <> String.Empty Then
                SetColorToLabel(Me.lblBkgColor2, Color.FromArgb(CInt(Preferences.GetValue("Thres2Color"))))
            End If

            If Preferences.GetValue("Thres3Color") <> String.Empty Then
                SetColorToLabel(Me.lblBkgColor3, Color.FromArgb(CInt(Preferences.GetValue("Thres3Color"))))
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "LoadPreferences")
        End Try

        ' Handlers are attached after loading so that setting Checked and Text above does not save
        ' the values just read. Being outside the Try, they are wired even if loading failed.
        AddHandler Me.UiChkStartTimerAuto.CheckedChanged, AddressOf UiChkStartTimerAuto_CheckedChanged
        AddHandler Me.numRoundTime.TextChanged, AddressOf numRoundTime_TextChanged
        AddHandler Me.numThres1.TextChanged, AddressOf numThres1_TextChanged
        AddHandler Me.numThres2.TextChanged, AddressOf numThres2_TextChanged
        AddHandler Me.numThres3.TextChanged, AddressOf numThres3_TextChanged
    End Sub

    ''' <summary>
    ''' Sets the fore color to match the back color so the label shows as a plain swatch.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As System.Windows.Forms.Label, ByVal color As Color)
        'set label color from stored settings
        If color.IsEmpty Then
            'set to "invisible" which should yield no change in color
            label.BackColor = Color.White
            label.ForeColor = Color.Gray
        Else
            ' A color built from ARGB 0 has the Name "0", so fully transparent black is shown as
            ' solid black instead.
            If color.Name = "0" Then
                color = Color.Black
            End If
            label.BackColor = color
            label.ForeColor = color
        End If

    End Sub

    Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The value is stored as "TRUE" or "FALSE" because LoadPreferences compares against those
        ' strings.
        Preferences.SetValue("AutoRunTimer", IIf(sender.checked = True, "TRUE", "FALSE"))
    End Sub

    Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
        Me.Close()
    End Sub

    Private Sub numRoundTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The raw text is saved on every change, without validation.
        Preferences.SetValue("RoundTimer", Me.numRoundTime.Text)
    End Sub

    Private Sub btnBkgColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor1.Click, lblBkgColor1.Click
        ' Seeds the shared dialog with the stored color; without a stored value it opens on
        ' whatever color it last held.
        If Preferences.GetValue("Thres1Color") <> String.Empty Then
            Me.cldStyle.Color = Color.FromArgb(CInt(Preferences.GetValue("Thres1Color")))
        End If

        If Me.cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The ToArgb integer round-trips through Color.FromArgb(CInt(...)) when loading.
            Preferences.SetValue("Thres1Color", Me.cldStyle.Color.ToArgb())
            SetColorToLabel(Me.lblBkgColor1, Me.cldStyle.Color)
        End If

    End Sub
    ''' <summary>
    ''' Same flow as threshold 1, for the second threshold's key and label.
    ''' </summary>
    Private Sub lblBkgColor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor2.Click, lblBkgColor2.Click
        If Preferences.GetValue("Thres2Color") <> String.Empty Then
            Me.cldStyle.Color = Color.FromArgb(CInt(Preferences.GetValue("Thres2Color")))
        End If

        If Me.cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Preferences.SetValue("Thres2Color", Me.cldStyle.Color.ToArgb())
            SetColorToLabel(Me.lblBkgColor2, Me.cldStyle.Color)
        End If

    End Sub
    ''' <summary>
    ''' Same flow as threshold 1, for the third threshold's key and label.
    ''' </summary>
    Private Sub btnBkgColor3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor3.Click, lblBkgColor3.Click
        If Preferences.GetValue("Thres3Color") <> String.Empty Then
            Me.cldStyle.Color = Color.FromArgb(CInt(Preferences.GetValue("Thres3Color")))
        End If

        If Me.cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Preferences.SetValue("Thres3Color", Me.cldStyle.Color.ToArgb())
            SetColorToLabel(Me.lblBkgColor3, Me.cldStyle.Color)
        End If

    End Sub

    Private Sub numThres1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Threshold times are saved as typed, on every change.
        Preferences.SetValue("Thres1Time", Me.numThres1.Text)
    End Sub

    Private Sub numThres2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Preferences.SetValue("Thres2Time", Me.numThres2.Text)
    End Sub

    Private Sub numThres3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Preferences.SetValue("Thres3Time", Me.numThres3.Text)
    End Sub


End Class
