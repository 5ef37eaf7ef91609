// Stands in for Janus.Windows.GridEX.GridEXColumn: one column of a GridEXTable.
using System;

namespace Janus.Windows.GridEX
{
    public class GridEXColumn
    {
        private string key = "";

        public string Key
        {
            get { return key; }
            set { key = value ?? ""; }
        }

        public int Index { get; internal set; }

        public GridEXTable Table { get; internal set; }

        public Type Type { get; set; }

        public bool MultipleValues { get; set; }

        /// <summary>The field of the data source the column shows.</summary>
        public string DataMember { get; set; }

        /// <summary>The header text; RetrieveStructure sets it to the field's name.</summary>
        public string Caption { get; set; }

        public bool Visible { get; set; } = true;

        /// <summary>Whether the field chooser offers the column.</summary>
        public bool ShowInFieldChooser { get; set; } = true;

        public object Tag { get; set; }

        /// <summary>The lines a cell of the column may wrap to.</summary>
        public int MaxLines { get; set; } = 1;

        private int position = -1;

        public bool AllowSort { get; set; } = true;

        /// <summary>The display position; a column not moved yet is shown at its Index.</summary>
        public int Position
        {
            get { return position < 0 ? Index : position; }
            set { position = value; }
        }

        public int Width { get; set; } = 100;

        public string HeaderToolTip { get; set; }

        public GridEX GridEX
        {
            get { return Table == null ? null : Table.GridEX; }
        }
    }
}
