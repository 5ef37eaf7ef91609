' Dialog for choosing a custom sub-entity table and the display mode of up to six dashboard
' panels, read back by the caller through its properties once the dialog closes with OK. The
' constructor fills the table list and the six mode combo boxes, then selects a first mode for
' panel 1. Each combo change runs UpdatePanel, which sets that panel's label image and, for panels
' 2 to 6, enables or disables its design button. A design button opens
' frmDashboardDesignerChartControl seeded with that panel's statement, where clause and table
' name, and copies the three edited values back only when the designer returns OK. The OK button
' is enabled only while a table is selected.
Imports Gallanex.Common.Classes

Public Class frmSelectEntityMultiPanel

    ''' <summary>
    ''' Three parallel sets of six strings, where suffix n (none for 1) belongs to panel n.
    ''' ShowDesignerForm reads and writes slots 2 to 6, while slot 1 is reached only through its
    ''' public properties.
    ''' </summary>
    Private _SQLSelectStatment As String
    Private _SQLSelectStatment2 As String
    Private _SQLSelectStatment3 As String
    Private _SQLSelectStatment4 As String
    Private _SQLSelectStatment5 As String
    Private _SQLSelectStatment6 As String
    Private _SQLSelectWhereClause As String
    Private _SQLSelectWhereClause2 As String
    Private _SQLSelectWhereClause3 As String
    Private _SQLSelectWhereClause4 As String
    Private _SQLSelectWhereClause5 As String
    Private _SQLSelectWhereClause6 As String
    Private _SQLSelectTableName As String
    Private _SQLSelectTableName2 As String
    Private _SQLSelectTableName3 As String
    Private _SQLSelectTableName4 As String
    Private _SQLSelectTableName5 As String
    Private _SQLSelectTableName6 As String

    Private HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Used to list the custom sub-entities in the constructor and handed to every designer dialog
    ''' that ShowDesignerForm opens.
    ''' </summary>
    Private HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Table name for panel 1; like the statement and where clause properties below, it only stores
    ''' what the caller or a designer dialog put there.
    ''' </summary>
    Public Property SQLSelectTableName() As String
        Get
            Return _SQLSelectTableName
        End Get
        Set(ByVal value As String)
            _SQLSelectTableName = value
        End Set
    End Property

    ''' <summary>
    ''' For slots 2 to 6 this value is passed into the designer and replaced with the designer's
    ''' table name when it closes with OK.
    ''' </summary>
    Public Property SQLSelectTableName2() As String
        Get
            Return _SQLSelectTableName2
        End Get
        Set(ByVal value As String)
            _SQLSelectTableName2 = value
        End Set
    End Property

    Public Property SQLSelectTableName3() As String
        Get
            Return _SQLSelectTableName3
        End Get
        Set(ByVal value As String)
            _SQLSelectTableName3 = value
        End Set
    End Property

    Public Property SQLSelectTableName4() As String
        Get
            Return _SQLSelectTableName4
        End Get
        Set(ByVal value As String)
            _SQLSelectTableName4 = value
        End Set
    End Property

    Public Property SQLSelectTableName5() As String
        Get
            Return _SQLSelectTableName5
        End Get
        Set(ByVal value As String)
            _SQLSelectTableName5 = value
        End Set
    End Property

    Public Property SQLSelectTableName6() As String
        Get
            Return _SQLSelectTableName6
        End Get
        Set(ByVal value As String)
            _SQLSelectTableName6 = value
        End Set
    End Property

    Public Property SQLSelectWhereClause() As String
        Get
            Return _SQLSelectWhereClause
        End Get
        Set(ByVal value As String)
            _SQLSelectWhereClause = value
        End Set
    End Property

    Public Property SQLSelectWhereClause2() As String
        Get
            Return _SQLSelectWhereClause2
        End Get
        Set(ByVal value As String)
            _SQLSelectWhereClause2 = value
        End Set
    End Property

    Public Property SQLSelectWhereClause3() As String
        Get
            Return _SQLSelectWhereClause3
        End Get
        Set(ByVal value As String)
            _SQLSelectWhereClause3 = value
        End Set
    End Property

    Public Property SQLSelectWhereClause4() As String
        Get
            Return _SQLSelectWhereClause4
        End Get
        Set(ByVal value As String)
            _SQLSelectWhereClause4 = value
        End Set
    End Property

    Public Property SQLSelectWhereClause5() As String
        Get
            Return _SQLSelectWhereClause5
        End Get
        Set(ByVal value As String)
            _SQLSelectWhereClause5 = value
        End Set
    End Property

    Public Property SQLSelectWhereClause6() As String
        Get
            Return _SQLSelectWhereClause6
        End Get
        Set(ByVal value As String)
            _SQLSelectWhereClause6 = value
        End Set
    End Property

    ''' <summary>
    ''' Statement text for panel 1, kept alongside the matching where clause and table name so the
    ''' three always travel together.
    ''' </summary>
    Public Property SQLSelectStatment() As String
        Get
            Return _SQLSelectStatment
        End Get
        Set(ByVal value As String)
            _SQLSelectStatment = value
        End Set
    End Property

    Public Property SQLSelectStatment2() As String
        Get
            Return _SQLSelectStatment2
        End Get
        Set(ByVal value As String)
            _SQLSelectStatment2 = value
        End Set
    End Property

    Public Property SQLSelectStatment3() As String
        Get
            Return _SQLSelectStatment3
        End Get
        Set(ByVal value As String)
            _SQLSelectStatment3 = value
        End Set
    End Property

    Public Property SQLSelectStatment4() As String
        Get
            Return _SQLSelectStatment4
        End Get
        Set(ByVal value As String)
            _SQLSelectStatment4 = value
        End Set
    End Property

    Public Property SQLSelectStatment5() As String
        Get
            Return _SQLSelectStatment5
        End Get
        Set(ByVal value As String)
            _SQLSelectStatment5 = value
        End Set
    End Property

    Public Property SQLSelectStatment6() As String
        Get
            Return _SQLSelectStatment6
        End Get
        Set(ByVal value As String)
            _SQLSelectStatment6 = value
        End Set
    End Property


    ''' <summary>
    ''' Reading this needs a selected item, since the getter calls ToString on SelectedItem; the
    ''' caller can rely on one only after OK, which is enabled only with a selection.
    ''' </summary>
    Public Property SelectedCustomTable() As String
        Get
            Return lstCustomTables.SelectedItem.ToString
        End Get
        Set(ByVal value As String)
            lstCustomTables.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Panel 1's combo holds ChartControl, ListView and PivotGrid but not None, so panel 1 cannot
    ''' be switched off the way panels 2 to 6 can.
    ''' </summary>
    Public Property EntityDashboardMode() As GallanexEnums.EntityDashboardMode
        Get
            Return cbo1.SelectedItem
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            cbo1.SelectedItem = value
        End Set
    End Property

    ''' <summary>
    ''' Panels 2 to 6 also list None, and each starts on None after construction, so an untouched
    ''' panel reports None.
    ''' </summary>
    Public Property EntityDashboardMode2() As GallanexEnums.EntityDashboardMode
        Get
            Return CType(cbo2.SelectedItem, Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode)
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            cbo2.SelectedItem = value
        End Set
    End Property

    Public Property EntityDashboardMode3() As GallanexEnums.EntityDashboardMode
        Get
            Return CType(cbo3.SelectedItem, Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode)
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            cbo3.SelectedItem = value
        End Set
    End Property

    Public Property EntityDashboardMode4() As GallanexEnums.EntityDashboardMode
        Get
            Return CType(cbo4.SelectedItem, Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode)
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            cbo4.SelectedItem = value
        End Set
    End Property

    Public Property EntityDashboardMode5() As GallanexEnums.EntityDashboardMode
        Get
            Return CType(cbo5.SelectedItem, Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode)
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            cbo5.SelectedItem = value
        End Set
    End Property

    Public Property EntityDashboardMode6() As GallanexEnums.EntityDashboardMode
        Get
            Return CType(cbo6.SelectedItem, Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode)
        End Get
        Set(ByVal value As GallanexEnums.EntityDashboardMode)
            cbo6.SelectedItem = value
        End Set
    End Property


    ''' <summary>
    ''' Steps run in a fixed order: designer controls first, then the host references, then the
    ''' table list, then the combo items, and only then the panel 1 selection, because each step
    ''' uses the controls or data set up before it.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework

        ' Each descriptor's Name is added to the list as it is, so SelectedCustomTable later
        ' returns that name's string form.
        Dim CustomEntityList() As Act.Framework.CustomEntities.CustomEntityDescriptor = HostFramework.CustomEntities.GetCustomSubEntities
        For Each entity As Act.Framework.CustomEntities.CustomEntityDescriptor In CustomEntityList
            ' When the display-errors file exists, every custom sub-entity is listed. Otherwise
            ' names starting with GALLANEX_EXTENDED and the relation entity are left out.
            If Not System.IO.File.Exists(Gallanex.Common.Utilities.LogError.DisplayErrorsFileName) Then
                If entity.Name.ToString.StartsWith(Gallanex.Common.Classes.ACTData.GALLANEX_EXTENDED) Then
                    Continue For
                End If
                If entity.Name.ToString = Gallanex.Common.Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME Then
                    Continue For
                End If
                lstCustomTables.Items.Add(entity.Name)
            Else
                lstCustomTables.Items.Add(entity.Name)
            End If
        Next

        ' Items must exist before any SelectedIndex or SelectedItem is set; filling cbo2 to cbo6
        ' here already fires their change events and runs UpdatePanel for those panels.
        populateDropDowns()
        ' Index 0 is ChartControl, the first item added; the change event runs UpdatePanel(cbo1,
        ' lbl1), which gives lbl1 the "chart" image.
        cbo1.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Panel 1 is filled inline without None; panels 2 to 6 go through the shared helper that adds
    ''' None and selects it.
    ''' </summary>
    Private Sub populateDropDowns()
        cbo1.Items.Add(GallanexEnums.EntityDashboardMode.ChartControl)
        cbo1.Items.Add(GallanexEnums.EntityDashboardMode.ListView)
        cbo1.Items.Add(GallanexEnums.EntityDashboardMode.PivotGrid)

        AddEntityDashboardMode(cbo2)
        AddEntityDashboardMode(cbo3)
        AddEntityDashboardMode(cbo4)
        AddEntityDashboardMode(cbo5)
        AddEntityDashboardMode(cbo6)

    End Sub

    ''' <summary>
    ''' Adds the three display modes plus None, in that order, then selects None, index 3. That
    ''' selection fires the combo's SelectedIndexChanged, so UpdatePanel clears the label image and
    ''' disables the design button before the dialog is shown.
    ''' </summary>
    Private Sub AddEntityDashboardMode(ByVal combobox As ComboBox)
        combobox.Items.Add(GallanexEnums.EntityDashboardMode.ChartControl)
        combobox.Items.Add(GallanexEnums.EntityDashboardMode.ListView)
        combobox.Items.Add(GallanexEnums.EntityDashboardMode.PivotGrid)
        combobox.Items.Add(GallanexEnums.EntityDashboardMode.None)
        combobox.SelectedItem = GallanexEnums.EntityDashboardMode.None
    End Sub

    Private Sub lstCustomTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCustomTables.SelectedIndexChanged
        ' Runs on every selection change, enabling OK when an item is selected and disabling it
        ' when the index drops back to -1.
        uiBtnOK.Enabled = (lstCustomTables.SelectedIndex <> -1)
    End Sub

    Private Sub cbo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo1.SelectedIndexChanged
        ' Panel 1 passes no design button, so UpdatePanel only changes its label image.
        UpdatePanel(cbo1, lbl1)
    End Sub
    ''' <summary>
    ''' Panels 2 to 6 pass their own design button so choosing None also greys it out.
    ''' </summary>
    Private Sub cbo2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo2.SelectedIndexChanged
        UpdatePanel(cbo2, lbl2, uiBttnDesign2)
    End Sub
    Private Sub cbo3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo3.SelectedIndexChanged
        UpdatePanel(cbo3, lbl3, uiBttnDesign3)
    End Sub
    Private Sub cbo4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo4.SelectedIndexChanged
        UpdatePanel(cbo4, lbl4, uiBttnDesign4)
    End Sub
    Private Sub cbo5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo5.SelectedIndexChanged
        UpdatePanel(cbo5, lbl5, uiBttnDesign5)
    End Sub
    Private Sub cbo6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo6.SelectedIndexChanged
        UpdatePanel(cbo6, lbl6, uiBttnDesign6)
    End Sub

    ''' <summary>
    ''' Maps the combo's current mode to an image key on the label and, when a design button is
    ''' given, enables it for any mode other than None. Errors are shown to the user, not rethrown,
    ''' so a failure here does not stop the event that called it.
    ''' </summary>
    Private Sub UpdatePanel(ByVal combobox As ComboBox, ByVal label As Label, Optional ByVal DesignButton As Button = Nothing)
        Try

            ' For example, choosing PivotGrid in cbo4 sets lbl4.ImageKey to "pivot" and enables
            ' uiBttnDesign4, while choosing None sets the key to Nothing and disables the button.
            Select Case CType(combobox.SelectedItem, Gallanex.Common.Classes.GallanexEnums.EntityDashboardMode)
                Case Classes.GallanexEnums.EntityDashboardMode.ChartControl
                    label.ImageKey = "chart"
                Case Classes.GallanexEnums.EntityDashboardMode.ListView
                    label.ImageKey = "listview"
                Case Classes.GallanexEnums.EntityDashboardMode.PivotGrid
                    label.ImageKey = "pivot"
                Case Else
                    label.ImageKey = Nothing
            End Select
            ' Only panels 2 to 6 reach this branch; DesignButton stays Nothing for panel 1.
            If DesignButton IsNot Nothing Then
                'update the design button
                If combobox.SelectedItem = GallanexEnums.EntityDashboardMode.None Then
                    DesignButton.Enabled = False
                Else
                    DesignButton.Enabled = True
                End If
            End If
        Catch ex As Exception
            ' The caption names the method so a message can be traced back to this handler.
            MessageBox.Show(ex.Message, "UpdatePanel", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Each design button sends a fixed panel name, and ShowDesignerForm uses that name to pick the
    ''' matching slot of statement, where clause and table name.
    ''' </summary>
    Private Sub uiBttnDesign2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBttnDesign2.Click
        ShowDesignerForm("Panel2")
    End Sub

    Private Sub uiBttnDesign3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBttnDesign3.Click
        ShowDesignerForm("Panel3")
    End Sub

    Private Sub uiBttnDesign4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBttnDesign4.Click
        ShowDesignerForm("Panel4")
    End Sub

    Private Sub uiBttnDesign5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBttnDesign5.Click
        ShowDesignerForm("Panel5")
    End Sub

    Private Sub uiBttnDesign6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBttnDesign6.Click
        ShowDesignerForm("Panel6")
    End Sub


    ''' <summary>
    ''' A name that matches no Case falls through and does nothing. Every branch is the same apart
    ''' from the slot number, so a change to one panel's flow has to be made in all five branches.
    ''' </summary>
    Private Sub ShowDesignerForm(ByVal panelName As String)
        Try
            Select Case panelName
                Case "Panel2"
                    ' The designer starts from the panel's current values, so reopening it
                    ' continues the earlier design; Using disposes the designer form once the
                    ' branch ends, whatever the result.
                    Using frmDesigner As New frmDashboardDesignerChartControl(HostFramework, Me.SQLSelectStatment2, Me.SQLSelectWhereClause2, Me.SQLSelectTableName2)
                    ' Only an OK result writes the three values back; cancelling leaves the
                    ' panel's earlier statement, where clause and table name unchanged.
                    If frmDesigner.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Me.SQLSelectStatment2 = frmDesigner.SQLSelectStatment
                        Me.SQLSelectWhereClause2 = frmDesigner.SQLSelectWhereClause
                        Me.SQLSelectTableName2 = frmDesigner.SQLSelectTableName
                    End If
                    End Using
                Case "Panel3"
                    Using frmDesigner As New frmDashboardDesignerChartControl(HostFramework, Me.SQLSelectStatment3, Me.SQLSelectWhereClause3, Me.SQLSelectTableName3)
                    If frmDesigner.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Me.SQLSelectStatment3 = frmDesigner.SQLSelectStatment
                        Me.SQLSelectWhereClause3 = frmDesigner.SQLSelectWhereClause
                        Me.SQLSelectTableName3 = frmDesigner.SQLSelectTableName
                    End If
                    End Using
                Case "Panel4"
                    Using frmDesigner As New frmDashboardDesignerChartControl(HostFramework, Me.SQLSelectStatment4, Me.SQLSelectWhereClause4, Me.SQLSelectTableName4)
                    If frmDesigner.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Me.SQLSelectStatment4 = frmDesigner.SQLSelectStatment
                        Me.SQLSelectWhereClause4 = frmDesigner.SQLSelectWhereClause
                        Me.SQLSelectTableName4 = frmDesigner.SQLSelectTableName
                    End If
                    End Using
                Case "Panel5"
                    Using frmDesigner As New frmDashboardDesignerChartControl(HostFramework, Me.SQLSelectStatment5, Me.SQLSelectWhereClause5, Me.SQLSelectTableName5)
                    If frmDesigner.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Me.SQLSelectStatment5 = frmDesigner.SQLSelectStatment
                        Me.SQLSelectWhereClause5 = frmDesigner.SQLSelectWhereClause
                        Me.SQLSelectTableName5 = frmDesigner.SQLSelectTableName
                    End If
                    End Using
                Case "Panel6"
                    Using frmDesigner As New frmDashboardDesignerChartControl(HostFramework, Me.SQLSelectStatment6, Me.SQLSelectWhereClause6, Me.SQLSelectTableName6)
                    If frmDesigner.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Me.SQLSelectStatment6 = frmDesigner.SQLSelectStatment
                        Me.SQLSelectWhereClause6 = frmDesigner.SQLSelectWhereClause
                        Me.SQLSelectTableName6 = frmDesigner.SQLSelectTableName
                    End If
                    End Using
            End Select

        Catch ex As Exception
            ' Any failure while creating or showing a designer is reported here, and the panel's
            ' stored values stay as they were unless the write-back had already run.
            MessageBox.Show(ex.Message, "ShowDesignerForm", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Setting DialogResult to OK is what lets the caller tell this close apart from a cancel and
    ''' then read the table, modes and statements from the properties.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
