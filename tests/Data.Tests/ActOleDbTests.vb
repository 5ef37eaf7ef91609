Imports System.IO
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports Xunit

''' <summary>
''' The add-ons' SQL through ACT!'s OLE DB provider (ACTOLEDB2) on the sample database logged on as Alex Reed: a
''' filtered list, TOP over a join through a link table, and a query the provider refuses.
''' </summary>
Public Class ActOleDbTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    Private Shared Function Names(ByVal Data As DataSet) As String()
        Return Data.Tables("EntityItems").Rows.Cast(Of DataRow)().Select(Function(R) CStr(R(0))).ToArray()
    End Function

    <Fact>
    Public Sub ContactsOfACityInNameOrder()
        Dim Data As DataSet = SQL.getSQLDataSet(LogOn(), GallanexEnumorators.EntityDataMode.ACTOLEDB2,
            "SELECT CONTACT.FULLNAME, CONTACT.BUSINESS_CITY FROM CONTACT WHERE CONTACT.BUSINESS_CITY = 'Riverton' ORDER BY CONTACT.FULLNAME")
        Assert.Equal({"Lee Carter", "Sam Ortiz"}, Names(Data))
    End Sub

    <Fact>
    Public Sub TopOfAGroupsContactsThroughItsLinkTable()
        Dim Data As DataSet = SQL.getSQLDataSet(LogOn(), GallanexEnumorators.EntityDataMode.ACTOLEDB2,
            "SELECT TOP 2 CONTACT.FULLNAME FROM [GROUP] INNER JOIN GROUP_CONTACT ON GROUP_CONTACT.GROUPID = [GROUP].GROUPID" &
            " INNER JOIN CONTACT ON CONTACT.CONTACTID = GROUP_CONTACT.CONTACTID WHERE [GROUP].GROUP_NAME = 'Staff' ORDER BY CONTACT.FULLNAME DESC")
        Assert.Equal({"Sam Ortiz", "Dana Moss"}, Names(Data))
    End Sub

    ''' <summary>GetTotalValue answers a count; a query the provider refuses (a column no table has) gives its empty answer.</summary>
    <Fact>
    Public Sub ARefusedQueryGivesTheEmptyTotal()
        Dim Framework As Act.Framework.ActFramework = LogOn()
        Assert.Equal(2L, SQL.GetTotalValue(Framework, "SELECT COUNT(*) FROM CONTACT WHERE ISNULL(BUSINESS_CITY, '') = 'Riverton'"))
        Assert.Equal(String.Empty, SQL.GetTotalValue(Framework, "SELECT COUNT(NOSUCHFIELD) FROM CONTACT"))
    End Sub

End Class
