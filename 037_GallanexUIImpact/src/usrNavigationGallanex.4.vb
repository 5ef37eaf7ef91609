' Part of the navigation user control: it turns stored rule rows into grid format conditions,
' sorts object lists by a named property, and rebuilds the lookup rule tables from the workgroup's
' Queries folder. GridExBaseCon reads one DataRow column by column and copies a value only when
' the cell is not DBNull, so absent settings keep the condition's defaults. The two Bind methods
' share one pattern. Each clears its dataset's Rules table, loads the saved rules, then pairs
' rules with .QRY files by file name without extension. That lets repeated calls rebuild the table
' instead of adding to it.
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService.DocService
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Gallanex.Common.IO
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.GridEX
Imports Act.Framework
Imports System.IO
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Toolkit.UI
Partial Public Class usrNavigationGallanex
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Builds one format condition from a rule row, resolving Column2 and TargetColumn against
    ''' m_grid's root table. Only a RuleType of 0 lets the row set a target column. A failure whose
    ''' message matches ArgumentOutOfRangeException returns Nothing. Any other failure returns a
    ''' fresh default condition, so callers must handle both outcomes.
    ''' </summary>
    Public Shared Function GridExBaseCon(ByVal m_grid As GridEX, ByVal cRow As DataRow, ByVal RuleType As Integer) As myGridEXFormatCondition
        Dim m_GridExRowFormatCon As myGridEXFormatCondition
        Try
            Dim myGridExFilterCon As GridEXFilterCondition
            ' Starting from a black default means any setting missing from the row stays at the
            ' constructor's value.
            m_GridExRowFormatCon = New myGridEXFormatCondition(Color.Black)
            If Not cRow("AllowMerge") Is DBNull.Value Then
                m_GridExRowFormatCon.AllowMerge = cRow("AllowMerge")
            End If

            If Not cRow("FilterCount") Is DBNull.Value Then
                m_GridExRowFormatCon.FilterCount = cRow("FilterCount")
            End If
            If Not cRow("Column2") Is DBNull.Value Then
                ' Column2 holds a column key of the grid's root table, not a position.
                m_GridExRowFormatCon.Column = m_grid.RootTable.Columns(cRow("Column2"))
            End If
            If Not cRow("ConditionOperator") Is DBNull.Value Then
                m_GridExRowFormatCon.ConditionOperator = cRow("ConditionOperator")
            End If

            If Not cRow("isEnabled") Is DBNull.Value Then
                m_GridExRowFormatCon.Enabled = cRow("isEnabled")
            End If
            If Not cRow("FormatStyle_Appearance") Is DBNull.Value Then
                ' Only these exact strings are matched. Any other text leaves the appearance at
                ' its default.
                Select Case cRow("FormatStyle_Appearance")
                    Case "Empty"
                        m_GridExRowFormatCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Empty
                    Case "Flat"
                        m_GridExRowFormatCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
                    Case "Raised"
                        m_GridExRowFormatCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Raised
                    Case "RaisedLight"
                        m_GridExRowFormatCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.RaisedLight
                    Case "Sunken"
                        m_GridExRowFormatCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Sunken
                    Case "SunkenLight"
                        m_GridExRowFormatCon.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.SunkenLight
                End Select
            End If

            If Not cRow("FormatStyle_BackColor") Is DBNull.Value Then
                ' Colors are stored as packed ARGB integers, and FromArgb unpacks them into the
                ' alpha, red, green and blue parts.
                m_GridExRowFormatCon.FormatStyle.BackColor = Color.FromArgb(cRow("FormatStyle_BackColor"))
            End If
            If Not cRow("FormatStyle_BackColorGradient") Is DBNull.Value Then
                m_GridExRowFormatCon.FormatStyle.BackColorGradient = Color.FromArgb(cRow("FormatStyle_BackColorGradient"))

            End If
            ' The stored value is converted to the gradient mode enum at run time, so the cell
            ' must hold one of that enum's values.
            If Not cRow("FormatStyle_BackgroundGradientMode") Is DBNull.Value Then
                m_GridExRowFormatCon.FormatStyle.BackgroundGradientMode = cRow("FormatStyle_BackgroundGradientMode")
            End If
            If Not cRow("FormatStyle_Font") Is DBNull.Value Then

                Dim sFont As String

                sFont = cRow("FormatStyle_Font")
                ' The font is built from the stored family name and the FontSize cell of the same
                ' row.
                m_GridExRowFormatCon.FormatStyle.Font = New Font(sFont, cRow("FormatStyle_FontSize"))

            End If

            If Not cRow("FormatStyle_FontSize") Is DBNull.Value Then
                m_GridExRowFormatCon.FormatStyle.FontSize = cRow("FormatStyle_FontSize")
            End If

            If Not cRow("FormatStyle_FontBold") Is DBNull.Value Then
                Dim StateBold
                StateBold = cRow("FormatStyle_FontBold")
                ' A stored True gives TriState.True. False or any other value gives
                ' TriState.False, so a stored flag never produces TriState.Empty. The italic,
                ' strikeout and underline blocks below use the same mapping.
                If StateBold = True Then m_GridExRowFormatCon.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True Else If StateBold = False Then m_GridExRowFormatCon.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False Else m_GridExRowFormatCon.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
            End If

            If Not cRow("FormatStyle_FontItalic") Is DBNull.Value Then
                Dim state
                state = cRow("FormatStyle_FontItalic")
                If state = True Then m_GridExRowFormatCon.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True Else If state = False Then m_GridExRowFormatCon.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False Else m_GridExRowFormatCon.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
            End If

            If Not cRow("FormatStyle_FontStrikeout") Is DBNull.Value Then
                Dim StateStrikeout
                StateStrikeout = cRow("FormatStyle_FontStrikeout")
                If StateStrikeout = True Then m_GridExRowFormatCon.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True Else If StateStrikeout = False Then m_GridExRowFormatCon.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False Else m_GridExRowFormatCon.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
            End If

            If Not cRow("FormatStyle_FontUnderline") Is DBNull.Value Then
                Dim StateUnderline
                StateUnderline = cRow("FormatStyle_FontUnderline")
                If StateUnderline = True Then m_GridExRowFormatCon.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True Else If StateUnderline = False Then m_GridExRowFormatCon.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False Else m_GridExRowFormatCon.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
            End If


            If Not cRow("FormatStyle_ForeColor") Is DBNull.Value Then
                m_GridExRowFormatCon.FormatStyle.ForeColor = Color.FromArgb(cRow("FormatStyle_ForeColor"))
            End If

            If Not cRow("FormatStyle_Key") Is DBNull.Value Then
                m_GridExRowFormatCon.FormatStyle.Key = cRow("FormatStyle_Key")
            End If
            ' This is the condition's own key, separate from the FormatStyle key set just above.
            If Not cRow("Key") Is DBNull.Value Then
                m_GridExRowFormatCon.Key = cRow("Key")
            End If

            ' Only rule type 0 gets a target column. Other rule types, and the value "All
            ' Columns", leave TargetColumn unset.
            If RuleType = 0 Then
                If Not cRow("TargetColumn") Is DBNull.Value Then
                    If Not cRow("TargetColumn") = "All Columns" Then
                        m_GridExRowFormatCon.TargetColumn = m_grid.RootTable.Columns(cRow("TargetColumn"))

                    End If
                End If
            Else
            End If
            ' FilterType decides how Value1 and Value2 are filled. DATE rows compute dates
            ' relative to today, CUSTOM rows set none, and every other type copies the stored
            ' values.
            If Not cRow("FilterType") Is DBNull.Value Then
                Select Case cRow("FilterType")
                    Case "DATE"
                        ' Both offsets present and both zero means "today only". Value1 becomes
                        ' today's short date string and Value2 is emptied.
                        If Not cRow("FilterDateFrom") Is DBNull.Value AndAlso Not cRow("FilterDateTo") Is DBNull.Value AndAlso cRow("FilterDateFrom") = 0 AndAlso cRow("FilterDateTo") = 0 Then
                            m_GridExRowFormatCon.Value1 = Now.Date.ToShortDateString
                            m_GridExRowFormatCon.Value2 = ""
                        Else
                            ' Otherwise the offsets are day counts from today, and FilterDateTo
                            ' feeds Value1. For example, FilterDateTo 7 and FilterDateFrom -3 give
                            ' Value1 = today + 7 days and Value2 = today - 3 days. A missing
                            ' offset leaves its value unset.
                            If Not cRow("FilterDateTo") Is DBNull.Value Then
                                m_GridExRowFormatCon.Value1 = Now.Date.AddDays(cRow("FilterDateTo"))
                            End If
                            If Not cRow("FilterDateFrom") Is DBNull.Value Then
                                m_GridExRowFormatCon.Value2 = Now.Date.AddDays(cRow("FilterDateFrom"))
                            End If
                        End If
                    Case "CUSTOM"

                    Case Else
                        If Not cRow("Value1") Is DBNull.Value Then
                            m_GridExRowFormatCon.Value1 = cRow("Value1")
                        End If

                        If Not cRow("Value2") Is DBNull.Value Then
                            m_GridExRowFormatCon.Value2 = cRow("Value2")
                        End If

                End Select

            End If

            ' The raw filter settings are also kept on the condition, so it carries the day
            ' offsets alongside the dates resolved from them.
            If Not cRow("FilterType") Is DBNull.Value Then : m_GridExRowFormatCon.FilterType = cRow("FilterType") : End If
            If Not cRow("FilterDateFrom") Is DBNull.Value Then : m_GridExRowFormatCon.FilterDateFrom = cRow("FilterDateFrom") : End If
            If Not cRow("FilterDateTo") Is DBNull.Value Then : m_GridExRowFormatCon.FilterDateTo = cRow("FilterDateTo") : End If
            If Not cRow("FilterNumeric") Is DBNull.Value Then : m_GridExRowFormatCon.FilterNumeric = cRow("FilterNumeric") : End If
            If Not cRow("FilterString") Is DBNull.Value Then : m_GridExRowFormatCon.FilterString = cRow("FilterString") : End If
            ' The filter condition reuses the resolved Value1, so for DATE rows it holds the
            ' computed date rather than the stored offset.
            myGridExFilterCon = New GridEXFilterCondition
            If Not cRow("Column2") Is DBNull.Value Then
                myGridExFilterCon.AddCondition(New GridEXFilterCondition(m_grid.RootTable.Columns(cRow("Column2")), cRow("ConditionOperator"), m_GridExRowFormatCon.Value1))
            End If


            If Not cRow("Column2") Is DBNull.Value Then
                myGridExFilterCon.Column = m_grid.RootTable.Columns(cRow("Column2"))
            End If

            If Not cRow("ConditionOperator") Is DBNull.Value Then
                myGridExFilterCon.ConditionOperator = cRow("ConditionOperator")
            End If
            myGridExFilterCon.Negation = False
            If Not cRow("Value1") Is DBNull.Value Then
                myGridExFilterCon.Value1 = m_GridExRowFormatCon.Value1
            End If

            If Not cRow("Value2") Is DBNull.Value Then
                myGridExFilterCon.Value2 = m_GridExRowFormatCon.Value2
            End If

        Catch ex As Exception
            ' The exception is recognised by its message text. The literal covers the English
            ' wording, and the new exception's message covers the current culture's default
            ' wording. The function then exits before any assignment to its name, so it returns
            ' Nothing.
            If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then
                Exit Function
            End If
            ' For any other error, whatever was partly set is discarded and a plain black
            ' condition is returned after logging.
            m_GridExRowFormatCon = New myGridEXFormatCondition(Color.Black)
            LogError.Write(ex, "GridExBaseCon")
        End Try
        Return m_GridExRowFormatCon
    End Function
    ''' <summary>
    ''' Sorts List in place between indexes min and max inclusive, ascending by the value of the
    ''' property named propName. Each round makes a forward pass that moves larger items right, then
    ''' a backward pass that moves smaller items left, and narrows the range. Example [3,1,2]: the
    ''' forward pass lifts 3, shifts 1 and 2 left and drops 3 at index 2, giving [1,2,3]. The
    ''' backward pass then finds nothing out of order and min passes max.
    ''' </summary>
    Public Sub SortObjectCol(ByVal List As ArrayList, ByVal min As Integer, ByVal max As Integer, ByVal propName As String)
        Try
            While (min < max)
                Dim set1 As Integer = min - 1
                Dim set2 As Integer = min + 1
                While (set2 <= max)
                    ' Property values are read late-bound through CallByName, so items of any type
                    ' work as long as they expose propName with comparable values.
                    If (CallByName(List(set2 - 1), propName, CallType.Get) > CallByName(List(set2), propName, CallType.Get)) Then
                        Dim temp As Object = List(set2 - 1)
                        ' temp is the larger item of the out-of-order pair. Following items slide
                        ' left one slot each while they are smaller than temp, and temp is dropped
                        ' where the run ends.
                        Dim n As Integer = set2
                        Do
                            List(n - 1) = List(n)
                            n = n + 1
                            ' The bound is checked before List(n) is read in the loop condition,
                            ' so the shift never reads past max.
                            If n > max Then
                                Exit Do
                            End If
                        Loop While CallByName(List(n), propName, CallType.Get) < CallByName(temp, propName, CallType.Get)
                        List(n - 1) = temp
                        ' set1 records where the last lifted item landed, and scanning resumes
                        ' just after it.
                        set1 = n - 1
                        set2 = n + 1
                    Else
                        set2 = set2 + 1
                    End If
                End While
                ' If the forward pass moved nothing, set1 is still min - 1. max then falls below
                ' min and the outer loop ends after this round.
                max = set1 - 1
                Dim set3 As Integer = max + 1
                Dim p As Integer = max - 1

                While p >= min
                    ' The backward pass mirrors the forward one. A smaller item is lifted and
                    ' larger items slide right until a slot is found or min is passed.
                    If (CallByName(List(p + 1), propName, CallType.Get) < CallByName(List(p), propName, CallType.Get)) Then
                        Dim temp As Object = List(p + 1)
                        Dim n As Integer = p
                        Do
                            List(n + 1) = List(n)
                            n = n - 1
                            If n < min Then
                                Exit Do
                            End If
                        Loop While CallByName(List(n), propName, CallType.Get) > CallByName(temp, propName, CallType.Get)
                        List(n + 1) = temp
                        set3 = n + 1
                        p = n - 1
                    Else
                        p = p - 1
                    End If

                End While

                ' set3 marks where the last item moved by the backward pass landed, and the next
                ' round starts just after it.
                min = set3 + 1
            End While
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the Rules table of oDSFilesACTLookups from QueriesRules.xml and the .QRY files in
    ''' the workgroup's Queries folder. Errors are swallowed at each stage, so whatever was loaded
    ''' before a failure remains.
    ''' </summary>
    Private Sub BindLookupsAct()
        ' The table is cleared first because ReadXml adds to the existing rows, and repeated calls
        ' would otherwise duplicate rules.
        oDSFilesACTLookups.Tables("Rules").Rows.Clear()

        Dim sXMLFolderPath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\QueriesRules.xml"

        Try
            If File.Exists(sXMLFolderPath) Then
                Try

                    ' Rows just read from XML are in the Added state. Deleting a keyless row
                    ' therefore removes it outright.
                    oDSFilesACTLookups.ReadXml(sXMLFolderPath)
                    ' Keyless rows of the dataset's first table are dropped so that the file-name
                    ' matching below only meets keyed rules.
                    For Each cEmpRow As DataRow In oDSFilesACTLookups.Tables(0).Select()
                        If cEmpRow("KEY") Is DBNull.Value Then
                            ' Rows just read are in the Added state, so Delete removes them from
                            ' the table. Select() returns a copy of the rows, so every keyless
                            ' row is removed.
                            cEmpRow.Delete()
                        End If

                    Next

                Catch ex As Exception

                End Try

            Else
                ' With no rules file yet, the current dataset is written out with its schema, so
                ' the next call finds the file and reads it.
                oDSFilesACTLookups.WriteXml(sXMLFolderPath, XmlWriteMode.WriteSchema)
            End If
        Catch ex As Exception


        End Try
        Try
            Dim workdir As DirectoryInfo = New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
            ' GetFiles returns only the top level of the Queries folder. A file name minus its
            ' extension is the key of the rule it pairs with.
            Dim workfiles() As FileInfo = workdir.GetFiles("*.QRY")
            ' Load the Second lookup
            Dim workfile As FileInfo
            For Each workfile In workfiles
                Dim myFoundLookup As Integer = 0
                Dim myLookUp As DataRow
                For Each myLookUp In oDSFilesACTLookups.Tables("Rules").Rows
                    ' Substring drops the last four characters, which is the ".QRY" extension. For
                    ' example, "Sales.QRY" is matched against the key "Sales".
                    If myLookUp("Key") = workfile.Name.Substring(0, workfile.Name.Length - 4) Then
                        myFoundLookup = 1
                        Exit For
                    End If
                Next
                ' A query file with no rule gets a disabled placeholder rule tagged "Lookup-!".
                If myFoundLookup = 0 Then
                    Dim cRow As DataRow = oDSFilesACTLookups.Tables("Rules").NewRow
                    cRow("isEnabled") = False
                    cRow("Key") = workfile.Name.Substring(0, workfile.Name.Length - 4)
                    cRow("FilterType") = "Lookup-!"
                    oDSFilesACTLookups.Tables("Rules").Rows.Add(cRow)
                End If
            Next workfile
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Loads the lookup rules, retags them, adds disabled rules for .QRY files that have none, and
    ''' drops every rule whose query file no longer exists.
    ''' </summary>
    Private Sub BindLookupsLanraTix()

        ' The table is cleared first so that LookupLoad and the additions below start from an
        ' empty Rules table.
        oDSFilesCLPLookups.Tables("Rules").Rows.Clear()

        LookupLoad(xmlFileNameLookupRules)
        Dim cRow As DataRow
        ' This method has no Try block, so a missing Queries folder makes GetFiles throw to the
        ' caller.
        Dim workdir As DirectoryInfo = New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\queries\")
        Dim workfiles() As FileInfo = workdir.GetFiles("*.QRY")
        ' Load the Second lookup
        Dim workfile As FileInfo
        ' Every loaded rule is retagged as "Lookup", whatever type it was saved with.
        For Each _cDataRow As DataRow In oDSFilesCLPLookups.Tables("Rules").Rows
            _cDataRow("FilterType") = "Lookup"
        Next

        For Each workfile In workfiles
            Dim myFoundLookup As Integer = 0
            Dim myLookUp As DataRow
            For Each myLookUp In oDSFilesCLPLookups.Tables("Rules").Rows
                ' As in BindLookupsAct, the last four characters are dropped to get the key.
                ' "Sales.QRY" matches the key "Sales".
                If myLookUp("Key") = workfile.Name.Substring(0, workfile.Name.Length - 4) Then
                    myFoundLookup = 1
                    Exit For
                End If

            Next

            ' New placeholder rules are disabled and tagged "Lookup", unlike the "Lookup-!" tag
            ' used in BindLookupsAct.
            If myFoundLookup = 0 Then
                Dim _crow As DataRow = oDSFilesCLPLookups.Tables("Rules").NewRow
                _crow("isEnabled") = False
                _crow("Key") = workfile.Name.Substring(0, workfile.Name.Length - 4)
                _crow("FilterType") = "Lookup"
                oDSFilesCLPLookups.Tables("Rules").Rows.Add(_crow)
            End If
        Next workfile


        For Each cRow In oDSFilesCLPLookups.Tables("Rules").Select()
            ' The file path is rebuilt from the Key of each rule. Rows.Remove takes the row out of
            ' the table rather than marking it deleted.
            If File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + cRow("Key") + ".QRY") = False Then
                ' Select() returns a copy of the rows, so every rule with a missing file is
                ' dropped.
                oDSFilesCLPLookups.Tables("Rules").Rows.Remove(cRow)
            End If

        Next
    End Sub

End Class
