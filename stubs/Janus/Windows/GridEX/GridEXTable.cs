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
            get { return sortKeys; }
        }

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
        public InheritableBoolean RepeatHeaders { get; set; }

        /// <summary>The list of the data source (relation) the table shows.</summary>
        public string DataMember { get; set; }

        /// <summary>The filter in force on the table; null for none.</summary>
        public GridEXFilterCondition FilterApplied
        {
            get { return FilterCondition; }
        }

        public string Caption { get; set; }

        /// <summary>The text lines of the column headers.</summary>
        public int HeaderLines { get; set; } = 1;

        private readonly List<GridEXGroupHeaderTotal> groupHeaderTotals = new List<GridEXGroupHeaderTotal>();

        /// <summary>The totals shown in the group headers of the table.</summary>
        public List<GridEXGroupHeaderTotal> GroupHeaderTotals { get { return groupHeaderTotals; } }
    }
}
