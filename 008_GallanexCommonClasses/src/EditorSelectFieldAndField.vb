' Shows a form with two list boxes, one of contact fields and one of the string fields of a named
' custom sub-entity, so the user can pick one of each. The constructor stores the framework and
' entity name, then fills both lists. The two read-only properties return each selection's alias,
' or its display name when there is no alias. Errors while filling are logged, not thrown, so a
' list may stay empty.
Imports System.Runtime
Imports Act.Framework
Imports Act.Framework.MutableEntities
Imports Act.Framework.CustomEntities
Imports Act.UI
Imports Gallanex.Common.Utilities


Public Class EditorSelectFieldAndField

#Region "Variables"


    Private HostFramework As ActFramework

    Private Entityname As String
#End Region

#Region "Public Properties to Get values"
    Public ReadOnly Property GetFieldNameContact() As String
        Get
            ' This needs a selected item, or reading Alias fails. IIf evaluates both branches, and
            ' comparing with Nothing is also true for an empty alias.
            Return IIf(lstFieldsContact.SelectedItem.Alias = Nothing, lstFieldsContact.SelectedItem.DisplayName, lstFieldsContact.SelectedItem.Alias)

        End Get
    End Property

    Public ReadOnly Property GetFieldNameCustom() As String
        Get
            Return IIf(lstFieldsCustom.SelectedItem.Alias = Nothing, lstFieldsCustom.SelectedItem.DisplayName, lstFieldsCustom.SelectedItem.Alias)

        End Get
    End Property


#End Region


#Region "Constructor"

    ''' <summary>
    ''' Both fields are set before the lists are filled, because both populate methods read them;
    ''' HostApplication is not kept.
    ''' </summary>
    Public Sub New(ByVal HostApplication As ActApplication, ByVal HostFramework As ActFramework, ByVal Entityname As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.HostFramework = HostFramework
        Me.Entityname = Entityname

        PopulateContactFields()
        PopulateCustomFields()
    End Sub
#End Region

#Region "Populate on load"
    Sub PopulateContactFields()
        Try
            Dim fieldthavne As Act.Framework.Contacts.ContactFieldDescriptor = Nothing
            ' Items are added directly below, which a list box refuses while a DataSource is
            ' bound.
            lstFieldsContact.DataSource = Nothing
            For Each _Field As Act.Framework.Contacts.ContactFieldDescriptor In HostFramework.Contacts.GetFieldDescriptors
                lstFieldsContact.Items.Add(_Field)
                ' This field becomes the default selection; if several descriptors matched, the
                ' last one would win.
                If _Field.Name = "TBL_CONTACT.FULLNAME" Then fieldthavne = _Field
            Next


            lstFieldsContact.DisplayMember = "DisplayName"
            lstFieldsContact.ValueMember = "Value"
            If Not fieldthavne Is Nothing Then
                lstFieldsContact.SelectedItem = fieldthavne
                lstFieldsContact.SelectedValue = fieldthavne
            Else
                ' With no contact fields, index 0 is out of range; the exception is caught and
                ' logged.
                lstFieldsContact.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateContactFields:Populate_ContactFields")
        End Try

    End Sub
    Sub PopulateCustomFields()
        Try

            lstFieldsCustom.DataSource = Nothing
            ' Without an entity name the custom list stays empty and nothing is selected.
            If Not IsNothing(Entityname) Then

                Dim _RecordManager As CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
                Dim EntityDescriptor = CustomSubEntity.GetCustomEntityDescriptor(HostFramework, Entityname)

                If Not IsNothing(EntityDescriptor) Then
                    _RecordManager = HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(EntityDescriptor)
                    If Not IsNothing(_RecordManager) Then
                        For Each CustomField As CustomEntityFieldDescriptor In _RecordManager.GetCustomEntityFieldDescriptors()

                            If CustomField.ACTFieldType = Database.FieldDataType.String Then _
                                                        lstFieldsCustom.Items.Add(CustomField)
                        Next
                    End If
                End If
                lstFieldsCustom.DisplayMember = "DisplayName"
                lstFieldsCustom.ValueMember = "Value"
                ' If no string field was found, this throws and the error is logged.
                lstFieldsCustom.SelectedIndex = 0
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateCustomFields")
        End Try

    End Sub


#End Region


End Class
