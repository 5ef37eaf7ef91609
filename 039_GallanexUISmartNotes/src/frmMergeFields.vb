' Shows the display names of one entity kind's fields (company, contact, group or opportunity) and
' hands back the one the user picks. The constructor stores the framework and the mode. The Load
' handler reads the field descriptors from the matching manager, fills and sorts the list, and
' sets its text to the entity name. A double-click closes the dialog with OK, and the caller then
' reads SelectedFieldName.
Imports Act.Framework
Imports Act.Framework.Companies
Imports Act.Framework.ComponentModel
Imports Act.Framework.Common
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Act.Framework.MutableEntities
Imports Gallanex.Common.Utilities.GallanexEnumorators

Friend Class frmMergeFields
    Private HostFramework As ActFramework
    ''' <summary>
    ''' Starts as Company, but the constructor always overwrites it with the caller's mode.
    ''' </summary>
    Private ACTParentEntityMode As ACTParentEntityMode = ACTParentEntityMode.Company

    ''' <summary>
    ''' The mode passed here alone decides which manager the Load handler reads fields from.
    ''' </summary>
    Public Sub New(ByVal HostFramework As ActFramework, ByVal ACTParentEntityMode As ACTParentEntityMode)
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.ACTParentEntityMode = ACTParentEntityMode

    End Sub

    Public ReadOnly Property SelectedFieldName() As String
        Get
            ' Returns the list's current text, so before any pick it holds the entity name that
            ' Load set.
            Return Me.lstFields.Text
        End Get
    End Property

    Private Sub frmMergeFields_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A mode outside these four cases leaves the list empty.
        Select Case ACTParentEntityMode
            Case ACTParentEntityMode.Company
                Dim fields As DBFieldDescriptor()
                ' The manager is cast to MutableEntityManager to reach GetFieldDescriptors, and
                ' the cast throws if it fails.
                fields = CType(Me.HostFramework.Companies, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors()
                For i As Integer = 0 To fields.Length - 1
                    Dim companyFieldDesc As CompanyFieldDescriptor
                    ' The implicit conversion requires each descriptor to be a
                    ' CompanyFieldDescriptor, or it throws.
                    companyFieldDesc = fields(i)
                    Me.lstFields.Items.Add(companyFieldDesc.DisplayName)
                Next
                ' Setting Sorted after filling orders the names alphabetically regardless of
                ' descriptor order.
                Me.lstFields.Sorted = True
                Me.lstFields.Text = "Company"


            Case ACTParentEntityMode.Contact

                Dim fields As DBFieldDescriptor()
                fields = CType(Me.HostFramework.Contacts, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors()
                For i As Integer = 0 To fields.Length - 1
                    Dim contactFieldDesc As ContactFieldDescriptor
                    contactFieldDesc = fields(i)
                    Me.lstFields.Items.Add(contactFieldDesc.DisplayName)
                Next
                Me.lstFields.Sorted = True
                Me.lstFields.Text = "Contact"


            Case ACTParentEntityMode.Group

                Dim fields As DBFieldDescriptor()
                fields = CType(Me.HostFramework.Groups, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors()
                For i As Integer = 0 To fields.Length - 1
                    Dim groupFieldDesc As GroupFieldDescriptor
                    groupFieldDesc = fields(i)
                    Me.lstFields.Items.Add(groupFieldDesc.DisplayName)
                Next
                Me.lstFields.Sorted = True
                Me.lstFields.Text = "Group"


            Case ACTParentEntityMode.Opportunity

                Dim fields As DBFieldDescriptor()
                fields = CType(Me.HostFramework.Opportunities, Act.Framework.MutableEntities.MutableEntityManager).GetFieldDescriptors()
                For i As Integer = 0 To fields.Length - 1
                    Dim opportunityFieldDesc As OpportunityFieldDescriptor
                    opportunityFieldDesc = fields(i)
                    Me.lstFields.Items.Add(opportunityFieldDesc.DisplayName)
                Next
                Me.lstFields.Sorted = True
                Me.lstFields.Text = "Opportunity"

        End Select
    End Sub
     
    ''' <summary>
    ''' Closing with OK lets the caller tell a real pick from a cancelled dialog before reading
    ''' SelectedFieldName.
    ''' </summary>
    Private Sub lstFields_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstFields.DoubleClick

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
End Class
