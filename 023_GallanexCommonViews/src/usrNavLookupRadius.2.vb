' Resolves descriptors for phone and division fields from the host framework, each looked up on
' first access and cached in its backing field so later reads skip the lookup.
Partial Public Class usrNavLookupRadius
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Declared WithEvents so methods in the class can attach to its events with Handles clauses.
    ''' </summary>
    Private WithEvents colorSelector1 As Gallanex.Common.Classes.colorThemeSelector

#Region "Custom Fields"
    ''' <summary>
    ''' Always yields Nothing, so any caller must handle a missing descriptor.
    ''' </summary>
    Private ReadOnly Property FieldPhoneCustom As Act.Framework.CustomEntities.CustomEntityDescriptor
        Get
            Return Nothing
        End Get
    End Property
    Private ReadOnly Property FieldContactPhone As Act.Framework.Contacts.ContactFieldDescriptor
        Get
            ' The lookup runs only while the cache is Nothing, so a failed lookup is retried on
            ' the next read.
            If _FieldContactPhone Is Nothing Then
                _FieldContactPhone = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.BUSINESS_PHONE", True)
            End If

            Return _FieldContactPhone
        End Get
    End Property
    Private ReadOnly Property FieldCompanyPhone As Act.Framework.Companies.CompanyFieldDescriptor
        Get
            If _FieldCompanyPhone Is Nothing Then
                _FieldCompanyPhone = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.BUSINESS_PHONE", True)
            End If

            Return _FieldCompanyPhone
        End Get
    End Property
    Private ReadOnly Property FieldCompanyDivision As Act.Framework.Companies.CompanyFieldDescriptor
        Get
            If _FieldCompanyDivision Is Nothing Then
                ' Division is found by name through a shared helper given HostFramework, not by a
                ' table-qualified field name.
                _FieldCompanyDivision = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY("Division", HostFramework)
            End If

            Return _FieldCompanyDivision
        End Get
    End Property

#End Region
End Class
