' Edits the display name and icon of an entity in a dialog, and the caller reads the results
' through the Image and DisplayName properties. The constructor fills the original-name box, the
' display-name box and the image button from its arguments. Picking a new image copies the chosen
' file into the shared preferences folder under the entity name with a .jpg extension, then shows
' a fresh copy of that image on the button. The reset button puts back the built-in icon for the
' original name and sets the display name back to that name.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Act.Framework.CustomEntities
Imports System.IO

Public Class frmAboutImpactEditModule
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

    Private HostApplication As Act.UI.ActApplication
    Private HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Name given at construction. The image file name is built from this value, not from the
    ''' display text the user may edit.
    ''' </summary>
    Private EntitytName As String
    Private EntitytImage As Image
    Private Preferences As Classes.Preferences_Impact
    Private EntityManager As CustomSubEntityManager(Of CustomSubEntityGallanex) = Nothing
    ''' <summary>
    ''' Returns whatever the button currently shows, so after a reset or a new pick it differs from
    ''' the image passed to the constructor.
    ''' </summary>
    Public ReadOnly Property Image As Image
        Get
            Return Me.btnChangeImage.ImageOptions.Image
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            Return Me.txtNameDisplay.Text
        End Get
    End Property

    Public Sub New(ByVal HostApplication As Act.UI.ActApplication, ByVal HostFramework As Act.Framework.ActFramework, ByVal EntitytNameOrig As String,
                   ByVal EntitytName As String, ByVal EntitytImage As Image, ByVal Preferences As Classes.Preferences_Impact)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostApplication = HostApplication
        Me.HostFramework = HostFramework
        Me.EntitytName = EntitytName
        Me.EntitytImage = EntitytImage
        Me.Preferences = Preferences

        Me.txtNameOriginal.Text = EntitytNameOrig
        Me.txtNameDisplay.Text = EntitytName
        Me.btnChangeImage.ImageOptions.Image = Me.EntitytImage
    End Sub

    Private Sub btnChangeImage_Click(sender As Object, e As EventArgs) Handles btnChangeImage.Click
        Try
            Dim FileLoc As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"
            Dim dlg As OpenFileDialog = New OpenFileDialog()
            dlg.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            dlg.InitialDirectory = FileLoc
            dlg.Title = "Impact Suite"

            If dlg.ShowDialog() = DialogResult.OK Then
                Try
                    ' Skips the delete-and-copy when the user picked the target file itself, since
                    ' deleting it first would leave nothing to copy. The folder path is joined by
                    ' plain concatenation, so it must end in a separator: "Shared\" plus "Clients"
                    ' gives "Shared\Clients.jpg".
                    If Not String.Equals(Path.GetFullPath(dlg.FileName), Path.GetFullPath(Preferences.PreferenceFolderShared & Me.EntitytName & ".jpg"), StringComparison.OrdinalIgnoreCase) Then
                        If (File.Exists(Preferences.PreferenceFolderShared & Me.EntitytName & ".jpg")) Then
                            File.Delete(Preferences.PreferenceFolderShared & Me.EntitytName & ".jpg")
                        End If

                        ' File.Copy without overwrite fails if the target already exists, which is
                        ' why any existing file is deleted first.
                        File.Copy(dlg.FileName, Preferences.PreferenceFolderShared & Me.EntitytName & ".jpg")
                    End If

                    ' Image.FromStream needs its stream open for as long as the image lives.
                    ' Copying into a new Bitmap lets the stream close and leaves the source file
                    ' unlocked.
                    Using fs = New FileStream(dlg.FileName, FileMode.Open, FileAccess.Read)
                        Using loaded As Image = Image.FromStream(fs)
                            Me.btnChangeImage.ImageOptions.Image = New Bitmap(loaded)
                        End Using
                    End Using
                Catch er As Exception
                    ' Copy or load failures are shown to the user here, while errors from opening
                    ' the dialog reach only the outer handler, which logs them.
                    MessageBox.Show(er.Message, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "uiBtnGetImage_Click")
        End Try
    End Sub

    Private Sub IButton1_Click(sender As Object, e As EventArgs) Handles IButton1.Click
        ' Matches the original name exactly and case-sensitively, so any other name, including
        ' custom entities, gets the generic icon. Every branch also resets the display name to the
        ' original.
        Select Case Me.txtNameOriginal.Text
            Case "Contact"
                Me.btnChangeImage.ImageOptions.Image = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_customer_32x32.png")
                Me.txtNameDisplay.Text = Me.txtNameOriginal.Text
            Case "Company"
                Me.btnChangeImage.ImageOptions.Image = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_company_32x32.png")
                Me.txtNameDisplay.Text = Me.txtNameOriginal.Text
            Case "Group"
                Me.btnChangeImage.ImageOptions.Image = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Group_32x32.png")
                Me.txtNameDisplay.Text = Me.txtNameOriginal.Text
            Case "Opportunity"
                Me.btnChangeImage.ImageOptions.Image = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Opportunity_32x32.png")
                Me.txtNameDisplay.Text = Me.txtNameOriginal.Text
            Case "Calendar"
                Me.btnChangeImage.ImageOptions.Image = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_calendar_32x32.png")
                Me.txtNameDisplay.Text = Me.txtNameOriginal.Text
            Case "Activity"
                Me.btnChangeImage.ImageOptions.Image = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Task_32x32.png")
                Me.txtNameDisplay.Text = Me.txtNameOriginal.Text

            Case Else
                Me.btnChangeImage.ImageOptions.Image = Utilities.Images.GetEmbeddedBitmapTransparent("tb12_Custom_32x32.png")
                Me.txtNameDisplay.Text = Me.txtNameOriginal.Text
        End Select
    End Sub
End Class
