Imports Gallanex.Common.Classes

''' <summary>
''' The generic view's lookup rules (written: usrViewGeneric.OpenLookupRules opens it and no folder holds this form):
''' the saved queries of the view's query panel (the Rules rows of its data set: the query file in Key, whether it is
''' ticked in isEnabled). OK writes the ticks and removals to the view's queries file; Advanced Query closes the
''' dialog with Yes, on which the view opens ACT!'s advanced query.
''' </summary>
Public Class frmLookup

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private View As usrViewGeneric
    Private Preferences As Preferences_Impact
    Private PreferencesEntity As Preferences_View
    Private HostTableName As ACTData.ACTTableName
    Private QueriesFileName As String

    ''' <summary>The view's query rules (the conditions its query panel shows).</summary>
    Public AryConditions As ArrayList

    ''' <summary>The view's grid.</summary>
    Public oGrid As Janus.Windows.GridEX.GridEX

    ''' <summary>The view's queries data set (its Rules table).</summary>
    Public oDataSetACT As DataSet

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal View As usrViewGeneric, ByVal Preferences As Preferences_Impact, ByVal PreferencesEntity As Preferences_View, ByVal HostTableName As ACTData.ACTTableName, ByVal QueriesFileName As String)
        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.View = View
        Me.Preferences = Preferences
        Me.PreferencesEntity = PreferencesEntity
        Me.HostTableName = HostTableName
        Me.QueriesFileName = QueriesFileName
    End Sub

    ''' <summary>
    ''' Lists the saved queries of the Rules table, ticked as their isEnabled.
    ''' </summary>
    Public Sub BindGrid()
        lstQueries.Items.Clear()
        If oDataSetACT Is Nothing OrElse oDataSetACT.Tables("Rules") Is Nothing Then Exit Sub
        For Each row As DataRow In oDataSetACT.Tables("Rules").Rows
            lstQueries.Items.Add(row("Key").ToString, Not IsDBNull(row("isEnabled")) AndAlso CBool(row("isEnabled")))
        Next
    End Sub

    Private Sub uiBtnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnRemove.Click
        If lstQueries.SelectedIndex >= 0 Then lstQueries.Items.RemoveAt(lstQueries.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Writes the ticks back to the Rules rows, drops the rows of queries removed from the list and saves the
    ''' view's queries file.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnOK.Click
        Try
            If oDataSetACT IsNot Nothing AndAlso oDataSetACT.Tables("Rules") IsNot Nothing Then
                Dim rules As DataTable = oDataSetACT.Tables("Rules")
                For i As Integer = rules.Rows.Count - 1 To 0 Step -1
                    Dim index As Integer = lstQueries.Items.IndexOf(rules.Rows(i)("Key").ToString)
                    If index < 0 Then
                        rules.Rows.RemoveAt(i)
                    Else
                        rules.Rows(i)("isEnabled") = lstQueries.GetItemChecked(index)
                    End If
                Next
                If QueriesFileName <> String.Empty Then oDataSetACT.WriteXml(QueriesFileName, XmlWriteMode.WriteSchema)
            End If
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "frmLookup:OK")
        End Try
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnAdvanced_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBtnAdvanced.Click
        Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

End Class
