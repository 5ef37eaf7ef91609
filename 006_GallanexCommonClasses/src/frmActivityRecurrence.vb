' Dialog for editing the recurrence of an activity or an activity template, which each constructor
' hands to the embedded RecurrencePattern1 control; the OK handler then commits the pattern.
Imports Act.UI

Public Class frmActivityRecurrence

    Public Sub New(ByVal hostApplication As Act.UI.ActApplication, ByVal hostFramework As Act.Framework.ActFramework, ByVal activity As Act.Framework.Activities.Activity)
        MyBase.New()
        InitializeComponent()
        ' Set only after InitializeComponent, which creates RecurrencePattern1.
        Me.RecurrencePattern1.Activity = activity
    End Sub

    Public Sub New(ByVal hostApplication As Act.UI.ActApplication, ByVal hostFramework As Act.Framework.ActFramework, ByVal activityTemplate As Act.Framework.Activities.ActivityTemplate)
        MyBase.New()
        InitializeComponent()
        ' Same order for the template overload.
        Me.RecurrencePattern1.ActivityTemplate = activityTemplate
    End Sub

    Private Sub uiBtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnOK.Click
        ' Writes the edited pattern back before the OK DialogResult closes the form; Cancel never
        ' calls this.
        Me.RecurrencePattern1.UpdateActivityRecurSpec()
    End Sub
End Class
