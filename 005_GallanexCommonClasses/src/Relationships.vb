' Adds six string columns to a GridEX grid for a default relationship layout, all sharing one
' visibility flag.
Option Strict On
Option Explicit On

Imports Act.Framework
Imports Act.Framework.Database

Public Class Relationships
    Public Shared Sub AddColumnsForDefaultLayout(ByVal HostFramework As Act.Framework.ActFramework, ByVal GridEx As Janus.Windows.GridEX.GridEX, ByVal lVisible As Boolean)
        Try
            ' Both role columns use the same first argument and differ only in field name and
            ' caption.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "CONTACT_CONTACT", "CONTACT1_ROLE", "CONTACT1_Role", "1 Role", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "CONTACT_CONTACT", "CONTACT2_ROLE", "CONTACT2_Role", "2 Role", lVisible)
            ' The contact and company columns repeat the same names for each side, so only the
            ' first argument and the "1"/"2" caption tell them apart.
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "CONTACT_1", "Contact", "Contact", "1 Contact", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "CONTACT_1", "Company", "Company", "1 Company", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "CONTACT_2", "Contact", "Contact", "2 Contact", lVisible)
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(GridEx, FieldDataType.String, "CONTACT_2", "Company", "Company", "2 Company", lVisible)
        Catch ex As Exception
            ' A failure stops the remaining columns, and any already created stay on the grid.
            Throw ex
        End Try
    End Sub
End Class
