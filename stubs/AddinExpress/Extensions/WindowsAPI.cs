// Stands in for the framework's WindowsAPI wrapper (outside code that can't be had): LockWindowUpdate keeps one locked window at a time; IntPtr.Zero unlocks.
using System;

namespace AddinExpress.Extensions
{
    public static class WindowsAPI
    {
        public static IntPtr LockedWindow { get; private set; }

        public static bool APILockWindowUpdate(IntPtr HwndLock)
        {
            if (HwndLock == IntPtr.Zero)
            {
                LockedWindow = IntPtr.Zero;
                return true;
            }
            if (LockedWindow != IntPtr.Zero && LockedWindow != HwndLock)
                return false;
            LockedWindow = HwndLock;
            return true;
        }
    }
}
