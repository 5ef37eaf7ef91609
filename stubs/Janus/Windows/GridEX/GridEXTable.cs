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
        private readonly List<GridEXColumn> columns = new List<GridEXColumn>();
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

        public List<GridEXColumn> Columns
        {
            get { return columns; }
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
            return ListBindingHelper.GetListItemProperties(gridEX.DataSource, gridEX.DataMember, listAccessors);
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
            foreach (PropertyDescriptor p in ListBindingHelper.GetListItemProperties(dataSource, dataMember, accessors))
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
                    column.Type = p.PropertyType;
                    AddColumn(column);
                }
            }
        }
    }
}
