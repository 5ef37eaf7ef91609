Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Xunit

' The GridEx export styles.
Public Class ExportStyleTests

    <Fact>
    Public Sub A_struck_out_and_underlined_style_exports_both_decorations()
        Dim style As New GridEXFormatStyle
        style.FontStrikeout = TriState.True
        style.FontUnderline = TriState.True
        Dim cell As New GridExFunctions.TableCell("x")

        GridExFunctions.ExtractStyle(Nothing, cell, False, style)

        Assert.Contains("TEXT-DECORATION: LINE-THROUGH UNDERLINE;", cell.HTMLOutput().ToUpper())
    End Sub

End Class
