<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFormatStylesAdvanced
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents optControlStyle As System.Windows.Forms.RadioButton
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents optGroupRow As System.Windows.Forms.RadioButton
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents propertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents optCardHeader As System.Windows.Forms.RadioButton
    Friend WithEvents optCardCaption As System.Windows.Forms.RadioButton
    Friend WithEvents optGroupByBoxInfo As System.Windows.Forms.RadioButton
    Friend WithEvents optGroupByBox As System.Windows.Forms.RadioButton
    Friend WithEvents optSelectedRow As System.Windows.Forms.RadioButton
    Friend WithEvents optAlternatingRow As System.Windows.Forms.RadioButton
    Friend WithEvents optHeader As System.Windows.Forms.RadioButton
    Friend WithEvents optRow As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents optTotalRowStyle As System.Windows.Forms.RadioButton
    Friend WithEvents uiBtnOK As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.optControlStyle = New System.Windows.Forms.RadioButton
        Me.label2 = New System.Windows.Forms.Label
        Me.optGroupRow = New System.Windows.Forms.RadioButton
        Me.label1 = New System.Windows.Forms.Label
        Me.propertyGrid1 = New System.Windows.Forms.PropertyGrid
        Me.optCardHeader = New System.Windows.Forms.RadioButton
        Me.optCardCaption = New System.Windows.Forms.RadioButton
        Me.optGroupByBoxInfo = New System.Windows.Forms.RadioButton
        Me.optGroupByBox = New System.Windows.Forms.RadioButton
        Me.optSelectedRow = New System.Windows.Forms.RadioButton
        Me.optAlternatingRow = New System.Windows.Forms.RadioButton
        Me.optHeader = New System.Windows.Forms.RadioButton
        Me.optRow = New System.Windows.Forms.RadioButton
        Me.uiBtnOK = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.optTotalRowStyle = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'optControlStyle
        '
        Me.optControlStyle.Location = New System.Drawing.Point(35, 352)
        Me.optControlStyle.Name = "optControlStyle"
        Me.optControlStyle.Size = New System.Drawing.Size(116, 20)
        Me.optControlStyle.TabIndex = 25
        Me.optControlStyle.Text = "Control Style"
        '
        'label2
        '
        Me.label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2.Location = New System.Drawing.Point(18, 318)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(133, 36)
        Me.label2.TabIndex = 24
        Me.label2.Text = "ScrollBar and drop Down buttons style:"
        Me.label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optGroupRow
        '
        Me.optGroupRow.Location = New System.Drawing.Point(35, 183)
        Me.optGroupRow.Name = "optGroupRow"
        Me.optGroupRow.Size = New System.Drawing.Size(138, 20)
        Me.optGroupRow.TabIndex = 23
        Me.optGroupRow.Text = "Group Row Style"
        '
        'label1
        '
        Me.label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label1.Location = New System.Drawing.Point(18, 244)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(104, 20)
        Me.label1.TabIndex = 22
        Me.label1.Text = "Card View Styles:"
        Me.label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'propertyGrid1
        '
        Me.propertyGrid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.propertyGrid1.BackColor = System.Drawing.Color.White
        Me.propertyGrid1.CommandsBackColor = System.Drawing.SystemColors.Menu
        Me.propertyGrid1.HelpBackColor = System.Drawing.SystemColors.Info
        Me.propertyGrid1.LineColor = System.Drawing.Color.DodgerBlue
        Me.propertyGrid1.Location = New System.Drawing.Point(179, 11)
        Me.propertyGrid1.Name = "propertyGrid1"
        Me.propertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Alphabetical
        Me.propertyGrid1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.propertyGrid1.Size = New System.Drawing.Size(391, 492)
        Me.propertyGrid1.TabIndex = 21
        Me.propertyGrid1.UseCompatibleTextRendering = True
        Me.propertyGrid1.ViewBackColor = System.Drawing.SystemColors.Menu
        '
        'optCardHeader
        '
        Me.optCardHeader.Location = New System.Drawing.Point(35, 282)
        Me.optCardHeader.Name = "optCardHeader"
        Me.optCardHeader.Size = New System.Drawing.Size(128, 20)
        Me.optCardHeader.TabIndex = 20
        Me.optCardHeader.Text = "Card Header Style"
        '
        'optCardCaption
        '
        Me.optCardCaption.Location = New System.Drawing.Point(35, 263)
        Me.optCardCaption.Name = "optCardCaption"
        Me.optCardCaption.Size = New System.Drawing.Size(128, 20)
        Me.optCardCaption.TabIndex = 19
        Me.optCardCaption.Text = "Card Caption Style"
        '
        'optGroupByBoxInfo
        '
        Me.optGroupByBoxInfo.Location = New System.Drawing.Point(35, 164)
        Me.optGroupByBoxInfo.Name = "optGroupByBoxInfo"
        Me.optGroupByBoxInfo.Size = New System.Drawing.Size(138, 20)
        Me.optGroupByBoxInfo.TabIndex = 18
        Me.optGroupByBoxInfo.Text = "Group By Box Info Style"
        '
        'optGroupByBox
        '
        Me.optGroupByBox.Location = New System.Drawing.Point(35, 145)
        Me.optGroupByBox.Name = "optGroupByBox"
        Me.optGroupByBox.Size = New System.Drawing.Size(138, 20)
        Me.optGroupByBox.TabIndex = 17
        Me.optGroupByBox.Text = "Group By Box Style"
        '
        'optSelectedRow
        '
        Me.optSelectedRow.Location = New System.Drawing.Point(35, 117)
        Me.optSelectedRow.Name = "optSelectedRow"
        Me.optSelectedRow.Size = New System.Drawing.Size(138, 18)
        Me.optSelectedRow.TabIndex = 16
        Me.optSelectedRow.Text = "Selected Row Style"
        '
        'optAlternatingRow
        '
        Me.optAlternatingRow.Location = New System.Drawing.Point(35, 98)
        Me.optAlternatingRow.Name = "optAlternatingRow"
        Me.optAlternatingRow.Size = New System.Drawing.Size(138, 18)
        Me.optAlternatingRow.TabIndex = 15
        Me.optAlternatingRow.Text = "Alternating Row Style"
        '
        'optHeader
        '
        Me.optHeader.Location = New System.Drawing.Point(35, 40)
        Me.optHeader.Name = "optHeader"
        Me.optHeader.Size = New System.Drawing.Size(138, 20)
        Me.optHeader.TabIndex = 14
        Me.optHeader.Text = "Header Style"
        '
        'optRow
        '
        Me.optRow.Location = New System.Drawing.Point(35, 69)
        Me.optRow.Name = "optRow"
        Me.optRow.Size = New System.Drawing.Size(138, 20)
        Me.optRow.TabIndex = 13
        Me.optRow.Text = "Row Style"
        '
        'uiBtnOK
        '
        Me.uiBtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uiBtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.uiBtnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiBtnOK.Location = New System.Drawing.Point(470, 526)
        Me.uiBtnOK.Name = "uiBtnOK"
        Me.uiBtnOK.Size = New System.Drawing.Size(100, 30)
        Me.uiBtnOK.TabIndex = 28
        Me.uiBtnOK.Text = "&OK"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(18, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 20)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "List View Styles:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optTotalRowStyle
        '
        Me.optTotalRowStyle.Location = New System.Drawing.Point(35, 212)
        Me.optTotalRowStyle.Name = "optTotalRowStyle"
        Me.optTotalRowStyle.Size = New System.Drawing.Size(116, 20)
        Me.optTotalRowStyle.TabIndex = 30
        Me.optTotalRowStyle.Text = "Total Row Style"
        '
        'frmFormatStylesAdvanced
        '
        Me.AcceptButton = Me.uiBtnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(583, 568)
        Me.Controls.Add(Me.optTotalRowStyle)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.uiBtnOK)
        Me.Controls.Add(Me.optCardHeader)
        Me.Controls.Add(Me.optCardCaption)
        Me.Controls.Add(Me.optControlStyle)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.optGroupRow)
        Me.Controls.Add(Me.label1)
        Me.Controls.Add(Me.propertyGrid1)
        Me.Controls.Add(Me.optGroupByBoxInfo)
        Me.Controls.Add(Me.optGroupByBox)
        Me.Controls.Add(Me.optSelectedRow)
        Me.Controls.Add(Me.optAlternatingRow)
        Me.Controls.Add(Me.optHeader)
        Me.Controls.Add(Me.optRow)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFormatStylesAdvanced"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Format Styles Advanced"
        Me.ResumeLayout(False)

    End Sub

End Class
