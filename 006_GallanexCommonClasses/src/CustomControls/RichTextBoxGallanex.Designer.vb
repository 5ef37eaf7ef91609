Namespace CustomControls

    Partial Class RichTextBoxGallanex

        Private Sub InitializeComponent()
            Try
                '
                'RichTextBoxGallanex
                '
                Me.Name = "RichTextBoxGallanex"
                Me.Size = New System.Drawing.Size(630, 150)
            Catch ex As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "RichtextBoxGallanex:InitializeComponent")
            End Try

        End Sub

    End Class

End Namespace
