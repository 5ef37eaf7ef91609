' A dialog that shows the Act database culture and the current thread culture, lets the user pick
' one of four culture sources, and saves that choice in the Impact preferences. The constructor
' fills in missing culture keys with defaults, then checks the radio button that matches the
' stored switch value. The OK handler maps the checked radio button back to a switch value from
' "0" to "3". An optional SQL statement, when not empty, is shown in a taller form.
Option Explicit On
Imports System.Windows.Forms
Imports Act.Framework
Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes

Public Class frmAboutImpactCulture
    Private HostApplication As ActApplication
    Private HostFramework As ActFramework
    Private Preferences As Preferences_Impact

    Private gStrSQLStatement As String

    ''' <summary>
    ''' Passes an empty SQL string, so the SQL box and label stay hidden.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByRef Preferences As Preferences_Impact)
        MyClass.New(HostApplication, HostFramework, Preferences, String.Empty)
    End Sub

    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByRef Preferences As Preferences_Impact, ByVal strSQL As String)
        Me.InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        gStrSQLStatement = strSQL

        ' The taller height leaves room for the SQL label and box that are shown below.
        If gStrSQLStatement = String.Empty Then
            Me.Height = 361
            txtSQLStatement.Visible = False
            lblSQLStatement.Visible = False
        Else
            Me.Height = 457
            txtSQLStatement.Visible = True
            lblSQLStatement.Visible = True
            txtSQLStatement.Text = gStrSQLStatement
        End If

        ' Seeding the defaults ("en-US" and switch "0") means the reads below never see an empty
        ' value.
        If Me.Preferences.GetValue("Globalization.CultureInfo") = String.Empty Then Me.Preferences.SetValue("Globalization.CultureInfo", "en-US")
        If Me.Preferences.GetValue("Globalization.CultureInfo.Switch") = String.Empty Then Me.Preferences.SetValue("Globalization.CultureInfo.Switch", "0")

        Dim intCase As String = Me.Preferences.GetValue("Globalization.CultureInfo.Switch")

        ' Any stored switch other than "0", "1" or "2", including "3", selects the
        ' specific-culture option.
        Select Case intCase
            Case "0"
                radACTUI.Checked = True
            Case "1"
                radenUS.Checked = True
            Case "2"
                radACTDataBase.Checked = True
            Case Else
                radSpecific.Checked = True
        End Select

        lblActDatabaseCulture.Text = Me.HostFramework.ActDatabase.Culture.ToString()
        lblApplicationCulture.Text = System.Threading.Thread.CurrentThread.CurrentCulture.ToString()
        txtboxSpecificCulture.Text = Me.Preferences.GetValue("Globalization.CultureInfo")
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        'Record the selected culture setting.

        If radACTUI.Checked Then
            Preferences.SetValue("Globalization.CultureInfo.Switch", "0")
        End If

        If radenUS.Checked Then
            Preferences.SetValue("Globalization.CultureInfo.Switch", "1")
        End If

        If radACTDataBase.Checked Then
            Preferences.SetValue("Globalization.CultureInfo.Switch", "2")
        End If

        ' Only this option writes the culture text, so the other options keep whatever culture was
        ' stored before.
        If radSpecific.Checked Then
            Preferences.SetValue("Globalization.CultureInfo.Switch", "3")
            Preferences.SetValue("Globalization.CultureInfo", txtboxSpecificCulture.Text)
        End If
    End Sub
End Class
