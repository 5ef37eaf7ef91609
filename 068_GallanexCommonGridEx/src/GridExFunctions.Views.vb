Imports Gallanex.Common.Utilities

' GridExFunctions members the views (025) call in the form of GridEx's other versions: the two-argument
' GridExSaveLayouts (016's and 049's copies; this one is 049's) and GridExBase without a GUID.
Partial Public Class GridExFunctions

    ''' <summary>
    ''' Writes the grid layout to the file named by LayoutName, replacing any file already
    ''' there.
    ''' </summary>
    Public Shared Sub GridExSaveLayouts(ByVal LayoutName As String, ByVal mGridEx As Janus.Windows.GridEX.GridEX)
        Try
            ' With no root table there is nothing to save, and any layout file already at that
            ' path is left as it is.
            If mGridEx.RootTable Is Nothing Then Exit Sub
            Dim ms As IO.FileStream  'Direct copy from GridEx Grid
            Dim fl As Janus.Windows.GridEX.GridEXFilterCondition

            ' The filter condition is read before the save and assigned back afterwards, so
            ' the grid keeps the filter it had when the layout was written.
            fl = CType(mGridEx.RootTable.FilterCondition, Janus.Windows.GridEX.GridEXFilterCondition)

            ' Any existing file is removed first. If it is locked or read-only, the exception
            ' goes to the handlers below and no new file is created.
            If IO.File.Exists(LayoutName) Then IO.File.Delete(LayoutName)

            ms = New IO.FileStream(LayoutName, IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)

            Try
                mGridEx.SaveLayoutFile(ms)
            Finally
                ms.Close()
                mGridEx.RootTable.FilterCondition = fl
            End Try
            ms = Nothing

        Catch ex As UnauthorizedAccessException
            LogError.MessageBox(ex, "GridExSaveLayouts")
        Catch ex As Exception
            LogError.Write(ex, "GridExSaveLayouts-" & LayoutName)
        End Try
    End Sub

    ''' <summary>
    ''' GridExBase for the rows that carry no GUID: the condition's GUID stays empty, as when the
    ''' callers pass Nothing.
    ''' </summary>
    Public Shared Function GridExBase(ByVal m_grid As Janus.Windows.GridEX.GridEX, ByVal cRow As DataRow, ByVal RuleType As Integer, ByVal CationColumn As String) As myGridEXFormatCondition
        Return GridExBase(m_grid, cRow, RuleType, CationColumn, Guid.Empty)
    End Function

    ''' <summary>
    ''' The kinds of rule rows GridExBase makes conditions of (its RuleType; written: Views' usrViewGeneric names it, no
    ''' folder declares it). A view's query rules are rule type 0, as 023's copy of the same call passes.
    ''' </summary>
    ''' <summary>
    ''' Compact preset for an information view (065's C# copy, the only one): white header, horizontal
    ''' lines only and no empty rows.
    ''' </summary>
    Public Shared Sub GridExSetDefaultStyleAbout(ByVal mGridEx As Janus.Windows.GridEX.GridEX)
        Try
            mGridEx.ScrollBars = Janus.Windows.GridEX.ScrollBars.Both
            mGridEx.RecordNavigator = False
            mGridEx.VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2010
            mGridEx.AlternatingColors = False
            mGridEx.GridLines = Janus.Windows.GridEX.GridLines.Horizontal
            mGridEx.ThemedAreas = Janus.Windows.GridEX.ThemedArea.GroupByBox Or Janus.Windows.GridEX.ThemedArea.GroupHeaders Or Janus.Windows.GridEX.ThemedArea.ScrollBars
            mGridEx.GroupByBoxFormatStyle.BackColor = Color.FromArgb(200, 216, 235)
            mGridEx.OfficeColorScheme = Janus.Windows.GridEX.OfficeColorScheme.Silver
            ' White custom colour and white header give the flat look of this view.
            mGridEx.OfficeCustomColor = Color.White

            ' Header
            mGridEx.HeaderFormatStyle.BackColor = Color.White
            mGridEx.HeaderFormatStyle.BackColorGradient = Color.White
            mGridEx.HeaderFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.None
            ' Blend values of -1 keep the header colours unblended.
            mGridEx.HeaderFormatStyle.Blend = -1.0F
            mGridEx.HeaderFormatStyle.BlendGradient = -1.0F
            mGridEx.HeaderFormatStyle.ForeColor = Color.FromArgb(64, 64, 64)

            ' VisualStyleAreas
            mGridEx.VisualStyleAreas.CardsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.CheckBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2007
            mGridEx.VisualStyleAreas.ControlBorderStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.EditControlsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.GroupByBoxStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.GroupRowsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.HeadersStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            mGridEx.VisualStyleAreas.TreeGliphsStyle = Janus.Windows.GridEX.VisualStyle.Office2003

            ' SelectedFormatStyle
            mGridEx.SelectedFormatStyle.BackColor = Color.FromArgb(200, 235, 252)
            mGridEx.SelectedFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252)
            mGridEx.SelectedFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
            mGridEx.SelectedFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)

            ' FocusCellFormatStyle
            mGridEx.FocusCellFormatStyle.BackColor = Color.FromArgb(200, 235, 252)
            mGridEx.FocusCellFormatStyle.BackColorGradient = Color.FromArgb(193, 219, 252)
            mGridEx.FocusCellFormatStyle.BackgroundGradientMode = Janus.Windows.GridEX.BackgroundGradientMode.Vertical
            mGridEx.FocusCellFormatStyle.ForeColor = Color.FromArgb(0, 0, 0)

            ' FilterRowFormatStyle
            mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(201, 217, 238)
            mGridEx.FilterRowFormatStyle.BackColor = Color.FromArgb(255, 255, 192)

            ' BuildInText
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.NoneAdd) = "Click here to add a group"
            ' A single space is shown for empty values instead of the library's default text.
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.EmptyValue) = " "
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterContains) = "Contains"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterContainsData) = "Contains Data"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterDoesNotContain) = "Does Not Contain"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterDoesNotContainData) = "Does Not Contain Data"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterEndsWith) = "Ends With"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterEqualTo) = "Equal to (=)"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterGreaterThan) = "Greater Than"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterGreaterThanOrEqualTo) = "Greater Than or Equal To"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterLessThan) = "Less Than"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterLessThanOrEqualTo) = "Less Than or Equal To"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterNotEqualTo) = "Not Equal to (!=)"
            mGridEx.BuiltInTexts(Janus.Windows.GridEX.GridEXBuiltInText.FilterStartsWith) = "Starts With"

            ' TotalRowForm
            mGridEx.GroupTotals = Janus.Windows.GridEX.GroupTotals.Cards
            mGridEx.TotalRowFormatStyle.BackColor = Color.FromArgb(200, 216, 235)

            ' These assignments run after the earlier VisualStyleAreas block and replace every
            ' area it set except CheckBoxStyle, which stays Office2007. ScrollBarsStyle ends
            ' as Office2003 either way.
            Dim visualObject As Janus.Windows.GridEX.VisualStyle = Janus.Windows.GridEX.VisualStyle.MultipleDocument
            mGridEx.VisualStyleAreas.CardsStyle = visualObject
            mGridEx.VisualStyleAreas.ControlBorderStyle = visualObject
            mGridEx.VisualStyleAreas.EditControlsStyle = visualObject
            mGridEx.VisualStyleAreas.GroupByBoxStyle = visualObject
            mGridEx.VisualStyleAreas.GroupRowsStyle = visualObject
            mGridEx.VisualStyleAreas.HeadersStyle = visualObject
            mGridEx.VisualStyleAreas.TreeGliphsStyle = visualObject
            mGridEx.VisualStyleAreas.ScrollBarsStyle = Janus.Windows.GridEX.VisualStyle.Office2003

            mGridEx.EmptyRows = False
        Catch ex As Exception
        End Try
    End Sub

    Public Enum GridExRowType As Integer
        ContactViewRules = 0
    End Enum

End Class
