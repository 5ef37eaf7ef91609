' Lays out a 210 by 26 field row: a left panel holding a caption label, and a right panel that
' stacks a plain TextBox, five DevExpress editors and a field-name label, all docked Fill and
' hidden, plus an indicator panel and a "..." button docked Right. InitializeComponent wraps the
' setup in BeginInit/EndInit on each editor's Properties and in SuspendLayout/ResumeLayout on the
' panels. This applies property changes and layout once at the end, not after each assignment.
' Dispose releases the designer container before the base control. The fields hold pick-list
' settings, Act entity, activity and role references, and a cached rounded path, and four events
' are declared.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports Gallanex.Common.Classes.ExtensionMethods.ControlExtensionMethods
Imports Gallanex.Common.Classes.MyBusinessObjects
Imports Gallanex.Common.Toolkit.Utilities
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils.Menu

Namespace CustomControls
Partial Public Class BaseControl
    Inherits System.Windows.Forms.UserControl
    Implements Act.Shared.ComponentModel.IHostControlBoundComponent

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component list throws, so
        ' the window handle and child controls are still released.
        Try
            ' The component list is touched only on an explicit Dispose call, not from a
            ' finalizer. It is also skipped when it is Nothing, which is the case when the
            ' designer created no components.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container disposes each component that was added to it.
                components.Dispose()
            End If
        Finally
            ' This runs last, after the component list, so that the list is released while the
            ' control still exists.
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DateEdit1 = New DevExpress.XtraEditors.DateEdit()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.LookUpEdit1 = New DevExpress.XtraEditors.LookUpEdit()
        Me.CheckedComboBoxEdit1 = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.HyperLinkEdit1 = New DevExpress.XtraEditors.HyperLinkEdit()
        Me.PanelIndicator = New System.Windows.Forms.Panel()
        Me.PanelLeftLabel = New System.Windows.Forms.Panel()
        Me.PanelRightControls = New System.Windows.Forms.Panel()
        Me.LabelFieldName = New System.Windows.Forms.Label()
        CType(Me.DateEdit1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckedComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HyperLinkEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLeftLabel.SuspendLayout()
        Me.PanelRightControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(86, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(20, 20)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'TextBox1
        '
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.TextBox1.Location = New System.Drawing.Point(0, 2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(106, 15)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(2)
        Me.Label1.Size = New System.Drawing.Size(98, 22)
        Me.Label1.TabIndex = 3
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DateEdit1
        '
        Me.DateEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DateEdit1.EditValue = New Date(CType(0, Long))
        Me.DateEdit1.Location = New System.Drawing.Point(0, 2)
        Me.DateEdit1.Name = "DateEdit1"
        Me.DateEdit1.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!)
        Me.DateEdit1.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.DateEdit1.Properties.Appearance.Options.UseFont = True
        Me.DateEdit1.Properties.Appearance.Options.UseForeColor = True
        Me.DateEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.DateEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit1.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.DateEdit1.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.DateEdit1.Properties.MaskSettings.Set("mask", "d")
        Me.DateEdit1.Properties.VistaDisplayMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.DateEdit1.Size = New System.Drawing.Size(106, 20)
        Me.DateEdit1.TabIndex = 2
        Me.DateEdit1.Visible = False
        '
        'TextEdit1
        '
        Me.TextEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextEdit1.EditValue = ""
        Me.TextEdit1.Location = New System.Drawing.Point(0, 2)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!)
        Me.TextEdit1.Properties.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.TextEdit1.Properties.Appearance.Options.UseFont = True
        Me.TextEdit1.Properties.Appearance.Options.UseForeColor = True
        Me.TextEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TextEdit1.Size = New System.Drawing.Size(106, 20)
        Me.TextEdit1.TabIndex = 0
        Me.TextEdit1.Visible = False
        '
        'LookUpEdit1
        '
        Me.LookUpEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LookUpEdit1.EditValue = ""
        Me.LookUpEdit1.Location = New System.Drawing.Point(0, 2)
        Me.LookUpEdit1.Name = "LookUpEdit1"
        Me.LookUpEdit1.Properties.AllowMouseWheel = False
        Me.LookUpEdit1.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!)
        Me.LookUpEdit1.Properties.Appearance.Options.UseFont = True
        Me.LookUpEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.LookUpEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.LookUpEdit1.Size = New System.Drawing.Size(106, 20)
        Me.LookUpEdit1.TabIndex = 4
        Me.LookUpEdit1.Visible = False
        '
        'CheckedComboBoxEdit1
        '
        Me.CheckedComboBoxEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CheckedComboBoxEdit1.EditValue = ""
        Me.CheckedComboBoxEdit1.Location = New System.Drawing.Point(0, 2)
        Me.CheckedComboBoxEdit1.Name = "CheckedComboBoxEdit1"
        Me.CheckedComboBoxEdit1.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!)
        Me.CheckedComboBoxEdit1.Properties.Appearance.Options.UseFont = True
        Me.CheckedComboBoxEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.CheckedComboBoxEdit1.Size = New System.Drawing.Size(106, 20)
        Me.CheckedComboBoxEdit1.TabIndex = 47
        Me.CheckedComboBoxEdit1.Visible = False
        '
        'HyperLinkEdit1
        '
        Me.HyperLinkEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HyperLinkEdit1.EditValue = ""
        Me.HyperLinkEdit1.Location = New System.Drawing.Point(0, 2)
        Me.HyperLinkEdit1.Name = "HyperLinkEdit1"
        Me.HyperLinkEdit1.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!)
        Me.HyperLinkEdit1.Properties.Appearance.Options.UseFont = True
        Me.HyperLinkEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.HyperLinkEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.HyperLinkEdit1.Size = New System.Drawing.Size(106, 20)
        Me.HyperLinkEdit1.TabIndex = 42
        Me.HyperLinkEdit1.Visible = False
        '
        'PanelIndicator
        '
        Me.PanelIndicator.BackColor = System.Drawing.Color.SeaShell
        Me.PanelIndicator.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelIndicator.Location = New System.Drawing.Point(68, 2)
        Me.PanelIndicator.Name = "PanelIndicator"
        Me.PanelIndicator.Size = New System.Drawing.Size(18, 20)
        Me.PanelIndicator.TabIndex = 43
        Me.PanelIndicator.Visible = False
        '
        'PanelLeftLabel
        '
        Me.PanelLeftLabel.Controls.Add(Me.Label1)
        Me.PanelLeftLabel.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeftLabel.Location = New System.Drawing.Point(2, 2)
        Me.PanelLeftLabel.Name = "PanelLeftLabel"
        Me.PanelLeftLabel.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.PanelLeftLabel.Size = New System.Drawing.Size(100, 22)
        Me.PanelLeftLabel.TabIndex = 44
        '
        'PanelRightControls
        '
        Me.PanelRightControls.Controls.Add(Me.LabelFieldName)
        Me.PanelRightControls.Controls.Add(Me.PanelIndicator)
        Me.PanelRightControls.Controls.Add(Me.Button1)
        Me.PanelRightControls.Controls.Add(Me.TextEdit1)
        Me.PanelRightControls.Controls.Add(Me.TextBox1)
        Me.PanelRightControls.Controls.Add(Me.DateEdit1)
        Me.PanelRightControls.Controls.Add(Me.HyperLinkEdit1)
        Me.PanelRightControls.Controls.Add(Me.LookUpEdit1)
        Me.PanelRightControls.Controls.Add(Me.CheckedComboBoxEdit1)
        Me.PanelRightControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRightControls.Location = New System.Drawing.Point(102, 2)
        Me.PanelRightControls.Name = "PanelRightControls"
        Me.PanelRightControls.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.PanelRightControls.Size = New System.Drawing.Size(106, 22)
        Me.PanelRightControls.TabIndex = 45
        '
        'LabelFieldName
        '
        Me.LabelFieldName.BackColor = System.Drawing.Color.Transparent
        Me.LabelFieldName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelFieldName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        Me.LabelFieldName.Location = New System.Drawing.Point(0, 2)
        Me.LabelFieldName.Name = "LabelFieldName"
        Me.LabelFieldName.Padding = New System.Windows.Forms.Padding(2)
        Me.LabelFieldName.Size = New System.Drawing.Size(68, 20)
        Me.LabelFieldName.TabIndex = 44
        Me.LabelFieldName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelFieldName.Visible = False
        '
        'BaseControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PanelRightControls)
        Me.Controls.Add(Me.PanelLeftLabel)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "BaseControl"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Size = New System.Drawing.Size(210, 26)
        CType(Me.DateEdit1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckedComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HyperLinkEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLeftLabel.ResumeLayout(False)
        Me.PanelRightControls.ResumeLayout(False)
        Me.PanelRightControls.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' Every editor below is docked Fill inside PanelRightControls and starts hidden. Any editor
    ''' made visible shares the same area, together with LabelFieldName, which is also docked Fill
    ''' there.
    ''' </summary>
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' Its EditValue starts as New Date(0), which is zero ticks, the minimum Date value. Mask "d"
    ''' shows and accepts the short date pattern.
    ''' </summary>
    Friend WithEvents DateEdit1 As DevExpress.XtraEditors.DateEdit
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' This box is borderless and only 15 pixels high, while the DevExpress editors are 20.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' AllowMouseWheel is False, so turning the wheel over the closed editor does not change the
    ''' selected value.
    ''' </summary>
    Friend WithEvents LookUpEdit1 As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents CheckedComboBoxEdit1 As DevExpress.XtraEditors.CheckedComboBoxEdit
    ''' <summary>
    ''' TextEditStyle Standard lets the user type into the link text instead of only clicking it.
    ''' </summary>
    Friend WithEvents HyperLinkEdit1 As DevExpress.XtraEditors.HyperLinkEdit
    ''' <summary>
    ''' PanelIndicator and Button1 are docked Right in PanelRightControls. They take their width
    ''' from the Fill area only while visible.
    ''' </summary>
    Friend WithEvents PanelIndicator As System.Windows.Forms.Panel
    ''' <summary>
    ''' The panel is 100 wide with 2 pixels of right padding, so Label1 fills 98 and leaves a gap
    ''' before the editors.
    ''' </summary>
    Friend WithEvents PanelLeftLabel As System.Windows.Forms.Panel
    ''' <summary>
    ''' The control is 210 by 26 with 2 pixels of padding, which leaves 206 by 22. The left panel
    ''' takes 100, so this panel starts at x=102 and is 106 wide. Its top padding of 2 places the
    ''' 20-high editors at y=2.
    ''' </summary>
    Friend WithEvents PanelRightControls As System.Windows.Forms.Panel
    Friend WithEvents LabelFieldName As System.Windows.Forms.Label


    Private _customPickList As System.Data.DataTable
    Private _PickListExcelFile As String
    Private _PickListExcelSheetName As String
    Private _PickListCascadeTable As String
    Private _PickListPosition As Integer

    Private _DBFieldDescriptorDescription As Act.Framework.ComponentModel.DBFieldDescriptor
    Private _actCustomFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

    Private bmpParent As System.Drawing.Bitmap

    Private _preferences As Preferences_Impact
    Private _entityDescriptor As Act.Framework.CustomEntities.CustomEntityDescriptor
    Private _entityBindingSource As System.Windows.Forms.BindingSource
    Private _entityManager As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _entityManagerParent As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private _activity As Act.Framework.Activities.Activity
    Private _activityTemplate As Act.Framework.Activities.ActivityTemplate

    Private _EntityIDFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor
    Private _EntityNameFieldDescriptor As Act.Framework.CustomEntities.CustomEntityFieldDescriptor

    Private _textBoxType As TextBoxType
    Private _panelType As PanelType

    Private _UserRole As Act.Framework.Roles.Role

    Private itemLookup As DevExpress.Utils.Menu.DXMenuItem
    Private _checkedBottomPanel As System.Windows.Forms.Panel

    ''' <summary>
    ''' GraphicsPath owns a GDI+ handle and is IDisposable. The rectangle and radius are stored next
    ''' to it so the path can be compared against the current geometry.
    ''' </summary>
    Private _roundedPath As System.Drawing.Drawing2D.GraphicsPath
    Private _roundedPathRect As System.Drawing.Rectangle
    Private _roundedPathRadius As Integer

    ''' <summary>
    ''' EditValueChanged is this control's own event and is separate from the same-named events on
    ''' the DevExpress editors it contains.
    ''' </summary>
    Public Event ValChanged As ValueChangedHandler
    Public Event TxtChanged As TextChangedHandler
    Public Event TableTypeParentChanged As TextChangedHandler
    Public Event EditValueChanged As EditValueChangedHandler

End Class
End Namespace
