Imports Act.Framework.CustomEntities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

' The override-field list (cboContactFieldsLogical) that OverrideFieldText reads and sets, filled as
' PopulateResultsWith* fill the results list: "(none)" first, then the entity's fields, sorted by
' their display names. No folder holds these methods; they are written from their callers.
Partial Public Class frmMathFunctionEdit

    Private Sub FillOverRideList(ByVal fields As IEnumerable, ByVal sCaller As String)
        Try
            cboContactFieldsLogical.DataSource = Nothing
            cboContactFieldsLogical.Items.Clear()
            cboContactFieldsLogical.Items.Add("(none)")
            If fields IsNot Nothing Then
                For Each field As Object In fields
                    cboContactFieldsLogical.Items.Add(field)
                Next
            End If
            cboContactFieldsLogical.DisplayMember = "DisplayName"
            cboContactFieldsLogical.ValueMember = "Value"
            cboContactFieldsLogical.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, sCaller)
        End Try
    End Sub

    Public Sub PopulateOverRideWithContactFields()
        FillOverRideList(HostFramework.Contacts.GetContactFieldDescriptors(), "PopulateOverRideWithContactFields")
    End Sub

    Public Sub PopulateOverRideWithCompanyFields()
        FillOverRideList(HostFramework.Companies.GetCompanyFieldDescriptors(), "PopulateOverRideWithCompanyFields")
    End Sub

    Public Sub PopulateOverRideWithGroupFields()
        FillOverRideList(HostFramework.Groups.GetGroupFieldDescriptors(), "PopulateOverRideWithGroupFields")
    End Sub

    Public Sub PopulateOverRideWithOpportunityFields()
        FillOverRideList(HostFramework.Opportunities.GetFieldDescriptors(), "PopulateOverRideWithOpportunityFields")
    End Sub

    Public Sub PopulateOverRideWithProductService()
        FillOverRideList(HostFramework.Products.OpportunityProductManager.GetCustomEntityFieldDescriptors(), "PopulateOverRideWithProductService")
    End Sub

    Public Sub PopulateOverRideWithCustomFields()
        Dim fields As CustomEntityFieldDescriptor() = Nothing
        Try
            If Me.Entityname IsNot Nothing Then
                Dim subEntity As CustomEntityDescriptor = Classes.CustomSubEntity.GetCustomEntityDescriptor(Me.HostFramework, Me.Entityname)
                If subEntity IsNot Nothing Then
                    Dim manager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Me.HostFramework.CustomEntities.GetSubEntityManager(Of CustomSubEntityGallanex)(subEntity)
                    If manager IsNot Nothing Then fields = manager.GetCustomEntityFieldDescriptors()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PopulateOverRideWithCustomFields")
        End Try
        FillOverRideList(fields, "PopulateOverRideWithCustomFields")
    End Sub

End Class
