Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The update-opportunities dialog (UpdateOpportunities) that the opportunity list opens: it offers the
''' database's sales process with its stages, OK waits for a ticked field, and the ticked values are
''' what the list then writes to each opportunity.
''' </summary>
Public Class UpdateOpportunitiesTests

    Private Shared Function LogOn() As Act.Framework.ActFramework
        Dim File As String = Path.Combine(Path.GetTempPath(), "act-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.Copy(Path.Combine(Path.GetDirectoryName(GetType(UpdateOpportunitiesTests).Assembly.Location), "sample.xml"), File)
        Dim Framework As New Act.Framework.ActFramework
        Framework.LogOn(File, "Alex Reed", "")
        Return Framework
    End Function

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub TickedStageOfTheSampleProcessIsTheUpdate()
        Using form As New UpdateOpportunities(LogOn(), Nothing)
            form.Show()
            Dim ok As Button = Find(Of Button)(form, "uiBtnOK")
            Assert.False(ok.Enabled)

            form.UpdateProcessStage = True
            Dim stages As ComboBox = Find(Of ComboBox)(form, "cboStage")
            Assert.Equal(New String() {"Proposal", "Qualified"}, stages.Items.Cast(Of Object).Select(Function(s) s.ToString()).ToArray())
            stages.SelectedIndex = 1
            Assert.True(ok.Enabled)
            ok.PerformClick()

            Assert.Equal(DialogResult.OK, form.DialogResult)
            Assert.True(form.UpdateProcessStage)
            Assert.False(form.UpdateStatus)
            Assert.Equal("Qualified", form.GetOppStage().Name)
        End Using
    End Sub

End Class
