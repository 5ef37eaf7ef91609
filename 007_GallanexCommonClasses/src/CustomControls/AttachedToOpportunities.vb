Namespace CustomControls
    <ComponentModel.Description("ACT! Table "), _
    Drawing.ToolboxBitmap(GetType(DataGridView)), _
    ComponentModel.Browsable(True), _
    ComponentModel.Localizable(True), _
    ComponentModel.Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
    ComponentModel.Category("Custom")> _
    Public Class AttachedToOpportunities
        Inherits AttachedToList
#Region " Constructor "
        ''' <summary>
        ''' Auto Intializes the control by setting the opportunity membership property to true and all other membership properties to false.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ACTDisplayCompanies = False
            ACTDisplayContacts = False
            ACTDisplayGroups = False
            ACTDisplayUsers = False
            ' Only the opportunities flag is true, so this preset lists opportunities alone.
            ACTDisplayOpportunities = True
            ACTUsersStyle = "Do Not Display Users with Contacts"
            ' This string is passed on exactly as written, so any change to its spelling
            ' changes the value the base list receives.
            ACTUsersColumns = "Opportnities"
        End Sub
#End Region
    End Class
End Namespace
