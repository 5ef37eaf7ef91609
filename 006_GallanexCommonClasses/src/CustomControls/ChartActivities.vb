' Sets up a chart-filled control over the activity table, with its table names, display name and
' style set in the constructor and the mode panel hidden.
Namespace CustomControls
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(System.Windows.Forms.ListControl))> _
Partial Public Class ChartActivities

    Public Sub New()
        MyBase.New()
        ACTTableName = ACTData.ACTTableName.TBL_ACTIVITY
        TableName = "Activity"
        EntityDisplayName = "Activity"
        ComponentStyle = Utilities.GallanexEnumorators.ComponentStyle.ChartFill
        ShowModePanel = False

    End Sub 'New

    Public Shared ReadOnly Property LayoutToolboxFriendlyName() As String
        Get
            ' Same text that List_Activities returns.
            Return "I-List Activities"
        End Get
    End Property

End Class
End Namespace
