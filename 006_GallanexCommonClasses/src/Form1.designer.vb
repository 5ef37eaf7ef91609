<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.UsrExplorer1 = New Gallanex.Common.Classes.usrExplorer()
        Me.SuspendLayout()
        '
        'UsrExplorer1
        '
        Me.UsrExplorer1.BackColor = System.Drawing.Color.White
        Me.UsrExplorer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.UsrExplorer1.ColumnName = ""
        Me.UsrExplorer1.CurrentPath = ""
        Me.UsrExplorer1.EntityBindingSource = Nothing
        Me.UsrExplorer1.EntityDescriptor = Nothing
        Me.UsrExplorer1.EntityManager = Nothing
        Me.UsrExplorer1.EntityName = ""
        Me.UsrExplorer1.EntityNameParent = ""
        Me.UsrExplorer1.FieldName = ""
        Me.UsrExplorer1.FieldNameDescription = ""
        Me.UsrExplorer1.Fonts = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UsrExplorer1.HostControl = Me.UsrExplorer1
        Me.UsrExplorer1.Location = New System.Drawing.Point(12, 12)
        Me.UsrExplorer1.Name = "UsrExplorer1"
        Me.UsrExplorer1.RunDesignerWizard = True
        Me.UsrExplorer1.ShowOptions = True
        Me.UsrExplorer1.Size = New System.Drawing.Size(751, 416)
        Me.UsrExplorer1.StartupPath = ""
        Me.UsrExplorer1.TabIndex = 0
        Me.UsrExplorer1.TableType = ACTData.ACTTableName.TBL_CONTACT
        Me.UsrExplorer1.TableTypeParent = ACTData.ACTTableName.TBL_CONTACT
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.UsrExplorer1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UsrExplorer1 As Gallanex.Common.Classes.usrExplorer
End Class
