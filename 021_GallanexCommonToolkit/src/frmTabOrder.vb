' A dialog that keeps an ordered list of items in mVisibleFields and shows them in lbVisible. The
' user moves the selected item up or down. Each move edits the ArrayList, rebinds the list box and
' reselects the item at its new position. Handler errors are logged rather than raised. A shared
' helper, InitFont, fills a DevExpress image list box with one preview thumbnail for each
' installed font family.
Imports Gallanex.Common.Utilities.Objects
Imports Gallanex.Common.Utilities
Imports System
Imports System.ComponentModel
Imports System.Collections
Imports System.Linq
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging

Public Class frmTabOrder
    Private cmpCollection As System.ComponentModel.ComponentCollection
    Private mVisibleFields As New ArrayList()

    Public Class TextBoxComparer
        Implements IComparer

        ''' <summary>
        ''' Value is resolved by late binding at run time, and the culture-sensitive String.Compare
        ''' orders the two results.
        ''' </summary>
        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Return String.Compare(x.Value, y.Value)
        End Function
    End Class

    Sub New(ByVal cmp As System.ComponentModel.ComponentCollection)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        cmpCollection = cmp
        PopulateTabs()


    End Sub

    Private Sub uiBtnMoveUp_Click(sender As Object, e As EventArgs) Handles uiBtnMoveUp.Click
        Try
            Dim iIndex As Integer = lbVisible.SelectedIndex
            ' Returns when the top item is selected (index 0) or nothing is selected (index -1).
            If iIndex <= 0 Then Return
            Dim selectedItem As ObjectNamed = lbVisible.SelectedItem
            mVisibleFields.Remove(selectedItem)
            ' With [A,B,C] and B at index 1, Remove gives [A,C] and Insert at 0 gives [B,A,C].
            mVisibleFields.Insert(iIndex - 1, selectedItem)
            ' Rebinding resets the selection, so it is set again afterwards.
            FillVisibleList()
            If iIndex > 0 Then
                lbVisible.SelectedIndex = iIndex - 1
            End If

        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveUp_Click")
        End Try
    End Sub
    Private Sub uiBtnMoveDown_Click(sender As Object, e As EventArgs) Handles uiBtnMoveDown.Click
        Try
            Dim iIndex As Integer = lbVisible.SelectedIndex
            If iIndex >= mVisibleFields.Count - 1 Then Return
            Dim selectedItem As ObjectNamed = lbVisible.SelectedItem
            mVisibleFields.Remove(selectedItem)
            ' With [A,B,C] and A at index 0, Remove gives [B,C] and Insert at 1 gives [B,A,C].
            mVisibleFields.Insert(iIndex + 1, selectedItem)
            FillVisibleList()
            lbVisible.SelectedIndex = iIndex + 1
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:uiBtnMoveDown_Click")
        End Try
    End Sub

    Private Sub FillVisibleList()
        'fill the visible list with those on the visible list
        Try
            ' Clearing the source first makes the control rebind to the same ArrayList instance,
            ' whose order has changed.
            lbVisible.DataSource = Nothing
            If mVisibleFields IsNot Nothing Then
                lbVisible.DataSource = mVisibleFields
                lbVisible.DisplayMember = "Text"
                ' No sorting, so the display keeps the order that the move buttons build.
                lbVisible.SortOrder = SortOrder.None
            End If
        Catch ex As Exception
            LogError.Write(ex, "frmSelectColumnsSQL:FillVisibleList")
        End Try
    End Sub


    Private Sub imageListBoxControlSample_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim ilb As DevExpress.XtraEditors.ImageListBoxControl = TryCast(sender, DevExpress.XtraEditors.ImageListBoxControl)
        Dim selectedValue As Object = ilb.SelectedValue
    End Sub

    Public Shared Sub InitFont(ByVal ilb As DevExpress.XtraEditors.ImageListBoxControl, ByVal imageSize As Size)
        Dim w As Integer = imageSize.Width
        Dim h As Integer = imageSize.Height
        Dim m As Integer = 1
        Dim images As New ImageList()
        images.ImageSize = New Size(w, h)
        ' The one-pixel margin m insets the frame, so a 32x16 image gets Rectangle(1,1,30,14).
        Dim inner As New Rectangle(m, m, w - m * 2, h - m * 2)

        ilb.BeginUpdate()
        Try
            ilb.Items.Clear()
            ilb.ImageList = images

            Dim id As Integer = 0
            For i As Integer = 0 To FontFamily.Families.Length - 1
                Try
                    ' If a family cannot build a regular 8-point font, this throws before anything
                    ' is added, and the empty Catch skips that family.
                    Dim font As New Font(FontFamily.Families(i).Name, 8)
                    Dim name As String = FontFamily.Families(i).Name
                    Dim bitmap As Image = New Bitmap(w, h)
                    Using graphics__1 As Graphics = Graphics.FromImage(bitmap)
                        graphics__1.FillRectangle(Brushes.White, inner)
                        graphics__1.TextRenderingHint = TextRenderingHint.AntiAlias
                        graphics__1.DrawString("abc", font, Brushes.Black, m, m)
                        graphics__1.DrawRectangle(Pens.Black, inner)
                    End Using
                    images.Images.Add(bitmap)
                    ' Interlocked.Increment raises id and returns the new value. id-1 is then read
                    ' back as the old value, so the smaller one is the index of the image just
                    ' added. For the first font, Min(1,0) gives 0.
                    ilb.Items.Add(name, Math.Min(System.Threading.Interlocked.Increment(id), id - 1))
                Catch
                End Try
            Next i
        Finally
            ilb.CancelUpdate()
        End Try
    End Sub
End Class
