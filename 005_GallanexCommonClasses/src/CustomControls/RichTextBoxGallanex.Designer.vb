Imports Gallanex.Common.Utilities

Namespace CustomControls
Partial Class RichTextBoxGallanex

	Private Sub InitializeComponent()
		Try

			Me.SuspendLayout()
			' 
			' RichTextBoxGallanex
			' 
			Me.Name = "RichTextBoxGallanex"
			Me.Size = New System.Drawing.Size(630, 150)
			Me.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
			Me.ResumeLayout(False)

		Catch ex As Exception
			LogError.Write(ex, "RichtextBoxGallanex:InitializeComponent")
		End Try

	End Sub

End Class
End Namespace
