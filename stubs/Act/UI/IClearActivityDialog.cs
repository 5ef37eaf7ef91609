// Stand-in for Act.UI.IClearActivityDialog: ACT!'s "clear activity" dialog, got by name from ActApplication.GetDialog.
namespace Act.UI
{
    public interface IClearActivityDialog
    {
        /// <summary>The activity to clear.</summary>
        Act.Framework.Activities.Activity Activity { get; set; }

        /// <summary>The user whose calendar the activity is cleared on.</summary>
        Act.Framework.CalendarDelegates.CalendarDelegateGrantor GrantorContext { get; set; }

        System.Windows.Forms.DialogResult ShowDialog(System.Windows.Forms.IWin32Window owner);
    }
}
