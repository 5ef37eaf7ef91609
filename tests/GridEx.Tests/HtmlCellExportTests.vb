Imports Gallanex.Common.GridEx
Imports Xunit

' The HTML export cells (GridExFunctions.12, built as 068's GridExFunctions.11).
Public Class HtmlCellExportTests

    <Fact>
    Public Sub A_cell_text_with_markup_characters_is_exported_encoded()
        Dim html As String = New GridExFunctions.TableCell("Smith & Sons <Ltd>").HTMLOutput()

        Assert.Contains(">Smith &amp; Sons &lt;Ltd&gt;</TD>", html)
        ' The empty cell's placeholder stays a non-breaking space.
        Assert.Contains(">&nbsp;</TD>", New GridExFunctions.TableCell("&nbsp;").HTMLOutput())
    End Sub

End Class
