<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class wzdSelectDateField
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
        Dim EditorButtonImageOptions3 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Me.Janus_WizardPage1 = New Janus.Windows.Wizard.WizardPage()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lsbFieldName = New DevExpress.XtraEditors.ListBoxControl()
        Me.Janus_WizardPage2 = New Janus.Windows.Wizard.WizardPage()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.cboFormatString = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtFormatString = New DevExpress.XtraEditors.ButtonEdit()
        Me.wizChoosePeople = New Janus.Windows.Wizard.Wizard()
        Me.Janus_WizardPage1.SuspendLayout()
        CType(Me.lsbFieldName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Janus_WizardPage2.SuspendLayout()
        CType(Me.cboFormatString.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFormatString.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.wizChoosePeople, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Janus_WizardPage1
        '
        Me.Janus_WizardPage1.BuiltIn = ""
        Me.Janus_WizardPage1.Controls.Add(Me.LabelControl1)
        Me.Janus_WizardPage1.Controls.Add(Me.lsbFieldName)
        Me.Janus_WizardPage1.Description = "You must select a field to label"
        Me.Janus_WizardPage1.Header = "Select Date Field"
        Me.Janus_WizardPage1.Image = Nothing
        Me.Janus_WizardPage1.Location = New System.Drawing.Point(2, 2)
        Me.Janus_WizardPage1.Name = "Janus_WizardPage1"
        Me.Janus_WizardPage1.Size = New System.Drawing.Size(406, 258)
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(18, 11)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(152, 13)
        Me.LabelControl1.TabIndex = 22
        Me.LabelControl1.Text = "Choose the Date field to display"
        '
        'lsbFieldName
        '
        Me.lsbFieldName.Appearance.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lsbFieldName.Appearance.Options.UseBackColor = True
        Me.lsbFieldName.Location = New System.Drawing.Point(18, 30)
        Me.lsbFieldName.Name = "lsbFieldName"
        Me.lsbFieldName.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lsbFieldName.Size = New System.Drawing.Size(364, 200)
        Me.lsbFieldName.TabIndex = 21
        '
        'Janus_WizardPage2
        '
        Me.Janus_WizardPage2.BuiltIn = ""
        Me.Janus_WizardPage2.Controls.Add(Me.LabelControl2)
        Me.Janus_WizardPage2.Controls.Add(Me.cboFormatString)
        Me.Janus_WizardPage2.Controls.Add(Me.LabelControl3)
        Me.Janus_WizardPage2.Controls.Add(Me.txtFormatString)
        Me.Janus_WizardPage2.Header = "Choose Date Format"
        Me.Janus_WizardPage2.Image = Nothing
        Me.Janus_WizardPage2.Location = New System.Drawing.Point(2, 2)
        Me.Janus_WizardPage2.Name = "Janus_WizardPage2"
        Me.Janus_WizardPage2.Size = New System.Drawing.Size(384, 193)
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(19, 88)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(325, 19)
        Me.LabelControl2.TabIndex = 22
        Me.LabelControl2.Text = "Select a format from the dropdown or type your" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "own below."
        '
        'cboFormatString
        '
        Me.cboFormatString.Location = New System.Drawing.Point(19, 26)
        Me.cboFormatString.Name = "cboFormatString"
        Me.cboFormatString.Properties.ImmediatePopup = True
        Me.cboFormatString.Properties.Items.AddRange(New Object() {"MMMM dd, yyyy", "dddd, MMMM dd, yyyy", "dd", "MM", "yyyy", "yy"})
        Me.cboFormatString.Size = New System.Drawing.Size(364, 20)
        Me.cboFormatString.TabIndex = 21
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(19, 10)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(285, 13)
        Me.LabelControl3.TabIndex = 20
        Me.LabelControl3.Text = "Which format(s) do you want this date field to adhere to?"
        '
        'txtFormatString
        '
        Me.txtFormatString.EditValue = Global.Gallanex.Common.Components.My.MySettings.Default.DefaultDateFormat
        EditorButtonImageOptions3.Image = Global.Gallanex.Common.Components.My.Resources.Resources.AddSingleRecord
        Me.txtFormatString.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, EditorButtonImageOptions3, DevExpress.Utils.ToolTipAnchor.[Default], Nothing, Nothing, New DevExpress.Utils.ToolTipItem("Formatting Help", "Date Format Strings <font><br><b>d</b> The day of the month, from 1 through"& _ 
                        " 31.<br><b>dd</b> The day of the month, from 01 through 31." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<br><b>ddd</b> The abbreviated name of the day of the month.<br><b>dddd</b> The full name of"& _ 
                        " the day of the month.<br><b>m</b> The minute, from 0 through 59.<br><b>mm</b> The minute, from 00 through 59.<br><b>M</b> The month, from 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "through 12.<br><b>MM</b> The month, from 01 through 12.<br><b>MMM</b> The abbreviated name o"& _ 
                        "f a month.<br><b>MMMM</b> The full name of a month.<br><b>y</b> The year, from 0 to 99.<br><b>yy</b> The year, from 00 to 99.<br><b>yyy" & _ 
                        "y</b> The year as a four-digit number." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<br><b>yyyyy</b> The year as a five-digit number...</font>", DevExpress.Utils.DefaultBoolean.[True]))})
        Me.txtFormatString.Location = New System.Drawing.Point(19, 109)
        Me.txtFormatString.Name = "txtFormatString"
        Me.txtFormatString.Properties.Appearance.ForeColor = System.Drawing.Color.DodgerBlue
        Me.txtFormatString.Properties.Appearance.Options.UseForeColor = True
        Me.txtFormatString.Size = New System.Drawing.Size(364, 20)
        Me.txtFormatString.TabIndex = 18
        '
        'wizChoosePeople
        '
        Me.wizChoosePeople.NextText = "&Next   >"
        Me.wizChoosePeople.Pages.AddRange(New Janus.Windows.Wizard.WizardPage() {Me.Janus_WizardPage1, Me.Janus_WizardPage2})
        '
        'wzdSelectDateField
        '
        Me.AcceptButton = Me.wizChoosePeople.Controls.Item("OK1")
        Me.ClientSize = New System.Drawing.Size(396, 256)
        Me.Controls.Add(Me.wizChoosePeople)
        Me.Name = "wzdSelectDateField"
        Me.Text = "Make Label Wizard"
        Me.Janus_WizardPage1.ResumeLayout(False)
        Me.Janus_WizardPage1.PerformLayout()
        CType(Me.lsbFieldName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Janus_WizardPage2.ResumeLayout(False)
        Me.Janus_WizardPage2.PerformLayout()
        CType(Me.cboFormatString.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFormatString.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.wizChoosePeople, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Janus_WizardPage1 As Janus.Windows.Wizard.WizardPage
    Private WithEvents Janus_WizardPage2 As Janus.Windows.Wizard.WizardPage
    Private WithEvents wizChoosePeople As Janus.Windows.Wizard.Wizard
    Private WithEvents lsbFieldName As DevExpress.XtraEditors.ListBoxControl
    Private WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Private WithEvents txtFormatString As DevExpress.XtraEditors.ButtonEdit
    Private WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Private WithEvents cboFormatString As DevExpress.XtraEditors.ComboBoxEdit
    Private WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
End Class
