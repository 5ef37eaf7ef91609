' Rule rows held in DataSets drive grid formatting and lookup lists for this navigation control.
' GridExBaseCon turns one rule row into a Janus GridEX format condition tied to columns of a given
' grid. BindLookupsAct and BindLookupsLanraTix each rebuild a Rules table by loading saved rules
' and then matching them against the *.QRY files in the workgroup's Queries folder, keyed by file
' name without its extension. The two Bind methods fill separate DataSets and share only that
' folder path. SortObjectCol sorts an ArrayList in place by a property read through late binding.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports Janus.Windows.EditControls

Imports Janus.Windows.CalendarCombo
Imports System.IO.Directory
Imports System.IO.DirectoryInfo
Imports Act.Framework.FrameworkBases
Imports Gallanex.Common.ImportEngine.v4

Imports Act.Framework.Collections

Imports Gallanex.Common.Utilities
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Utilities.Docx.Encryption

Imports System.Data.OleDb
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Views

Imports Gallanex.Common.WebService
Imports System.Xml.Serialization
Imports Gallanex.Common.Utilities.DocEngine

Partial Public Class usrNavigationGallanex
    Inherits UserControl



    ''' <summary>
    ''' Builds a format condition, starting from a black colour, out of one rule row. Column names
    ''' held in Column2 and TargetColumn are looked up as keys in the root table of m_grid, so the
    ''' row must name columns that table has. On any exception the result is Nothing.
    ''' </summary>
    Public Shared Function GridExBaseCon(ByVal m_grid As GridEX, ByVal cRow As DataRow, ByVal RuleType As Integer) As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition
        Try
            Dim FormatCondition As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(Color.Black)

            ' Each setting is copied only when its column is not DBNull, so a partial rule row
            ' leaves the other properties at the constructor's defaults.
            If Not cRow("AllowMerge") Is DBNull.Value Then
                FormatCondition.AllowMerge = cRow("AllowMerge")
            End If

            If Not cRow("FilterCount") Is DBNull.Value Then
                FormatCondition.FilterCount = cRow("FilterCount")
            End If

            If Not cRow("Column2") Is DBNull.Value Then
                FormatCondition.Column = m_grid.RootTable.Columns(cRow("Column2"))
            End If

            If Not cRow("ConditionOperator") Is DBNull.Value Then
                ' The operator is stored as an integer and cast to the condition's operator type.
                FormatCondition.ConditionOperator = CInt(cRow("ConditionOperator"))
            End If

            If Not cRow("isEnabled") Is DBNull.Value Then
                FormatCondition.Enabled = cRow("isEnabled")
            End If

            If Not cRow("FormatStyle_Appearance") Is DBNull.Value Then

                ' Only these six names are mapped; any other text leaves Appearance at its
                ' default.
                Select Case cRow("FormatStyle_Appearance")
                    Case "Empty"
                        FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Empty
                    Case "Flat"
                        FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Flat
                    Case "Raised"
                        FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Raised
                    Case "RaisedLight"
                        FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.RaisedLight
                    Case "Sunken"
                        FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.Sunken
                    Case "SunkenLight"
                        FormatCondition.FormatStyle.Appearance = Janus.Windows.GridEX.Appearance.SunkenLight

                End Select
            End If

            If Not cRow("FormatStyle_BackColor") Is DBNull.Value Then
                ' Colours are stored as 32-bit ARGB integers; for example -16777216 gives opaque
                ' black.
                FormatCondition.FormatStyle.BackColor = Color.FromArgb(cRow("FormatStyle_BackColor"))
            End If

            If Not cRow("FormatStyle_BackColorGradient") Is DBNull.Value Then
                FormatCondition.FormatStyle.BackColorGradient = Color.FromArgb(cRow("FormatStyle_BackColorGradient"))
            End If

            If Not cRow("FormatStyle_BackgroundGradientMode") Is DBNull.Value Then
                FormatCondition.FormatStyle.BackgroundGradientMode = CInt(cRow("FormatStyle_BackgroundGradientMode"))
            End If


            If Not cRow("FormatStyle_Font") Is DBNull.Value Then
                Dim sfont As String
                sfont = cRow("FormatStyle_Font")
                ' The family name is paired with FormatStyle_FontSize as the point size, so this
                ' branch reads that column as well as the next step does.
                FormatCondition.FormatStyle.Font = New Font(sfont, CSng(cRow("FormatStyle_FontSize")))
            End If

            If Not cRow("FormatStyle_FontSize") Is DBNull.Value Then
                FormatCondition.FormatStyle.FontSize = CSng(cRow("FormatStyle_FontSize"))
            End If


            If Not cRow("FormatStyle_FontBold") Is DBNull.Value Then
                ' A True value gives TriState.True, while False or any other non-null value gives
                ' TriState.False, so a filled column never leaves the default. Italic, strikeout
                ' and underline below follow the same mapping.
                Select Case cRow("FormatStyle_FontBold")
                    Case True
                        FormatCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
                    Case False
                        FormatCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                    Case Else
                        FormatCondition.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.False
                End Select

            End If


            If Not cRow("FormatStyle_FontItalic") Is DBNull.Value Then
                Select Case cRow("FormatStyle_FontItalic")
                    Case True
                        FormatCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
                    Case False
                        FormatCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
                    Case Else
                        FormatCondition.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.False
                End Select


            End If


            If Not cRow("FormatStyle_FontStrikeout") Is DBNull.Value Then
                Select Case cRow("FormatStyle_FontStrikeout")
                    Case True
                        FormatCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
                    Case False
                        FormatCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
                    Case Else
                        FormatCondition.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.False
                End Select
            End If

            If Not cRow("FormatStyle_FontUnderline") Is DBNull.Value Then
                Select Case cRow("FormatStyle_FontUnderline")
                    Case True
                        FormatCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.True
                    Case False
                        FormatCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
                    Case Else
                        FormatCondition.FormatStyle.FontUnderline = Janus.Windows.GridEX.TriState.False
                End Select

            End If


            If Not cRow("FormatStyle_ForeColor") Is DBNull.Value Then
                FormatCondition.FormatStyle.ForeColor = Color.FromArgb(cRow("FormatStyle_ForeColor"))
            End If

            If Not cRow("FormatStyle_Key") Is DBNull.Value Then
                FormatCondition.FormatStyle.Key = cRow("FormatStyle_Key")
            End If

            If Not cRow("Key") Is DBNull.Value Then
                FormatCondition.Key = cRow("Key")
            End If

            ' A target column is set only for RuleType 0. The text "All Columns" also leaves it
            ' unset, as does a null value.
            If RuleType = 0 Then
                If Not cRow("TargetColumn") Is DBNull.Value Then
                    If Not cRow("TargetColumn") = "All Columns" Then
                        FormatCondition.TargetColumn = m_grid.RootTable.Columns(cRow("TargetColumn"))
                    End If
                End If
            End If

            If Not cRow("FilterType") Is DBNull.Value Then
                Select Case cRow("FilterType")
                    Case "DATE"

                        ' FilterDateFrom and FilterDateTo are day offsets from today. When both
                        ' are present and 0, Value1 becomes today as short-date text and Value2 is
                        ' emptied. Otherwise Value1 is today plus FilterDateTo days and Value2 is
                        ' today plus FilterDateFrom days. With To = -7 and From = 7, Value1 is a
                        ' week ago and Value2 a week ahead. If only one offset is present, only
                        ' its value is set.
                        If Not cRow("FilterDateFrom") Is DBNull.Value AndAlso Not cRow("FilterDateTo") Is DBNull.Value AndAlso cRow("FilterDateFrom") = 0 AndAlso cRow("FilterDateTo") = 0 Then
                            FormatCondition.Value1 = Now.Date.ToShortDateString
                            FormatCondition.Value2 = ""
                        Else
                            If Not cRow("FilterDateTo") Is DBNull.Value Then
                                FormatCondition.Value1 = Now.Date.AddDays(cRow("FilterDateTo"))
                            End If
                            If Not cRow("FilterDateFrom") Is DBNull.Value Then
                                FormatCondition.Value2 = Now.Date.AddDays(cRow("FilterDateFrom"))
                            End If
                        End If
                    ' CUSTOM rules take no values from the row, so Value1 and Value2 keep their
                    ' defaults.
                    Case "CUSTOM"
                    Case Else
                        ' Any other filter type copies Value1 and Value2 straight from the row.
                        If Not cRow("Value1") Is DBNull.Value Then
                            FormatCondition.Value1 = cRow("Value1")
                        End If
                        If Not cRow("Value2") Is DBNull.Value Then
                            FormatCondition.Value2 = cRow("Value2")
                        End If
                End Select

            End If

            ' The raw filter settings are kept on the condition as well, so it carries the day
            ' offsets and not only the dates worked out from them today.
            If Not cRow("FilterType") Is DBNull.Value Then
                FormatCondition.FilterType = cRow("FilterType")
            End If

            If Not cRow("FilterDateFrom") Is DBNull.Value Then
                FormatCondition.FilterDateFrom = cRow("FilterDateFrom")
            End If

            If Not cRow("FilterDateTo") Is DBNull.Value Then
                FormatCondition.FilterDateTo = cRow("FilterDateTo")
            End If

            If Not cRow("FilterNumeric") Is DBNull.Value Then
                FormatCondition.FilterNumeric = cRow("FilterNumeric")
            End If

            If Not cRow("FilterString") Is DBNull.Value Then
                FormatCondition.FilterString = cRow("FilterString")
            End If

            Dim FilterCondition As New Janus.Windows.GridEX.GridEXFilterCondition

            'Filters
            If Not cRow("Column2") Is DBNull.Value Then
                FilterCondition.AddCondition(New Janus.Windows.GridEX.GridEXFilterCondition(m_grid.RootTable.Columns(cRow("Column2")), cRow("ConditionOperator"), FormatCondition.Value1))
            End If

            If Not cRow("Column2") Is DBNull.Value Then
                FilterCondition.Column = m_grid.RootTable.Columns(cRow("Column2"))
            End If

            If Not cRow("ConditionOperator") Is DBNull.Value Then
                FilterCondition.ConditionOperator = CInt(cRow("ConditionOperator"))
            End If

            FilterCondition.Negation = False


            If Not cRow("Value1") Is DBNull.Value Then
                FilterCondition.Value1 = FormatCondition.Value1
            End If

            If Not cRow("Value2") Is DBNull.Value Then
                FilterCondition.Value2 = FormatCondition.Value2
            End If

            Return FormatCondition

        Catch ex As System.Exception
            ' Out-of-range errors are not logged. The message is compared both to the English text
            ' and to the message of a new ArgumentOutOfRangeException, which follows the current
            ' UI language. Either way the function falls through and returns Nothing.
            If ex.Message.StartsWith("Specified argument was out of the range of valid values.") OrElse ex.Message.StartsWith(New ArgumentOutOfRangeException().Message) Then

            Else
                Dim tFormatCondition As New Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition(Color.Black)
                LogError.Write(ex, "GridExBaseCon")
            End If
        End Try

        ' Reached only after an exception, so callers must handle Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' Sorts List in place, ascending by the property named propName, from index min to index max
    ''' inclusive. Values are read with CallByName and compared late-bound with &lt; and &gt;, so
    ''' each element must expose that property and the values must be comparable. Passes alternate
    ''' direction, and an out-of-order item is moved to its place by shifting its neighbours. Any
    ''' exception ends the sort silently and can leave the list partly sorted.
    ''' </summary>
    Public Sub SortObjectCol(ByVal List As ArrayList, ByVal min As Integer, ByVal max As Integer, ByVal propName As String)
        Try
            Dim i, j, k As Integer
            Dim tmp As Object
            ' The loop ends when a pass moves nothing. In the forward pass i then stays min - 1,
            ' so max drops below min. In the back pass i stays max + 1, so min passes max.
            Do While (min < max)
                ' bubble highest item to last place
                i = min - 1
                j = min + 1
                Do While j <= max
                    ' Example with values 3, 1, 2, min 0 and max 2: at j = 1, 3 > 1, so tmp is 3.
                    ' Then 1 and 2 shift left and 3 lands at index 2, giving 1, 2, 3 with i = 2
                    ' and j = 4. max becomes 1, the back pass finds no move, min becomes 3 and the
                    ' loop stops.
                    If CallByName(List(j - 1), propName, CallType.Get) > CallByName(List(j), propName, CallType.Get) Then
                        ' code for High->low comparison is here
                        tmp = List(j - 1)
                        k = j
                        Do
                            List(k - 1) = List(k)
                            k = k + 1
                        Loop While k <= max AndAlso CallByName(List(k), propName, CallType.Get) < CallByName(tmp, propName, CallType.Get)
                        ' k - 1 is the first slot whose right neighbour is not smaller than tmp,
                        ' or max when the shift ran to the end. tmp stops before any equal value
                        ' instead of passing it.
                        List(k - 1) = tmp
                        i = k - 1
                        j = k + 1
                    Else
                        j = j + 1
                    End If
                Loop

                ' The range for the next pass ends just before the last slot this forward pass
                ' filled.
                max = i - 1
                ' bubble smallest item to first place
                i = max + 1
                j = max - 1
                Do While j >= min
                    ' The back pass mirrors the forward one: a smaller item is carried left past
                    ' every larger value. min then moves to just after the last slot it filled.
                    If CallByName(List(j + 1), propName, CallType.Get) < CallByName(List(j), propName, CallType.Get) Then
                        ' and here is the low->high code
                        tmp = List(j + 1)
                        k = j
                        Do
                            List(k + 1) = List(k)
                            k = k - 1
                        Loop While k >= min AndAlso CallByName(List(k), propName, CallType.Get) > CallByName(tmp, propName, CallType.Get)
                        List(k + 1) = tmp
                        i = k + 1
                        j = k - 1
                    Else
                        j = j - 1
                    End If
                Loop
                min = i + 1
            Loop

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the Rules table of oDSFilesACTLookups from QueriesRules.xml in the workgroup's
    ''' Queries folder. It then adds a disabled rule for each *.QRY file there that has no rule yet.
    ''' Errors in loading, in creating the file or in scanning the folder are swallowed, so the
    ''' table can be left partly filled.
    ''' </summary>
    Private Sub BindLookupsAct()
        ' ReadXml adds rows to the tables already in the DataSet, so clearing first stops rules
        ' from an earlier call from staying beside the reloaded ones.
        oDSFilesACTLookups.Tables("Rules").Rows.Clear()


        Dim f As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\QueriesRules.xml"
        Try
            ' When the file is missing, the DataSet is written with its schema, Rules now empty,
            ' so a later call has a file to read.
            If File.Exists(f) Then
                Try
                    oDSFilesACTLookups.ReadXml(f)

                    For i As Integer = oDSFilesACTLookups.Tables(0).Rows.Count - 1 To 0 Step -1
                        Dim nrow As DataRow = oDSFilesACTLookups.Tables(0).Rows(i)
                        If nrow("KEY") Is DBNull.Value Then
                            nrow.Delete()
                            ' Rows are walked from the end, so deleting one leaves the rows
                            ' still to visit in place. Every row whose KEY is null is removed.
                        End If
                    Next

                Catch ex As Exception

                End Try
            Else
                'File Does not exist- Create it
                oDSFilesACTLookups.WriteXml(f, XmlWriteMode.WriteSchema)
            End If
        Catch ex As Exception

        End Try
        Try
            ' get the ACT files
            Dim DI As New IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\")
            ' Each file name minus its four-character extension is the rule key, so Sales.QRY
            ' gives Sales.
            Dim FI As FileInfo() = DI.GetFiles("*.QRY")
            Dim fObj As FileInfo
            For Each fObj In FI
                'Check for new Lookups
                Dim found As Integer = 0
                Dim nRow As DataRow
                For Each nRow In oDSFilesACTLookups.Tables("Rules").Rows
                    If nRow("Key") = fObj.Name.Substring(0, fObj.Name.Length - 4) Then
                        found = 1
                        Exit For
                    End If
                Next
                ' A key that is already present keeps the values read from the XML. A new rule
                ' starts disabled with FilterType "Lookup-!".
                If found = 0 Then
                    ' rule not found -create it
                    Dim lRow As DataRow = oDSFilesACTLookups.Tables("Rules").NewRow
                    lRow("isEnabled") = False
                    lRow("Key") = fObj.Name.Substring(0, fObj.Name.Length - 4)
                    lRow("FilterType") = "Lookup-!"
                    oDSFilesACTLookups.Tables("Rules").Rows.Add(lRow)

                End If
            Next

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the Rules table of oDSFilesCLPLookups. It clears the table, calls LookupLoad with
    ''' xmlFileNameLookupRules, and then makes the rules match the *.QRY files in the Queries
    ''' folder. This method has no error handling, so a missing Queries folder makes GetFiles throw
    ''' to the caller.
    ''' </summary>
    Private Sub BindLookupsLanraTix()

        oDSFilesCLPLookups.Tables("Rules").Rows.Clear()

        ' load the lookup rules
        LookupLoad(xmlFileNameLookupRules)

        Dim myRow As DataRow
        ' get the CLP files
        Dim DI As New IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\queries\")
        Dim FI As FileInfo() = DI.GetFiles("*.QRY")
        ' Every rule present at this point is reset to FilterType "Lookup", whatever was stored.
        ' New rules below get the same type, so every remaining row ends up with it.
        For Each fObj As DataRow In oDSFilesCLPLookups.Tables("Rules").Rows
            fObj("FilterType") = "Lookup"
        Next
        Dim nRow As DataRow
        ' Keys are file names without the four-character .QRY extension. A key already present is
        ' left as it is; otherwise a disabled rule is added.
        For Each fObj As FileInfo In FI

            'Check for new Lookups
            Dim found As Integer = 0
            For Each nRow In oDSFilesCLPLookups.Tables("Rules").Rows
                If nRow("Key") = fObj.Name.Substring(0, fObj.Name.Length - 4) Then
                    found = 1
                    Exit For
                End If
            Next
            If found = 0 Then
                ' rule not found -create it
                Dim rRow As DataRow = oDSFilesCLPLookups.Tables("Rules").NewRow
                rRow("isEnabled") = False
                rRow("Key") = fObj.Name.Substring(0, fObj.Name.Length - 4)
                rRow("FilterType") = "Lookup"
                oDSFilesCLPLookups.Tables("Rules").Rows.Add(rRow)

            End If
        Next
        ' we have to delete any ops that can not be performed.
        For i As Integer = oDSFilesCLPLookups.Tables("Rules").Rows.Count - 1 To 0 Step -1
            myRow = oDSFilesCLPLookups.Tables("Rules").Rows(i)
            ' The file path is rebuilt from the key, so a rule stays only if a file named Key.QRY
            ' is in the Queries folder.
            If Not File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString + "\Queries\" + myRow("Key") + ".QRY") Then
                ' Rows are walked from the end, so removing one leaves the rows still to
                ' visit in place. Every rule without a file is dropped.
                oDSFilesCLPLookups.Tables("Rules").Rows.Remove(myRow)
            End If
        Next

    End Sub



End Class
