Partial Public NotInheritable Class splashVerb


    Private Sub splashVerb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Set up the dialog text at runtime according to the application's assembly information.  

        If DocEngine.AssemblyInfo.WordProcTitle <> "" Then
            ' When WordProcTitle is empty the assembly name is shown instead.
            ApplicationTitle.Text = DocEngine.AssemblyInfo.WordProcTitle
        Else

            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)

        End If

        ' Replaces the designer's format text outright; no formatting is applied.
        Version.Text = DocEngine.AssemblyInfo.FileVersion

        ' Copyright info
        Copyright.Text = DocEngine.AssemblyInfo.Copyright

    End Sub

End Class
