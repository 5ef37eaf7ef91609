/*
 * Holds the mouse message numbers that StatusBarDesigner.WndProc switches on, and the codes a hit
 * test on the bar can return.
 */
namespace Janus.Windows.Ribbon.Design
{
    static class Utils
    {
        #region Win Messages

        internal const int WM_MOUSELEAVE = 0x2A3;
        internal const int WM_MOUSEMOVE = 0x200;
        internal const int WM_LBUTTONDOWN = 0x201;        
        internal const int WM_LBUTTONUP = 0x202;
        internal const int WM_RBUTTONDOWN = 0x204;
        internal const int WM_RBUTTONUP = 0x205;
        internal const int WM_LBUTTONDBLCLK = 0x203;
        #endregion

        #region HitTest constants

        /// <summary>
        /// Compared against DesignHelper.HitTest results; WndProc acts only on None, Command,
        /// BackstageMenuButton and RibbonScrollButton.
        /// </summary>
        internal const int HitTest_None = 0;
        internal const int HitTest_RibbonTab = 1;
        internal const int HitTest_RibbonBackground = 2;
        internal const int HitTest_Command = 3;
        internal const int HitTest_BackstageMenuButton = 4;
        internal const int HitTest_RibbonScrollButton = 5;
        internal const int HitTest_TabScrollButton = 6;
        internal const int HitTest_ControlBoxButton = 7;
        internal const int HitTest_CustomizeButton = 8;
        internal const int HitTest_StatusBarResizePanel = 9;
        internal const int HitTest_MinimizeRibbonButton = 10;
        #endregion
    }
}
