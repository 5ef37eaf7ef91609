Imports Act.Framework
Imports Act.Framework.CustomEntities
Namespace CustomControls
''' <summary>
''' The short names the entry controls call (ck in 005's copies, ei in 006's, bp, SetText, Apply,
''' SetComboBox and SetControlAttributes in 008's and the product forms, SetControlProperties in 008's web ComboBoxGallanex, SetTextBoxGallanexReadProperties
''' and Base_Proccessing in 008's web text boxes): the custom-field-descriptor overload of SetAttributesMethod
''' (SetAttributes.vb); bi and FormatFieldButWebControl (007's web controls) and SetControlAttributes
''' with four arguments (007's frmReplace): SetValue of 007's copy of the class (CustomProperty.vb).
''' </summary>
Partial Friend Class SetAttributes
    Public Shared Sub bi(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        SetValue(HostFramework, sender, FieldDescriptor, EntityManager)
    End Sub

    Public Shared Sub ck(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)
        SetAttributesMethod(HostFramework, sender, FieldDescriptor, EntityManager, EntityDescriptor)
    End Sub

    Public Shared Sub ei(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)
        SetAttributesMethod(HostFramework, sender, FieldDescriptor, EntityManager, EntityDescriptor)
    End Sub

    Public Shared Sub SetText(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)
        SetAttributesMethod(HostFramework, sender, FieldDescriptor, EntityManager, EntityDescriptor)
    End Sub

    Public Shared Sub Apply(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)
        SetAttributesMethod(HostFramework, sender, FieldDescriptor, EntityManager, EntityDescriptor)
    End Sub

    Public Shared Sub SetControlProperties(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)
        SetAttributesMethod(HostFramework, sender, FieldDescriptor, EntityManager, EntityDescriptor)
    End Sub

    Public Shared Sub SetComboBox(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)
        SetAttributesMethod(HostFramework, sender, FieldDescriptor, EntityManager, EntityDescriptor)
    End Sub

    Public Shared Sub SetControlAttributes(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)
        SetAttributesMethod(HostFramework, sender, FieldDescriptor, EntityManager, EntityDescriptor)
    End Sub

    Public Shared Sub SetControlAttributes(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        SetValue(HostFramework, sender, FieldDescriptor, EntityManager)
    End Sub

    Public Shared Sub FormatFieldButWebControl(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex))
        SetValue(HostFramework, sender, FieldDescriptor, EntityManager)
    End Sub

    Public Shared Sub Base_Proccessing(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)
        SetAttributesMethod(HostFramework, sender, FieldDescriptor, EntityManager, EntityDescriptor)
    End Sub

    Public Shared Sub SetTextBoxGallanexReadProperties(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)
        SetAttributesMethod(HostFramework, sender, FieldDescriptor, EntityManager, EntityDescriptor)
    End Sub

    Public Shared Sub bp(ByVal HostFramework As ActFramework, ByVal sender As Object, ByVal FieldDescriptor As CustomEntityFieldDescriptor, ByVal EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex), ByVal EntityDescriptor As CustomEntityDescriptor)
        SetAttributesMethod(HostFramework, sender, FieldDescriptor, EntityManager, EntityDescriptor)
    End Sub
End Class
End Namespace
