// Stands in for ActiveDatabaseSoftware.ActiveQueryBuilder.QueryBuilder (outside code that can't be had): the visual query builder control; it keeps the query's SQL.
namespace ActiveDatabaseSoftware.ActiveQueryBuilder
{
    public class QueryBuilder : System.Windows.Forms.UserControl
    {
        public QueryStatistics QueryStatistics { get; } = new QueryStatistics();

        private string sql = "";

        public QueryBuilder()
        {
            Query = new SubQuery();
            Tabs.TabPages.Add(new System.Windows.Forms.TabPage("Query"));
            Controls.Add(Tabs);
        }

        /// <summary>The tabs of the query and its sub-queries (one: the query).</summary>
        public QueryTabs Tabs { get; } = new QueryTabs { Dock = System.Windows.Forms.DockStyle.Fill };

        /// <summary>The query's SQL text; it becomes the SQL of the active union part (no parsing here).</summary>
        public string SQL
        {
            get { return sql; }
            set { sql = value ?? ""; Query.ActiveUnionSubquery.SQL = sql; }
        }

        /// <summary>The saved diagram layout of the query, as set.</summary>
        public string LayoutSQL { get; set; } = "";

        /// <summary>The query being built.</summary>
        public SubQuery Query { get; }

        /// <summary>The sub-query being edited (the main query).</summary>
        public SubQuery ActiveSubQuery { get { return Query; } }

        public MetadataContainer MetadataContainer { get; } = new MetadataContainer();
        public MetadataFilter MetadataFilter { get; } = new MetadataFilter();
        public object MetadataProvider { get; set; }
        public object SyntaxProvider { get; set; }

        public AddObjectFormOptions AddObjectFormOptions { get; } = new AddObjectFormOptions();
        public CriteriaListOptions CriteriaListOptions { get; } = new CriteriaListOptions();
        public FieldListOptions FieldListOptions { get; } = new FieldListOptions();
        public LinkOptions LinkOptions { get; } = new LinkOptions();
        public MetadataTreeOptions MetadataTreeOptions { get; } = new MetadataTreeOptions();
        public QueryStructureTreeOptions QueryStructureTreeOptions { get; } = new QueryStructureTreeOptions();

        public bool CheckedFieldsCountInCaption { get; set; }
        public int DefaultDiagramObjectWidth { get; set; }
        public System.Drawing.Color DiagramObjectColor { get; set; }
        public System.Drawing.Font DiagramObjectFont { get; set; }
        public System.Drawing.Color DiagramPaneColor { get; set; }
        public bool FlatBorders { get; set; }
        public System.Drawing.Color FocusedDiagramObjectColor { get; set; }
        public int MaxDiagramObjectHeight { get; set; }
        public string SleepModeText { get; set; }
        public System.Drawing.Size SnapSize { get; set; }
        public System.Drawing.Font TreeFont { get; set; }

        public event DatasourceFieldAddingEventHandler DatasourceFieldAdding;
        public event DatasourceFieldRemovingEventHandler DatasourceFieldRemoving;
        public event DiagramObjectAddingEventHandler DiagramObjectAdding;
        public event DiagramObjectDeletingEventHandler DiagramObjectDeleting;
        public event LinkCreatingEventHandler LinkCreating;

        /// <summary>Adds the named object to the active query part, unless a DiagramObjectAdding handler aborts.</summary>
        public DataSource AddObject(string name)
        {
            bool abort = false;
            DiagramObjectAdding?.Invoke(new SQLFromSource(), System.Drawing.Point.Empty, ref abort);
            return abort ? null : Query.ActiveUnionSubquery.AddObject(name);
        }

        /// <summary>Asks for the name of a table or view of the metadata and adds it to the query.</summary>
        public void ShowAddObjectForm()
        {
            using (var form = new System.Windows.Forms.Form { Text = "Add Object", Width = AddObjectFormOptions.Width > 0 ? AddObjectFormOptions.Width : 430, Height = AddObjectFormOptions.Height > 0 ? AddObjectFormOptions.Height : 430, StartPosition = System.Windows.Forms.FormStartPosition.CenterParent })
            {
                var list = new System.Windows.Forms.ListBox { Dock = System.Windows.Forms.DockStyle.Fill };
                foreach (MetadataObject o in MetadataContainer) list.Items.Add(o.NameStr);
                var ok = new System.Windows.Forms.Button { Text = "Add", Dock = System.Windows.Forms.DockStyle.Bottom, DialogResult = System.Windows.Forms.DialogResult.OK };
                form.Controls.Add(list);
                form.Controls.Add(ok);
                form.AcceptButton = ok;
                if (form.ShowDialog(FindForm()) == System.Windows.Forms.DialogResult.OK && list.SelectedItem != null) AddObject((string)list.SelectedItem);
            }
        }

        /// <summary>Shows the settings of the SQL text builder in a property grid.</summary>
        public void ShowQueryBuilderPropertiesForm(string caption, QueryBuilderProperties pages, PlainTextSQLBuilder sqlBuilder)
        {
            using (var form = new System.Windows.Forms.Form { Text = caption, Width = 400, Height = 400, StartPosition = System.Windows.Forms.FormStartPosition.CenterParent })
            {
                form.Controls.Add(new System.Windows.Forms.PropertyGrid { Dock = System.Windows.Forms.DockStyle.Fill, SelectedObject = sqlBuilder });
                form.ShowDialog(FindForm());
            }
        }

        /// <summary>Shows the objects of the metadata container in a list (the filter as given is kept).</summary>
        public static bool EditMetadataContainer(MetadataContainer container, bool loadFromProvider, MetadataFilter filter)
        {
            using (var form = new System.Windows.Forms.Form { Text = "Metadata", Width = 400, Height = 400, StartPosition = System.Windows.Forms.FormStartPosition.CenterParent })
            {
                var list = new System.Windows.Forms.ListBox { Dock = System.Windows.Forms.DockStyle.Fill };
                foreach (MetadataObject o in container) list.Items.Add(o.NameStr);
                form.Controls.Add(list);
                return form.ShowDialog() == System.Windows.Forms.DialogResult.OK;
            }
        }

        /// <summary>How the diagram draws links, as set.</summary>
        public object LinkStyle { get; set; }

        public event DatasourceFieldAddedEventHandler DatasourceFieldAdded;

        /// <summary>Raised when the metadata has been read again.</summary>
        public event System.EventHandler MetadataRefreshed;

        /// <summary>Reads the metadata again: the container keeps the objects added to it (the stand-in has no provider to ask).</summary>
        public void RefreshMetadata() { MetadataRefreshed?.Invoke(this, System.EventArgs.Empty); }
    }
}
