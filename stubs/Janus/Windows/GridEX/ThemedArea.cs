// Stands in for Janus.Windows.GridEX.ThemedArea: the parts of a grid drawn with the system theme (flags).
namespace Janus.Windows.GridEX
{
    [System.Flags]
    public enum ThemedArea
    {
        None = 0,
        Headers = 1,
        FilterBar = 2,
        GroupByBox = 4,
        ControlBorder = 8,
        ControlBorders = 16,
        GridLinesColumns = 32,
        HeaderGroupByBox = 64,
        ScrollBarColumns = 128,
        ScrollBars = 256,
        Control = 512,
        GroupByVisualHint = 1024,
        EditControls = 2048,
        CardCaption = 4096,
        GroupRows = 8192,
        ButtonControls = 16384,
        TreeGliphs = 32768,
        GroupHeaders = 65536,
        /// <summary>The column headers (Headers).</summary>
        ColumnHeaders = Headers,
        All = Headers | FilterBar | GroupByBox | ControlBorder | ControlBorders | GridLinesColumns | HeaderGroupByBox | ScrollBarColumns | ScrollBars
            | Control | GroupByVisualHint | EditControls | CardCaption | GroupRows | ButtonControls | TreeGliphs
    }
}
