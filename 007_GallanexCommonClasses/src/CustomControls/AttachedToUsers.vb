Namespace CustomControls
    <ComponentModel.Localizable(True), _
    ComponentModel.Category("Custom"), _
    Drawing.ToolboxBitmap(GetType(DataGridView)), _
    ComponentModel.Description("ACT! Table "), _
    ComponentModel.Browsable(True), _
    ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor))> _
    Public Class AttachedToUsers
        Inherits AttachedToList
#Region " Constructor "

        ''' <summary>
        ''' Intializes the object by setting all membershipt properties to false, and the user membership to true, the users style to not display users with contacta and the apropriate user list.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' The base constructor finishes before the flags below are set, so these values
            ' replace any defaults it assigns.
            MyBase.New()
            ACTDisplayCompanies = False
            ACTDisplayContacts = False
            ACTDisplayGroups = False
            ACTDisplayOpportunities = False
            ' Only the users flag is true, so this preset lists users alone.
            ACTDisplayUsers = True
            ACTUsersStyle = "Do Not Display Users with Contacts"
            ' The column set is a plain string, so the compiler does not catch a misspelled
            ' value; keep it exactly as written.
            ACTUsersColumns = "UserList"

        End Sub

#End Region

    End Class

End Namespace
