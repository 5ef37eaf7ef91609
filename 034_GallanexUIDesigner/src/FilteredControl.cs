/*
 * FilteredControl is a label control that implements ICustomTypeDescriptor, so property grids list
 * only the properties named in the SelectedProperties preference. Every other descriptor call goes
 * to TypeDescriptor with noCustomTypeDesc set to true. DesignerSerializationService wraps the
 * host's ComponentSerializationService and puts only Control objects into the store.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.Reflection;
using System.Windows.Forms;
using System.Windows.Forms.Design;
using Gallanex.UI.Designer.Components;
using Gallanex.Common.Classes.CustomControls;

namespace Gallanex.UI.Designer
{
  class FilteredControl: LabelGallanex, ICustomTypeDescriptor 
  {
    /// <summary>
    /// Each call builds a new PreferencesDataSet, which rereads the config file, and creates it if
    /// needed, under the user's Personal folder in a path made from the assembly's Company and
    /// Description.
    /// </summary>
    PropertyDescriptorCollection FilterProperties(PropertyDescriptorCollection pdc)
    {
        //Fetch the Name of the Property filter that we saved along with the rest of the custom ob. cat.  
        AssemblyInfo ai = new AssemblyInfo();
        PreferencesDataSet oConfig = new PreferencesDataSet(Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) + @"\" + ai.Company + @"\" + ai.Description + @"\");
        string selectedProperties = oConfig.GetValue("SelectedProperties");
        //Build A new set of property descriptors containing only the selected properties 
        PropertyDescriptorCollection PropertiesToShowPdc = new PropertyDescriptorCollection(new PropertyDescriptor[] { });
        // Matching is by whole name after ';', so ";Text" keeps only Text.
        string[] selectedNames = selectedProperties.Split(';');
        foreach (PropertyDescriptor pd in pdc)
        {            
            // Filter based on Properties to Show 
            if (Array.IndexOf(selectedNames, pd.Name, 1) >= 1)
                PropertiesToShowPdc.Add(pd);
        }
        return PropertiesToShowPdc; 
    }
    public TypeConverter GetConverter() 
    {
      // Passing true makes TypeDescriptor ignore this class's own ICustomTypeDescriptor, which
      // prevents these methods from calling themselves without end.
      return TypeDescriptor.GetConverter(this, true);
    }
    public EventDescriptorCollection GetEvents(Attribute[] attributes)
    {
      return TypeDescriptor.GetEvents(this, attributes, true);
    }
    EventDescriptorCollection ICustomTypeDescriptor.GetEvents() 
    {
      return TypeDescriptor.GetEvents(this, true);
    }    
    public string GetComponentName() 
    {
      return TypeDescriptor.GetComponentName(this, true);
    }
    public object GetPropertyOwner(PropertyDescriptor pd)
    {
      // This control owns every descriptor, including the filtered property ones.
      return this;
    }
    public AttributeCollection GetAttributes()
    {
      return TypeDescriptor.GetAttributes(this, true);
    }
    public PropertyDescriptorCollection GetProperties(Attribute[] attributes) 
    {
      PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this, attributes, true);
      return FilterProperties(pdc);
    }

    /// <summary>
    /// Both GetProperties overloads apply the same filter, so a grid sees the reduced set whichever
    /// overload it calls.
    /// </summary>
    PropertyDescriptorCollection ICustomTypeDescriptor.GetProperties() 
    {
      PropertyDescriptorCollection pdc = TypeDescriptor.GetProperties(this, true);
      return FilterProperties(pdc);
    }    
    public object GetEditor(Type editorBaseType)
    {
      return TypeDescriptor.GetEditor(this, editorBaseType, true);
    }
    public PropertyDescriptor GetDefaultProperty() 
    {
      return TypeDescriptor.GetDefaultProperty(this, true);
    }
    public EventDescriptor GetDefaultEvent() 
    {
      return TypeDescriptor.GetDefaultEvent(this, true);      
    }
    public string GetClassName()
    {
      return TypeDescriptor.GetClassName(this, true);      
    }
  }

  class DesignerSerializationService : IDesignerSerializationService
  {
    private IServiceProvider serviceProvider;

    public DesignerSerializationService(IServiceProvider serviceProvider)
    {
      this.serviceProvider = serviceProvider;
    }

    /// <summary>
    /// Returns an empty array for anything that is not a SerializationStore, such as data from
    /// another source.
    /// </summary>
    public System.Collections.ICollection Deserialize(object serializationData)
    {
      SerializationStore store = serializationData as SerializationStore;
      if (store != null)
      {        
        ComponentSerializationService css =
          serviceProvider.GetService(typeof(ComponentSerializationService))
          as ComponentSerializationService;
        ICollection components = css.Deserialize(store);        
        return components;
      }
      return new object[0];
    }

    public object Serialize(System.Collections.ICollection objects)
    {
      ComponentSerializationService css =
        serviceProvider.GetService(typeof(ComponentSerializationService))
        as ComponentSerializationService;

      SerializationStore ss = null;
      // Disposing the store at the end of the using block closes it; the closed store is what
      // Deserialize later receives.
      using (SerializationStore store = css.CreateStore())
      {
        foreach (object o in objects)
        {
          // Objects that are not Controls are skipped without notice.
          if (o is Control)
          {
            css.Serialize(store, o);
          }
        }
        ss = store;
      }
      return ss;

    }
  }
}
