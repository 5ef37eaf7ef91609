// Stands in for Janus.Windows.GridEX.GridEXColumn: one column of a GridEXTable.
using System;

namespace Janus.Windows.GridEX
{
    public class GridEXColumn
    {
        private string key = "";

        public GridEXColumn() { }

        /// <summary>A column with this key (also its caption and data member until they are set).</summary>
        public GridEXColumn(string key) { Key = key; Caption = key; DataMember = key; }

        public GridEXColumn(string key, ColumnType columnType) : this(key) { ColumnType = columnType; }

        public GridEXColumn(string key, ColumnType columnType, EditType editType) : this(key, columnType) { EditType = editType; }

        /// <summary>Whether the user may select the column's cells.</summary>
        public bool Selectable { get; set; } = true;

        /// <summary>The image of the grid's ImageList the column shows (-1: none).</summary>
        public int ImageIndex { get; set; } = -1;

        public string Key
        {
            get { return key; }
            set { key = value ?? ""; }
        }

        public int Index { get; internal set; }

        public GridEXTable Table { get; internal set; }

        private Type type;

        /// <summary>The type of the column's values, never null: as set, else that of the field it shows in the bound list,
        /// else that of its DataTypeCode (Object while nothing tells it).</summary>
        public Type Type
        {
            get
            {
                if (type != null) return type;
                System.ComponentModel.PropertyDescriptor shown = Table == null ? null : Table.GetItemProperties().Find(DataMember ?? Key, true);
                if (shown != null) return shown.PropertyType;
                return dataTypeCode.HasValue && dataTypeCode.Value != TypeCode.Empty && dataTypeCode.Value != TypeCode.DBNull ? System.Type.GetType("System." + dataTypeCode.Value) : typeof(object);
            }
            set { type = value; }
        }

        public bool MultipleValues { get; set; }

        private string dataMember;
        private string caption;
        private bool visible = true;
        private int width = 100;

        /// <summary>The field of the data source the column shows.</summary>
        public string DataMember { get { return dataMember; } set { dataMember = value; Changed(); } }

        /// <summary>The header text; RetrieveStructure sets it to the field's name.</summary>
        public string Caption { get { return caption; } set { caption = value; Changed(); } }

        public bool Visible { get { return visible; } set { visible = value; Changed(); } }

        /// <summary>Tells the grid showing the column's table that what it shows of the column changed.</summary>
        private void Changed()
        {
            if (Table != null && Table.GridEX != null) Table.GridEX.ColumnsChanged(Table);
        }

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
            set { position = value; Changed(); }
        }

        public int Width { get { return width; } set { width = value; Changed(); } }

        /// <summary>Sizes the column to its contents.</summary>
        public void AutoSize()
        {
            if (GridEX != null) GridEX.AutoSizeColumn(this);
        }

        public string HeaderToolTip { get; set; }

        public GridEX GridEX
        {
            get { return Table == null ? null : Table.GridEX; }
        }

        public ColumnType ColumnType { get; set; } = ColumnType.Text;
        public FilterEditType FilterEditType { get; set; }

        /// <summary>How the column's filter-row cell compares (None: no comparison chosen) and the comparison it starts with.</summary>
        public ConditionOperator FilterRowComparison { get; set; } = ConditionOperator.None;
        public FilterConditionOperator DefaultFilterRowComparison { get; set; } = FilterConditionOperator.Equal;

        /// <summary>The .NET format string of the cells.</summary>
        public string FormatString { get; set; } = "";

        /// <summary>Whether the column shows the row selector check box.</summary>
        public bool ActAsSelector { get; set; }

        public EditType EditType { get; set; } = EditType.TextBox;
        public ColumnCompareTarget CompareTarget { get; set; }
        public GroupInterval DefaultGroupInterval { get; set; } = GroupInterval.Default;
        public bool HasValueList { get; set; }
        public bool LimitToList { get; set; }

        private readonly GridEXValueListItemCollection valueList = new GridEXValueListItemCollection();

        /// <summary>The values the column's drop-down offers (HasValueList).</summary>
        public GridEXValueListItemCollection ValueList { get { return valueList; } }

        public AggregateFunction AggregateFunction { get; set; } = AggregateFunction.None;
        public System.Drawing.Size BoundImageSize { get; set; }
        public ColumnBoundMode BoundMode { get; set; }
        public CellButtonDisplayMode ButtonDisplayMode { get; set; }
        public ButtonStyle ButtonStyle { get; set; }
        public string CellToolTipText { get; set; }
        public SortIndicator SortIndicator { get; set; }
        public string TotalFormatString { get; set; }

        private readonly GridEXFormatStyle cellStyle = new GridEXFormatStyle();
        public GridEXFormatStyle CellStyle { get { return cellStyle; } }

        /// <summary>The type code of the column's data type (Object when none is known).</summary>
        public TypeCode DataTypeCode
        {
            get { return dataTypeCode ?? Type.GetTypeCode(Type); }
            set { dataTypeCode = value; }
        }
        private TypeCode? dataTypeCode;

        public TextAlignment TextAlignment { get; set; } = TextAlignment.Near;

        /// <summary>In a column set: the column's first row of cells and how many rows and columns it spans.</summary>
        public int ColumnSetRow { get; set; }

        /// <summary>How the column formats its values, and which of its parts the code draws itself.</summary>
        public FormatMode FormatMode { get; set; }
        public ColumnOwnerDrawnMode OwnerDrawnMode { get; set; }
        public int RowSpan { get; set; } = 1;
        public int ColSpan { get; set; } = 1;

        /// <summary>The styles of the column's header and of its group rows.</summary>
        public GridEXFormatStyle HeaderStyle { get; } = new GridEXFormatStyle();
        public GridEXFormatStyle GroupRowStyle { get; } = new GridEXFormatStyle();
        public TextAlignment HeaderAlignment { get; set; } = TextAlignment.Near;
        /// <summary>The values a check-box column stores for checked and unchecked.</summary>
        public object CheckBoxTrueValue { get; set; } = true;
        public object CheckBoxFalseValue { get; set; } = false;
        public FilterRowButtonStyle FilterRowButtonStyle { get; set; }
        public bool AutoComplete { get; set; }
        public bool AllowSize { get; set; } = true;
        public bool AllowRemove { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowDrag { get; set; } = true;
        public bool WordWrap { get; set; }
        /// <summary>The edit mask of the cells.</summary>
        public string InputMask { get; set; }
        public System.Windows.Forms.CharacterCasing CharacterCasing { get; set; } = System.Windows.Forms.CharacterCasing.Normal;

        /// <summary>The sort order of the column's sort key in its table, Ascending when it has none.</summary>
        public SortOrder SortOrder
        {
            get
            {
                if (Table != null)
                    foreach (GridEXSortKey key in Table.SortKeys)
                        if (key.Column == this) return key.SortOrder;
                return SortOrder.Ascending;
            }
        }

        /// <summary>The column's sort key in its table, or null when it has none.</summary>
        public GridEXSortKey SortKey
        {
            get
            {
                if (Table != null)
                    foreach (GridEXSortKey key in Table.SortKeys)
                        if (key.Column == this) return key;
                return null;
            }
        }

        /// <summary>The value a new row takes in the column.</summary>
        public object DefaultValue { get; set; }
    }
}
