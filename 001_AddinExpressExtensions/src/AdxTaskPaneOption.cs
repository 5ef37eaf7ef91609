/*
 * Task pane option values, each a distinct bit that can be combined.
 */
#pragma warning disable 1591

namespace AddinExpress.Extensions
{
  internal enum AdxTaskPaneOption : uint
  {
    toNone = 0,
    toShowBorder = 0x00002000,
    toDraw2007 = 0x00004000,
  }
}
