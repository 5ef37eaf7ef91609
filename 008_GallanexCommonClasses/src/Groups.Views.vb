Imports Act.Framework
Imports Act.Framework.Groups
Imports Gallanex.Common.Utilities

' Groups.GetContacts/GetOpportunities (the contacts or opportunities of a list of groups, or those outside them),
' which Views' usrViewGeneric calls: 008's copy of Groups holds them, 007's (the one built) does not; joined here as
' they stand in 008.
Partial Public Class Groups

    ''' <summary>
    ''' Collects the IDs of both the dynamic and the static members of every group in groupList.
    ''' A contact that is in several groups, or in both lists, is added once per occurrence.
    ''' With lReverseLookup the result is every contact in the database whose ID was not
    ''' collected.
    ''' </summary>
    Public Shared Function GetContacts(ByVal HostFramework As ActFramework, ByVal groupList As GroupList, ByVal lReverseLookup As Boolean) As Act.Framework.Contacts.ContactList

        'With lReverseLookup the function returns contacts that are NOT in use in groups listed in groupList.
        Try
            'First add all contacts from all the groups to array.
            Dim aContactKeys(0) As Guid
            Dim intContactKeyCount As Integer = 0
            For Each cGroup As Act.Framework.Groups.Group In groupList
                If cGroup.GetContacts(Nothing) IsNot Nothing Then
                    For Each cCon As Act.Framework.Contacts.Contact In cGroup.GetContacts(Nothing)
                        ' The array grows by one slot per contact, so after n contacts it
                        ' holds indices 0 to n-1.
                        ReDim Preserve aContactKeys(intContactKeyCount)
                        aContactKeys(intContactKeyCount) = cCon.ID
                        intContactKeyCount = intContactKeyCount + 1
                    Next
                End If
                If cGroup.GetStaticContacts(Nothing) IsNot Nothing Then
                    For Each cCon As Act.Framework.Contacts.Contact In cGroup.GetStaticContacts(Nothing)
                        ReDim Preserve aContactKeys(intContactKeyCount)
                        aContactKeys(intContactKeyCount) = cCon.ID
                        intContactKeyCount = intContactKeyCount + 1
                    Next
                End If
            Next
            'Filter everything thats NOT in the list.
            If lReverseLookup = False Then
                Return (Contacts.GetContactListByIDs(HostFramework, Nothing, aContactKeys))
            Else
                ' The upper bound is the total contact count. For example, 100 contacts give
                ' indices 0 to 100.
                Dim aReverseContactKeys(HostFramework.Contacts.GetContacts(Nothing).Count) As Guid
                Dim intReverseContactKeyCount As Integer = 0
                'Now filter everything in the array out.
                For Each cCon As Act.Framework.Contacts.Contact In HostFramework.Contacts.GetContacts(Nothing)
                    Dim lFound As Boolean = False
                    ' Each contact is compared with every collected key, so the work grows
                    ' with the total contacts times the number of keys.
                    For Each cGuid As Guid In aContactKeys

                        If cGuid = cCon.ID Then
                            lFound = True
                            Exit For
                        End If
                    Next
                    If lFound = False Then
                        Try
                            aReverseContactKeys(intReverseContactKeyCount) = cCon.ID
                            intReverseContactKeyCount = intReverseContactKeyCount + 1
                        Catch ex As Exception
                        End Try
                    End If
                Next
                Return (HostFramework.Contacts.GetContactsByID(Nothing, aReverseContactKeys))
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Only the opportunities each group returns are collected; there is no separate static
    ''' list here. With lReverseLookup the result is every opportunity in the database that is
    ''' in none of the groups.
    ''' </summary>
    Public Shared Function GetOpportunities(ByVal HostFramework As ActFramework, ByVal groupList As GroupList, ByVal lReverseLookup As Boolean) As Act.Framework.Opportunities.OpportunityList

        Try
            'First add all opportunities from all the groups to array.
            Dim aOppKeys(0) As Guid
            Dim intopportunityKeyCount As Integer = 0
            For Each CurGroup As Act.Framework.Groups.Group In groupList
                If CurGroup.GetOpportunities(Nothing) IsNot Nothing Then
                    For Each cOpp As Act.Framework.Opportunities.Opportunity In CurGroup.GetOpportunities(Nothing)
                        ReDim Preserve aOppKeys(intopportunityKeyCount)
                        aOppKeys(intopportunityKeyCount) = cOpp.ID
                        intopportunityKeyCount = intopportunityKeyCount + 1
                    Next
                End If
            Next
            'Filter everything thats NOT in the list.
            If lReverseLookup = False Then
                Return (Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, aOppKeys))
            Else

                ' ArrayList.Contains compares with Equals, so the boxed Guids match by value
                ' and not by reference.
                Dim oppArr As New ArrayList
                oppArr.AddRange(aOppKeys)
                'Now filter everything in the array out.
                Dim aReverseOpportunityKeys(0) As Guid
                Dim intReverseOpportunityKeyCount As Integer = 0
                For Each cOpp As Act.Framework.Opportunities.Opportunity In HostFramework.Opportunities.GetOpportunities(Nothing)
                    If Not oppArr.Contains(cOpp.ID) Then
                        ReDim Preserve aReverseOpportunityKeys(intReverseOpportunityKeyCount)
                        aReverseOpportunityKeys(intReverseOpportunityKeyCount) = cOpp.ID
                        intReverseOpportunityKeyCount = intReverseOpportunityKeyCount + 1
                    End If
                Next
                Return (Opportunities.GetOpportunityListByIDs(HostFramework, Nothing, aReverseOpportunityKeys))
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
