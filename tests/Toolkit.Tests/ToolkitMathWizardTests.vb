Imports System.Windows.Forms
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Toolkit
Imports Xunit

''' <summary>
''' The formula wizard (the formula editor's Wizard): choosing to set the field to another field's value builds a SetValue.
''' </summary>
Public Class ToolkitMathWizardTests

    <Fact>
    Public Sub TheWizardSetsTheFieldToAnotherFieldsValue()
        Dim App = ToolkitMathTests.Logon()
        Try
            Using Wizard As New frmMathWizard(App, App.ActFramework, ACTData.ACTTableName.Contact, "Contact", Nothing, 0)
                Dim Another = CType(CampaignTests.Part(Wizard, "RadioButton2"), RadioButton)
                Another.Checked = True
                Assert.StartsWith("SetValue(""Contact"" , ""Field1"", ", Wizard.formula)
            End Using
        Finally
            App.Close()
        End Try
    End Sub
End Class
