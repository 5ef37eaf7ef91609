Imports System.Windows.Forms
Imports System.IO
Imports Gallanex.Common.Utilities

''' <summary>
''' This class/form provides a wizard for setting the parameters underlying
'''     one tab page indicator.
''' </summary>
Public Class wzdTabControlActImages
    ' the particular tab page this object belongs to
    Public tp As TabPage
    ' datatable to keep in sync
    Private dtTabsTable As DataTable
    Private viewJpgFileNameandPath As String


    ''' <summary>
    ''' Constructor method for this class
    ''' </summary>
    ''' <param name="dttabsTable">the dataset in which the underlying tabs data is stored</param>
    ''' <param name="tab">the particular tab this wizard applies to</param>
    ''' <param name="imgList">an image list used as the source for the image selection
    '''     list box control</param>
    Public Sub New(ByVal dttabsTable As DataTable, ByVal tab As TabPage, _
            ByVal imgList As ImageList, ByVal viewKey As String)
        InitializeComponent()
        ' initialize member variables
        tp = tab
        dtTabsTable = dttabsTable
        viewJpgFileNameandPath = viewKey
        Try
            ' Whether the key names an existing file picks the mode: custom view (image file
            ' button) or standard tab (image list plus count options).
            If File.Exists(viewJpgFileNameandPath) Then
                Me.imageListBox.Visible = False
                Me.btnImage.Visible = True
                UpdateImage()
                ' Upper-casing comes before Replace, so a "Custom_Sales" tab shows as "SALES".
                Me.txtDisplayName.Text = tab.Name.ToUpper.Replace("CUSTOM_", "")
                Me.txtDisplayName.Enabled = False
                Me.Label2.Visible = False
                Me.chkIndicatorTotals.Visible = False
                Me.chkIndicatorTotalsOptions.Visible = False
                ' The count controls are hidden in this mode, so the form is shortened.
                Me.Height = 250
            Else
                Me.imageListBox.Visible = True
                Me.btnImage.Visible = False
                ' Loop for loading the images into the image list box
                Dim counter As Int32 = 0
                For Each img As Bitmap In imgList.Images
                    ' Each item pairs the image key with its position in imgList, so the counter
                    ' must advance once per image to keep text and picture aligned.
                    Me.imageListBox.Items.Add(imgList.Images.Keys(counter).ToString(), counter)
                    counter += 1

                Next

                ' Items hold only indexes, which resolve against this list.
                imageListBox.ImageList = imgList

                ' populate property sheet from dataset
                Me.imageListBox.SelectedValue = TabIndicators.GetIndicatorImageKey(dtTabsTable, tab.Name, 1)
                Me.txtDisplayName.Text = TabIndicators.GetTabDisplayName(dtTabsTable, tab.Name)
                Me.chkIndicatorTotals.Checked = TabIndicators.GetIndicatorTotals(dtTabsTable, tab.Name)
                Me.chkIndicatorTotalsOptions.Checked = TabIndicators.GetIndicatorTotalsOptions(dtTabsTable, tab.Name)
            End If


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Public property to access the tab text name selected in this wizard.
    ''' </summary>
    Public ReadOnly Property IndicatorTabText() As String
        Get
            Return txtDisplayName.Text
        End Get
    End Property

    ''' <summary>
    ''' Public property to access the totals indicator checked status selected in this
    '''     wizard.
    ''' </summary>
    Public ReadOnly Property IndicatorTotals() As Boolean
        Get
            Return chkIndicatorTotals.Checked
        End Get
    End Property

    ''' <summary>
    ''' Public property to access the image key selected in this wizard.
    ''' </summary>
    Public ReadOnly Property IndicatorImageKey() As String
        Get
            ' Existence of the file is checked again on each read rather than stored, so this
            ' branch must agree with the constructor's test.
            If File.Exists(viewJpgFileNameandPath) Then
                Return Computer.JustFileNameNoExt(viewJpgFileNameandPath)
            Else
                ' The "(none)" entry means no image and is returned as an empty key.
                If Me.imageListBox.SelectedValue.ToString = "(none)" Then
                    Return String.Empty
                End If
                Return Me.imageListBox.SelectedValue.ToString
            End If
        End Get
    End Property

#Region " Public properties follow "

    ''' <summary>
    ''' Public property to access the IndicatorTotalOption checked status selected 
    '''     in this wizard.
    ''' </summary>
    Public ReadOnly Property IndicatorTotalOption() As Boolean
        Get
            Return chkIndicatorTotalsOptions.Checked()
        End Get
    End Property


#End Region


#Region "Event HandlerS"
    

    Private Sub btnImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImage.Click
        Try

            Dim jpgPath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\CustomViewIcons\"
            Dim fd As OpenFileDialog = New OpenFileDialog()
            fd.Filter = "Image Files(*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            fd.InitialDirectory = jpgPath
            fd.Title = "Impact Suite"


            If (fd.ShowDialog() = DialogResult.OK) Then
                Try
                    ' The old image is overwritten in place; picking the current file keeps it as is.
                    If Not String.Equals(Path.GetFullPath(fd.FileName), Path.GetFullPath(viewJpgFileNameandPath), StringComparison.OrdinalIgnoreCase) Then
                        File.Copy(fd.FileName, viewJpgFileNameandPath, True)
                    End If

                    UpdateImage()
                Catch ex As Exception
                    ' Copy failures are shown to the user rather than logged.
                    MessageBox.Show(ex.Message, "Gallanex.UI.Impact", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Catch ex As Exception
            Call LogError.Write(ex, "uiBtnGetImage_Click")
        End Try

    End Sub

    Private Sub UpdateImage()
        Try
            Dim img As Bitmap = Nothing
            ' The embedded default icon stays if the view's file is missing.
            img = Images.GetEmbeddedBitmapTransparent("tb12_Custom_32x32.png")
            Me.btnImage.Image = img

            Try
                ' Matches only when the key is exactly one of these bare names. It then appends
                ' "v12" to the field itself, so later File.Exists checks and IndicatorImageKey use
                ' the suffixed value. It also disables changing the image for these views.
                Select Case viewJpgFileNameandPath


                    Case "Products"
                        viewJpgFileNameandPath = viewJpgFileNameandPath & "v12"
                        Me.btnImage.Enabled = False
                    Case "Histories"
                        viewJpgFileNameandPath = viewJpgFileNameandPath & "v12"
                        Me.btnImage.Enabled = False
                    Case "Notes"
                        viewJpgFileNameandPath = viewJpgFileNameandPath & "v12"
                        Me.btnImage.Enabled = False
                    Case Else
                        Me.btnImage.Enabled = True

                End Select
                If (File.Exists(viewJpgFileNameandPath)) Then
                    Dim imageBytes As Byte() = File.ReadAllBytes(viewJpgFileNameandPath)
                    btnImage.Image = System.Drawing.Image.FromStream(New MemoryStream(imageBytes))
                End If

            Catch ex As Exception
                Call LogError.Write(ex, "frmEntityDescriptorInterfaceOptions:updateImage")
            End Try

        Catch ex As Exception
            Call LogError.Write(ex, "frmEntityDescriptorInterfaceOptions:updateImage")
        End Try
    End Sub

#End Region
End Class
