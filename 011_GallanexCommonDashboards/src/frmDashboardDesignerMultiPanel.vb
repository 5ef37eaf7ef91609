' Builds a dialog where the user picks one entity from a list, chooses a display style for each of
' six numbered panels, and confirms with OK. The constructor lists the host framework's custom
' sub-entities, adds five built-in entity names, sorts the list, and preselects the current entity
' or else the first item. Each style combo box's SelectedIndexChanged handler calls UpdatePanel.
' UpdatePanel sets the matching label's image and, for panels 2 to 6, enables or disables that
' panel's design button. The mode and table properties read and write the control selections
' directly, while the SQL string properties are plain stored values.
Imports Gallanex.Common.WebService.MainService
Imports Gallanex.Common.Classes

Public Class frmDashboardDesignerMultiPanel
    ''' <summary>
    ''' Six parallel groups of select statement, where clause and table name strings, numbered 1 (no
    ''' suffix) to 6. They are reached only through the matching public properties below and start
    ''' as Nothing until a caller assigns them.
    ''' </summary>
    Private _SQLSelectStatment As String
    Private _SQLSelectStatment2 As String
    Private _SQLSelectStatment3 As String
    Private _SQLSelectStatment4 As String
    Private _SQLSelectStatment5 As String
    Private _SQLSelectStatment6 As String
    Private _SQLSelectWhereClause As String '-- Set this equal to something to force the WHERE clause
    Private _SQLSelectWhereClause2 As String '-- Set this equal to something to force the WHERE clause
    Private _SQLSelectWhereClause3 As String '-- Set this equal to something to force the WHERE clause
    Private _SQLSelectWhereClause4 As String '-- Set this equal to something to force the WHERE clause
    Private _SQLSelectWhereClause5 As String '-- Set this equal to something to force the WHERE clause
    Private _SQLSelectWhereClause6 As String '-- Set this equal to something to force the WHERE clause
    Private _SQLSelectTableName As String
    Private _SQLSelectTableName2 As String
    Private _SQLSelectTableName3 As String
    Private _SQLSelectTableName4 As String
    Private _SQLSelectTableName5 As String
    Private _SQLSelectTableName6 As String

    ''' <summary>
    ''' Host objects and entity name passed into the constructor. HostFramework supplies the custom
    ''' sub-entity list, and CurrentEntitytName is the entry the constructor tries to preselect.
    ''' </summary>
    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    Private CurrentEntitytName As String

    Public Property SQLSelectTableName() As String
        Get
            Return _SQLSelectTableName
        End Get
        Set(ByVal value As String)
            _SQLSelectTableName = value
        End Set
    End Property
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
    ''' Returns the selected list entry as text, so it needs a selection to exist. The constructor
    ''' makes sure one does, because the list always holds at least the five built-in names. Setting
    ''' a name that is not in the list leaves the selection unchanged.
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
    ''' Reads and writes panel 1's style straight from cbo1. That combo box gets only Bar, ListView
    ''' and Pivot, so None cannot be selected through this setter. If nothing is selected, the CType
    ''' of Nothing gives the enum's default value.
    ''' </summary>
    Public Property EntityDashboardMode() As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle
        Get

            Return CType(cbo1.SelectedItem, Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

        End Get
        Set(ByVal Value As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

            cbo1.SelectedItem = Value

        End Set
    End Property

    ''' <summary>
    ''' Panels 2 to 6 follow the same pattern as panel 1, each bound to its own combo box, but those
    ''' combo boxes also offer None.
    ''' </summary>
    Public Property EntityDashboardMode2() As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle
        Get

            Return CType(cbo2.SelectedItem, Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

        End Get
        Set(ByVal Value As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

            cbo2.SelectedItem = Value

        End Set
    End Property

    Public Property EntityDashboardMode3() As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle
        Get

            Return CType(cbo3.SelectedItem, Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

        End Get
        Set(ByVal Value As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

            cbo3.SelectedItem = Value

        End Set
    End Property

    Public Property EntityDashboardMode4() As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle
        Get

            Return CType(cbo4.SelectedItem, Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

        End Get
        Set(ByVal Value As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

            cbo4.SelectedItem = Value

        End Set
    End Property

    Public Property EntityDashboardMode5() As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle
        Get

            Return CType(cbo5.SelectedItem, Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

        End Get
        Set(ByVal Value As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

            cbo5.SelectedItem = Value

        End Set
    End Property

    Public Property EntityDashboardMode6() As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle
        Get

            Return CType(cbo6.SelectedItem, Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

        End Get
        Set(ByVal Value As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle)

            cbo6.SelectedItem = Value

        End Set
    End Property


    ''' <summary>
    ''' InitializeComponent must run first because every later step uses designer-created controls.
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal CurrentEntitytName As String)

        InitializeComponent()
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.CurrentEntitytName = CurrentEntitytName

        Dim customEntitiy As Act.Framework.CustomEntities.CustomEntityDescriptor

        For Each customEntitiy In HostFramework.CustomEntities.GetCustomSubEntities

            ' When the error display file exists, every custom sub-entity is listed unfiltered.
            ' Otherwise names starting with GALLANEX_EXTENDED and the relation entity are left out.
            If Not IO.File.Exists(Utilities.LogError.DisplayErrorsFileName) Then

                If Not customEntitiy.Name.ToString.StartsWith(Classes.ACTData.GALLANEX_EXTENDED) Then


                    If customEntitiy.Name.ToString = Classes.ACTData.GALLANEX_RELATION_ENTITY_NAME Then

                    Else

                        ' Names are proper-cased before they are added. The later preselection of
                        ' CurrentEntitytName matches only if that value is in the same
                        ' proper-cased form, since the list compares strings case-sensitively.
                        lstCustomTables.Items.Add(Utilities.Strings.ProperCase(customEntitiy.Name))


                    End If

                Else

                End If
            Else
                lstCustomTables.Items.Add(Utilities.Strings.ProperCase(customEntitiy.Name))


            End If

        Next

        ' The built-in names are added without a duplicate check. A custom sub-entity whose
        ' proper-cased name equals one of them would therefore appear twice.
        lstCustomTables.Items.Add("Contact")
        lstCustomTables.Items.Add("Company")
        lstCustomTables.Items.Add("Group")
        lstCustomTables.Items.Add("Opportunity")
        lstCustomTables.Items.Add("Activity")

        ' Sorting after all items are added reorders the whole list alphabetically. The index 0
        ' fallback below therefore picks the alphabetically first name. For example, with only the
        ' built-ins it picks "Activity" ahead of "Company", "Contact", "Group" and "Opportunity".
        lstCustomTables.Sorted = True

        ' Any exception from preselecting the current entity is swallowed, so the form still
        ' opens. The selection check below then covers the case where nothing was selected.
        Try
            lstCustomTables.SelectedItem = Me.CurrentEntitytName
        Catch ex As Exception

        End Try

        ' The combo boxes must be filled before cbo1.SelectedIndex = 0, because index 0 needs at
        ' least one item. Setting the index raises cbo1's SelectedIndexChanged, which runs
        ' UpdatePanel so label 1 shows the Bar image. Bar is cbo1's first entry.
        populateDropDowns()
        cbo1.SelectedIndex = 0
        ' Falls back to the first sorted entry when the current entity was not found. This also
        ' raises the list's SelectedIndexChanged, which enables the OK button.
        If lstCustomTables.SelectedIndex = -1 Then
            lstCustomTables.SelectedIndex = 0
        End If


    End Sub

    ''' <summary>
    ''' cbo1 gets three styles with no None option, so panel 1 always has a real style. The other
    ''' five combo boxes get the shared four-style set.
    ''' </summary>
    Private Sub populateDropDowns()

        cbo1.Items.Add(Utilities.GallanexEnumorators.ComponentStyle.Bar)
        cbo1.Items.Add(Utilities.GallanexEnumorators.ComponentStyle.ListView)
        cbo1.Items.Add(Utilities.GallanexEnumorators.ComponentStyle.Pivot)

        AddEntityDashboardMode(cbo2)
        AddEntityDashboardMode(cbo3)
        AddEntityDashboardMode(cbo4)
        AddEntityDashboardMode(cbo5)
        AddEntityDashboardMode(cbo6)

    End Sub
    ''' <summary>
    ''' Selecting None here raises the combo box's SelectedIndexChanged. Through UpdatePanel, this
    ''' clears the label image and disables the design button for panels 2 to 6 before the form is
    ''' shown.
    ''' </summary>
    Private Sub AddEntityDashboardMode(ByVal combobox As ComboBox)

        combobox.Items.Add(Utilities.GallanexEnumorators.ComponentStyle.Bar)
        combobox.Items.Add(Utilities.GallanexEnumorators.ComponentStyle.ListView)
        combobox.Items.Add(Utilities.GallanexEnumorators.ComponentStyle.Pivot)
        combobox.Items.Add(Utilities.GallanexEnumorators.ComponentStyle.None)
        combobox.SelectedItem = Utilities.GallanexEnumorators.ComponentStyle.None

    End Sub

    ''' <summary>
    ''' OK is enabled only while a list entry is selected. Index -1 means no selection.
    ''' </summary>
    Private Sub lstCustomTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCustomTables.SelectedIndexChanged
        uiBtnOK.Enabled = Not lstCustomTables.SelectedIndex = -1

    End Sub

    ''' <summary>
    ''' Panel 1 has no design button, so UpdatePanel gets Nothing for it and only updates the label
    ''' image.
    ''' </summary>
    Private Sub cbo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo1.SelectedIndexChanged

        UpdatePanel(cbo1, lbl1, Nothing)


    End Sub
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
    ''' Maps the selected style to an image key on the label: Bar uses "chart", ListView uses
    ''' "listview" and Pivot uses "pivot". None, or a missing selection that casts to the enum
    ''' default, falls into Case Else and clears the image. Any error is shown in a message box
    ''' instead of being raised.
    ''' </summary>
    Private Sub UpdatePanel(ByVal combobox As ComboBox, ByVal label As Label, ByVal DesignButton As Button)
        Try

            Select Case CType(combobox.SelectedItem, Utilities.GallanexEnumorators.ComponentStyle)

                Case Utilities.GallanexEnumorators.ComponentStyle.Bar

                    label.ImageKey = "chart"

                Case Utilities.GallanexEnumorators.ComponentStyle.ListView

                    label.ImageKey = "listview"

                Case Utilities.GallanexEnumorators.ComponentStyle.Pivot

                    label.ImageKey = "pivot"

                Case Else

                    label.ImageKey = Nothing


            End Select

            ' The button check is skipped when no design button is passed in, as for panel 1.
            ' Otherwise the button is enabled for every style except None.
            If Not DesignButton Is Nothing Then
                If CType(combobox.SelectedItem, Utilities.GallanexEnumorators.ComponentStyle) = Utilities.GallanexEnumorators.ComponentStyle.None Then
                    DesignButton.Enabled = False
                Else
                    DesignButton.Enabled = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "UpdatePanel", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Each design button passes its panel's name, from "Panel2" to "Panel6", to the shared
    ''' ShowDesignerForm routine.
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
    Private Sub ShowDesignerForm(ByVal panelName As String)

        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "ShowDesignerForm", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Setting DialogResult to OK before closing lets a caller that opened the form with ShowDialog
    ''' tell confirmation apart from other ways of closing. The caller can then read the selection
    ''' and mode properties.
    ''' </summary>
    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
End Class
