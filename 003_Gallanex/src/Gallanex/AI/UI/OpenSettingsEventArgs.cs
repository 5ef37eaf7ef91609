/*
 * Event data carrying an integer index for a settings-open request.
 */
using System;
namespace Gallanex.AI.UI
{

    public class OpenSettingsEventArgs : EventArgs
    {
        public int index { get; }
        public OpenSettingsEventArgs(int idx)
        {
            index = idx;
        }
    }
}
