Imports System.Linq
Imports System.Windows.Forms
Imports Gallanex.Common.Utilities
Imports Xunit

Public Class RTFEditorTests

    ' The editor's designer reads its toolbar image list from the .resx and names 17 images in it
    ' (blank placeholders): an empty list fails the designer's SetKeyName calls.
    <Fact>
    Public Sub RTFEditor_is_created_with_the_toolbar_images_its_designer_names()
        Using editor As New ursRTFEditor()
            Dim bar = editor.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.Cast(Of Control)()).OfType(Of ToolStrip)().First()
            Assert.Equal(17, bar.ImageList.Images.Count)
            Assert.Equal(New Drawing.Size(16, 16), bar.ImageList.ImageSize)
        End Using
    End Sub

End Class
