Imports System.Windows.Forms
Imports Xunit

''' <summary>AssociatorUpgrade: its Tools menu item lists, per contact whose associations field holds other contacts' IDs, a row for each of them.</summary>
Public Class AssociatorTests

    ''' <summary>A copy of the sample data whose contacts have the associations field (and Referral Date), Lee Carter's holding Dana Moss's ID.</summary>
    Private Shared Function DataWithAssociation() As String
        Dim Data As String = Host.SampleCopy()
        Dim Fw As New Act.Framework.ActFramework
        Fw.LogOn(Data, "Alex Reed", "")
        Fw.Database.LockDatabase(Act.Framework.DatabaseLockReason.SchemaChange)
        Fw.Fields.Save(New Act.Framework.Database.FieldDescriptor("THE_ASSOCIATOR_GUIDS_BY_DC", "Associations", Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.Memo))
        Fw.Fields.Save(New Act.Framework.Database.FieldDescriptor("REFERRAL_DATE", "Referral Date", Act.Framework.RecordType.Contact, Act.Framework.Database.FieldDataType.Date))
        Fw.Database.UnlockDatabase()
        Dim Lee As Act.Framework.Contacts.Contact = Fw.Contacts.GetContactsByID(Nothing, {New Guid("00000000-0000-0000-0002-000000000004")})(0)
        Fw.Contacts.GetContactFieldDescriptor("THE_ASSOCIATOR_GUIDS_BY_DC").SetValue(Lee, "00000000-0000-0000-0002-000000000002|")
        Lee.Update()
        Fw.LogOff()
        Return Data
    End Function

    <Fact>
    Public Sub MenuListsTheAssociatedContacts()
        Dim Rows As List(Of String) = Nothing
        Dim Count As String = Nothing
        Using App As Act.UI.ActApplication = Host.Start(GetType(Gallanex.Custom.AssociatorUpgrade.UpgradeTheAssociator), DataWithAssociation())
            Host.OnWindows("frmAbout", New Action(Of Form)(Sub(F)
                                                               Dim Grid As DataGridView = CType(Host.Find(F, "GridEXAssociations"), DataGridView)
                                                               Rows = Grid.Rows.Cast(Of DataGridViewRow).Where(Function(R) Not R.IsNewRow).Select(Function(R) CStr(R.Cells("TBL_CONTACT.FULLNAME").Value) & ">" & CStr(R.Cells("TBL_CONTACT.REFERRALFULLNAME").Value) & "/" & CStr(R.Cells("TBL_CONTACT.REFERRALCOMPANYNAME").Value)).ToList()
                                                               Count = Host.Find(F, "lblCount").Text
                                                               F.Close()
                                                           End Sub))
            Host.MenuItem(App, Gallanex.Custom.AssociatorUpgrade.UpgradeTheAssociator.Gallanex_URN_ViewName).PerformClick()
        End Using
        Assert.Equal({"Lee Carter>Dana Moss/Northwind Tools"}, Rows)
        Assert.Equal("1 associations found in 1 contacts.", Count)
    End Sub

End Class
