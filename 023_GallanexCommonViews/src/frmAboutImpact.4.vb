' Loads images from the workgroup's supplemental folder into the form's entity buttons and
' top-left logo, and rebuilds the visible-views list with one icon per custom view.
' RefreshViewImages builds each path from Workgroup.Path, opens only files that exist, and passes
' the stream to CopyImage so the control receives a bitmap that no longer depends on the file. The
' list's ImageList is kept in a field so the previous one can be disposed on the next refresh. Any
' unhandled failure is logged under "LoadViewImages" instead of being raised.
Imports System.IO
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class frmAboutImpact
  Inherits CustomControls.FormGallanex

#Region " Variable Declarations "

#Region " Custom Objects "

  ''' <summary>
  ''' ImageList currently attached to lbVisible; each refresh builds a new one and disposes the one
  ''' stored here.
  ''' </summary>
  Private viewImageList As ImageList

#End Region

#End Region
#Region " User Interface Code "

#End Region

  Private Sub RefreshViewImages()
    Try

      If File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "Contact.jpg") Then
        ' FileShare.ReadWrite lets the image open even while another process has it open for
        ' writing; when a file is missing, the button keeps its current image.
        Using fsWorkgroup As New IO.FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "Contact.jpg", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
          btnImageContact.ImageOptions.Image = CopyImage(fsWorkgroup)
        End Using
      End If

      If File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "company.jpg") Then
        Using fsWorkgroup As New IO.FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "company.jpg", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
          btnImageCompany.ImageOptions.Image = CopyImage(fsWorkgroup)
        End Using
      End If

      If File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "group.jpg") Then
        Using fsWorkgroup As New IO.FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "group.jpg", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
          btnImageGroup.ImageOptions.Image = CopyImage(fsWorkgroup)
        End Using
      End If

      If File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "opportunity.jpg") Then
        Using fsWorkgroup As New IO.FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "opportunity.jpg", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
          btnImageOpp.ImageOptions.Image = CopyImage(fsWorkgroup)
        End Using
      End If

      If File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "calendar.jpg") Then
        Using fsWorkgroup As New IO.FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "calendar.jpg", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
          btnImageCalender.ImageOptions.Image = CopyImage(fsWorkgroup)
        End Using
      End If

      If File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "Activity.jpg") Then
        Using fsWorkgroup As New IO.FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & "Activity.jpg", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
          btnImageTask.ImageOptions.Image = CopyImage(fsWorkgroup)
        End Using
      End If


      ' Unlike the button images, the logo is cleared when its file is absent, so removing the
      ' file removes the logo on the next refresh.
      If File.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Impact\" & "TopLeftLogo.jpg") Then
        Using fsWorkgroup As New IO.FileStream(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Impact\" & "TopLeftLogo.jpg", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
          pictureTopLeftLogo.Image = CopyImage(fsWorkgroup)
        End Using
      Else
        pictureTopLeftLogo.Image = Nothing
      End If

      ''''VIEWS
      Dim selected As Integer
      ' Items.Clear resets the selection, so the index is saved here and reassigned after
      ' rebuilding; it restores a position, not a particular view.
      selected = lbVisible.SelectedIndex
      lbVisible.Items.Clear()
      Dim imageList1 As New ImageList()
      imageList1.ImageSize = New System.Drawing.Size(32, 32)

      lbVisible.ImageList = imageList1
      ' The old list is disposed only after lbVisible points at the new one.
      If viewImageList IsNot Nothing Then viewImageList.Dispose()
      viewImageList = imageList1
      Dim AvailViews As ModuleOptions.AvailViewsRow

      For Each AvailViews In AvailViewsDataTable.Rows
        If AvailViews.ViewIsCustomTable Then
          ' These two custom views get no entry in the list at all.
          If AvailViews.ViewName = "TOOLKITEXTENDED_ACTV" Or AvailViews.ViewName = "GALLANEX_RELATION" Then
          Else
            Dim imageFileName As String
            imageFileName = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & AvailViews.ViewName & ".jpg"
            If File.Exists(imageFileName) Then
              ' Errors for one view are swallowed so the loop continues, but that view then gets
              ' no list entry.
              Try
                If Not Computer.FileInUse(imageFileName) Then
                  Using fsWorkgroupOtherViews As New IO.FileStream(imageFileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)

                    ' Images are keyed by full path; Count - 1 on the next line is the index of
                    ' the image just added, e.g. the third loaded image gets index 2.
                    imageList1.Images.Add(imageFileName, CopyImage(fsWorkgroupOtherViews))

                  End Using
                  lbVisible.Items.Add(AvailViews.ViewCustomTableDisplayName, imageList1.Images.Count - 1)
                Else
                  ' A file reported as in use gets the same fixed image index 13 as a view with no
                  ' image file.
                  lbVisible.Items.Add(AvailViews.ViewCustomTableDisplayName, 13)

                End If

              Catch ex As Exception

              End Try

            Else
              lbVisible.Items.Add(AvailViews.ViewCustomTableDisplayName, 13)

            End If

          End If

        End If

      Next

      lbVisible.SelectedIndex = selected

      ' Captions are set after all images, so an exception earlier in the method leaves them
      ' unchanged.
      btnImageContact.Text = Preferences.GetValue("ACT.Entity.Contact.Text")
      btnImageGroup.Text = Preferences.GetValue("ACT.Entity.Group.Text")
      btnImageCompany.Text = Preferences.GetValue("ACT.Entity.Company.Text")
      btnImageOpp.Text = Preferences.GetValue("ACT.Entity.Opportunity.Text")
      btnImageTask.Text = Preferences.GetValue("ACT.Entity.Task.Text")
      btnImageCalender.Text = Preferences.GetValue("ACT.Entity.Calendar.Text")

    Catch ex As Exception
      LogError.Write(ex, "LoadViewImages")
    End Try
  End Sub

  ''' <summary>
  ''' Image.FromStream needs its stream kept open while the image is used; copying into a new Bitmap
  ''' and disposing the original lets callers close the file immediately.
  ''' </summary>
  Private Shared Function CopyImage(source As IO.Stream) As Image
    Using streamImage As Image = Image.FromStream(source)
      Return New Bitmap(streamImage)
    End Using
  End Function


End Class
