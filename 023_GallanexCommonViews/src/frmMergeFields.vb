' Lets the user pick a field display name for the company, contact, group or opportunity fields of
' the Act framework. The constructor stores the framework and the entity mode. Load then fills the
' list for that mode, and a double-click closes the form with OK. The caller reads
' SelectedFieldName after the dialog returns.
Imports Act.Framework

Friend Class frmMergeFields
    Private HostFramework As ActFramework
    ''' <summary>
    ''' The constructor always overwrites this default.
    ''' </summary>
    Private ACTParentEntityMode As Utilities.GallanexEnumorators.ACTParentEntityMode = Utilities.GallanexEnumorators.ACTParentEntityMode.CompanyMode

    Public Sub New(ByVal HostFramework As ActFramework, ByVal ACTParentEntityMode As Utilities.GallanexEnumorators.ACTParentEntityMode)
        ' This call is required by designer.
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.ACTParentEntityMode = ACTParentEntityMode
        ' Add any initialization after the InitializeComponent()

    End Sub


    Public ReadOnly Property SelectedFieldName() As String
        Get
            ' Returns the list's text, which is the picked item or the entity name preset on load.
            Return Me.lstFields.Text
        End Get
    End Property

    Private Sub frmMergeFields_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A mode outside these four cases leaves the list empty.
        Select Case ACTParentEntityMode
            Case Utilities.GallanexEnumorators.ACTParentEntityMode.CompanyMode
                Dim fieldDescriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Companies.GetFieldDescriptors()
                ' Each descriptor is cast to the company type, so a descriptor of any other type
                ' would raise an InvalidCastException.
                For Each thisFieldDescriptor As Companies.CompanyFieldDescriptor In fieldDescriptors
                    Me.lstFields.Items.Add(thisFieldDescriptor.DisplayName)
                Next
                ' Setting Sorted after the items are added orders them alphabetically.
                Me.lstFields.Sorted = True
                ' Selects the item named "Company" if the list holds one, so a double-click
                ' without a choice still returns a value.
                Me.lstFields.Text = "Company"
            Case Utilities.GallanexEnumorators.ACTParentEntityMode.ContactMode
                Dim fieldDescriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Contacts.GetFieldDescriptors()
                For Each thisFieldDescriptor As Contacts.ContactFieldDescriptor In fieldDescriptors
                    Me.lstFields.Items.Add(thisFieldDescriptor.DisplayName)
                Next
                Me.lstFields.Sorted = True
                Me.lstFields.Text = "Contact"
            Case Utilities.GallanexEnumorators.ACTParentEntityMode.GroupMode
                Dim fieldDescriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Groups.GetFieldDescriptors()
                For Each thisFieldDescriptor As Groups.GroupFieldDescriptor In fieldDescriptors
                    Me.lstFields.Items.Add(thisFieldDescriptor.DisplayName)
                Next
                Me.lstFields.Sorted = True
                Me.lstFields.Text = "Group"
            Case Utilities.GallanexEnumorators.ACTParentEntityMode.OpportunityMode
                Dim fieldDescriptors() As Act.Framework.ComponentModel.DBFieldDescriptor = HostFramework.Opportunities.GetFieldDescriptors()
                For Each thisFieldDescriptor As Opportunities.OpportunityFieldDescriptor In fieldDescriptors
                    Me.lstFields.Items.Add(thisFieldDescriptor.DisplayName)
                Next
                Me.lstFields.Sorted = True
                Me.lstFields.Text = "Opportunity"
        End Select


    End Sub

    Private Sub lstFields_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.DoubleClick
        ' The caller should read SelectedFieldName only when the dialog returns OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
