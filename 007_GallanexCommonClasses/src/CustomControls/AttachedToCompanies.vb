Imports System.ComponentModel

Namespace CustomControls

    <Browsable(True), _
      Editor("System.ComponentModel.Design.MultilineStringEditor, System.Design, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a", GetType(System.Drawing.Design.UITypeEditor)), _
      Category("Custom"), _
      Drawing.ToolboxBitmap(GetType(DataGridView)), _
      Description("ACT! Table "), _
      Localizable(True)> _
    Public Class AttachedToCompanies
        Inherits Gallanex.Common.Classes.CustomControls.AttachedToList

#Region " Constructor "
        ''' <summary>
        ''' Auto Intializes the control by setting the company membership property to true and all other membership properties to false.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Only the companies flag is true, so this preset lists companies alone.
            ACTDisplayCompanies = True
            ACTDisplayContacts = False
            ACTDisplayGroups = False
            ACTDisplayOpportunities = False
            ACTDisplayUsers = False
            ' The users style and column set are plain strings, so the compiler does not catch
            ' a misspelled value; keep them exactly as written.
            ACTUsersStyle = "Do Not Display Users with Contacts"
            ACTUsersColumns = "Company"

        End Sub
#End Region

    End Class

End Namespace
