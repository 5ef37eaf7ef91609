Namespace CustomControls
Partial Class AttachedToActivity
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer
    Friend WithEvents imgMenu As System.Windows.Forms.ImageList

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AttachedToActivity))
            Me.imgMenu = New System.Windows.Forms.ImageList()
            Me.SuspendLayout()
            '
            'imgMenu
            '
            Me.imgMenu.ImageStream = CType(resources.GetObject("imgMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
            Me.imgMenu.TransparentColor = System.Drawing.Color.Magenta
            Me.imgMenu.Images.SetKeyName(0, "tb_Chart.png")
            Me.imgMenu.Images.SetKeyName(1, "tb_Edit.png")
            Me.imgMenu.Images.SetKeyName(2, "tb_Group.png")
            Me.imgMenu.Images.SetKeyName(3, "tb_Fields.png")
            Me.imgMenu.Images.SetKeyName(4, "tb_MoveFirst.png")
            Me.imgMenu.Images.SetKeyName(5, "tb_MoveLast.png")
            Me.imgMenu.Images.SetKeyName(6, "tb_MoveNext.png")
            Me.imgMenu.Images.SetKeyName(7, "tb_MovePrevious.png")
            Me.imgMenu.Images.SetKeyName(8, "tb_open.png")
            Me.imgMenu.Images.SetKeyName(9, "tb_Print.png")
            Me.imgMenu.Images.SetKeyName(10, "tb_Save.png")
            Me.imgMenu.Images.SetKeyName(11, "tb_SidePanelLeft.png")
            Me.imgMenu.Images.SetKeyName(12, "tb_SidePanelLeftOpen.png")
            Me.imgMenu.Images.SetKeyName(13, "tb_Style.png")
            Me.imgMenu.Images.SetKeyName(14, "tb_Toolbar.png")
            Me.imgMenu.Images.SetKeyName(15, "tb_ViewDetails.png")
            Me.imgMenu.Images.SetKeyName(16, "tb_ViewList.png")
            Me.imgMenu.Images.SetKeyName(17, "tb_ViewSplit.png")
            Me.imgMenu.Images.SetKeyName(18, "tb_Design.png")
            Me.imgMenu.Images.SetKeyName(19, "tb_Word.png")
            Me.imgMenu.Images.SetKeyName(20, "tb_Export.png")
            Me.imgMenu.Images.SetKeyName(21, "tb_import.png")
            Me.imgMenu.Images.SetKeyName(22, "tb_New.png")
            Me.imgMenu.Images.SetKeyName(23, "tb_TagMode.png")
            Me.imgMenu.Images.SetKeyName(24, "tb_Refresh.png")
            Me.imgMenu.Images.SetKeyName(25, "tb_List.png")
            Me.imgMenu.Images.SetKeyName(26, "tb_Pivot.png")
            Me.imgMenu.Images.SetKeyName(27, "tb_paintbrush.png")
            Me.imgMenu.Images.SetKeyName(28, "tb_DataForm.png")
            Me.imgMenu.Images.SetKeyName(29, "tb_Query16.png")
            Me.imgMenu.Images.SetKeyName(30, "tb_help.png")
            Me.imgMenu.Images.SetKeyName(31, "tb_Duplicate.png")
            Me.imgMenu.Images.SetKeyName(32, "tb_Delete.png")
            Me.imgMenu.Images.SetKeyName(33, "tb_Collpase.png")
            Me.imgMenu.Images.SetKeyName(34, "tb_Expand.png")
            Me.imgMenu.Images.SetKeyName(35, "tb_OpenParent.png")
            Me.imgMenu.Images.SetKeyName(36, "tb_Find.png")
            Me.imgMenu.Images.SetKeyName(37, "tb_Headers.png")
            Me.imgMenu.Images.SetKeyName(38, "tb_math.png")
            Me.imgMenu.Images.SetKeyName(39, "tb_sort_ascending.png")
            Me.imgMenu.Images.SetKeyName(40, "tb_sort_descending.png")
            Me.imgMenu.Images.SetKeyName(41, "button_close_blue.png")
            Me.imgMenu.Images.SetKeyName(42, "button_close_gray.png")
            Me.imgMenu.Images.SetKeyName(43, "tb_clear.png")
            Me.imgMenu.Images.SetKeyName(44, "tb_Mapit.png")
            '
            'AttachedToActivity
            '
            Me.Name = "AttachedToActivity"
            Me.Size = New System.Drawing.Size(1073, 307)
            Me.ResumeLayout(False)

    End Sub


End Class
End Namespace
