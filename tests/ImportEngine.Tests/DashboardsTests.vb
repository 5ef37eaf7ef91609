Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX

''' <summary>
''' The dashboard designer (011): the date range a history chart's designer starts on, and the SQL
''' its filter gives. Components placed as the host's dashboard view places them (as in ListDashboardTests).
''' </summary>
Public Class DashboardsTests

    ''' <summary>
    ''' A filter condition as Janus's filter editor gives it: a condition on a field, or a group of conditions.
    ''' </summary>
    Private Class Condition
        Inherits GridEXFilterCondition
        Implements Janus.Data.IJanusCondition

        Private ReadOnly OnField As GridEXColumn
        Private ReadOnly Compare As Janus.Data.ConditionOperator
        Private ReadOnly Values As Object()
        Private ReadOnly Children As New List(Of Condition)
        Private JoinedBy As Janus.Data.LogicalOperator = Janus.Data.LogicalOperator.None

        Public Sub New(ByVal Field As String, ByVal Kind As TypeCode, ByVal Compare As Janus.Data.ConditionOperator, ByVal ParamArray Values() As Object)
            Me.OnField = New GridEXColumn(Field) With {.DataTypeCode = Kind}
            Me.Compare = Compare
            Me.Values = Values
        End Sub

        Public Sub New(ByVal ParamArray Children() As Condition)
            Me.Values = {}
            Me.Children.AddRange(Children)
        End Sub

        Private ReadOnly Property ConditionField As GridEXColumn Implements Janus.Data.IJanusCondition.Field
            Get
                Return OnField
            End Get
        End Property

        Private ReadOnly Property ConditionValue1 As Object Implements Janus.Data.IJanusCondition.Value1
            Get
                Return If(Values.Length > 0, Values(0), Nothing)
            End Get
        End Property

        Private ReadOnly Property ConditionValue2 As Object Implements Janus.Data.IJanusCondition.Value2
            Get
                Return If(Values.Length > 1, Values(1), Nothing)
            End Get
        End Property

        Private ReadOnly Property ConditionOperatorOf As Janus.Data.ConditionOperator Implements Janus.Data.IJanusCondition.ConditionOperator
            Get
                Return Compare
            End Get
        End Property

        Private ReadOnly Property ConditionChildren As System.Collections.ICollection Implements Janus.Data.IJanusCondition.Conditions
            Get
                Return Children
            End Get
        End Property

        Private Property ConditionJoin As Janus.Data.LogicalOperator Implements Janus.Data.IJanusCondition.LogicalOperator
            Get
                Return JoinedBy
            End Get
            Set(ByVal Value As Janus.Data.LogicalOperator)
                JoinedBy = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Chart - Histories' designer, opened by the double click, starts on the current week, the range the designer
    ''' means for histories and notes (it looked for a "This Week" row, which no range has, and kept the first row).
    ''' </summary>
    <Fact>
    Public Sub HistoryDesignerStartsOnTheCurrentWeek()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardChartActivity), Host.SampleCopy())
        Try
            Dim Component As DashboardBaseGallanex = ListDashboardTests.Place(App, "Chart - Histories")
            Dim Range As String = Nothing
            Host.OnWindows("frmDashboardDesigner", New Action(Of Form)(Sub(F)
                                                                           Dim Later As New Timer With {.Interval = 150}
                                                                           AddHandler Later.Tick, Sub()
                                                                                                      If Not CBool(GetType(frmDashboardDesigner).GetField("isFormLoaded", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(F)) Then Return
                                                                                                      Later.Stop()
                                                                                                      Try
                                                                                                          Range = CType(CType(Host.Find(F, "GridEX_DateRange"), GridEX).GetRow().DataRow, GridExFunctions.myGridEXFormatCondition).Key.ToString()
                                                                                                      Finally
                                                                                                          CType(Host.Find(F, "uiBtnCancel"), Button).PerformClick()
                                                                                                      End Try
                                                                                                  End Sub
                                                                           Later.Start()
                                                                       End Sub))
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Host.Find(Component.GetusrDashboardGeneric, "ChartControl1"), {EventArgs.Empty})
            Assert.Equal("Current Week", Range)
        Finally
            App.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The SQL of a filter group as the filter editor gives it: no AND before its first condition, LIKE for a decimal
    ''' field's "contains" (it compared with the pattern as a value), a quote in a value doubled once (it was doubled twice),
    ''' and "not between" without its bounds, in parentheses (it took both bounds, and its OR unbracketed).
    ''' </summary>
    <Fact>
    Public Sub FilterGroupGivesItsSql()
        Dim App As Act.UI.ActApplication = Host.Start(GetType(DashboardChartActivity), Host.SampleCopy())
        Try
            Dim Component As DashboardBaseGallanex = ListDashboardTests.Place(App, "Chart - Activity")
            Using F As New frmDashboardDesigner(Component.GetACTFramework, Component.Preferences, Component.TableName, Component.ConnectionString, Component.SQLString, Component.ComponentID, Component.GetusrDashboardGeneric, Nothing, GallanexEnumorators.DesignModeDashboard.DashboardDesigner, Component.ComponentStyle)
                Dim Group As New Condition(New Condition("CONTACT AMOUNT", TypeCode.Decimal, Janus.Data.ConditionOperator.Contains, 5D),
                                           New Condition("CONTACT LASTNAME", TypeCode.String, Janus.Data.ConditionOperator.NotEqualTo, "O'Neil"),
                                           New Condition("CONTACT CITY", TypeCode.String, Janus.Data.ConditionOperator.NotBetween, "A", "M"))
                Dim Sql As String = CStr(GetType(frmDashboardDesigner).GetMethod("GetFilterCondition", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(F, {Group}))

                Assert.StartsWith(" convert( ", Sql)
                Assert.Contains(" like '%5%' AND ", Sql)
                Assert.Contains("<> 'O''Neil' AND ", Sql)
                Assert.Contains(" < 'A' OR ", Sql)
                Assert.EndsWith("  > 'M') ", Sql)
            End Using
        Finally
            App.Close()
        End Try
    End Sub

End Class
