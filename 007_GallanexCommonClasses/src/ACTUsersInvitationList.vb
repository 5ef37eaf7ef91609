' Declares the ACTUsersInvitationList class, which has no members of its own.
Imports Act.Framework.MutableEntities
Class ACTUsersInvitationList
End Class
