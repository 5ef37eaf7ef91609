' Lets the user pick a field name from one entity type: the constructor stores the framework and
' an entity mode. On load, the list is filled with that entity's field display names, sorted, and
' one entry is preselected. Double-clicking closes the dialog with OK, and the caller then reads
' SelectedFieldName.
Imports Act.Framework
Imports Gallanex.Common.Classes.GallanexEnums

Friend Class frmMergeFields

    Private HostFramework As ActFramework
    ''' <summary>
    ''' The constructor overwrites this default, so the load handler sees the caller's mode.
    ''' </summary>
    Private ACTParentEntityMode As ACTParentEntityMode = 1

#Region " Constructors"

    ''' <summary>
    ''' Both fields must be set here because the load handler reads them when the form is shown.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, ByVal ACTParentEntityMode As ACTParentEntityMode)

        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.ACTParentEntityMode = ACTParentEntityMode

    End Sub

#End Region

#Region " Properties"

    ''' <summary>
    ''' Returns the text of the selected list item, so it reflects the preselected entry until the
    ''' user picks another.
    ''' </summary>
    Public ReadOnly Property SelectedFieldName() As String
        Get
            Return lstFields.Text
        End Get
    End Property

#End Region


#Region " Event Handlers"

    Private Sub frmMergeFields_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' A mode matching none of these cases leaves the list empty and nothing selected.
        Select Case ACTParentEntityMode

            Case ACTParentEntityMode.Company
                For Each d As Companies.CompanyFieldDescriptor In _
                        CType(HostFramework.Companies, _
                        Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    lstFields.Items.Add(d.DisplayName)
                Next
                ' Setting Sorted after filling reorders the items already added.
                lstFields.Sorted = True
                ' Setting Text selects the item with this exact text, if the list has one.
                lstFields.Text = "Company"
            Case ACTParentEntityMode.Contact
                For Each d As Contacts.ContactFieldDescriptor In _
                                    CType(HostFramework.Contacts, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    lstFields.Items.Add(d.DisplayName)
                Next
                lstFields.Sorted = True
                lstFields.Text = "Contact"
            Case ACTParentEntityMode.Group
                For Each d As Groups.GroupFieldDescriptor In _
                                    CType(HostFramework.Groups, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    lstFields.Items.Add(d.DisplayName)
                Next
                lstFields.Sorted = True
                lstFields.Text = "Group"
            Case ACTParentEntityMode.Opportunity
                For Each d As Opportunities.OpportunityFieldDescriptor In _
                                     CType(HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors
                    lstFields.Items.Add(d.DisplayName)
                Next
                lstFields.Sorted = True
                lstFields.Text = "Opportunity"
        End Select


    End Sub

    Private Sub lstFields_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstFields.DoubleClick
        ' Setting OK lets a caller using ShowDialog tell a pick apart from a plain close.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
