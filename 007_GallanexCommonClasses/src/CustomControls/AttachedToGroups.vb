Imports System.ComponentModel

Namespace CustomControls

    <Drawing.ToolboxBitmap(GetType(DataGridView)), _
  Description("ACT! Table "), _
  Browsable(True), _
  Localizable(True), _
  Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
  Category("Custom")> _
    Public Class AttachedToGroups
        Inherits Gallanex.Common.Classes.CustomControls.AttachedToList


#Region " Constructor "
        ''' <summary>
        ''' Auto Intializes the control by setting the group membership property to true and all other membership properties to false.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Only the groups flag is true, so this preset lists groups alone.
            ACTDisplayCompanies = False
            ACTDisplayContacts = False
            ACTDisplayGroups = True
            ACTDisplayOpportunities = False
            ACTDisplayUsers = False
            ' The users style and column set are plain strings, so the compiler does not catch
            ' a misspelled value; keep them exactly as written.
            ACTUsersStyle = "Do Not Display Users with Contacts"
            ACTUsersColumns = "Group"

        End Sub
#End Region

    End Class

End Namespace
