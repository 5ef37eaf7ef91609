' Shows an image button for a named entity and lets the user replace its picture. The host
' application, framework, entity name and preferences come in through the second constructor and
' are kept in fields. UpdateImage first shows an embedded default bitmap, then swaps in a JPG
' named after the entity from the workgroup's supplemental folder if one exists. The click handler
' copies a chosen file into the shared preference folder under the entity's name and then calls
' UpdateImage again.
Imports System.IO
Imports Act.Framework
Imports Act.UI

Public Class frmAboutImpactEditModule
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex
#Region "Generated Code"

    ''' <summary>
    ''' Leaves the host, entity name and preferences unset, so the button is hidden and UpdateImage
    ''' is not called.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        btnImage.Visible = False
    End Sub

#End Region

    Dim HostApplication As ActApplication
    Dim HostFramework As ActFramework
    Dim EntitytName As String
    Dim Preferences As Classes.Preferences_Impact

    ''' <summary>
    ''' The fields must be set before UpdateImage, which reads HostFramework and EntitytName; for
    ''' example, an entity "Invoices" gives the title "Invoices Options".
    ''' </summary>
    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntitytName As String, ByVal Preferences As Classes.Preferences_Impact)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntitytName = EntitytName
        Me.Preferences = Preferences
        Me.Text = EntitytName & " Options"
        btnImage.Visible = True

        UpdateImage()

    End Sub

    Private Sub UpdateImage()
        Try
            Dim bmSource As Bitmap = Nothing
            ' The default is assigned first, so it stays visible when no custom file exists or
            ' loading it fails.
            bmSource = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("NavBarCustomTable32.bmp")
            btnImage.Image = bmSource
            Try

                ' For workgroup path W and entity "Invoices", this is
                ' W\Gallanex\Toolkit\Invoices.jpg. Any failure here is swallowed by the inner
                ' Catch, which keeps the default image.
                Dim fullpath = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & EntitytName & ".jpg"
                If File.Exists(fullpath) = True Then
                    Using fstr As New FileStream(fullpath, FileMode.Open, FileAccess.Read)
                        ' The image is copied, as one read from a stream needs it open for its whole life.
                        Using loaded As Image = Image.FromStream(fstr)
                            btnImage.Image = New Bitmap(loaded)
                        End Using
                    End Using
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Only errors outside the inner Try, such as loading the embedded bitmap, reach this
            ' log.
            Utilities.LogError.Write(ex, "frmEntityDescriptorInterfaceOptions:updateImage")
        End Try
    End Sub
    Private Sub uiBtnGetImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click
        Try
            Dim strPreference As String
            ' The dialog opens in the plugin's icon folder beneath the application's startup path.
            strPreference = Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"
            Dim dlgFile As New OpenFileDialog
            dlgFile.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            dlgFile.InitialDirectory = strPreference
            dlgFile.Title = "Gallanex.UI.Impact.v5"
            If dlgFile.ShowDialog = DialogResult.OK Then
                Try
                    ' File.Copy without overwrite throws if the target exists, so any earlier
                    ' image is deleted first, unless the stored image itself was picked.
                    If Not String.Equals(Path.GetFullPath(dlgFile.FileName), Path.GetFullPath(Preferences.PreferenceFolderShared & EntitytName & ".jpg"), StringComparison.OrdinalIgnoreCase) Then
                        If File.Exists(Preferences.PreferenceFolderShared & EntitytName & ".jpg") Then File.Delete(Preferences.PreferenceFolderShared & EntitytName & ".jpg")
                        File.Copy(dlgFile.FileName, Preferences.PreferenceFolderShared & EntitytName & ".jpg")
                    End If
                    ' This refresh also runs when the stored image itself was picked and nothing
                    ' was copied.
                    UpdateImage()
                Catch ex As Exception
                    ' A failed delete or copy is shown to the user rather than logged.
                    MessageBox.Show(ex.Message, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "uiBtnGetImage_Click")
        End Try

    End Sub

End Class
