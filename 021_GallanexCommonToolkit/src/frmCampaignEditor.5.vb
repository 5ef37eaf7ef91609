' Hosts an HTML editor inside the campaign editor form and supports it with field lists and table
' styling dialogs. One list is filled from the host framework's contact fields and another from
' the contact grid's table columns. The table and cell buttons find the element around the caret,
' load its inline CSS into a property dialog and write the edited values back only if the dialog
' was not cancelled. On each editor interaction, the same ancestor searches decide which buttons
' are enabled and how the WordPress link command is labelled. Exceptions are logged through
' LogError.Write instead of being raised to the caller.
Option Explicit On
Option Strict On

Imports System.Drawing
Imports System.Data.SqlClient
Imports System.IO.Ports
Imports System.Windows
Imports Act.Framework.ComponentModel
Imports Act.Framework.MutableEntities
Imports Act.Framework.Contacts
Imports Gallanex.Common.Reporting
Imports Microsoft.Win32.TaskScheduler
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Utilities

Partial Public Class frmCampaignEditor
    Inherits System.Windows.Forms.Form

    Private WithEvents htmlEditControl1 As Zoople.HTMLEditControl

#Region " Private Methods "

    Private Sub PopulateContactFields()
        Try
            lstContactFields.Items.Clear()
            ' "Contact ID" is added by hand because it does not come from the field descriptors.
            ' Setting Sorted afterwards sorts it in with the other entries.
            lstContactFields.Items.Add("Contact ID")
            For Each fldDescriptor As ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                lstContactFields.Items.Add(fldDescriptor.DisplayName)
            Next
            lstContactFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateContactFields")
        End Try
    End Sub

    Private Sub PopulateTableFields()
        Try
            lstTableFields.Items.Clear()
            ' CType throws if DataSource is not a DataTable, and a Nothing DataSource fails on
            ' Columns. Either way the exception is logged and the list stays empty.
            For Each col As DataColumn In CType(GridEX_Contacts.DataSource, DataTable).Columns
                ' Uses the column's Caption, not its ColumnName, in proper case.
                lstTableFields.Items.Add(Strings.ProperCase(col.Caption))
            Next
            lstTableFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "PopulateTableFields")
        End Try
    End Sub

    Private Sub HideToolbar(ByVal tbName As String)
        ' Hides a single item of the editor's tool strip, looked up by name.
        htmlEditControl1.ToolStripItems(tbName).Visible = False
    End Sub

    Private Sub btnLinkWP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The Boolean tells InsertPageLink to build a WordPress link here and a generic link in
        ' btnLinkGeneric_Click.
        InsertPageLink(True)
    End Sub

    Private Sub btnLinkGeneric_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        InsertPageLink(False)
    End Sub

    Private Sub btnCellProperties_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim cell As HtmlElement
        Dim f As frmHtmlCellPoperties
        Dim attributes As Dictionary(Of String, String)
        Dim css As InlineCssParser
        Try
            ' Finds the nearest enclosing TD. If the caret is not in a cell, cell is Nothing and
            ' the Style access below throws and is logged, which is why UserInteraction disables
            ' this button outside cells.
            cell = FindTDElement(htmlEditControl1.CurrentWindowsFormsElement)
            f = New frmHtmlCellPoperties
            attributes = New Dictionary(Of String, String)
            css = New InlineCssParser(cell.Style)
            ' Only properties already in the cell's style are prefilled, so the dialog's own
            ' defaults show for the rest.
            If css.HasName("background-color") Then f.txtCellBackgroundColor.Text = css.GetValue("background-color")
            If css.HasName("border-color") Then f.txtCellBorderColor.Text = css.GetValue("border-color")
            If css.HasName("border-width") Then f.cboCellBorderWidth.SelectedItem = css.GetValue("border-width")
            If css.HasName("border-style") Then f.cboCellBorderStyle.SelectedItem = css.GetValue("border-style")
            f.ShowDialog(Me)
            If f.Cancelled = False Then
                ' All four properties are written back, even those that were not present before.
                css.SetValue("background-color", f.txtCellBackgroundColor.Text)
                css.SetValue("border-color", f.txtCellBorderColor.Text)
                css.SetValue("border-width", CStr(f.cboCellBorderWidth.SelectedItem))
                css.SetValue("border-style", CStr(f.cboCellBorderStyle.SelectedItem))
                cell.Style = css.InlineCss
            End If
            f.Close()
        Catch ex As Exception
            LogError.Write(ex, "btnCellProperties_Click")
        End Try
    End Sub

    Private Sub btnTableProperties_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim table As HtmlElement
        Dim f As frmHtmlTableProperties
        Dim attributes As Dictionary(Of String, String)
        Dim css As InlineCssParser
        Dim cssCell As InlineCssParser
        Dim red As Integer
        Dim green As Integer
        Dim blue As Integer
        Try
            table = FindTableElement(htmlEditControl1.CurrentWindowsFormsElement)
            f = New frmHtmlTableProperties
            attributes = New Dictionary(Of String, String)
            ' Adding is True only when no table encloses the caret.
            f.Adding = If(table Is Nothing, True, False)
            ' Parses as (f.Adding = True) = False, so this branch runs when an existing table is
            ' being edited.
            If f.Adding = True = False Then
                Try
                    ' Counts every TR under the table, including rows of nested tables. Columns
                    ' come from the TD count of the first row only.
                    f.txtRows.Text = CStr(table.GetElementsByTagName("TR").Count)
                    f.txtColumns.Text = CStr(table.GetElementsByTagName("TR")(0).GetElementsByTagName("TD").Count)
                Catch
                    ' A table with no TR makes the (0) index throw, so the dialog is abandoned.
                    MsgBox("Table element has no rows or first row has no coloumns.")
                    Exit Sub
                End Try
                css = New InlineCssParser(table.Style)
                If css.HasName("background-color") Then
                    Try
                        ' Expects the form "rgb(r, g, b)". For "rgb(255, 128, 0)", stripping
                        ' leaves "255, 128, 0", and Convert.ToInt32 accepts the leading spaces of
                        ' " 128" and " 0".
                        red = Convert.ToInt32(css.GetValue("background-color").Replace("rgb(", "").Replace(")", "").Split(","c)(0))
                        green = Convert.ToInt32(css.GetValue("background-color").Replace("rgb(", "").Replace(")", "").Split(","c)(1))
                        blue = Convert.ToInt32(css.GetValue("background-color").Replace("rgb(", "").Replace(")", "").Split(","c)(2))
                        ' Masking with &HFFFFFF drops the alpha byte, so 255,128,0 becomes
                        ' "#FF8000".
                        f.txtBackgroundColor.Text = "#" & (Drawing.Color.FromArgb(red, green, blue).ToArgb() And &HFFFFFF).ToString("X6")
                    Catch ex As Exception
                        ' Values not in rgb() form, such as a hex code or a colour name, make the
                        ' parse throw and are shown unchanged.
                        f.txtBackgroundColor.Text = css.GetValue("background-color")
                    End Try
                End If
                If css.HasName("border-color") Then
                    Try
                        red = Convert.ToInt32(css.GetValue("border-color").Replace("rgb(", "").Replace(")", "").Split(","c)(0))
                        green = Convert.ToInt32(css.GetValue("border-color").Replace("rgb(", "").Replace(")", "").Split(","c)(1))
                        blue = Convert.ToInt32(css.GetValue("border-color").Replace("rgb(", "").Replace(")", "").Split(","c)(2))
                        f.txtBorderColor.Text = "#" & (Drawing.Color.FromArgb(red, green, blue).ToArgb() And &HFFFFFF).ToString("X6")
                    Catch ex As Exception
                        f.txtBorderColor.Text = css.GetValue("border-color")
                    End Try
                End If
                If css.HasName("border-width") Then f.cboBorderWidth.SelectedItem = css.GetValue("border-width")
                If css.HasName("border-style") Then f.cboBorderStyle.SelectedItem = css.GetValue("border-style")
                If css.HasName("width") Then f.txtTableWidth.Text = css.GetValue("width")
                If css.HasName("height") Then f.txtTableHeight.Text = css.GetValue("height")
            Else
                ' With no existing table, the style parser starts from no CSS.
                css = New InlineCssParser(Nothing)
            End If
            f.ShowDialog(Me)
            If f.Cancelled = False Then
                Try
                    ' Converts the dialog's colour back to the rgb() form the loader reads, for
                    ' example "#FF8000" becomes "rgb(255, 128, 0)". An empty box leaves the
                    ' existing value as it was.
                    If f.txtBackgroundColor.Text <> String.Empty Then
                        css.SetValue("background-color", "rgb(" & _
                            Drawing.ColorTranslator.FromHtml(f.txtBackgroundColor.Text).R.ToString() & ", " & _
                            Drawing.ColorTranslator.FromHtml(f.txtBackgroundColor.Text).G.ToString() & ", " & _
                            Drawing.ColorTranslator.FromHtml(f.txtBackgroundColor.Text).B.ToString() & ")")
                    End If
                Catch ex As Exception
                    ' If ColorTranslator.FromHtml cannot parse the text, it is stored as typed.
                    css.SetValue("background-color", f.txtBackgroundColor.Text)
                End Try
                Try
                    If f.txtBorderColor.Text <> String.Empty Then
                        css.SetValue("border-color", "rgb(" & _
                            Drawing.ColorTranslator.FromHtml(f.txtBorderColor.Text).R.ToString() & ", " & _
                            Drawing.ColorTranslator.FromHtml(f.txtBorderColor.Text).G.ToString() & ", " & _
                            Drawing.ColorTranslator.FromHtml(f.txtBorderColor.Text).B.ToString() & ")")
                    End If
                Catch ex As Exception
                    css.SetValue("border-color", f.txtBorderColor.Text)
                End Try
                ' Border and size values are written whether or not the user changed them.
                css.SetValue("border-width", CStr(f.cboBorderWidth.SelectedItem))
                css.SetValue("border-style", CStr(f.cboBorderStyle.SelectedItem))
                css.SetValue("width", f.txtTableWidth.Text)
                css.SetValue("height", f.txtTableHeight.Text)
                table.Style = css.InlineCss
                If f.chkApplyCellProperties.Checked Then
                    ' A fresh parser over an empty string means each cell's style is replaced
                    ' outright, not merged with what it had.
                    cssCell = New InlineCssParser(String.Empty)
                    cssCell.SetValue("background-color", f.txtCellBackgroundColor.Text)
                    cssCell.SetValue("border-color", f.txtCellBorderColor.Text)
                    cssCell.SetValue("border-width", CStr(f.cboCellBorderWidth.SelectedItem))
                    cssCell.SetValue("border-style", CStr(f.cboCellBorderStyle.SelectedItem))
                    ' Walks every TD of every TR found under the table, so cells of nested tables
                    ' are restyled too.
                    For Each tr As HtmlElement In table.GetElementsByTagName("TR")
                        For Each cell As HtmlElement In tr.GetElementsByTagName("TD")
                            cell.Style = cssCell.InlineCss
                        Next
                    Next
                End If
            End If
            f.Close()
        Catch ex As Exception
            LogError.Write(ex, "btnTableProperties_Click")
        End Try
    End Sub

    Private Sub HtmlEditControl1_UserInteraction(ByVal sender As System.Object, ByVal e As Zoople.UserInteractionEventsArgs)
        ' The table and cell buttons are enabled only while the caret sits inside a table or a TD.
        btnTableProperties.Enabled = If(FindTableElement(htmlEditControl1.CurrentWindowsFormsElement) Is Nothing, False, True)
        btnCellProperties.Enabled = If(FindTDElement(htmlEditControl1.CurrentWindowsFormsElement) Is Nothing, False, True)
        ' The button text and the bar item caption are kept in step. "Edit" shows when the caret
        ' is inside an anchor, "Insert" otherwise.
        If FindLinkElement(htmlEditControl1.CurrentWindowsFormsElement) Is Nothing Then
            btnLinkWordPress.Text = "WordPress Insert"
            bbInsertLinkWordPress.Caption = "WordPress Insert"
        Else
            btnLinkWordPress.Text = "WordPress Edit"
            bbInsertLinkWordPress.Caption = "WordPress Edit"
        End If
    End Sub

    ''' <summary>
    ''' Returns the element itself or its nearest ancestor whose tag is TABLE, walking Parent
    ''' recursively. The search stops with Nothing at the html root or when Parent runs out. For a
    ''' caret in a SPAN inside TD, TR, TBODY and TABLE, it returns that TABLE, which is the
    ''' innermost table when tables are nested.
    ''' </summary>
    Private Function FindTableElement(ByVal element As HtmlElement) As HtmlElement
        If element Is Nothing Then
            Return Nothing
        ElseIf element.TagName.ToLowerInvariant = "html" Then
            Return Nothing
        ElseIf element.TagName.ToLower = "table" Then
            Return element
        Else
            Return FindTableElement(element.Parent)
        End If
    End Function

    ''' <summary>
    ''' Same upward walk as FindTableElement, but it matches TD, so it returns the innermost cell
    ''' around the caret.
    ''' </summary>
    Private Function FindTDElement(ByVal element As HtmlElement) As HtmlElement
        If element Is Nothing Then
            Return Nothing
        ElseIf element.TagName.ToLowerInvariant = "html" Then
            Return Nothing
        ElseIf element.TagName.ToLower = "td" Then
            Return element
        Else
            Return FindTDElement(element.Parent)
        End If
    End Function

    ''' <summary>
    ''' Same upward walk, matching A, so a caret anywhere inside a link's text finds that link.
    ''' </summary>
    Private Function FindLinkElement(ByVal element As HtmlElement) As HtmlElement
        If element Is Nothing Then
            Return Nothing
        ElseIf element.TagName.ToLowerInvariant = "html" Then
            Return Nothing
        ElseIf element.TagName.ToLower = "a" Then
            Return element
        Else
            Return FindLinkElement(element.Parent)
        End If
    End Function

#End Region

End Class
