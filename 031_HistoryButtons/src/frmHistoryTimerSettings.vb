' A settings form that shows the stored auto-start flag, round time, three threshold times and
' three threshold colors, and writes each edit straight back to the shared Preferences object.
' Load fills the controls from stored values and only then attaches the change handlers. Each
' color button or its label opens one shared color dialog and stores the chosen color as an ARGB
' integer. OK only closes the form, because every change has already been saved.
Imports Act
Imports ACT.UI
Imports ACT.Framework
Imports Act.Framework.Common.Extensions.ListExtensions

Public Class frmHistoryTimerSettings
  Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

  Dim Thres1TimeSpan As TimeSpan

  Dim HostApplication As ACT.UI.ActApplication
  Dim HostFramework As ACT.Framework.ActFramework

  ''' <summary>
  ''' Shared store passed in by the caller; Load reads it and every change handler writes it.
  ''' </summary>
  Dim Preferences As Preferences

  Public Sub New(ByVal HostApplication As ACT.UI.ActApplication, ByVal HostFramework As ACT.Framework.ActFramework, ByVal Preferences As Preferences)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.HostApplication = HostApplication
    Me.HostFramework = HostFramework

    Me.Preferences = Preferences

  End Sub

  Private Sub frmHistoryTimerSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Only the exact text "TRUE" checks the box; any other value, including empty, leaves it
    ' unchecked.
    If Preferences.GetValue("AutoRunTimer") = "TRUE" Then
      UiChkStartTimerAuto.Checked = True
    Else
      UiChkStartTimerAuto.Checked = False
    End If

    ' Empty stored values leave the designer's default text in place.
    If Not Preferences.GetValue("RoundTimer") = String.Empty Then numRoundTime.Text = Preferences.GetValue("RoundTimer")

    If Not Preferences.GetValue("Thres1Time") = String.Empty Then numThres1.Text = Preferences.GetValue("Thres1Time")
    If Not Preferences.GetValue("Thres2Time") = String.Empty Then numThres2.Text = Preferences.GetValue("Thres2Time")
    If Not Preferences.GetValue("Thres3Time") = String.Empty Then numThres3.Text = Preferences.GetValue("Thres3Time")

    ' The stored text is the integer written by ToArgb in the color handlers, converted back to a
    ' Color here.
    If Not Preferences.GetValue("Thres1Color") = String.Empty Then SetColorToLabel(lblBkgColor1, Color.FromArgb(Preferences.GetValue("Thres1Color")))
    If Not Preferences.GetValue("Thres2Color") = String.Empty Then SetColorToLabel(lblBkgColor2, Color.FromArgb(Preferences.GetValue("Thres2Color")))
    If Not Preferences.GetValue("Thres3Color") = String.Empty Then SetColorToLabel(lblBkgColor3, Color.FromArgb(Preferences.GetValue("Thres3Color")))

    ' Handlers are attached here rather than with Handles, so filling the controls above does not
    ' write the same values straight back.
    AddHandler UiChkStartTimerAuto.CheckedChanged, AddressOf UiChkStartTimerAuto_CheckedChanged


    AddHandler numRoundTime.TextChanged, AddressOf numRoundTime_TextChanged

    AddHandler numThres1.TextChanged, AddressOf numThres1_TextChanged
    AddHandler numThres2.TextChanged, AddressOf numThres2_TextChanged
    AddHandler numThres3.TextChanged, AddressOf numThres3_TextChanged

  End Sub

  ''' <summary>
  ''' An empty color shows a white swatch with gray text; otherwise back and fore colors match,
  ''' hiding the text so the label acts as a plain color patch.
  ''' </summary>
  Private Sub SetColorToLabel(ByVal label As Label, ByVal color As Color)
    If color.IsEmpty Then
      label.BackColor = Color.White
      label.ForeColor = Color.Gray
    Else
      ' A color whose ARGB value is zero reports its Name as "0"; it becomes opaque black so the
      ' swatch stays visible.
      If color.Name = "0" Then color = Color.Black

      label.BackColor = color
      label.ForeColor = color
    End If
  End Sub

  Private Sub UiChkStartTimerAuto_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Writes the same "TRUE"/"FALSE" text that Load compares against.
    Preferences.SetValue("AutoRunTimer", IIf(sender.checked = True, "TRUE", "FALSE"))
  End Sub

  Private Sub UibtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UibtnOK.Click
    Me.Close()
  End Sub

  Private Sub numRoundTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    ' Text is saved on every keystroke with no validation.
    Preferences.SetValue("RoundTimer", numRoundTime.Text)
  End Sub

  Private Sub btnBkgColor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor1.Click, lblBkgColor1.Click
    ' Seeds the dialog with the stored color; with none stored, it keeps whatever color was last
    ' picked, since all three buttons share cldStyle.
    If Not Preferences.GetValue("Thres1Color") = String.Empty Then cldStyle.Color = Color.FromArgb(Preferences.GetValue("Thres1Color"))

    If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      ' On Cancel, neither the preference nor the swatch changes.
      Preferences.SetValue("Thres1Color", cldStyle.Color.ToArgb)
      SetColorToLabel(lblBkgColor1, cldStyle.Color)

    End If

  End Sub

  ''' <summary>
  ''' Same flow as threshold 1, for threshold 2.
  ''' </summary>
  Private Sub lblBkgColor2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBkgColor2.Click, lblBkgColor2.Click
    If Not Preferences.GetValue("Thres2Color") = String.Empty Then cldStyle.Color = Color.FromArgb(Preferences.GetValue("Thres2Color"))

    If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      Preferences.SetValue("Thres2Color", cldStyle.Color.ToArgb)
      SetColorToLabel(lblBkgColor2, cldStyle.Color)

    End If

  End Sub

  ''' <summary>
  ''' Same flow again, for threshold 3.
  ''' </summary>
  Private Sub btnBkgColor3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBkgColor3.Click, lblBkgColor3.Click
    If Not Preferences.GetValue("Thres3Color") = String.Empty Then cldStyle.Color = Color.FromArgb(Preferences.GetValue("Thres3Color"))

    If cldStyle.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
      Preferences.SetValue("Thres3Color", cldStyle.Color.ToArgb)
      SetColorToLabel(lblBkgColor3, cldStyle.Color)

    End If

  End Sub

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
