''' <summary>
''' Builds the default column set of a Janus GridEX that lists pairs of related contacts, adding all
''' six character-string columns through the shared GridExColumnCreate helper.
''' </summary>
Public Class Relationships


    Public Shared Sub AddColumnsForDefaultLayout(HostFramework As Act.Framework.ActFramework, GridEx As Janus.Windows.GridEX.GridEX, lVisible As Boolean)
        Try
            ' The two role columns come from the CONTACT_CONTACT table, one for each side of the
            ' pair, and every column takes the same lVisible flag.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CharString, "CONTACT_CONTACT", "CONTACT1_ROLE", "CONTACT1_Role", "1 Role", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CharString, "CONTACT_CONTACT", "CONTACT2_ROLE", "CONTACT2_Role", "2 Role", lVisible)

            ' Contact and Company appear under both CONTACT_1 and CONTACT_2, so only the table
            ' argument and the 1 or 2 caption prefix tell the two sides apart.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CharString, "CONTACT_1", "Contact", "Contact", "1 Contact", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CharString, "CONTACT_1", "Company", "Company", "1 Company", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CharString, "CONTACT_2", "Contact", "Contact", "2 Contact", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, Act.Framework.Database.FieldDataType.CharString, "CONTACT_2", "Company", "Company", "2 Company", lVisible)

        Catch Exception As Exception
            ' Any failure goes to the caller, and nothing here removes columns created before it.
            Throw Exception
        End Try
    End Sub


End Class
