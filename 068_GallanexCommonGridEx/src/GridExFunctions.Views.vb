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

            mGridEx.SaveLayoutFile(ms)
            ms.Close()
            ms = Nothing

            mGridEx.RootTable.FilterCondition = fl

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
    Public Enum GridExRowType As Integer
        ContactViewRules = 0
    End Enum

End Class
