''' <summary>
''' The import engine's about box (ImportEngine.OpenAbout): the name, version and copyright of this assembly.
''' </summary>
Public NotInheritable Class frmAboutBox
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim asm As System.Reflection.Assembly = Me.GetType().Assembly
        Dim copyright() As Object = asm.GetCustomAttributes(GetType(System.Reflection.AssemblyCopyrightAttribute), False)
        Me.Text = String.Format("About {0}", asm.GetName().Name)
        Dim lbl As New System.Windows.Forms.Label
        lbl.Dock = System.Windows.Forms.DockStyle.Fill
        lbl.Text = asm.GetName().Name & vbCrLf & String.Format("Version {0}", asm.GetName().Version) & vbCrLf & _
            If(copyright.Length > 0, CType(copyright(0), System.Reflection.AssemblyCopyrightAttribute).Copyright, "")
        Me.Controls.Add(lbl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    End Sub
End Class
