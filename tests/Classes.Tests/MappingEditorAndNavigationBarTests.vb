Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The editors and bars: the QuickBooks mapping editor (008) and the record
''' navigation bar (the built 007 copy of usrPanelNavBar).
''' </summary>
Public Class MappingEditorAndNavigationBarTests

    Private Shared Function Member(ByVal Owner As Object, ByVal Name As String) As Object
        Return Owner.GetType().GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Owner, Nothing)
    End Function

    ''' <summary>
    ''' Closing the QuickBooks mapping editor with the window's close box counts as Cancel, so the
    ''' saved mapping is kept (it counted as OK and the mapping was replaced).
    ''' </summary>
    <Fact>
    Public Sub MappingEditorClosedFromTheWindowIsCancelled()
        Using Editor As New EditorQBMapping(Nothing, "QB_FieldMapping", "")
            Editor.Show()
            Editor.Close()

            Assert.True(Editor.IsCanceled)
        End Using
    End Sub

    ''' <summary>
    ''' The navigation bar of the edit forms keeps New usable after it is updated for a list of
    ''' records (New was turned off on every update, so no record could be added).
    ''' </summary>
    <Fact>
    Public Sub NavigationBarKeepsNewUsableAfterAnUpdate()
        Dim BarType As Type = GetType(usrPanelNavBarV2).Assembly.GetType("Gallanex.Common.Classes.usrPanelNavBar", True)
        Using Bar As Control = CType(Activator.CreateInstance(BarType, True), Control)
            BarType.GetMethod("UpdateNavBar", {GetType(BindingSource)}).Invoke(Bar, {New BindingSource(New List(Of String) From {"First", "Second"}, String.Empty)})

            Dim Command As Object = Member(Bar, "mnuNew")
            Assert.True(CBool(Command.GetType().GetProperty("IsEnabled").GetValue(Command)))
        End Using
    End Sub

End Class
