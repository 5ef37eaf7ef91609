' Turns a Janus filter condition tree into SQL WHERE text and opens DevExpress designer dialogs
' for the form's chart and gauge controls. GetFilterCondition builds the text from each
' condition's field, operator and values, then recurses into child conditions and joins their
' results with AND/OR. It also stores the condition on GridEX's root table. The chart and gauge
' openers edit their control in place. On OK they save the layout to the given file; otherwise
' they reload that file if it exists. Every public opener logs exceptions and returns
' DialogResult.None when one occurs.
Imports System.IO
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraCharts.Wizard
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils.Serializing
Imports DevExpress.Utils
Imports DevExpress.XtraTab
Imports DevExpress.XtraPivotGrid.Design
Imports Janus.Windows.GridEX.EditControls
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Base
Imports DevExpress.XtraGauges.Presets
Imports DevExpress.XtraGauges.Win
Imports DevExpress.XtraGauges.Presets.ExtensionMethods
Imports DevExpress.XtraGauges.Core
Imports Janus.Windows.GridEX
Imports Janus.Windows.FilterEditor
Imports Janus.Data

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Data
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.Utilities


Partial Public Class frmDashboardDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex


#Region "Shared Methods"
    ''' <summary>
    ''' Builds the SQL text for one condition and its whole subtree. The condition's own field test
    ''' comes first, then each child's text, joined by the child's logical operator. Returns an
    ''' empty string for Nothing input, for a condition whose operator yields no text and has no
    ''' children, and after any logged exception.
    ''' </summary>
    Private Function GetFilterCondition(ByVal FilterCondition As Janus.Data.IJanusCondition) As String
        Try
            If FilterCondition Is Nothing Then
                Return String.Empty
            End If
            Dim FILTERCODE As String = ""
            Dim res As String = ""
            If Not FilterCondition Is Nothing Then
                If Not FilterCondition.Field Is Nothing Then

                    ' v1 and v2 hold the values as strings and stay empty when the value is
                    ' Nothing. Every non-date branch can therefore concatenate them without a null
                    ' check.
                    Dim v1 As String = ""
                    Dim v2 As String = ""
                    If Not FilterCondition.Value1 Is Nothing Then
                        v1 = FilterCondition.Value1.ToString
                    End If
                    If Not FilterCondition.Value2 Is Nothing Then
                        v2 = FilterCondition.Value2.ToString
                    End If

                    ' The column expression comes from Data.SQL.ConvertDataMemberForOLEDB2 using
                    ' TableName. It is reused for every comparison below, including the repeated
                    ' column in Between and In.
                    Dim dataMember As String = Data.SQL.ConvertDataMemberForOLEDB2(10, TableName, FilterCondition.Field.DataMember, Nothing, False, Nothing)
                    ' Date fields are compared as SQL Server CONVERT style 112 strings (yyyyMMdd).
                    ' This matches by calendar day and ignores any time part.
                    If FilterCondition.Field.DataTypeCode = System.TypeCode.DateTime Then
                        Dim YearAdded As Long = 0

                        ' BeginsWith, EndsWith, Contains and EqualTo all collapse to exact-day
                        ' equality for dates. Operators not handled in this chain, such as In, add
                        ' nothing for a date field, so only child conditions contribute.
                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith _
                        OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EqualTo Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                ' Month and day are left-padded to two digits so the literal sorts
                                ' like the style 112 output; month 3 and day 7 become "03" and
                                ' "07". Value1 is read late-bound as a date here.
                                FILTERCODE &= "(CONVERT(""varchar""(8)," + dataMember + ", 112) = '" & FilterCondition.Value1.Year.ToString() & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains OrElse FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqualTo Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FILTERCODE &= "(CONVERT(""varchar""(8)," + dataMember + ", 112) <> '" & FilterCondition.Value1.Year.ToString() & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FILTERCODE &= "(CONVERT(""varchar""(8)," + dataMember + ", 112) > '" & FilterCondition.Value1.Year.ToString() & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FILTERCODE &= "(CONVERT(""varchar""(8)," + dataMember + ", 112) >= '" & FilterCondition.Value1.Year.ToString() & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FILTERCODE &= "(CONVERT(""varchar""(8)," + dataMember + ", 112) < '" & FilterCondition.Value1.Year.ToString() & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                FILTERCODE &= "(CONVERT(""varchar""(8)," + dataMember + ", 112) <= '" & FilterCondition.Value1.Year.ToString() & FilterCondition.Value1.Month.ToString.PadLeft(2, "0") & FilterCondition.Value1.Day.ToString.PadLeft(2, "0") & "')"
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                If Not FilterCondition.Value2 Is Nothing Then
                                    ' Between needs both values. If either is Nothing, no text is
                                    ' added for this condition.
                                    FILTERCODE &= "(CONVERT(""varchar""(8)," + dataMember + ", 112) BETWEEN '" & DirectCast(FilterCondition.Value1, Date).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' AND '" & DirectCast(FilterCondition.Value2, Date).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "')"
                                End If
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then
                            If Not FilterCondition.Value1 Is Nothing Then
                                If Not FilterCondition.Value2 Is Nothing Then
                                    FILTERCODE &= "(CONVERT(""varchar""(8)," + dataMember + ", 112) NOT BETWEEN '" & DirectCast(FilterCondition.Value1, Date).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "' AND '" & DirectCast(FilterCondition.Value2, Date).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "')"
                                End If
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty Then

                            ' IsNull and IsEmpty are treated alike for dates, since a date column
                            ' holds no empty string to test for.
                            FILTERCODE &= " (" + dataMember + " Is Null )"
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then

                            FILTERCODE &= " (" + dataMember + " Is not Null )"
                        End If
                    Else
                        ' Non-date branches start from the bare column expression and append an
                        ' operator and a quoted value. Each single quote in a value is doubled, so
                        ' O'Neil becomes 'O''Neil'.
                        FILTERCODE &= dataMember

                        If FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Then

                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    ' For Boolean fields, text-style operators degrade to equality
                                    ' (or inequality for NotContains) with the value's string
                                    ' form.
                                    FILTERCODE &= " = '" & v1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    ' Uses plain assignment rather than append. This discards the
                                    ' column already written, because the column is restated
                                    ' inside convert(... 'System.String') so the like pattern
                                    ' applies to its text.
                                    FILTERCODE = " convert( " & dataMember & " , 'System.String') like '" & v1.Replace("'", "''") & "%'"
                                Case Else
                                    ' BeginsWith puts the wildcard after the value: col like
                                    ' 'abc%'. EndsWith and Contains below place it before, or on
                                    ' both sides.
                                    FILTERCODE &= " like '" & v1.Replace("'", "''") & "%'"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Then


                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FILTERCODE &= " = '" & v1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    FILTERCODE = " convert( " & dataMember & " , 'System.String') like '%" & v1.Replace("'", "''") & "'"

                                Case Else
                                    FILTERCODE &= " like '%" & v1.Replace("'", "''") & "'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Contains Then


                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FILTERCODE &= " = '" & v1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    FILTERCODE = " convert( " & dataMember & " , 'System.String') like '%" & v1.Replace("'", "''") & "%'"
                                Case Else
                                    FILTERCODE &= " like '%" & v1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotContains Then

                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FILTERCODE &= " <> '" & v1.Replace("'", "''") & "'"
                                Case TypeCode.Decimal
                                    FILTERCODE = " convert( " & dataMember & " , 'System.String') not like '%" & v1.Replace("'", "''") & "%'"
                                Case Else
                                    FILTERCODE &= " not like '%" & v1.Replace("'", "''") & "%'"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.EqualTo Then

                            ' EqualTo and NotEqualTo quote the value for every data type,
                            ' including numbers.
                            FILTERCODE &= "='" & v1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotEqualTo Then

                            FILTERCODE &= "<> '" & v1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FILTERCODE &= " = '" & v1.Replace("'", "''") & "'"
                                Case Else
                                    FILTERCODE &= " > '" & v1.Replace("'", "''") & "'"
                            End Select


                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then

                            FILTERCODE &= " >= '" & v1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then

                            FILTERCODE &= " < '" & v1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then


                            FILTERCODE &= " <= '" & v1.Replace("'", "''") & "'"

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.IsEmpty Then

                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    ' For Decimal fields, IsNull/IsEmpty becomes col <= '0' and
                                    ' NotIsNull/NotIsEmpty becomes col > '0'. A zero amount is
                                    ' thus handled like a missing one.
                                    FILTERCODE &= " <= '0'"
                                Case Else
                                    ' Assignment replaces the column prefix so that NULL and ''
                                    ' both match through isnull(col,'').
                                    FILTERCODE = " isnull( " & dataMember & " ,'')=''"
                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Or FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIsEmpty Then

                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Decimal
                                    FILTERCODE &= " > '0'"
                                Case Else

                                    FILTERCODE = " isnull( " & dataMember & " ,'')<>''"
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.Between Then

                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FILTERCODE &= " = '" & v1.Replace("'", "''") & "'"
                                Case Else
                                    ' Produces col >= 'v1' AND col <= 'v2', an inclusive range
                                    ' written with two comparisons.
                                    FILTERCODE &= " >= '" & v1.Replace("'", "''") & "' AND " + dataMember + "  <= '" & v2.Replace("'", "''") & "'"

                            End Select

                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotBetween Then


                            Select Case FilterCondition.Field.DataTypeCode
                                Case TypeCode.Boolean
                                    FILTERCODE &= " = '" & v1.Replace("'", "''") & "'"
                                Case Else
                                    ' NotBetween rewrites the whole text as (col < 'v1' OR col >
                                    ' 'v2'), the complement of the inclusive range.
                                    FILTERCODE = " (" & dataMember & " < '" & v1.Replace("'", "''") & "' OR " + dataMember + "  > '" & v2.Replace("'", "''") & "') "
                            End Select
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.In Then

                            ' At this point FILTERCODE holds only the column expression. It is
                            ' saved in D1 and cleared so the list can be rebuilt from it.
                            Dim D1 As String = FILTERCODE
                            FILTERCODE = String.Empty

                            If Not FilterCondition.Value1 Is Nothing Then

                                For Each v As Object In FilterCondition.Value1
                                    ' Each item in Value1 becomes its own equality test. For items
                                    ' A and B the result is col = 'A' OR col = 'B', later wrapped
                                    ' as ( ... ).
                                    FILTERCODE = FILTERCODE + IIf(FILTERCODE = String.Empty, "", " OR ") + D1 + " = '" & v.ToString.Replace("'", "''") & "'"
                                Next

                            End If

                            If Not FILTERCODE Is String.Empty Then
                                FILTERCODE = " ( " + FILTERCODE + " ) "
                            End If
                        ElseIf FilterCondition.ConditionOperator = Janus.Data.ConditionOperator.NotIn Then

                            Dim D1 As String = FILTERCODE
                            FILTERCODE = String.Empty

                            If Not FilterCondition.Value1 Is Nothing Then

                                For Each v As Object In FilterCondition.Value1
                                    ' NotIn joins != tests with AND, so a row matches only when it
                                    ' differs from every listed item.
                                    FILTERCODE = FILTERCODE + IIf(FILTERCODE = String.Empty, "", " AND ") + D1 + " != '" & v.ToString.Replace("'", "''") & "'"
                                Next

                            End If

                            If Not FILTERCODE Is String.Empty Then
                                FILTERCODE = " ( " + FILTERCODE + " ) "
                            End If
                        End If

                    End If

                End If
                ' Children are processed even when this node has no field, which lets a field-less
                ' root act as a pure group.
                If FilterCondition.Conditions.Count > 0 Then
                    For Each c As IJanusCondition In FilterCondition.Conditions
                        ' Assigns And to a child whose operator is None, changing the caller's
                        ' condition object so the join word below is never NONE.
                        If c.LogicalOperator = Janus.Data.LogicalOperator.None Then
                            c.LogicalOperator = Janus.Data.LogicalOperator.And
                        End If

                        Dim subFilter As String


                        ' A child that itself has children is wrapped in parentheses, keeping its
                        ' internal AND/OR grouping when joined here.
                        If c.Conditions.Count > 0 Then
                            subFilter = "("
                        Else
                            subFilter = ""
                        End If
                        subFilter &= GetFilterCondition(c)
                        If c.Conditions.Count > 0 Then
                            subFilter &= ")"
                        End If
                        If subFilter <> "" Then
                            ' The first non-empty piece gets no operator. Later pieces are
                            ' prefixed with the child's operator name in upper case; for a field
                            ' test a followed by an OR child b, the result is a OR b.
                            FILTERCODE += If(FILTERCODE = "", "", " " + c.LogicalOperator.ToString.ToUpper() + " ")
                            FILTERCODE += subFilter
                        End If
                    Next
                End If
            End If
            ' Recursive calls also assign here, but the outermost call assigns last, so the grid
            ' ends up holding the root condition.
            GridEX.RootTable.FilterCondition = FilterCondition
            Return FILTERCODE
        Catch ex As Exception
            ' Any exception is logged and the function falls through to return an empty string.
            LogError.Write(ex, "GetFilterCondition")
        End Try
        Return String.Empty
    End Function

    Public Function OpenPivotWizard(ByVal filename As String) As DialogResult

        Try


        Catch ex As Exception
            LogError.Write(ex, "uiBtnPivotDesign_Click")
        End Try
        Return DialogResult.None
    End Function

    Public Function OpenChartWizard(ByVal filename As String) As DialogResult


        Try
            ' When the chart has no data source yet, RefreshDashboard runs first with the
            ' defer-update checkbox state.
            If ChartControl1.DataSource Is Nothing Then
                RefreshDashboard(chkDeferUpdate.Checked)
            End If

            Dim w As DevExpress.XtraCharts.Wizard.ChartWizard

            ' The wizard works directly on ChartControl1, so its edits change the live chart.
            w = New DevExpress.XtraCharts.Wizard.ChartWizard(ChartControl1)


            ' Fixed dialog size in pixels.
            w.Size = New System.Drawing.Size(1165, 700)

            ' Set the splitter position, widen the Tasks Panel.
            w.SplitterPositionPercentage = 50.0

            ' Display the ChartWizard.
            Dim result As DialogResult = w.ShowDialog()

            If result = DialogResult.OK Then

                ' OK persists the edited chart layout to filename and then calls RefresUI.
                ChartControl1.SaveToFile(filename)
                RefresUI()

            Else
                If System.IO.File.Exists(filename) Then

                    ' On any other result, reloading the saved file undoes the wizard's in-place
                    ' edits. With no file, the edits stay on the chart.
                    ChartControl1.LoadFromFile(filename)
                    RefresUI()
                End If

            End If
            ' RefreshDashboard runs again whatever the dialog result was, before that result is
            ' returned.
            RefreshDashboard(chkDeferUpdate.Checked)
            Return result
        Catch ex As Exception
            LogError.Write(ex, "OpenChartDesigner")
        End Try
        Return DialogResult.None

    End Function

    Public Function OpenGridWizard(ByVal filename As String) As DialogResult
        Try

        Catch ex As Exception
            LogError.Write(ex, "uiBtnPivotDesign_Click")
        End Try
        Return DialogResult.None
    End Function

    Public Function OpenGuageWizard(ByVal filename As String) As DialogResult

        Try

            ' The preset manager edits GuageControl1. The Using block disposes the form even when
            ' returning from inside it.
            Using form As PresetManager.PresetManagerForm = New PresetManager.PresetManagerForm(GuageControl1)
                Dim result As DialogResult = form.ShowDialog()
                If (result = Windows.Forms.DialogResult.OK) Then

                    ' The chosen preset's layout bytes are wrapped in a MemoryStream and applied
                    ' to the gauge. The new layout is then written to filename as XML.
                    Using reader As System.IO.MemoryStream = New System.IO.MemoryStream(form.TargetPreset.LayoutInfo.Data)
                        GuageControl1.RestoreLayoutFromStream(reader)
                    End Using
                    GuageControl1.SaveLayoutToXml(filename)
                Else
                    ' On cancel the gauge layout is restored from filename if the file exists;
                    ' otherwise the gauge is left as the form returned it.
                    If System.IO.File.Exists(filename) Then

                        GuageControl1.RestoreLayoutFromXml(filename)

                    End If
                End If
                Return result
            End Using
        Catch ex As Exception
            LogError.Write(ex, "OpenGuageDesigner")
        End Try
        Return DialogResult.None
    End Function

    Public Function OpenGuageStyleManager() As DialogResult

        Try

            ' The style manager's Boolean result maps to OK for True and Cancel for False. An
            ' exception is logged and yields None.
            If (StyleManager.Show(Me.GuageControl1)) Then
                Return DialogResult.OK
            Else
                Return DialogResult.Cancel
            End If
        Catch ex As Exception
            LogError.Write(ex, "OpenGuageStyleManager")
        End Try
        Return DialogResult.None
    End Function


#End Region


End Class
