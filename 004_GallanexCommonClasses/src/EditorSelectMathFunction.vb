' A dialog where the user picks one of an entity's math functions and enters a button name. The
' constructor fills the function list from a preferences store that is opened for the current
' workgroup and database. The two text and selection events keep the OK button enabled only while
' both inputs are present. Callers read the choices through GetButtonName and GetMathFunction.
Imports Act.Framework
Imports Gallanex.Common.Toolkit

Public Class EditorSelectMathFunction
    Private HostFramework As ActFramework
    Private Entityname As String
    Private Filename As String

    Private Preferences As Preferences_Impact
    Private dsMathFunctions As DataSet = Nothing

    Public ReadOnly Property GetButtonName As String
        Get
            Return txtButtonName.Text
        End Get
    End Property


    Public ReadOnly Property GetMathFunction As String
        Get
            ' Returns an empty string when nothing is selected, so callers need not check for
            ' Nothing.
            If lstMathFunctions.SelectedItem IsNot Nothing Then Return CStr(lstMathFunctions.SelectedItem) Else Return String.Empty
        End Get

    End Property


    Public Sub New(ByVal HostFramework As ActFramework, ByVal Entityname As String, ByVal Filename As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = HostFramework
        Me.Entityname = Entityname
        Me.Filename = Filename

        ' Entityname must already be set here, since it chooses which functions are loaded.
        Me.PopulateMathFunctions()

    End Sub
    Private Sub PopulateMathFunctions()
        Try
            lstMathFunctions.Items.Clear()

            Dim path As String = String.Empty
            ' If not logged on, path stays empty and the database name stays "_Startup"; otherwise
            ' both come from the workgroup and the current database.
            Dim DBname As String = "_Startup"
            If HostFramework.IsLoggedOn = True Then
                path = Me.HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                DBname = Me.HostFramework.CurrentDatabase
            End If
            Preferences = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\\Gallanex Impact V10\Gallanex.UI.Toolkit\", path, DBname)
            Preferences.CurrentDatabaseName = DBname

            dsMathFunctions = Preferences.GetMathFunctionsDataSet(Entityname)


            ' Only the first table is read, and each row needs a "Name" column.
            For Each r As DataRow In dsMathFunctions.Tables(0).Rows
                lstMathFunctions.Items.Add(r.Item("Name"))
            Next

        Catch ex As Exception
            ' Errors are logged and shown as a warning rather than thrown, so the list may be left
            ' empty or only partly filled.
            Gallanex.Common.Utilities.LogError.Write(ex, "EditorSelectMathFunction:PopulateMathFunctions")
            System.Windows.Forms.MessageBox.Show("Unable to load math functions: " & ex.Message, Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub lstMathFunctions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMathFunctions.SelectedIndexChanged
        Me.UpdateOK()
    End Sub

    Private Sub txtButtonName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtButtonName.TextChanged
        UpdateOK()
    End Sub
    Private Sub UpdateOK()
        ' For example, a typed name with no function selected keeps OK disabled.
        If txtButtonName.TextLength > 0 And lstMathFunctions.SelectedIndex > -1 Then
            uiBtnOK.Enabled = True
        Else
            uiBtnOK.Enabled = False
        End If
    End Sub
End Class
