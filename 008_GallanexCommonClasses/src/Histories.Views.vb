Option Explicit On

Imports Act
Imports Act.Framework

' Histories.GetContactListByIDs, which Views' usrViewGeneric (its contact lookup from history rows) calls: 006's
' copy of Histories holds it, 008's (the one built) does not; joined here as it stands in 006.
Partial Public Class Histories

    ' The data mode 006's member reads with (declared in no folder): SQL, the views' default (usrViewGeneric's EntityDataMode).
    Private Const DEFAULT_DATA_MODE As Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityDataMode.SQL

    ''' <summary>
    ''' The GUIDs are matched against CONTACT_HISTORY.HISTORYID, so this returns the contacts linked
    ''' to those history records. A contact linked to several of them is listed once per link row.
    ''' </summary>
    Public Shared Function GetContactListByIDs(ByVal HostFramework As ActFramework, ByVal SortCriteria As Act.Shared.Collections.SortCriteria(), ByVal ContactUserIDs As Guid()) As Framework.Contacts.ContactList
        Try
            Dim sqlCmd As String = String.Empty
            For Each loopGuid As Guid In ContactUserIDs
                ' The " OR " separator is added only before the second and later terms. For
                ' example, two IDs give "HISTORYID = 'a' OR  HISTORYID = 'b'".
                sqlCmd += IIf(sqlCmd <> "", " OR ", "") + " CONTACT_HISTORY.HISTORYID = '" + loopGuid.ToString() + "'"
            Next
            If sqlCmd = "" Then sqlCmd = " 1 = 0"
            sqlCmd = "SELECT CONTACT_HISTORY.CONTACTID FROM CONTACT_HISTORY WHERE " + sqlCmd
            Dim ds As DataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, DEFAULT_DATA_MODE, sqlCmd)

            Dim ContactsGuids(0) As Guid
            Dim i As Integer = 0
            For Each dr As DataRow In ds.Tables(0).Rows
                ' Rows whose contact ID converts to an empty string are skipped. i counts only
                ' kept rows, so the array grows by one slot per kept row.
                If dr.Item(0).ToString <> String.Empty Then
                    ReDim Preserve ContactsGuids(i)
                    ContactsGuids(i) = CType(dr.Item(0), Guid)
                    i = i + 1
                End If
            Next

            Return Contacts.GetContactListByIDs(HostFramework, Nothing, ContactsGuids)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
