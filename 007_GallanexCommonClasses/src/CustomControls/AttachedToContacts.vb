Namespace CustomControls
    <ComponentModel.Browsable(True), _
    ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
    Drawing.ToolboxBitmap(GetType(DataGridView)), _
    ComponentModel.Category("Custom"), _
    ComponentModel.Description("ACT! Table "), _
    ComponentModel.Localizable(True)> _
    Public Class AttachedToContacts
        Inherits AttachedToList

#Region " Constructor "

        ''' <summary>
        ''' Intializes the object by setting all membershipt properties to false, and the contact membership to true, the users style to not display users with contacta and the apropriate contact list.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Only the contacts flag is true, so this preset lists contacts alone.
            ACTDisplayCompanies = False
            ACTDisplayContacts = True
            ACTDisplayGroups = False
            ACTDisplayOpportunities = False
            ACTDisplayUsers = False
            ' The users style and column set are plain strings, so the compiler does not catch
            ' a misspelled value; keep them exactly as written.
            ACTUsersStyle = "Do Not Display Users with Contacts"
            ACTUsersColumns = "Contact"

        End Sub

#End Region

    End Class
End Namespace
