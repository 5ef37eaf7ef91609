' Adds six text columns (roles, contacts and companies for both sides of a contact-to-contact
' relationship) to a Janus GridEX through the shared GridExColumnCreate helper. All six use the
' same visibility flag.
Imports Microsoft.VisualBasic
Imports System
Imports Act.UI
Imports Act.Framework

Imports Act.Framework.CustomEntities
Imports Act.Framework.Database
Imports Act.Framework.MutableEntities
Imports Act.Framework.Companies
Imports Act.Framework.Contacts
Imports Act.Framework.Groups
Imports Act.Framework.Utilities
Imports Act.Shared.Collections

Public Class Relationships

    ''' <summary>
    ''' The first argument to each GridExColumnCreate call groups the columns: CONTACT_CONTACT for
    ''' the two roles, then CONTACT_1 and CONTACT_2 for each side's contact and company. The last
    ''' string is the caption that users see.
    ''' </summary>
    Public Overloads Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try


            '------------------------------------------------------------------------------------------------------------------
            ' Create Columns that do not exist
            '------------------------------------------------------------------------------------------------------------------

            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Text, "CONTACT_CONTACT", "CONTACT1_ROLE", "CONTACT1_Role", "1 Role", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Text, "CONTACT_CONTACT", "CONTACT2_ROLE", "CONTACT2_Role", "2 Role", lVisible)

            ' The CONTACT_1 and CONTACT_2 calls repeat the same "Contact" and "Company" keys, so
            ' they are told apart only by their first argument.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Text, "CONTACT_1", "Contact", "Contact", "1 Contact", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Text, "CONTACT_1", "Company", "Company", "1 Company", lVisible)

            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Text, "CONTACT_2", "Contact", "Contact", "2 Contact", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.Text, "CONTACT_2", "Company", "Company", "2 Company", lVisible)

        Catch ex As Exception
            ' Error handling
            Throw ex
        End Try
    End Sub


End Class
