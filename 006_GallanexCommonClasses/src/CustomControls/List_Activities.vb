' Binds a list control to the activity table by setting its table identifiers and display name in
' the constructor, and gives a shared toolbox label.
Namespace CustomControls
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.ListControl))> _
Partial Public Class List_Activities

    Public Sub New()
        MyBase.New()
        ACTTableName = ACTData.ACTTableName.TBL_ACTIVITY
        TableName = "Activity"
        EntityDisplayName = "Activity"

    End Sub 'New

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            Return "I-List Activities"
        End Get
    End Property

End Class
End Namespace
