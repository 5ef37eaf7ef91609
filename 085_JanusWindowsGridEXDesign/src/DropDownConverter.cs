/*
 * Shows a grid drop-down in the property grid as its Key, or as "(none)" when the property holds
 * no drop-down. Only conversion to string is declared here, and other target types fall back to
 * the base TypeConverter. Every construction first runs
 * AssemblyLoaderHelper.AttachCurrentDomainEvents.
 */
using System;
using System.ComponentModel;
using System.Globalization;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Windows.Forms.Design;
using Janus.Windows.GridEX;
using Janus.Windows.GridEX.EditControls;
using Janus.Windows.Common;

namespace Janus.Windows.GridEX.Design
{
    [Browsable(false), EditorBrowsable(EditorBrowsableState.Advanced)]
    public class DropDownConverter : TypeConverter
    {
        public DropDownConverter()
        {
            AssemblyLoaderHelper.AttachCurrentDomainEvents();
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type type)
        {
            if (type == typeof(string))
            {
                return true;
            }
            return base.CanConvertTo(type);
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destinationType)
        {
            if (value == null)
            {
                return "(none)";
            }
            // Any non-null value is cast to GridEXDropDown, and destinationType is not consulted.
            return ((GridEXDropDown)value).Key;
        }
    }
}
