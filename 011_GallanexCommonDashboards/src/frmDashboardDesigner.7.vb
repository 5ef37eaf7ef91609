' Fills the filter editor's drop-down with the values already stored for the field being filtered.
' It runs a SELECT DISTINCT query and loads the non-null results into a value list. With no custom
' query text, the field is converted for the ACT table and read from the designer's table.
' Otherwise the custom query's select list is parsed to find the real table and column behind the
' field. Database errors open an error dialog, and other errors are logged.
#Region " Imports "

Imports System
Imports System.Data
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.ComponentModel.Design

Imports Act.Framework
Imports Act.UI
Imports Act.Shared.ComponentModel

Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.FilterEditor
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.GridEX.EditControls
Imports Janus.Windows.GridEX.ConditionalFormatting

Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Base

Imports Gallanex.Common
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Data
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Views
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.CustomControls

#End Region

Partial Public Class frmDashboardDesigner
    Inherits FormGallanex

#Region " Private Methods "

    ''' <summary>
    ''' Runs whenever the editor asks for a field's values; if no query yields a table, the event
    ''' arguments are left untouched and no list is offered.
    ''' </summary>
    Private Sub FilterEditor1_FetchFieldValues(ByVal sender As Object, _
                                               ByVal e As Janus.Windows.FilterEditor.FetchFieldValuesEventArgs) _
                                               Handles FilterEditor1.FetchFieldValues
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim d As DataTable = Nothing
            Dim tableName As String = String.Empty
            Dim columnName As String = String.Empty
            ' An empty QueryString means the designer reads a single table directly, so the
            ' field's own name is enough.
            If QueryString = String.Empty Then
                Dim colName As String = SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.ActTable, _
                                                                    TableName, _
                                                                    e.FilterCondition.Field.DataMember, _
                                                                    Nothing, False, Nothing)
                d = SQL.getSQLDataTable(Me.HostFramework, GallanexEnumorators.EntityDataMode.Production, _
                                "SELECT DISTINCT " & colName & _
                                " FROM [" & Me.TableName & "] ORDER BY " & colName & " ASC" _
                               , "Distinct")
            Else
                Dim s As String = String.Empty
                ' Default query, kept when no select-list item matches the field.
                s = "SELECT DISTINCT [" + e.FilterCondition.Field.DataMember + "] FROM [" + TableName + "] ORDER BY [" + e.FilterCondition.Field.DataMember + "] ASC"
                ' The select list is everything before the first word FROM in an uppercased copy. If
                ' there is no FROM, Substring throws and the general handler logs it.
                Dim Text As String = Me.QueryString.ToUpper.Replace("SELECT ", "")
                Dim FromWord As Match = Regex.Match(Text, "\bFROM\b")
                Text = Text.Substring(0, If(FromWord.Success, FromWord.Index, -1))
                ' Items are split on every comma, so an expression containing commas splits into
                ' several items.
                Dim f As String() = Split(Text, ",")
                For Each item As String In f
                    ' An item matches when it is the field itself, or ends with it as an alias, a
                    ' bracketed name or a dotted column. When several items match, the last one
                    ' decides the query.
                    If item.Trim = e.FilterCondition.Field.DataMember.Trim Or item.Trim.EndsWith(" " + e.FilterCondition.Field.DataMember.Trim) Or item.Trim.EndsWith("[" + e.FilterCondition.Field.DataMember.ToUpper.Trim + "]") Or item.Trim.EndsWith("." + e.FilterCondition.Field.DataMember.ToUpper.Trim) Then
                        ' Bracketed GROUP is unwrapped before splitting; the next steps re-add the
                        ' brackets around the whole table and column parts.
                        If item.Contains("[GROUP]") Then item = item.Replace("[GROUP]", "GROUP")
                        ' An item with no table prefix cannot be traced to a source table, so no
                        ' query runs and no value list is offered.
                        If item.IndexOf(".") = -1 Then
                            s = String.Empty
                        Else
                            ' Splits at the first dot. For example, "CONTACT.CITY AS TOWN" gives
                            ' the table "CONTACT" and the column "CITY AS TOWN".
                            tableName = item.Substring(0, item.IndexOf(".")).Trim
                            columnName = item.Substring(item.IndexOf(".") + 1).Trim
                            ' Drops the alias, so "CITY AS TOWN" becomes "CITY".
                            If columnName.Contains(" AS ") Then
                                columnName = columnName.Substring(0, columnName.IndexOf(" AS "))
                            End If
                            ' Bracketing is added only where missing. The example becomes
                            ' [CONTACT] and [CITY], giving "SELECT DISTINCT [CONTACT].[CITY] FROM
                            ' [CONTACT] ORDER BY [CITY] ASC".
                            If (columnName.StartsWith("[") = False) Then
                                columnName = "[" & columnName
                            End If
                            If (columnName.EndsWith("]") = False) Then
                                columnName = columnName & "]"
                            End If
                            If (tableName.StartsWith("[") = False) Then
                                tableName = "[" & tableName
                            End If
                            If (tableName.EndsWith("]") = False) Then
                                tableName = tableName & "]"
                            End If
                            s = "SELECT DISTINCT " & tableName & "." & columnName & " FROM " & tableName & " ORDER BY " & columnName & "  ASC"
                        End If
                    End If
                Next
                If Not s = String.Empty Then
                    d = SQL.getSQLDataTable(Me.HostFramework, GallanexEnumorators.EntityDataMode.Production, _
                                s _
                               , "Distinct")
                End If

            End If
            ' Only the first column of each row is used, as both the stored value and its display
            ' text. DBNull rows are skipped.
            If Not d Is Nothing Then
                Dim LstVal As IJanusValueItemCollection = New GridEXValueListItemCollection
                ' Both branches fill the list in the same way.
                If Not (columnName Is String.Empty) Then
                    For Each odrrr As Object In d.Rows
                        If Not odrrr(0) Is System.DBNull.Value Then
                            LstVal.Add(odrrr(0), odrrr(0).ToString)
                        End If

                    Next
                Else
                    For Each odr As Object In d.Rows
                        If Not odr(0) Is System.DBNull.Value Then
                            LstVal.Add(odr(0), odr(0).ToString)
                        End If

                    Next
                End If
                ' Marking the list as present makes the editor show these values as choices for
                ' the condition.
                e.HasValueList = Janus.Windows.FilterEditor.TriState.True
                e.ValueList = LstVal
            End If
        Catch oleDbEx As System.Data.OleDb.OleDbException
            ' The dialog shows a simplified form of the query for the current database, which may
            ' differ from the query actually run. Its answer does not change anything here.
            Dim ErrorDlg As New frmErrorACTOLEDB(oleDbEx, _
               "SELECT DISTINCT [" & TableName & "].[" & e.FilterCondition.Field.DataMember & "] FROM [" & TableName & "]", _
               Me.HostFramework.CurrentDatabase)
            If (ErrorDlg.ShowDialog(Me.FindForm) = Windows.Forms.DialogResult.Yes) Then
            End If
        Catch ex As Exception
            ' Any other failure, including query text without FROM, is only logged, so the editor
            ' opens without a value list.
            LogError.Write(ex, "FilterEditor1_FetchFieldValues")
        End Try
    End Sub

#End Region

End Class
