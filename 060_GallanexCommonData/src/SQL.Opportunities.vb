Imports Act.Framework
Imports Gallanex.Common.Utilities

' The opportunity rows of the database by SQL, as 055's copy of SQL holds them (the opportunity list reads the
' opportunities changed since its last refresh with them); the other copies of SQL lack them.
Partial Public Class SQL

    Public Shared Function GetOpportunityDataRows(ByVal HostFramework As Act.Framework.ActFramework) As System.Data.DataSet
        Try
            Dim ssql As String = String.Empty
            ssql = "SELECT OPPORTUNITY.*" & _
                    " FROM OPPORTUNITY"
            Return getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.ACTOLEDB2, ssql)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Shared Function GetOpportunityDataRows(ByVal HostFramework As Act.Framework.ActFramework, ByVal WhereString As String) As System.Data.DataSet
        Try
            Dim ssql As String = String.Empty
            ssql = "SELECT OPPORTUNITY.*" & _
                    " FROM OPPORTUNITY " & WhereString
            Return getSQLDataSet(HostFramework, GallanexEnumorators.EntityDataMode.ACTOLEDB2, ssql)

        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
