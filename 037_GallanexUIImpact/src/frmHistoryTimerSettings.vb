''' <summary>
''' A settings form for a history timer. On load it copies the stored timer preferences into its
''' controls: the auto-start flag, the round time, and three threshold times with their colors.
''' After that, each edit is written straight back to the shared Preferences object. The change
''' handlers are attached only after the controls are filled, and the OK button simply closes the
''' form.
''' </summary>
Public Class frmHistoryTimerSettings

#Region " Declarations "
    Private Thres1TimeSpan As TimeSpan
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private Preferences As Gallanex.Common.Classes.Preferences_Impact
#End Region

#Region " New "

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

    End Sub

#End Region

#Region " Form_Load "

    Private Sub frmHistoryTimerSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Only the exact string "TRUE" checks the box, so an empty, missing or lowercase value
        ' leaves it unchecked.
        If Preferences.GetValue("AutoRunTimer") = "TRUE" Then
            Me.UiChkStartTimerAuto.Checked = True
        Else
            Me.UiChkStartTimerAuto.Checked = False
        End If

        ' Empty stored values are skipped, so the control keeps its designer default instead of
        ' being blanked.
        If Preferences.GetValue("RoundTimer") <> String.Empty Then Me.numRoundTime.Text = Preferences.GetValue("RoundTimer")

        If Preferences.GetValue("Thres1Time") <> String.Empty Then Me.numThres1.Text = Preferences.GetValue("Thres1Time")
        If Preferences.GetValue("Thres2Time") <> String.Empty Then Me.numThres2.Text = Preferences.GetValue("Thres2Time")
        If Preferences.GetValue("Thres3Time") <> String.Empty Then Me.numThres3.Text = Preferences.GetValue("Thres3Time")
        ' Colors are stored as ARGB integers in text form by the color handlers below. The string
        ' is converted implicitly to the Integer that FromArgb takes, so non-numeric text here
        ' would throw.
        If Preferences.GetValue("Thres1Color") <> String.Empty Then Me.SetColorToLabel(Me.lblBkgColor1, Color.FromArgb(Preferences.GetValue("Thres1Color")))
        If Preferences.GetValue("Thres2Color") <> String.Empty Then Me.SetColorToLabel(Me.lblBkgColor2, Color.FromArgb(Preferences.GetValue("Thres2Color")))
        If Preferences.GetValue("Thres3Color") <> String.Empty Then Me.SetColorToLabel(Me.lblBkgColor3, Color.FromArgb(Preferences.GetValue("Thres3Color")))

        ' Attaching these handlers only after the fields are set above means loading the stored
        ' values does not trigger a write back to Preferences.
        AddHandler UiChkStartTimerAuto.CheckedChanged, AddressOf UiChkStartTimerAuto_CheckedChanged
        AddHandler numRoundTime.TextChanged, AddressOf numRoundTime_TextChanged
        AddHandler numThres1.TextChanged, AddressOf numThres1_TextChanged
        AddHandler numThres2.TextChanged, AddressOf numThres2_TextChanged
        AddHandler numThres3.TextChanged, AddressOf numThres3_TextChanged
    End Sub

    ''' <summary>
    ''' Sets the fore and back colors to the same value so the label shows as a solid swatch. An
    ''' empty color shows white with gray text instead.
    ''' </summary>
    Private Sub SetColorToLabel(ByVal label As Label, ByVal color As Color)
        If color.IsEmpty Then
            label.BackColor = Color.White
            label.ForeColor = Color.Gray
        Else
            ' A color built from ARGB 0 is fully transparent and its Name is "0". It is swapped
            ' for opaque Black so the swatch stays visible.
            If color.Name = "0" Then
                color = Color.Black
            End If
            label.BackColor = color
            label.ForeColor = color
        End If
    End Sub

#End Region


#Region " UiChkStartTimerAuto_CheckedChanged "

    Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The strings "TRUE" and "FALSE" match the exact test the Load handler uses when reading
        ' this key back.
        Preferences.SetValue("AutoRunTimer", IIf(sender.checked = True, "TRUE", "FALSE"))

    End Sub

#End Region

#Region " UibtnOK_Click "
    Private Sub UibtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UibtnOK.Click

        ' Nothing is saved here, because every change was already written to Preferences as it
        ' happened.
        Me.Close()

    End Sub
#End Region

#Region " Set Number events "
    Private Sub numRoundTime_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The text is stored exactly as shown, and Load puts it back into the same control.
        Preferences.SetValue("RoundTimer", numRoundTime.Text)

    End Sub
#End Region

#Region " btnBkgColor1_Click "


    ''' <summary>
    ''' The button and its swatch label share this handler, so clicking either one opens the dialog.
    ''' </summary>
    Private Sub btnBkgColor1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBkgColor1.Click, lblBkgColor1.Click

        ' The single cldStyle dialog is shared by all three thresholds. Without a stored value, it
        ' opens on whatever color was last picked for any threshold.
        If Preferences.GetValue("Thres1Color") <> String.Empty Then cldStyle.Color = Color.FromArgb(Preferences.GetValue("Thres1Color"))

        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            ' The color is saved as its ToArgb integer, which Load later turns back into a color
            ' with Color.FromArgb.
            Preferences.SetValue("Thres1Color", cldStyle.Color.ToArgb)
            SetColorToLabel(Me.lblBkgColor1, cldStyle.Color)
        End If

    End Sub
#End Region

#Region " btnBkgColor2_Click "

    ''' <summary>
    ''' Works the same way as the threshold 1 handler, but for the Thres2Color key and swatch.
    ''' </summary>
    Private Sub lblBkgColor2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBkgColor2.Click, btnBkgColor2.Click
        If Preferences.GetValue("Thres2Color") <> String.Empty Then cldStyle.Color = Color.FromArgb(Preferences.GetValue("Thres2Color"))

        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            Preferences.SetValue("Thres2Color", cldStyle.Color.ToArgb)
            SetColorToLabel(Me.lblBkgColor2, cldStyle.Color)
        End If
    End Sub
#End Region

#Region " btnBkgColor3_Click "
    ''' <summary>
    ''' Works the same way as the threshold 1 handler, but for the Thres3Color key and swatch.
    ''' </summary>
    Private Sub btnBkgColor3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBkgColor3.Click, lblBkgColor3.Click

        If Preferences.GetValue("Thres3Color") <> String.Empty Then cldStyle.Color = Color.FromArgb(Preferences.GetValue("Thres3Color"))

        If cldStyle.ShowDialog(Me) = DialogResult.OK Then
            Preferences.SetValue("Thres3Color", cldStyle.Color.ToArgb)
            SetColorToLabel(Me.lblBkgColor3, cldStyle.Color)
        End If

    End Sub
#End Region

#Region " Set Thresh times "
    ''' <summary>
    ''' Each threshold time is saved on every text change, so intermediate values typed along the
    ''' way are stored too.
    ''' </summary>
    Private Sub numThres1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Preferences.SetValue("Thres1Time", numThres1.Text)

    End Sub

    Private Sub numThres2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Preferences.SetValue("Thres2Time", numThres2.Text)

    End Sub
    Private Sub numThres3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Preferences.SetValue("Thres3Time", numThres3.Text)

    End Sub
#End Region

End Class
