Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports Gallanex.Common.Classes

''' <summary>
''' The pickers and panels: the date-time picker (the built 008 copy of
''' usrDateTimePicker) and the URL panel (the built 005 copy of usrPanelUrlGallanex).
''' </summary>
Public Class PickersAndEditorsTests

    Private Shared Function Member(ByVal Owner As Object, ByVal Name As String) As Object
        Return Owner.GetType().GetProperty(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(Owner, Nothing)
    End Function

    ''' <summary>
    ''' A date two days and five hours ahead, with the time panel showing, reads "+2d 5h" in the
    ''' age box (the day and hour text was overwritten by the day count alone, "+2d").
    ''' </summary>
    <Fact>
    Public Sub FutureDateWithTimePanelShowsDaysAndHours()
        Using Picker As New usrDateTimePicker
            Dim DatePicker As DateTimePicker = CType(Member(Picker, "DateTimePicker1"), DateTimePicker)
            DatePicker.Value = Date.Now.AddDays(2).AddHours(5)
            Assert.True(CType(Member(Picker, "pnlTime"), Panel).Visible)

            GetType(usrDateTimePicker).GetMethod("CalculateAge", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Picker, Nothing)

            Dim Age As String = CType(Member(Picker, "txtAge"), TextBox).Text
            Assert.StartsWith(" +2d ", Age)
            Assert.EndsWith("h ", Age)
        End Using
    End Sub

    ''' <summary>
    ''' A new URL panel, whose help and video buttons show, reports PanelShowHelp and
    ''' PanelShowVideo as True, and hiding them is a change the designer saves (both read False
    ''' while the buttons showed, and False, being the declared default, was never saved, so a
    ''' button hidden in the designer showed again).
    ''' </summary>
    <Fact>
    Public Sub NewUrlPanelReportsItsButtonsShownAndSavesHidingThem()
        Using Panel As New usrPanelUrlGallanex
            Assert.True(CType(Member(Panel, "llHelp"), Label).Visible)
            Assert.True(Panel.PanelShowHelp)
            Assert.True(Panel.PanelShowVideo)

            Panel.PanelShowHelp = False
            Panel.PanelShowVideo = False

            Dim Properties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Panel)
            Assert.True(Properties("PanelShowHelp").ShouldSerializeValue(Panel))
            Assert.True(Properties("PanelShowVideo").ShouldSerializeValue(Panel))
            Assert.False(CType(Member(Panel, "llHelp"), Label).Visible)
        End Using
    End Sub

    ''' <summary>
    ''' A new URL panel's PanelTitle is the title its bar shows, so the hover's leave, which puts
    ''' PanelTitle back, keeps it (PanelTitle was empty and the title vanished after a hover).
    ''' </summary>
    <Fact>
    Public Sub NewUrlPanelTitleIsTheTitleItShows()
        Using Panel As New usrPanelUrlGallanex
            Dim Title As LinkLabel = CType(Member(Panel, "llblPanelTitle"), LinkLabel)

            Assert.Equal(Title.Text, Panel.PanelTitle)
            Assert.Equal("Panel Title", Panel.PanelTitle)
        End Using
    End Sub

End Class
