/*
 * Shows the selected object in a property grid with only some of its properties listed. The grid
 * is handed a wrapper object rather than the real object. BrowsableAttributes, HiddenAttributes,
 * BrowsableProperties and HiddenProperties each rebuild a shared descriptor list through
 * RefreshProperties whenever they change. The SelectedObject setter keeps a single wrapper and
 * swaps the object inside it. It rebuilds the list only when the object's type changes, then gives
 * the wrapper the list and gives the wrapper to the base grid.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.ComponentModel;

namespace Gallanex.UI.Designer.Controls
{
    public class FilteredPropertyGrid : PropertyGrid
    {
        private System.ComponentModel.IContainer components = null;
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.AutoScaleMode = AutoScaleMode.Font;
        }

        #endregion
         
        /// <summary>
        /// The wrapper holds this same list instance, so RefreshProperties clears and refills it in
        /// place rather than assigning a new list.
        /// </summary>
        private List<PropertyDescriptor> m_PropertyDescriptors =  new List<PropertyDescriptor>();

        /// <summary>
        /// These two fields are mutually exclusive. Setting either public property to a new value
        /// nulls the other, so the grid filters by browsable attributes or by hidden attributes,
        /// never both.
        /// </summary>
        private AttributeCollection m_HiddenAttributes = null;
        private AttributeCollection m_BrowsableAttributes = null;
        private string[] m_BrowsableProperties = null;
        private string[] m_HiddenProperties = null;
        private FilteredPropertyGridObjectWrapper m_Wrapper = null;

        /// <summary>
        /// At construction the wrapper does not exist yet, so the base grid is given null. A
        /// wrapper is created on the first SelectedObject assignment.
        /// </summary>
        public FilteredPropertyGrid()
        {
            InitializeComponent();
            
            // the object wrapper is required using a filtered 
            // PropertyGrid, otherwise original object is 
            // being changed in the PropertyGrid.SelectedObject() setter

            base.SelectedObject = m_Wrapper;
        }

        #region 'Public Properties' Region

        public AttributeCollection BrowsableAttributes
        {
            get
            {
                return m_BrowsableAttributes;
            }
            set
            {
                // The change test compares references, so assigning a different collection
                // instance with the same attributes still clears HiddenAttributes and rebuilds the
                // list.
                if (m_BrowsableAttributes != value)
                {
                    m_HiddenAttributes = null;
                    m_BrowsableAttributes = value;
                    RefreshProperties();
                }
            }
        }

        public AttributeCollection HiddenAttributes
        {
            get
            {
                return m_HiddenAttributes;
            }
            set
            {
                if (value != m_HiddenAttributes)
                {
                    m_HiddenAttributes = value;
                    m_BrowsableAttributes = null;
                    RefreshProperties();
                }
            }
        }

        /// <summary>
        /// Name arrays are compared by reference. Assigning a new array with the same names
        /// triggers a rebuild, while editing the current array in place does not, so changes
        /// require assigning the property again.
        /// </summary>
        public string[] BrowsableProperties
        {
            get
            {
                return m_BrowsableProperties;
            }
            set
            {
                if (value != m_BrowsableProperties)
                {
                    m_BrowsableProperties = value;
                    RefreshProperties();
                }
            }
        }

        public string[] HiddenProperties
        {
            get
            {
                return m_HiddenProperties;
            }
            set
            {
                if (value != m_HiddenProperties)
                {
                    m_HiddenProperties = value;
                    RefreshProperties();
                }
            }
        }

        new public object SelectedObject
        {
            get
            {
                // Reads the object back out of the wrapper the base grid holds. It returns null
                // until a wrapper has been created.
                return (m_Wrapper != null) ? ((FilteredPropertyGridObjectWrapper)base.SelectedObject).SelectedObject : null;
            }
            set
            {
                if (m_Wrapper == null) 
                {
                    m_Wrapper = new FilteredPropertyGridObjectWrapper( value );
                    RefreshProperties();
                }
                else if ( m_Wrapper.SelectedObject != value )
                {
                    // Descriptors are rebuilt only when the type can differ. Switching between two
                    // objects of the same class keeps the current list. Switching from a Button to
                    // a TextBox, or to or from null, rebuilds it.
                    bool refreshDescriptors = (value == null || m_Wrapper.SelectedObject == null || value.GetType() != m_Wrapper.SelectedObject.GetType() );

                    m_Wrapper.SelectedObject = value;

                    if ( refreshDescriptors )
                        RefreshProperties();
                }

                // Runs on every assignment, including one with the same object, so the wrapper
                // always ends up holding the current list.
                m_Wrapper.PropertyDescriptors = m_PropertyDescriptors;

                // the object wrapper is required using a filtered 
                // PropertyGrid, otherwise original object is 
                // being changed in the PropertyGrid.SelectedObject() setter

                base.SelectedObject = m_Wrapper;
            }
        }

        #endregion

        #region 'Protected Methods' Region

        private void OnBrowsablePropertiesChanged()
        {
            if (m_Wrapper == null)
            {
            }
        }

        #endregion

        #region 'Private Methods' Region

        /// <summary>
        /// Builds the list in a fixed order. First it takes the properties carrying any browsable
        /// attribute, or else all properties minus those carrying any hidden attribute. Then it
        /// removes the hidden names, then adds the browsable names. Because names are applied last,
        /// a name in both lists is shown. A hidden name still overrides a browsable attribute. With
        /// no wrapper it does nothing, and with a null object it leaves the list empty.
        /// </summary>
        private void RefreshProperties()
        {
            if (m_Wrapper == null)
                return;

            m_PropertyDescriptors.Clear();

            if (m_Wrapper.SelectedObject == null)
                return;


            // show BROWSABLE properties

            if (m_BrowsableAttributes != null && 
                m_BrowsableAttributes.Count > 0)
            {
                foreach (Attribute attribute in m_BrowsableAttributes)
                {
                    ShowAttribute(attribute);
                }
            }
            else
            {
                // FIRST we ADD everything, THEN we remove whats not needed
                // this is the fix for the Sort bug of the base PropertyGrid class

                PropertyDescriptorCollection props = TypeDescriptor.GetProperties(m_Wrapper.SelectedObject);

                foreach (PropertyDescriptor propert in props)
                    m_PropertyDescriptors.Add(propert);

                // HIDE HiddenAttributes specified
                if (m_HiddenAttributes != null)
                {
                    foreach (Attribute attrib in m_HiddenAttributes)
                        HideAttribute(attrib);
                }

            }

            // remove Hidden properties last, so it overrides the Browsables

            PropertyDescriptorCollection descriptors = TypeDescriptor.GetProperties(m_Wrapper.SelectedObject);

            // A name that matches no property gives a null descriptor. HideProperty finds nothing
            // to remove in that case, so unknown hidden names are ignored.
            if (m_HiddenProperties != null && m_HiddenProperties.Length > 0)
            {
                foreach (string propertyName in m_HiddenProperties)
                {
                    try
                    {
                        PropertyDescriptor property = descriptors[propertyName];
                        HideProperty(property);
                    }
                    catch (Exception ex)
                    {
                        throw new ArgumentException(ex.Message);
                    }
                }
            }


            // show BROWSABLE properties
            if (m_BrowsableProperties != null && m_BrowsableProperties.Length > 0)
            {
                // An unknown browsable name throws ArgumentException carrying the name. The
                // exception raised inside the try is caught and rethrown in the same form.
                foreach (string browsableProperty in m_BrowsableProperties)
                {
                    try
                    {
                        PropertyDescriptor descriptor = descriptors[browsableProperty];
                        if (descriptor == null)
                            throw new ArgumentException("Property not found", browsableProperty);
                        ShowProperty(descriptor);
                    }
                    catch (Exception)
                    {
                        throw new ArgumentException("Property not found", browsableProperty);
                    }
                }
            }
        }

        /// <summary>
        /// TypeDescriptor filters the object's properties to those carrying the given attribute. It
        /// throws ArgumentException when none match, so every hidden attribute must apply to at
        /// least one property.
        /// </summary>
        private void HideAttribute(Attribute attribute)
        {
            object selObj = m_Wrapper.SelectedObject;
            PropertyDescriptorCollection Properties =
            TypeDescriptor.GetProperties(selObj, new Attribute[] { attribute });
            if (Properties == null || Properties.Count == 0)
                throw new ArgumentException("Attribute not found", attribute.ToString());
            foreach (PropertyDescriptor property in Properties)
                HideProperty(property);
        }

        private void ShowAttribute(Attribute attribute)
        {
            object selObj = m_Wrapper.SelectedObject;

            PropertyDescriptorCollection Properties =
            TypeDescriptor.GetProperties(selObj, new Attribute[] { attribute });

            if (Properties == null || Properties.Count == 0)
                throw new ArgumentException("Attribute not found", attribute.ToString());

            foreach (PropertyDescriptor property in Properties)
                ShowProperty(property);
        }

        /// <summary>
        /// The Contains check keeps each descriptor in the list once, even when several attributes
        /// or names select it.
        /// </summary>
        private void ShowProperty(PropertyDescriptor property)
        {
            if (!m_PropertyDescriptors.Contains(property))
                m_PropertyDescriptors.Add(property);
        }

        private void HideProperty(PropertyDescriptor property)
        {
            if (m_PropertyDescriptors.Contains(property))
                m_PropertyDescriptors.Remove(property);
        }

        #endregion

    }
}
