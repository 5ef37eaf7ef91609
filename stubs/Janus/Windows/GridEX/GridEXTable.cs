// Stands in for Janus.Windows.GridEX.GridEXTable: the columns and child tables of one list of the data source.
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using Janus.Windows.Common;

namespace Janus.Windows.GridEX
{
    public class GridEXTable
    {
        private readonly GridEXColumnCollection columns = new GridEXColumnCollection();

        public GridEXTable() { columns.Owner = this; }
        private readonly GridEXSortKeyCollection sortKeys = new GridEXSortKeyCollection();
        private readonly GridEXGroupCollection groups = new GridEXGroupCollection();
        private readonly List<GridEXTable> childTables = new List<GridEXTable>();
        private PropertyDescriptor[] listAccessors = new PropertyDescriptor[0];
        private string key = "";
        private GridEX gridEX;
        private GridEXTable parentTable;
        private InheritableBoolean allowChildTableGroups = InheritableBoolean.Default;

        public string Key
        {
            get { return key; }
            set { key = value ?? ""; }
        }

        public GridEXColumnCollection Columns
        {
            get { return columns; }
        }

        /// <summary>The keys the table's rows are sorted by, first key first.</summary>
        public GridEXSortKeyCollection SortKeys
        {
            get { sortKeys.Table = this; return sortKeys; }
        }

        /// <summary>The grid lines of the table's rows (Default: the grid's).</summary>
        public GridLines GridLines { get; set; } = GridLines.Default;

        /// <summary>The colour of the table's grid lines.</summary>
        public System.Drawing.Color GridLineColor { get; set; } = System.Drawing.Color.Empty;

        private GridEXFilterCondition filterCondition;

        /// <summary>The condition the rows shown must meet; applied to the bound table's view as its row filter.</summary>
        public GridEXFilterCondition FilterCondition
        {
            get { return filterCondition; }
            set
            {
                filterCondition = value;
                System.Data.DataView view = gridEX == null ? null : gridEX.BoundView();
                if (view != null)
                    view.RowFilter = value == null ? "" : value.ToRowFilter();
            }
        }

        private readonly GridEXStoredFilterCollection storedFilters = new GridEXStoredFilterCollection();

        /// <summary>The filters kept with the table.</summary>
        public GridEXStoredFilterCollection StoredFilters
        {
            get { return storedFilters; }
        }

        /// <summary>The columns the table's rows are grouped by, outermost first.</summary>
        public GridEXGroupCollection Groups
        {
            get { return groups; }
        }

        public List<GridEXTable> ChildTables
        {
            get { return childTables; }
        }

        /// <summary>Whether the table's cells can be edited (the grid's AllowEdit, where the table is shown).</summary>
        public InheritableBoolean AllowEdit
        {
            get { return allowEdit; }
            set { allowEdit = value; if (gridEX != null && value != InheritableBoolean.Default) gridEX.AllowEdit = value; }
        }
        private InheritableBoolean allowEdit = InheritableBoolean.Default;

        public GridEX GridEX
        {
            get { return gridEX; }
        }

        public GridEXTable ParentTable
        {
            get { return parentTable; }
        }

        public InheritableBoolean AllowChildTableGroups
        {
            get { return allowChildTableGroups; }
            set { allowChildTableGroups = value; }
        }

        /// <summary>The properties of the table's list in the grid's data source.</summary>
        public PropertyDescriptorCollection GetItemProperties()
        {
            if (gridEX == null || gridEX.DataSource == null)
                return PropertyDescriptorCollection.Empty;
            return ListBindingHelper.GetListItemProperties(ListBindingHelper.GetList(gridEX.DataSource, gridEX.DataMember), listAccessors);
        }

        public void AddColumn(GridEXColumn column)
        {
            column.Table = this;
            column.Index = columns.Count;
            columns.Add(column);
        }

        public void AddChildTable(GridEXTable table)
        {
            table.parentTable = this;
            table.gridEX = gridEX;
            childTables.Add(table);
        }

        /// <summary>Makes the table the root table of the grid (before any data source fills it).</summary>
        internal void Attach(GridEX grid) { gridEX = grid; }

        internal void Fill(GridEX grid, object dataSource, string dataMember, PropertyDescriptor[] accessors, bool hierarchical)
        {
            gridEX = grid;
            listAccessors = accessors;
            foreach (PropertyDescriptor p in ListBindingHelper.GetListItemProperties(ListBindingHelper.GetList(dataSource, dataMember), accessors))
            {
                if (typeof(IList).IsAssignableFrom(p.PropertyType))
                {
                    if (!hierarchical)
                        continue;
                    GridEXTable child = new GridEXTable();
                    child.Key = p.Name;
                    AddChildTable(child);
                    PropertyDescriptor[] path = new PropertyDescriptor[accessors.Length + 1];
                    accessors.CopyTo(path, 0);
                    path[accessors.Length] = p;
                    child.Fill(grid, dataSource, dataMember, path, true);
                }
                else
                {
                    GridEXColumn column = new GridEXColumn();
                    column.Key = p.Name;
                    column.DataMember = p.Name;
                    column.Caption = p.DisplayName;
                    column.Type = p.PropertyType;
                    AddColumn(column);
                }
            }
        }

        private GridEXFormatConditionCollection formatConditions;

        public GridEXFormatConditionCollection FormatConditions
        {
            get { return formatConditions ?? (formatConditions = new GridEXFormatConditionCollection(this)); }
        }

        public InheritableBoolean ColumnHeaders { get; set; }

        /// <summary>The height of the table's rows; the grid shows its rows this high.</summary>
        public int RowHeight
        {
            get { return rowHeight; }
            set { rowHeight = value; if (GridEX != null && value > 0) GridEX.RowTemplate.Height = value; }
        }
        private int rowHeight;
        public InheritableBoolean RepeatHeaders { get; set; }

        /// <summary>The list of the data source (relation) the table shows.</summary>
        public string DataMember { get; set; }

        /// <summary>The filter in force on the table; null for none.</summary>
        public GridEXFilterCondition FilterApplied
        {
            get { return FilterCondition; }
        }

        public string Caption { get; set; }

        /// <summary>Plain columns or column sets, the sets and how many rows of cells each has.</summary>
        public CellLayoutMode CellLayoutMode { get; set; }
        public GridEXColumnSetCollection ColumnSets { get; } = new GridEXColumnSetCollection();
        public int ColumnSetRowCount { get; set; } = 1;

        /// <summary>The styles of the table's headers and group rows.</summary>
        public GridEXFormatStyle HeaderFormatStyle { get; } = new GridEXFormatStyle();
        public GridEXFormatStyle GroupRowFormatStyle { get; } = new GridEXFormatStyle();
        public GridEXFormatStyle RowFormatStyle { get; } = new GridEXFormatStyle();
        public GridEXFormatStyle PreviewRowFormatStyle { get; } = new GridEXFormatStyle();
        public GridEXFormatStyle TotalRowFormatStyle { get; } = new GridEXFormatStyle();
        public GridEXFormatStyle GroupTotalRowFormatStyle { get; } = new GridEXFormatStyle();

        /// <summary>Any object the code keeps with the table.</summary>
        public object Tag { get; set; }

        /// <summary>The text lines of the column headers.</summary>
        public int HeaderLines { get; set; } = 1;

        private readonly GridEXGroupHeaderTotalCollection groupHeaderTotals = new GridEXGroupHeaderTotalCollection();

        /// <summary>The totals shown in the group headers of the table.</summary>
        public GridEXGroupHeaderTotalCollection GroupHeaderTotals { get { return groupHeaderTotals; } }
    }
}
