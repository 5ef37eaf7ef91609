Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

''' <summary>
''' The list component's wizard, which ComponentsBaseGallanex.LoadPreferences opens (from the layout
''' designer's RunWizard); no folder holds it, so it is written from that caller. Classes' position
''' wizard (wzdComponentPosition), opened the same way by the other field controls, gives the dock
''' buttons, DockState and OK/Cancel; the list's table, style and its toolbar, all-records and
''' mode-panel choices sit above them, starting from the component's current values.
''' </summary>
Public Class wzdListComponent
    Inherits wzdComponentPosition

    Private cboTable As ComboBox
    Private cboStyle As ComboBox
    Private chkShowToolbar As CheckBox
    Private chkShowAllRecords As CheckBox
    Private chkShowModePanel As CheckBox

    Public ReadOnly Property TableName() As String
        Get
            Return cboTable.Text
        End Get
    End Property

    ''' <summary>
    ''' The standard tables by their names; any other (a custom table) is Custom.
    ''' </summary>
    Public ReadOnly Property ACTTableName() As ACTData.ACTTableName
        Get
            Select Case TableName
                Case "Contact"
                    Return ACTData.ACTTableName.Contact
                Case "Company"
                    Return ACTData.ACTTableName.Company
                Case "Group"
                    Return ACTData.ACTTableName.Group
                Case "Opportunity"
                    Return ACTData.ACTTableName.Opportunity
                Case "Activity"
                    Return ACTData.ACTTableName.Activity
                Case Else
                    Return ACTData.ACTTableName.Custom
            End Select
        End Get
    End Property

    Public ReadOnly Property ComponentStyle() As GallanexEnumorators.ComponentStyle
        Get
            Return CType(cboStyle.SelectedItem, GallanexEnumorators.ComponentStyle)
        End Get
    End Property

    Public Shadows ReadOnly Property ShowToolbar() As Boolean
        Get
            Return chkShowToolbar.Checked
        End Get
    End Property

    Public ReadOnly Property ShowAllRecords() As Boolean
        Get
            Return chkShowAllRecords.Checked
        End Get
    End Property

    Public ReadOnly Property ShowModePanel() As Boolean
        Get
            Return chkShowModePanel.Checked
        End Get
    End Property

    Public Sub New(ByVal HostFramework As Act.Framework.ActFramework, ByVal Component As ComponentsBaseGallanex)
        MyBase.New(HostFramework, Component)

        Const Shift As Integer = 150
        For Each Existing As Control In Me.Controls
            Existing.Top += Shift
        Next
        Me.ClientSize = New Size(Me.ClientSize.Width, Me.ClientSize.Height + Shift)

        Dim lblTable As New Label With {.Name = "lblTable", .Text = "Table:", .Location = New Point(12, 12), .AutoSize = True}
        cboTable = New ComboBox With {.Name = "cboTable", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(90, 9), .Width = 175}
        Dim lblStyle As New Label With {.Name = "lblStyle", .Text = "Style:", .Location = New Point(12, 41), .AutoSize = True}
        cboStyle = New ComboBox With {.Name = "cboStyle", .DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(90, 38), .Width = 175}
        chkShowToolbar = New CheckBox With {.Name = "chkShowToolbar", .Text = "Show toolbar", .Location = New Point(12, 68), .AutoSize = True}
        chkShowAllRecords = New CheckBox With {.Name = "chkShowAllRecords", .Text = "Show all records", .Location = New Point(12, 92), .AutoSize = True}
        chkShowModePanel = New CheckBox With {.Name = "chkShowModePanel", .Text = "Show mode panel", .Location = New Point(12, 116), .AutoSize = True}
        Me.Controls.AddRange(New Control() {lblTable, cboTable, lblStyle, cboStyle, chkShowToolbar, chkShowAllRecords, chkShowModePanel})

        ' The custom tables as the table wizard (wzdSelectTable) lists them, then the standard ones.
        For Each CustomEntity As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities
            If CustomEntity.Name.StartsWith(ACTData.GALLANEX_EXTENDED) Then Continue For
            If CustomEntity.Name = ACTData.GALLANEX_RELATION_ENTITY_NAME Then Continue For
            cboTable.Items.Add(CustomEntity.Name)
        Next
        cboTable.Items.AddRange(New Object() {"Contact", "Company", "Group", "Opportunity", "Activity"})
        If Not String.IsNullOrEmpty(Component.TableName) AndAlso Not cboTable.Items.Contains(Component.TableName) Then
            cboTable.Items.Add(Component.TableName)
        End If
        cboTable.SelectedItem = Component.TableName
        If cboTable.SelectedIndex = -1 Then cboTable.SelectedIndex = 0

        For Each Style As GallanexEnumorators.ComponentStyle In [Enum].GetValues(GetType(GallanexEnumorators.ComponentStyle))
            cboStyle.Items.Add(Style)
        Next
        cboStyle.SelectedItem = Component.ComponentStyle

        chkShowToolbar.Checked = Component.ShowToolbar
        chkShowAllRecords.Checked = Component.ShowAllRecords
        chkShowModePanel.Checked = Component.ShowModePanel
    End Sub

End Class
