Namespace CustomControls

    ''' <summary>
    ''' The preferences the activity button's click reads (the calendar's activity-type rules), written
    ''' as no copy of the button holds them; built from the logged-on database as the sibling field
    ''' controls (TextBoxGallanex) build theirs, and kept once made.
    ''' </summary>
    Partial Public Class ButtonActivityGallanex

        Private _preferences As Preferences_Impact

        <System.ComponentModel.Browsable(False)>
        Public Property Preferences() As Preferences_Impact
            Get
                If _preferences Is Nothing AndAlso Me.HostFramework IsNot Nothing Then
                    Dim Path As String = String.Empty
                    Dim DatabaseName As String = "_Startup"

                    If Me.HostFramework.IsLoggedOn = True Then
                        Path = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                        DatabaseName = Me.HostFramework.CurrentDatabase
                    End If

                    _preferences = New Preferences_Impact(Gallanex.Common.Utilities.GallanexEnumorators.GetPreferencePath() + "\" + Gallanex.Common.Utilities.GallanexEnumorators.GallanexSupportFolder + "Gallanex.UI.Toolkit\", Path, DatabaseName)
                    _preferences.CurrentDatabaseName = DatabaseName
                End If
                Return _preferences
            End Get
            Set(ByVal Value As Preferences_Impact)
                _preferences = Value
            End Set
        End Property

    End Class

End Namespace
