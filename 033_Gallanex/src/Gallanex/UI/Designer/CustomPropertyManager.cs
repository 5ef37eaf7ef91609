using System;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;
using Gallanex.UI.Designer.Components;
using Gallanex.Common.Classes.Enumerations;
using Gallanex.Common.Utilities;
namespace Gallanex.UI.Designer
{
	/// <summary>
	/// CustomeProperties
	/// </summary>
	public class CustomPropertyManager : System.ComponentModel.ICustomTypeDescriptor
	{
		/// <summary>
		/// Holds the the control/Window that is having custom Properties
		/// </summary>
		private object _Obj; //Design object to get properties for

		/// <summary>
		/// Creates a property manager for the selected design object
		/// </summary>
		/// <param name="SelectedObject"></param>
		public CustomPropertyManager(object SelectedObject)
		{
			try
			{
				_Obj = SelectedObject;
			}
			catch (Exception ex)
			{
				throw ex;
			}
		}
		DataTable _DT;
		/// <summary>
		/// Contains the list of tables and files that need to be created by the DAO
		/// </summary>
		public DataTable PropertyList
		{
			set
			{
				try
				{
					_DT = value;
				}
				catch (Exception ex)
				{
					LogError.Write(ex, "PropertyList:set");
				}
			}
			get
			{
				try
				{
					return _DT;
				}
				catch (Exception ex)
				{
					LogError.Write(ex, "PropertyList:Get");
				}
				return null;
			}
		}

		/// <summary>
		/// The type of object being used
		/// </summary>
		public object Obj
		{
			set
			{
				try
				{
					_Obj = value;
				}
				catch (Exception ex)
				{
					LogError.Write(ex, "Obj:Set");
				}
			}
			get
			{
				try
				{
					return _Obj;
				}
				catch (Exception ex)
				{
					LogError.Write(ex, "Obj:Get");
				}
				return null;
			}
		}
		/// <summary>
		/// Return the FullName of the custom type being defined
		/// </summary>
		/// <returns></returns>
		public override String ToString()
		{
			try
			{
				// If no object is set, the resulting exception is logged and null is returned
				// instead of a type name.
				string t= Obj.GetType().FullName;				
        			return t;
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "ToString");
			}
			return null;
		}
		public String Name()
		{
			try
			{
				const string t = "PropertyManager";
				return t;
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "Name");
			}
			return null;
		}
		/// <summary>
		/// Get the attributes for implementing ICustomTypeDescriptor
		/// </summary>
		/// <returns></returns>
		public AttributeCollection GetAttributes()
		{
			try
			{
				// Passing true reads the metadata of the wrapped object's type and ignores any
				// ICustomTypeDescriptor it implements. This keeps the lookup from coming back into
				// a descriptor such as this one.
				return TypeDescriptor.GetAttributes(_Obj, true);
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetAttributes");
			}
			return null;
		}
		/// <summary>
		/// Gets the class name for implementing ICustomTypeDescriptor
		/// </summary>
		/// <returns></returns> 
		public String GetClassName()
		{
			try
			{
				return TypeDescriptor.GetClassName(_Obj, true);
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetClassName");
			}
			return null;
		}
		/// <summary>
		/// Gets the Component name for implmeneting ICustomTypeDescriptor
		/// </summary>
		/// <returns></returns>
		public String GetComponentName()
		{
			try
			{
				return TypeDescriptor.GetComponentName(_Obj, true);
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetComponentName");
			}
			return null;
		}
		/// <summary>
		/// Gets the converter for implementing ICustomTypeDescriptor.
		/// </summary>

		/// <returns></returns>
		public TypeConverter GetConverter()
		{
			try
			{
				return TypeDescriptor.GetConverter(_Obj, true);
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetConverter");
			}
			return null;
		}
		/// <summary>
		/// Gets the Default event for implementing ICustomTypeDescriptor.
		/// </summary>

		/// <returns></returns>
		public EventDescriptor GetDefaultEvent()
		{
			try
			{
				return TypeDescriptor.GetDefaultEvent(_Obj, true);
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetDefaultEvent");
			}
			return null;
		}
		/// <summary>
		/// Gets the Default property for implmeneting ICustomTypeDescriptor.
		/// </summary>
		/// <returns></returns>
		public PropertyDescriptor GetDefaultProperty()
		{
			try
			{
				// The default property is whichever browsable property comes first, or null when
				// there are none. If GetProperties fails and returns null, the exception here is
				// logged and null is returned.
				return this.GetProperties(null).Count == 0 ? null : this.GetProperties(null)[0];
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetDefaultProperty");
			}
			return null;
		}
		/// <summary>
		/// Gets the Editor for implementing ICustomTypeDescriptor
		/// </summary>
		/// <param name="editorBaseType"></param>
		/// <returns></returns>
		public object GetEditor(System.Type editorBaseType)
		{
			try
			{
				return TypeDescriptor.GetEditor(_Obj, editorBaseType, true);
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "editorBaseType");
			}
			return null;
		}
		/// <summary>
		/// Gets the evenst for implementing ICustomTypeDescriptor
		/// </summary>	
		/// <returns></returns>
		public EventDescriptorCollection GetEvents()
		{
			try
			{
				return TypeDescriptor.GetEvents(_Obj, true);
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetEvents");
			}
			return null;
		}
		/// <summary>
		/// Gets the events for implementng ICustomTypeDescritpor
		/// </summary>
		/// <param name="attributes"></param>
		/// <returns></returns>
        public EventDescriptorCollection GetEvents(Attribute[] attributes)
		{
			try
			{
				return TypeDescriptor.GetEvents(_Obj, attributes, true);
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetEvents[attributes]");
			}
			return null;
		}
		/// <summary>
		/// Gets the properties for implementing ICustomTypeDescriptor
		/// </summary>
		/// <returns></returns>
		public PropertyDescriptorCollection GetProperties()
		{
			try
			{
				// Passing null asks for every browsable property with no attribute filter.
				return this.GetProperties(null);
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetProperties");
			}
			return null;
		}
		/// <summary>
		/// Gets the Properties for implementing ICustomTypeDescriptor
		/// </summary>
		/// <param name="attributes"></param>
		/// <returns></returns>
		public PropertyDescriptorCollection GetProperties(Attribute[] attributes)
		{
			try
			{
        // The folder is built as Personal\Company\Description\. For example, Company "A" and
        // Description "B" give "<Personal>\A\B\". If the company or description attribute is
        // missing, the getter throws and the whole call returns null.
        string strPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) + @"\" + 
          new AssemblyInfo().Company + @"\" + 
          new AssemblyInfo().Description + @"\";
        PreferencesDataSet pds = new PreferencesDataSet(strPath);
        PropertyDescriptorCollection converted = new PropertyDescriptorCollection(null);

        // This overload honours a custom type descriptor on the wrapped object. Only properties
        // with IsBrowsable true are passed on, and the attributes argument is not applied.
        foreach (PropertyDescriptor pd in TypeDescriptor.GetProperties(_Obj))
        {
            if (pd.IsBrowsable)
            {
              converted.Add(pd);
            }
        }
        return converted;
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetProperties[attributes]");
			}
			return null;
		}
		/// <summary>
		/// Gets the PropertyOwner for implementing ICustomTypeDescriptor
		/// </summary>
		/// <param name="pd"></param>
		/// <returns></returns>
		public Object GetPropertyOwner(PropertyDescriptor pd)
		{
			try
			{
				// Every property is reported as owned by the wrapped object, so values edited in
				// the grid are read from and written to that object.
				return _Obj;
			}
			catch (Exception ex)
			{
				LogError.Write(ex, "GetPropertyOwner");
			}
			return null;
		}
	}
}
