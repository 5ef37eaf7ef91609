Imports System.IO
Imports System.Windows.Forms
Imports Gallanex.Common.Views
Imports Xunit

''' <summary>
''' The radius panel (usrNavLookupRadius) made as RadiusLookupTests makes it, with two more postal codes: one
''' nine miles from the current contact and one far off at the same latitude.
''' </summary>
Public Class RadiusDistanceTests

    ''' <summary>
    ''' The box reaches the slider's 10 miles: it reached 0.1 degree (about 7 miles) whatever the unit, so Chatham
    ''' was left out. Indianapolis, at Springfield's latitude, stays out.
    ''' </summary>
    <Fact>
    Public Sub TheRadiusListsTheContactsWithinItsMilesAndNoneBeyond()
        ' The slider starts at 10 (miles, the settings window's first unit).
        Assert.Equal(New String() {"Dana Moss", "Lee Carter"},
                     RadiusLookupTests.RadiusShown("62629,Chatham,Sangamon,IL,CST,-6,1,39.67,-89.70" & vbLf & "46204,Indianapolis,Marion,IN,EST,-5,1,39.77,-86.16" & vbLf,
                                                   Sub(Data)
                                                       For Each Contact As XElement In Data.Elements("Contact")
                                                           If Contact.Element("FullName").Value = "Lee Carter" Then Contact.Element("BUSINESS_POSTALCODE").Value = "62629"
                                                           If Contact.Element("FullName").Value = "Pat Nguyen" Then Contact.Element("BUSINESS_POSTALCODE").Value = "46204"
                                                       Next
                                                   End Sub, 2))
    End Sub

End Class
