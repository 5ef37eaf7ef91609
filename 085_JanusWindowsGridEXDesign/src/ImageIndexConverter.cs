/*
 * Turns image index values into the text the property grid shows for them, with special labels for
 * the -1 and -2 markers.
 */
using System;
using System.Globalization;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace Janus.Windows.GridEX.Design
{
	/// <summary>
	/// Converts a value type between two types.
	/// </summary>
	[EditorBrowsable(EditorBrowsableState.Advanced)]
	[Browsable(false)]
	public class ImageIndexConverter : TypeConverter 
	{
        /// <summary>
        /// Creates a new ImageIndexConverter object.
        /// </summary>
		public ImageIndexConverter() 
		{
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}
		/// <summary>
		/// Only string is claimed here; every other target type falls back to the base check.
		/// </summary>
		public override bool CanConvertTo(ITypeDescriptorContext context, Type type) 
		{
			if (type == typeof(string))
				return true;
			return base.CanConvertTo (type);
		}

		/// <summary>
		/// The destination type is not inspected. Integers map to labels: -1 gives "(none)", -2
		/// gives "(Default)" for ErrorImageIndex and an empty string otherwise, and 3 gives
		/// "Image[3]". An empty string gives "(none)", other strings pass through unchanged, and
		/// any other value uses ToString.
		/// </summary>
		public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture,object value, Type destinationType) 
		{						
			if (value is int) 
			{
				if ((int)value == -1)
					return "(none)";
				else if ((int)value == -2 ) 
				{
                    if (context.PropertyDescriptor.Name == "ErrorImageIndex")
                        return "(Default)";
                    return "";
				}
				else 
					return "Image[" +(int)value +"]";
			} 
			else if (value is string)
				if ( ((string)value).Length == 0)
					return "(none)";
				else 
					return value;
			else
				return value.ToString();
		}

	}
}
