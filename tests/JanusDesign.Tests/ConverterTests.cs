using System;
using System.Collections;
using System.ComponentModel;
using System.ComponentModel.Design.Serialization;
using Janus.Windows.GridEX;
using Janus.Windows.GridEX.Design;
using Janus.Windows.UI.CommandBars;
using Xunit;

namespace JanusDesign.Tests
{
    public class ConverterTests
    {
        // The property grid's context: names the property being shown.
        class Context : ITypeDescriptorContext
        {
            readonly PropertyDescriptor property;
            public Context(string propertyName) { property = TypeDescriptor.CreateProperty(typeof(Holder), propertyName, typeof(int)); }
            public PropertyDescriptor PropertyDescriptor { get { return property; } }
            public IContainer Container { get { return null; } }
            public object Instance { get { return null; } }
            public void OnComponentChanged() { }
            public bool OnComponentChanging() { return true; }
            public object GetService(Type serviceType) { return null; }
        }
        class Holder { }

        [Fact]
        public void DropDownConverter_ShowsKeyOrNone()
        {
            var converter = new DropDownConverter();
            var dropDown = new GridEXDropDown { Key = "Customers" };
            Assert.Equal("Customers", converter.ConvertTo(null, null, dropDown, typeof(string)));
            Assert.Equal("(none)", converter.ConvertTo(null, null, null, typeof(string)));
        }

        [Fact]
        public void ImageIndexConverter_ShowsImageNoneAndErrorDefault()
        {
            var converter = new ImageIndexConverter();
            Assert.Equal("Image[3]", converter.ConvertTo(null, null, 3, typeof(string)));
            Assert.Equal("(none)", converter.ConvertTo(null, null, -1, typeof(string)));
            Assert.Equal("(Default)", converter.ConvertTo(new Context("ErrorImageIndex"), null, -2, typeof(string)));
            Assert.Equal("", converter.ConvertTo(new Context("ImageIndex"), null, -2, typeof(string)));
            Assert.Equal("(none)", converter.ConvertTo(null, null, "", typeof(string)));
        }

        [Fact]
        public void EditBoxImageIndexConverter_ShowsImageOrNone()
        {
            var converter = new EditBoxImageIndexConverter();
            Assert.Equal("Image[0]", converter.ConvertTo(new Context("ImageIndex"), null, 0, typeof(string)));
            Assert.Equal("(none)", converter.ConvertTo(new Context("ImageIndex"), null, -1, typeof(string)));
        }

        [Fact]
        public void GridEXLayoutConverter_WritesAnIncompleteConstructorCall()
        {
            var converter = new GridEXLayoutConverter();
            Assert.True(converter.CanConvertTo(null, typeof(InstanceDescriptor)));
            Assert.False(converter.CanConvertTo(null, typeof(string)));

            var descriptor = (InstanceDescriptor)converter.ConvertTo(null, null, new GridEXLayout(), typeof(InstanceDescriptor));
            Assert.False(descriptor.IsComplete);
            Assert.IsType<GridEXLayout>(descriptor.Invoke());
        }

        [Fact]
        public void ColumnConverter_ShowsIndexAndKey()
        {
            var table = new GridEXTable();
            table.AddColumn(new GridEXColumn { Key = "Name" });
            Assert.Equal("[0] - 'Name'", new ColumnConverter().ConvertTo(null, null, table.Columns[0], typeof(string)));
            Assert.Equal("(none)", new ColumnConverter().ConvertTo(null, null, null, typeof(string)));
        }

        // The property grid's context on a grid, and its drop-down service: the drop-down closes
        // without a click on a row.
        class GridContext : ITypeDescriptorContext, IServiceProvider, System.Windows.Forms.Design.IWindowsFormsEditorService
        {
            readonly object instance;
            public GridContext(object instance) { this.instance = instance; }
            public PropertyDescriptor PropertyDescriptor { get { return null; } }
            public IContainer Container { get { return null; } }
            public object Instance { get { return instance; } }
            public void OnComponentChanged() { }
            public bool OnComponentChanging() { return true; }
            public object GetService(Type serviceType) { return this; }
            public void CloseDropDown() { }
            public void DropDownControl(System.Windows.Forms.Control control) { }
            public System.Windows.Forms.DialogResult ShowDialog(System.Windows.Forms.Form dialog) { return System.Windows.Forms.DialogResult.None; }
        }

        [Fact]
        public void ColumnEditor_KeepsTheCurrentColumnWhenTheDropDownClosesWithoutAClick()
        {
            var table = new GridEXTable();
            table.AddColumn(new GridEXColumn { Key = "Name" });
            table.AddColumn(new GridEXColumn { Key = "City" });
            var grid = new GridEX { RootTable = table };
            var context = new GridContext(grid);
            Assert.Same(table.Columns[0], new ColumnEditor().EditValue(context, context, table.Columns[0]));
        }

        [Fact]
        public void CommandTextComparer_SortsCommandsByText()
        {
            Type type = Type.GetType("Janus.Windows.FilterEditor.CommandTextComparer, Janus.Windows.FilterEditor", true);
            var comparer = (IComparer)Activator.CreateInstance(type, true);
            var commands = new ArrayList { new UICommand("c", "Paste"), new UICommand("a", "Copy"), new UICommand("b", "Cut") };
            commands.Sort(comparer);
            Assert.Equal(new[] { "Copy", "Cut", "Paste" }, new[] { ((UICommand)commands[0]).Text, ((UICommand)commands[1]).Text, ((UICommand)commands[2]).Text });
            Assert.True(comparer.Compare(new UICommand("n", null), new UICommand("a", "A")) < 0);
            Assert.Equal(0, comparer.Compare(null, new UICommand("a", "A")));
        }
    }
}
