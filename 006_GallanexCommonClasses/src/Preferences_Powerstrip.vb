' Keeps a custom preference set as name/value rows in an XML file in the per-user preference
' folder and exposes a SharedPreferences flag on top of it. The constructor runs the preference
' upgrade when needed and creates the preference folder through the PreferenceFolder setter. When
' a shared location is given, it also prepares a Gallanex\Toolkit subfolder there. It then loads
' the config file, recreating it if it is missing or unreadable. GetValue and SetValue work on the
' loaded table, and SetValue writes the file only when a value actually changed.
Imports Gallanex.Common.Utilities

Public Class Preferences_Powerstrip
    Private Const ConfigTableName As String = "ConfigDataSet"

    ''' <summary>
    ''' These start as empty strings rather than Nothing, so the getters can call EndsWith and
    ''' compare before anything is set.
    ''' </summary>
    Private _PreferenceFolder As String = String.Empty
    Private _PreferenceFolderShared As String = String.Empty
    Private oDataSetConfig As New DataSet

    ''' <summary>
    ''' Stored as the text "TRUE" or "FALSE". Any other stored text, or a missing row (which gives
    ''' an empty string), reads as False. Setting it writes the file only if the stored text
    ''' changes.
    ''' </summary>
    Public Property SharedPreferences() As Boolean
        Get
            Return IIf(GetValue("SharedPreferences") = "TRUE", True, False)
        End Get
        Set(value As Boolean)
            SetValue("SharedPreferences", IIf(value = True, "TRUE", "FALSE"))
        End Set
    End Property


    Public Property PreferenceFolder() As String
        Get
            ' Adds a trailing backslash on read and stores it back, so ConfigFilename can append
            ' the file name directly; e.g. "C:\Prefs" reads as "C:\Prefs\".
            If _PreferenceFolder.EndsWith("\") = False Then
                _PreferenceFolder = _PreferenceFolder & "\"
            End If

            Return _PreferenceFolder
        End Get
        Set(ByVal value As String)
            _PreferenceFolder = value

            ' Setting the folder also creates it; a failure is logged, and the value is kept
            ' anyway.
            Try
                If Computer.FolderExists(_PreferenceFolder) = False Then
                    System.IO.Directory.CreateDirectory(_PreferenceFolder)
                End If
            Catch ex As Exception
                LogError.Write(ex, "set_PreferenceFolder")
            End Try

        End Set
    End Property

    Public Property PreferenceFolderShared() As String
        Get
            ' An empty shared folder stays empty instead of becoming "\", so callers can still
            ' compare it with String.Empty.
            If _PreferenceFolderShared <> String.Empty Then
                If _PreferenceFolderShared.EndsWith("\") = False Then
                    _PreferenceFolderShared = _PreferenceFolderShared & "\"
                End If
            End If
            Return _PreferenceFolderShared
        End Get
        Set(value As String)
            _PreferenceFolderShared = value
        End Set
    End Property

    Public ReadOnly Property ConfigFilename() As String
        Get
            ' Example: folder "C:\Prefs" gives "C:\Prefs\Custom.ConfigV7.xml". The shared folder
            ' plays no part in this name.
            Return Me.PreferenceFolder & "Custom.ConfigV7.xml"
        End Get
    End Property

    Public Sub New(ByVal sPreferenceFolder As String, ByVal sPreferenceFolderShared As String)
        Try
            If System.IO.Directory.Exists(GallanexEnumorators.GetPreferencePath & GallanexEnumorators.GallanexSupportFolder) = False Then
                UpgradePreferences.UpgradePreferencesV6toV7()
                UpgradePreferences.UpgradePreferencesToV12()
            End If

            ' Set through the property so the folder exists before ConfigFilename is checked or
            ' the default file is written below.
            Me.PreferenceFolder = sPreferenceFolder

            If sPreferenceFolderShared <> String.Empty Then
                ' Example: "S:\Data" becomes "S:\Data\Gallanex\Toolkit\".
                Me.PreferenceFolderShared = sPreferenceFolderShared & "\Gallanex\Toolkit\"

                If Computer.FolderExists(Me.PreferenceFolderShared) = False Then
                    IO.Directory.CreateDirectory(Me.PreferenceFolderShared)
                End If
            End If

            If IO.File.Exists(Me.ConfigFilename) = False Then
                Me.CreateConfigXMlFile()
            End If

            Try
                oDataSetConfig.ReadXml(ConfigFilename)
                ' The key is set again after loading, because SetValue saves without schema and
                ' Rows.Find needs a key.
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            Catch ex As Exception
                ' An unreadable file is deleted, the DataSet is cleared, and a default file is
                ' written and loaded; a second failure reaches the outer Catch and is logged.
                IO.File.Delete(Me.ConfigFilename)
                oDataSetConfig.Reset()
                Me.CreateConfigXMlFile()
                oDataSetConfig.ReadXml(ConfigFilename)
                oDataSetConfig.Tables(0).PrimaryKey = New DataColumn() {oDataSetConfig.Tables(0).Columns("PreferenceName")}
            End Try

        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:New")
        End Try
    End Sub

    ''' <summary>
    ''' The default file holds only MasterSwitch = TRUE, written with inline schema. Every other
    ''' name, SharedPreferences included, is added by SetValue on first use, and until then GetValue
    ''' returns String.Empty for it.
    ''' </summary>
    Public Sub CreateConfigXMlFile()
        Dim p_oDS As New DataSet
        Dim p_oDT As DataTable = New DataTable(ConfigTableName)
        Dim p_oDR As DataRow
        Dim p_oDC As DataColumn

        p_oDC = p_oDT.Columns.Add("id", Type.GetType("System.Int32"))
        p_oDC.AutoIncrement = True
        p_oDT.Columns.Add("PreferenceName", Type.GetType("System.String"))
        p_oDT.Columns.Add("PreferenceValue", Type.GetType("System.String"))

        Dim PrimaryKey(0) As DataColumn
        PrimaryKey(0) = p_oDT.Columns("PreferenceName")
        p_oDT.PrimaryKey = PrimaryKey

        p_oDR = p_oDT.NewRow
        p_oDR("PreferenceName") = "MasterSwitch"
        p_oDR("PreferenceValue") = "TRUE"
        p_oDT.Rows.Add(p_oDR)


        p_oDS.Tables.Add(p_oDT)

        p_oDS.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema)

        p_oDS.Tables.Remove(p_oDT)
        p_oDS.Dispose()
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function GetValue(ByVal AttributeName As String) As String
        Try
            Dim p_oDRAttribute As DataRow
            ' Names are trimmed before the key lookup. Missing rows and nulls give String.Empty,
            ' and Nothing means an exception was caught.
            p_oDRAttribute = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If p_oDRAttribute Is Nothing Then
                Return String.Empty
            Else
                If p_oDRAttribute("PreferenceValue") Is DBNull.Value Then
                    Return String.Empty
                Else
                    Return CType(p_oDRAttribute("PreferenceValue"), String)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "PreferencesDataSet:GetValue")
            Return Nothing
        End Try
    End Function
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Function SetValue(ByVal AttributeName As String, ByVal Value As String) As String
        Try

            ' Stays False when the stored text already equals Value, so unchanged settings do not
            ' rewrite the file.
            Dim SaveChanges As Boolean = False

            Dim p_oDRAttribute As DataRow
            p_oDRAttribute = oDataSetConfig.Tables(ConfigTableName).Rows.Find(AttributeName.Trim)
            If p_oDRAttribute Is Nothing Then
                Dim p_odDR As DataRow = oDataSetConfig.Tables(ConfigTableName).NewRow
                p_odDR("PreferenceName") = AttributeName.Trim
                p_odDR("PreferenceValue") = Value
                oDataSetConfig.Tables(0).Rows.Add(p_odDR)
                SaveChanges = True
            Else
                If p_oDRAttribute("PreferenceValue") Is DBNull.Value OrElse Not p_oDRAttribute("PreferenceValue") = Value Then
                    p_oDRAttribute("PreferenceValue") = Value
                    SaveChanges = True
                End If
            End If

            If SaveChanges Then
                ' Polls the file up to 51 times, 100 ms apart (about 5.1 seconds), then writes
                ' whether or not it was freed.
                Dim l_iAttemts As Int32 = 0
                While True
                    If Computer.FileInUse(Me.ConfigFilename) Then
                        Threading.Thread.Sleep(100)
                        l_iAttemts = l_iAttemts + 1
                        If l_iAttemts > 50 Then Exit While
                    Else
                        Exit While
                    End If
                End While
                oDataSetConfig.WriteXml(Me.ConfigFilename)
            End If

            ' Returns the value passed in, whether or not a write was needed.
            Return Value

        Catch ex As Exception
            ' The first error is not logged here. After a three-second wait the whole table is
            ' written once more, and only a failure of that retry is logged; Nothing is returned
            ' either way.
            Threading.Thread.Sleep(3000)
            Try
                oDataSetConfig.WriteXml(Me.ConfigFilename)
            Catch fx As Exception
                LogError.Write(fx, "PreferencesDataSet:SetValue")
                Return Nothing
            End Try
            Return Nothing
        End Try
    End Function
End Class
