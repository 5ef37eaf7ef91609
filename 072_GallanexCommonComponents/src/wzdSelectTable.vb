' A dialog that lists the custom sub-entity tables from the Act framework, optionally followed by
' five built-in entities, and lets the user pick one. The constructor stores the current entity
' name and display flag. The Load handler fills the list. OK or a double-click closes the dialog
' with DialogResult.OK, after which the caller reads GetTableName.
Imports Gallanex.Common.Classes
Public Class wzdSelectTable

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Entity name that Load tries to preselect in the list.
    ''' </summary>
    Private CurrentEntitytName As String

    ''' <summary>
    ''' The constructor always overwrites this default. When False, Load appends the built-in
    ''' entities after the custom tables.
    ''' </summary>
    Private DisplayOnlyCustomTables As Boolean = True
    Private EntityComponentdMode As Gallanex.Common.Utilities.GallanexEnumorators.ComponentStyle

    Public ReadOnly Property GetTableName() As String
        Get
            ' Assumes an item is selected. It returns the Value of the chosen ImageListBoxItem,
            ' which is the table name it was created with.
            Return lstCustomTables.SelectedItem.value.ToString
        End Get
    End Property

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal CurrentEntitytName As String, ByVal DisplayOnlyCustomTables As Boolean, ByVal EntityComponentdMode As Utilities.GallanexEnumorators.ComponentStyle)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = Act.UI.ActApplication.Instance
        Me.HostFramework = Me.HostApplication.ActFramework
        Me.CurrentEntitytName = CurrentEntitytName
        Me.DisplayOnlyCustomTables = DisplayOnlyCustomTables
        Me.EntityComponentdMode = EntityComponentdMode
    End Sub

    Private Sub frmSelectEntity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Every item in the list uses this same image index.
            Dim ComboImageIndex As Integer = 2

            For Each CustomEntity As Act.Framework.CustomEntities.CustomEntityDescriptor In HostFramework.CustomEntities.GetCustomSubEntities

                ' Tables whose names start with the GALLANEX_EXTENDED prefix never appear in the
                ' list.
                If CustomEntity.Name.StartsWith(ACTData.GALLANEX_EXTENDED) Then
                    Continue For
                End If

                'FIX: #128: Do not allow entity re-lations to be modified ordeleted. They are auto managed.
                If CustomEntity.Name = ACTData.GALLANEX_RELATION_ENTITY_NAME Then
                    Continue For
                End If

                lstCustomTables.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem(CustomEntity.Name, ComboImageIndex))
            Next

            ' Built-in entities are added after the custom tables, so they always appear at the
            ' end of the list.
            If Not DisplayOnlyCustomTables Then
                lstCustomTables.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem("Contact", ComboImageIndex))
                lstCustomTables.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem("Company", ComboImageIndex))
                lstCustomTables.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem("Group", ComboImageIndex))
                lstCustomTables.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem("Opportunity", ComboImageIndex))
                lstCustomTables.Items.Add(New DevExpress.XtraEditors.Controls.ImageListBoxItem("Activity", ComboImageIndex))
            End If

            lstCustomTables.SelectedItem = CurrentEntitytName
        Catch ex As Exception
            MessageBox.Show(ex.Message, "frmSelectEntity:lstCustomTables", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lstCustomTables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstCustomTables.DoubleClick
        ' A double-click accepts the current selection just as the OK button does.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
