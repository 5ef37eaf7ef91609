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

        public GridEX GridEX
        {
            get { return Table == null ? null : Table.GridEX; }
        }
    }
}
