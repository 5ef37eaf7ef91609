' Adds six columns for contact-to-contact relationship data to the given grid, all with the same
' visibility and the same field data type value of 1. These are a role column from CONTACT_CONTACT
' for each side, plus a contact column and a company column from each of CONTACT_1 and CONTACT_2.
' HostFramework is accepted but not used in this method. Any error from column creation is
' rethrown to the caller, so a failed call can leave the columns made so far in place.
Imports Act.Framework

Public Class Relationships

    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, _
                                              ByVal GridEx As Janus.Windows.GridEX.GridEX, _
                                              ByVal lVisible As Boolean)
        Try
            ' The pairs of calls differ only in the 1 or 2 in the table or field name and in the
            ' caption prefix. The Contact and Company field names repeat, so only the table name
            ' tells the two sides apart.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, Act.Framework.Database.FieldDataType), "CONTACT_CONTACT", "CONTACT1_ROLE", "CONTACT1_Role", "1 Role", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, Act.Framework.Database.FieldDataType), "CONTACT_CONTACT", "CONTACT2_ROLE", "CONTACT2_Role", "2 Role", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, Act.Framework.Database.FieldDataType), "CONTACT_1", "Contact", "Contact", "1 Contact", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, Act.Framework.Database.FieldDataType), "CONTACT_1", "Company", "Company", "1 Company", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, Act.Framework.Database.FieldDataType), "CONTACT_2", "Contact", "Contact", "2 Contact", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, CType(1, Act.Framework.Database.FieldDataType), "CONTACT_2", "Company", "Company", "2 Company", lVisible)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

End Class
