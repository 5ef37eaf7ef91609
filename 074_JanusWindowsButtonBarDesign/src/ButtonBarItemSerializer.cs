/*
 * Generates designer code for ButtonBarItem objects. Each item is first named
 * barName_Item_groupIndex_itemIndex, then the serializer for the value's base type does the work.
 * A value whose type has the same full name but is a different Type goes to this serializer's
 * counterpart in that type's assembly. Any exception is shown in a message box and null is
 * returned.
 */
using System;
using System.ComponentModel.Design.Serialization;
using System.Reflection;
using System.Windows.Forms;

namespace Janus.Windows.ButtonBar.Design {
	public class ButtonBarItemSerializer : CodeDomSerializer {
		public ButtonBarItemSerializer() {
			AssemblyLoaderHelper.AttachCurrentDomainEvents();
		}
		CodeDomSerializer GetProperSerializer( Type tp ) {
			// Throws if that assembly has no type with this serializer's full name, matched
			// ignoring case; a parameterless constructor is required.
			Type type = tp.Assembly.GetType( this.GetType().FullName, true, true );
			ConstructorInfo ci = type.GetConstructor( new Type[0] );
			return (CodeDomSerializer)ci.Invoke( null );
		}
		public override object Serialize( IDesignerSerializationManager manager, object value ) {
			object obj = null;
			try {
				if ( value.GetType() != typeof( ButtonBarItem ) &&
					string.Compare( value.GetType().FullName, typeof(ButtonBarItem).FullName, true, System.Globalization.CultureInfo.InvariantCulture ) == 0) {
					CodeDomSerializer cpSerial = GetProperSerializer( value.GetType() );
					return cpSerial.Serialize( manager, value );
				}
				ButtonBarItem bbItem = value as ButtonBarItem;
				if ( bbItem != null ) {
					string name = GetItemName( bbItem );
					if ( name != null )
						manager.SetName( value, name );
				}
				CodeDomSerializer baseSerializer = (CodeDomSerializer)manager.GetSerializer( value.GetType().BaseType, typeof( CodeDomSerializer ) );
				obj = baseSerializer.Serialize( manager, value );
				return obj;
			} catch ( Exception e ) {
				MessageBox.Show( e.ToString(), "ButtonBarItemSerializer.Serialize" );
			}
			return obj;
		}
		string GetItemName( ButtonBarItem bbItem )
		{
			Control ctrl = bbItem.ButtonBar;
			string name = "";
			if ( ctrl != null )
				try {
					// Group index 0 and item index 3 on buttonBar1 give buttonBar1_Item_0_3; a
					// null bar or an exception gives null, and the name is left unset.
					name = ctrl.Name + "_Item_" + bbItem.Group.Index + "_" + bbItem.Index;
					return name;
				} catch {
					return null;
				}
			else return null;
		}
	}
}
