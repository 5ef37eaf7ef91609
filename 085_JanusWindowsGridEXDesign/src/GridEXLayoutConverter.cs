using System;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Globalization;
using System.Reflection;

namespace Janus.Windows.GridEX.Design
{
	/// <summary>
	/// Custom Type Converter that allows us to convert a GridEXLayout to descriptor that can be serialized in the InitializeComponent.
	/// </summary>
	public class GridEXLayoutConverter : TypeConverter
	{
        /// <summary>
        /// Creates a new instance of the type converter.
        /// </summary>
		public GridEXLayoutConverter() : base()
		{
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}


        /// <summary>
        /// Determines if the object can be converted.
        /// </summary>
        /// <param name="context">The context.</param>
        /// <param name="destinationType">The destination type.</param>
        /// <returns>True if the object can be serialized back to source.</returns>
        public override bool CanConvertTo(ITypeDescriptorContext context, Type destinationType)
		{
            // Only InstanceDescriptor is offered, so the layout is emitted as a parameterless
            // constructor call; its content is written by the layout serializer.
            return (destinationType == typeof(InstanceDescriptor));			
		}

		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
		{
            if (destinationType == typeof(InstanceDescriptor) && value != null)
            {
                // Uses the runtime type of the value, so a derived layout type needs a public
                // parameterless constructor or ci is null.
                ConstructorInfo ci = value.GetType().GetConstructor(Type.EmptyTypes);
                InstanceDescriptor id;
                // False marks the descriptor as incomplete, so the serializer goes on to write the
                // object's properties after construction.
                id = new InstanceDescriptor(ci, new object[0], false);
                return id;
            }
            return base.ConvertTo(context, culture, value, destinationType);
		}


	}//class GridEXLayoutConveter

    public class GridEXLayoutSerializer : Janus.Windows.Common.Design.JanusLayoutSerializer
    {
        public GridEXLayoutSerializer()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        /// <summary>
        /// The base serializer reads this to know which layout type it handles.
        /// </summary>
        protected override Type LayoutType
        {
            get
            {
                return typeof(GridEXLayout);
            }
        }
    }
}
