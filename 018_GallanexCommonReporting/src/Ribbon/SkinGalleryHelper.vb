Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon

Namespace Ribbon

    ''' <summary>
    ''' Fills a ribbon's skin gallery with the skins the program can paint with, applies the skin kept
    ''' in the stand-alone preferences ("Skin.StyleName") and keeps the one the user picks there.
    ''' </summary>
    Public Class SkinGalleryHelper

        Private Const SkinPreferenceName As String = "Skin.StyleName"

        Private WithEvents gallery As RibbonGalleryBarItem
        Private ReadOnly preferences As Preferences_StandAlone

        Public Sub New(ByVal gallery As RibbonGalleryBarItem, ByVal preferences As Preferences_StandAlone)
            Me.gallery = gallery
            Me.preferences = preferences

            Dim group As New GalleryItemGroup()
            group.Caption = "Skins"
            For Each skin As SkinContainer In SkinManager.Default.Skins
                Dim item As New GalleryItem()
                item.Caption = skin.SkinName
                item.Value = skin.SkinName
                group.Items.Add(item)
            Next
            gallery.Gallery.Groups.Add(group)

            Dim skinName As String = String.Empty
            If preferences IsNot Nothing Then skinName = preferences.GetValue(SkinPreferenceName)
            If Not String.IsNullOrEmpty(skinName) Then ApplySkin(skinName)
        End Sub

        Private Sub ApplySkin(ByVal skinName As String)
            UserLookAndFeel.Default.SkinName = skinName
            For Each group As GalleryItemGroup In gallery.Gallery.Groups
                For Each item As GalleryItem In group.Items
                    item.Checked = (CStr(item.Value) = skinName)
                Next
            Next
        End Sub

        Private Sub gallery_GalleryItemClick(ByVal sender As Object, ByVal e As GalleryItemClickEventArgs) Handles gallery.GalleryItemClick
            Dim skinName As String = CStr(e.Item.Value)
            ApplySkin(skinName)
            If preferences IsNot Nothing Then preferences.SetValue(SkinPreferenceName, skinName)
        End Sub

    End Class

End Namespace
