' Lets the user pick a named math function for an entity and design the button that runs it, with
' a caption and optional image shown live on a preview button. The constructor seeds the caption,
' image and selection from an existing button, then loads function names from a preferences store.
' Caption edits and selection changes both go through UpdateOK, so OK is enabled only when a
' caption and a function are both present. Callers read the choices through the two read-only
' properties.
Imports Janus.Windows
Imports DevExpress.XtraEditors
Imports Gallanex.Common.Utilities
Public Class wzdSelectMathFunction

    Private HostFramework As Act.Framework.ActFramework
    Private Entityname As String
    Private Filename As String
    Private Preferences As Preferences_Impact
    Private dsMathFunctions As DataSet = Nothing

    ReadOnly Property GetButtonName() As String
        Get
            Return txtButtonText.Text
        End Get
    End Property

    ReadOnly Property GetMathFunction() As String
        Get
            If lstMathFunctions.SelectedItem IsNot Nothing Then
                Return lstMathFunctions.SelectedItem
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Sub New(HostFramework As Act.Framework.ActFramework, btn As Classes.CustomControls.ButtonGallanex, Entityname As String, Filename As String)

        InitializeComponent()

        Me.HostFramework = HostFramework
        Me.Entityname = Entityname
        Me.Filename = Filename
        ' OK starts disabled. Setting the caption below raises TextChanged, which re-evaluates OK
        ' through UpdateOK.
        Me.ButtonOK.Enabled = False
        PopulateMathFunctions()
        ' A caption of "_blank" counts as no caption, so the text box starts empty and OK stays
        ' off until the user types one.
        Me.txtButtonText.Text = IIf(btn.Text = "_blank", "", btn.Text)
        DirectCast(Me.uiBtnDesign, SimpleButton).Text = Me.txtButtonText.Text
        DirectCast(Me.uiBtnDesign, SimpleButton).ImageOptions.Image = btn.Image
        ' Preselects the function whose name matches Filename. When a match is found,
        ' SelectedIndexChanged can enable OK.
        Me.lstMathFunctions.SelectedItem = Filename

    End Sub

    Private Sub PopulateMathFunctions()
        Try
            Me.lstMathFunctions.Items.Clear()
            Dim LocalPath As String = String.Empty
            Dim LocalDatabase As String = "_Startup"
            ' Without a logged-on session, preferences are read with an empty workgroup path and
            ' the "_Startup" database name.
            If HostFramework.IsLoggedOn Then
                LocalPath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString()
                LocalDatabase = HostFramework.CurrentDatabase
            End If
            Me.Preferences = New Preferences_Impact(GallanexEnumorators.GetPreferencePath + "\" + GallanexEnumorators.GallanexSupportFolder + "Gallanex.UI.Toolkit\", LocalPath, LocalDatabase)
            Me.Preferences.CurrentDatabaseName = LocalDatabase
            Me.dsMathFunctions = Me.Preferences.GetMathFunctionsDataSet(Entityname)

            ' Names come from the first table's "Name" column. Any failure here is logged,
            ' leaving the list empty or partly filled.
            For Each r As DataRow In Me.dsMathFunctions.Tables(0).Rows
                Me.lstMathFunctions.Items.Add(r("Name"))
            Next

        Catch ex As Exception
            LogError.Write(ex, "PopulateMathFunctions")
        End Try
    End Sub

    Private Sub lstMathFunctions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        UpdateOK()

    End Sub

    Private Sub txtButtonName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtButtonText.TextChanged

        UpdateOK()

    End Sub

    Private Sub UpdateOK()

        ' Both conditions must hold. For example, caption "Total" with the first function selected
        ' (index 0) enables OK, while an empty caption or index -1 disables it.
        If Me.txtButtonText.TextLength > 0 And Me.lstMathFunctions.SelectedIndex > -1 Then
            Me.ButtonOK.Enabled = True
        Else
            Me.ButtonOK.Enabled = False
        End If

    End Sub

    Private Sub lstMathFunctions_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles lstMathFunctions.SelectedIndexChanged
        UpdateOK()
    End Sub

    Private Sub uiBtnGetImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click
        Try
            Dim imgPath As String = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"

            Dim fd As New OpenFileDialog
            fd.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            fd.InitialDirectory = imgPath
            fd.Title = "Impact Suite"

            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The image is copied into a new Bitmap before the stream is disposed, because an
                ' image loaded from a stream depends on that stream staying open. The copy keeps
                ' the preview valid and leaves the file unlocked.
                Using stream = New System.IO.FileStream(fd.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                    Using img As System.Drawing.Image = System.Drawing.Image.FromStream(stream)
                        DirectCast(Me.uiBtnDesign, SimpleButton).ImageOptions.Image = New System.Drawing.Bitmap(img)
                    End Using
                End Using
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetImage_Click")
        End Try
    End Sub


    Private Sub IButton1_Click(sender As Object, e As EventArgs) Handles btnImageRemove.Click
        DirectCast(Me.uiBtnDesign, SimpleButton).ImageOptions.Image = Nothing
    End Sub

    ''' <summary>
    ''' Despite its name, this runs on TextChanged alongside txtButtonName_TextChanged and mirrors
    ''' each caption edit onto the preview button. The cast requires the sender to be the rounded
    ''' text box.
    ''' </summary>
    Private Sub txtButtonText_KeyUp(sender As Object, e As EventArgs) Handles txtButtonText.TextChanged
        Dim txt As Classes.CustomControls.TextBoxRounded = DirectCast(sender, Classes.CustomControls.TextBoxRounded)
        DirectCast(Me.uiBtnDesign, SimpleButton).Text = txt.Text
    End Sub

    ''' <summary>
    ''' Clicking the preview only shows a message; it does not run the selected function.
    ''' </summary>
    Private Sub uiBtnDesign_Click(sender As Object, e As EventArgs) Handles uiBtnDesign.Click
        MessageBox.Show("Thank you!", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
