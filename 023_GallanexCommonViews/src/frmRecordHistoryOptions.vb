''' <summary>
''' Lets the user view and change timer preferences: auto-start, round-up, a rounding time, and
''' three thresholds that each have a time and a background colour. The full constructor stores the
''' host objects and the Preferences store, then calls LoadPreferences, which reads each stored
''' string into its control. After that, every control change writes straight back to Preferences,
''' so there is no separate save step and OK only closes the form. The text boxes and the auto-start
''' box get their handlers only after loading, but chkRoundUp is wired with Handles, so loading a
''' "TRUE" value into it writes that same value back.
''' </summary>
Public Class frmRecordHistoryOptions

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Leaves the host objects and Preferences unset and skips LoadPreferences, so the controls
    ''' keep their designer defaults.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Class Members "

    Dim Thres1TimeSpan As TimeSpan

#End Region

#Region " Class Members "

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Classes.Preferences_Impact

#End Region

#Region " Constructors "

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Classes.Preferences_Impact)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        ' Must come after Preferences is assigned, because LoadPreferences reads every value from
        ' it.
        LoadPreferences()

    End Sub

#End Region

#Region " Form Handlers "

    Private Sub LoadPreferences()

        ' If a read or conversion throws, the remaining values are not loaded and the error is
        ' logged; the handlers below are still attached because they sit outside the Try.
        Try
            ' Only the exact text "TRUE" checks the box; an empty value, "True" or anything else
            ' leaves it unchecked.
            If Preferences.GetValue("AutoRunTimer.StartOnOpen") = "TRUE" Then
                UiChkStartTimerAuto.Checked = True
            Else
                UiChkStartTimerAuto.Checked = False
            End If
            If Preferences.GetValue("AutoRunTimer.RoundUp") = "TRUE" Then
                chkRoundUp.Checked = True
            Else
                chkRoundUp.Checked = False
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
                ' The stored text is the integer from Color.ToArgb, converted implicitly for
                ' FromArgb; text that is not numeric throws and ends loading through the Catch.
                SetColorToLabel(lblBkgColor1, Color.FromArgb(Preferences.GetValue("Thres1Color")))
            End If

            If Preferences.GetValue("Thres2Color") <> String.Empty Then
                SetColorToLabel(lblBkgColor2, Color.FromArgb(Preferences.GetValue("Thres2Color")))
            End If

            If Preferences.GetValue("Thres3Color") <> String.Empty Then
                SetColorToLabel(lblBkgColor3, Color.FromArgb(Preferences.GetValue("Thres3Color")))
            End If

        Catch ex As Exception
            Utilities.LogError.Write(ex, "LoadPreferences")
        End Try

        ' Attaching these after loading keeps the initial fill from writing every value straight
        ' back to Preferences.
        AddHandler UiChkStartTimerAuto.CheckedChanged, AddressOf Me.UiChkStartTimerAuto_CheckedChanged

        AddHandler numRoundTime.TextChanged, AddressOf Me.numRoundTime_TextChanged
        AddHandler numThres1.TextChanged, AddressOf Me.numThres1_TextChanged
        AddHandler numThres2.TextChanged, AddressOf Me.numThres2_TextChanged
        AddHandler numThres3.TextChanged, AddressOf Me.numThres3_TextChanged

    End Sub

#End Region

#Region " Process Functions "

    ''' <summary>
    ''' Sets both the back and fore colour to the same value so the label shows as a solid swatch;
    ''' an empty colour shows white with grey text.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As System.Windows.Forms.Label, ByVal color As Color)

        If color.IsEmpty Then
            label.BackColor = Color.White
            label.ForeColor = Color.Gray
        Else
            ' FromArgb(0) gives a colour named "0" with zero alpha, which would be invisible, so
            ' it is shown as opaque black instead.
            If color.Name = "0" Then
                color = Color.Black
            End If

            label.BackColor = color
            label.ForeColor = color
        End If

    End Sub

#End Region

    Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Writes "TRUE" or "FALSE", the same text that LoadPreferences tests for.
        Preferences.SetValue("AutoRunTimer.StartOnOpen", IIf(sender.checked = True, "TRUE", "FALSE"))

    End Sub

    Private Sub UibtnOK_Click(sender As Object, e As EventArgs) Handles UibtnOK.Click
        ' Nothing is saved here because each handler has already stored its value.
        Me.Close()
    End Sub

    Private Sub numRoundTime_TextChanged(sender As Object, e As EventArgs)

        ' Saves the raw text on every change without parsing it.
        Preferences.SetValue("RoundTimer", numRoundTime.Text)

    End Sub

    Private Sub btnBkgColor1_Click(sender As Object, e As EventArgs) Handles btnBkgColor1.Click, lblBkgColor1.Click

        ' Starts the shared colour dialog on the stored colour; Cancel leaves both the preference
        ' and the swatch unchanged.
        If Preferences.GetValue("Thres1Color") <> String.Empty Then
            cldStyle.Color = Color.FromArgb(Preferences.GetValue("Thres1Color"))
        End If

        If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Stores the ARGB integer, for example -65536 for opaque red, which LoadPreferences
            ' turns back into a colour with FromArgb.
            Preferences.SetValue("Thres1Color", cldStyle.Color.ToArgb)
            SetColorToLabel(Me.lblBkgColor1, cldStyle.Color)
        End If

    End Sub

    ''' <summary>
    ''' Follows the threshold 1 pattern for threshold 2 and uses the same dialog.
    ''' </summary>
    Private Sub lblBkgColor2_Click(sender As Object, e As EventArgs) Handles btnBkgColor2.Click, lblBkgColor2.Click

        If Preferences.GetValue("Thres2Color") <> String.Empty Then
            cldStyle.Color = Color.FromArgb(Preferences.GetValue("Thres2Color"))
        End If

        If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Preferences.SetValue("Thres2Color", cldStyle.Color.ToArgb)
            SetColorToLabel(Me.lblBkgColor2, cldStyle.Color)
        End If

    End Sub

    ''' <summary>
    ''' Follows the threshold 1 pattern for threshold 3.
    ''' </summary>
    Private Sub btnBkgColor3_Click(sender As Object, e As EventArgs) Handles btnBkgColor3.Click, lblBkgColor3.Click

        If Preferences.GetValue("Thres3Color") <> String.Empty Then
            cldStyle.Color = Color.FromArgb(Preferences.GetValue("Thres3Color"))
        End If

        If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Preferences.SetValue("Thres3Color", cldStyle.Color.ToArgb)
            SetColorToLabel(Me.lblBkgColor3, cldStyle.Color)
        End If

    End Sub

    Private Sub numThres1_TextChanged(sender As Object, e As EventArgs)
        Preferences.SetValue("Thres1Time", numThres1.Text)
    End Sub

    Private Sub numThres2_TextChanged(sender As Object, e As EventArgs)
        Preferences.SetValue("Thres2Time", numThres2.Text)
    End Sub

    Private Sub numThres3_TextChanged(sender As Object, e As EventArgs)
        Preferences.SetValue("Thres3Time", numThres3.Text)
    End Sub

    Private Sub chkRoundUp_CheckedChanged(sender As Object, e As EventArgs) Handles chkRoundUp.CheckedChanged
        ' Boolean.ToString upper-cased gives "TRUE" or "FALSE", matching the load check.
        Preferences.SetValue("AutoRunTimer.RoundUp", chkRoundUp.Checked.ToString.ToUpper)
    End Sub
End Class
