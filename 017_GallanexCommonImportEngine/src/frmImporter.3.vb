' Sets up the import form against the host framework and preferences. A DisplayErrors.txt marker
' file in the user's documents folder decides whether internal errors are logged. Log and
' TrackError both use ImportLog.txt in that folder: TrackError either appends a line or opens the
' file, and passes its own failures to Log only when logging is on.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.Drawing
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Rendering
Imports DevComponents.Editors
Imports DevComponents.Tree
Imports System.Data
Imports Janus.Windows.GridEX
Imports System.IO
Partial Public Class frmImporter
    Inherits System.Windows.Forms.Form

#Region " Declarations "

    Friend gDs As New DataSet
    Friend gStrTableName As String = String.Empty
    Friend gStrFileName As String = String.Empty
    Friend gStrFileExt As String = String.Empty

    Dim gIntErrors As Integer = 0

    Dim gDgvCboExcel As New DataGridViewTextBoxCell
    Dim gDgvCboTable As New DataGridViewComboBoxCell
    Dim gDgvCboField As New DataGridViewComboBoxCell
    Dim gDgvCboKeyField As New DataGridViewCheckBoxCell
    Dim gDgvCboContacts As New DataGridViewComboBoxCell
    Dim gDgvCboCompanys As New DataGridViewComboBoxCell
    Dim gDgvCboGroups As New DataGridViewComboBoxCell
    Dim gDgvCboOpportunities As New DataGridViewComboBoxCell


#End Region

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.Preferences = Preferences

        ' LogFile is decided once, here, so adding or removing the marker file affects only forms
        ' built afterwards.
        If System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\DisplayErrors.txt") Then
            LogFile = True
        Else
            LogFile = False
        End If

        AddHandler Me.chkHeader.CheckedChanged, AddressOf chkHeader_CheckedChanged

        ' Index 0 needs both merge lists to already hold at least one item from
        ' InitializeComponent, or setting it throws.
        cboParentRecordMerge.SelectedIndex = 0
        cboChildRecordMerge.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Opens the log in append mode and closes it on every call, so the file is not held open
    ''' between writes. Any exception, such as a missing "Gallanex Impact V5" folder, goes to the
    ''' caller uncaught.
    ''' </summary>
    Private Sub Log(ByVal strTxt As String)

        Dim strPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\ImportLog.txt"
        Dim sw As StreamWriter = New StreamWriter(strPath, True)
        sw.WriteLine(strTxt)
        sw.Close()
    End Sub

    Private Sub TrackError(ByVal ErrorString As String, ByVal OpenFile As Boolean)
        Try
            Dim strFile As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\ImportLog.txt"
            ' When OpenFile is True, nothing is written and ErrorString is ignored. Process.Start
            ' hands the path to the shell, which opens the log in its associated program.
            If OpenFile = True Then
                Process.Start(strFile)
            Else
                Dim fs As FileStream = New FileStream(strFile, FileMode.Append, FileAccess.Write)
                Dim sw As StreamWriter = New StreamWriter(fs)
                sw.BaseStream.Seek(0, SeekOrigin.End)
                sw.WriteLine(ErrorString)
                sw.Close()
            End If
        Catch ex As Exception
            ' Log writes to the same ImportLog.txt, so a failure that caused this catch, such as a
            ' missing folder, can throw again here and escape TrackError.
            If LogFile = True Then Log("--------------ERROR----------------------------------------------------")
            If LogFile = True Then Log(ex.Message)
            If LogFile = True Then Log(ex.StackTrace)
            If LogFile = True Then Log("-----------------------------------------------------------------------")
        End Try
    End Sub


End Class
