' A Windows form for editing report runtime preferences. The constructor reads three stored values
' from a Preferences_View into a view-style combo, a run-mode combo and a category checkbox. The
' OK handler writes the controls back as strings and closes the form. The run-mode combo's item
' order must match the index-to-name mappings in both the constructor and the OK handler.
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Act.Framework

Public Class frmReportingOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared preference store: the constructor reads from it and the OK handler writes to it.
    ''' </summary>
    Private PreferencesReportRuntime As Preferences_View
    Private HostFramework As ActFramework

    Public Sub New(ByVal HostFramework As ActFramework)
        MyBase.New()
        Me.InitializeComponent()
        Me.HostFramework = HostFramework
        ' When the host is not logged on, these defaults apply: an empty workgroup and "_Startup"
        ' as the database name.
        Dim WG As String = String.Empty
        Dim DB As String = "_Startup"
        If Me.HostFramework.IsLoggedOn Then
            WG = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
            DB = Me.HostFramework.CurrentDatabase
        End If
        ' The preference folder is the preference path plus the support folder plus a
        ' ReportRuntime subfolder, and the workgroup and database values are passed in with it.
        Me.PreferencesReportRuntime = New Preferences_View(GallanexEnumorators.GetPreferencePath & "\" & GallanexEnumorators.GallanexSupportFolder & "Gallanex.Views.ReportRuntime\", WG, DB, "RuntimeReports", False, String.Empty)
        ' Only the exact string "TRUE" selects index 1; any other stored value, including none,
        ' selects index 0.
        If Me.PreferencesReportRuntime.GetValue("ReplaceView") = "TRUE" Then
            Me.cboReportViewStyle.SelectedIndex = 1
        Else
            Me.cboReportViewStyle.SelectedIndex = 0
        End If

        ' Adding items in this fixed order defines indexes 0 to 4, which both Select Case blocks
        ' translate to and from stored names, so a reorder here needs both mappings changed.
        Me.cboRunReportMode.Items.Clear()
        Me.cboRunReportMode.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Reports.RunMode.ProcessAutoRun, "Process Create ( Autorun )"))
        Me.cboRunReportMode.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Reports.RunMode.InternalRun, "Prompt for criteria"))
        Me.cboRunReportMode.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Reports.RunMode.InternalAutoRun, "No prompt (uses last criteria)"))
        Me.cboRunReportMode.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Reports.RunMode.ProcessStart, "External Prompt for criteria"))
        Me.cboRunReportMode.Items.Add(New Gallanex.Common.Classes.Objects.ObjectNamed(Reports.RunMode.ProcessStartAdmin, "External No prompt (uses last criteria and local admin)"))
        Me.cboRunReportMode.DisplayMember = "Name"
        ' An unrecognised or absent value falls back to index 0, ProcessAutoRun; for example,
        ' "InternalAutoRun" selects index 2, shown as "No prompt (uses last criteria)".
        Select Case Me.PreferencesReportRuntime.GetValue("Report.RunMode.v12")
            Case "ProcessAutoRun"
                Me.cboRunReportMode.SelectedIndex = 0
            Case "InternalRun"
                Me.cboRunReportMode.SelectedIndex = 1
            Case "InternalAutoRun"
                Me.cboRunReportMode.SelectedIndex = 2
            Case "ProcessStart"
                Me.cboRunReportMode.SelectedIndex = 3
            Case "ProcessStartAdmin"
                Me.cboRunReportMode.SelectedIndex = 4
            Case Else
                Me.cboRunReportMode.SelectedIndex = 0
        End Select

        ' Uses the same exact "TRUE" test as the view style.
        If Me.PreferencesReportRuntime.GetValue("UseCategory") = "TRUE" Then
            Me.UiChkUseCategory.Checked = True
        Else
            Me.UiChkUseCategory.Checked = False
        End If

    End Sub

    Private Sub frmReportingOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Writes the same key names and "TRUE"/"FALSE" strings that the constructor reads, so the next
    ''' time the form opens it shows these choices.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Try
            If Me.cboReportViewStyle.SelectedIndex = 1 Then
                Me.PreferencesReportRuntime.SetValue("ReplaceView", "TRUE")
            Else
                Me.PreferencesReportRuntime.SetValue("ReplaceView", "FALSE")
            End If
            If Me.UiChkUseCategory.Checked Then
                Me.PreferencesReportRuntime.SetValue("UseCategory", "TRUE")
            Else
                Me.PreferencesReportRuntime.SetValue("UseCategory", "FALSE")
            End If
            ' This reverses the constructor's mapping; Case Else also covers index -1 (no
            ' selection) and stores ProcessAutoRun.
            Select Case Me.cboRunReportMode.SelectedIndex
                Case 0
                    Me.PreferencesReportRuntime.SetValue("Report.RunMode.v12", "ProcessAutoRun")
                Case 1
                    Me.PreferencesReportRuntime.SetValue("Report.RunMode.v12", "InternalRun")
                Case 2
                    Me.PreferencesReportRuntime.SetValue("Report.RunMode.v12", "InternalAutoRun")
                Case 3
                    Me.PreferencesReportRuntime.SetValue("Report.RunMode.v12", "ProcessStart")
                Case 4
                    Me.PreferencesReportRuntime.SetValue("Report.RunMode.v12", "ProcessStartAdmin")
                Case Else
                    Me.PreferencesReportRuntime.SetValue("Report.RunMode.v12", "ProcessAutoRun")
            End Select
            Me.Close()
        Catch ex As Exception

        End Try


    End Sub
End Class
