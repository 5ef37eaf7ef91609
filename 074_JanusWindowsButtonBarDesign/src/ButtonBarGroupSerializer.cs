/*
 * Generates designer code for ButtonBarGroup objects. Each group is first named
 * barName_Group_index, then the serializer for the value's base type does the work. A value whose
 * type has the same full name but is a different Type goes to this serializer's counterpart in
 * that type's assembly. Any exception is shown in a message box and null is returned.
 */
using System;
using System.ComponentModel.Design.Serialization;
using System.Reflection;
using System.Windows.Forms;

namespace Janus.Windows.ButtonBar.Design {
	public class ButtonBarGroupSerializer : CodeDomSerializer {
		public ButtonBarGroupSerializer() {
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
				if ( value.GetType() != typeof( ButtonBarGroup ) &&
					string.Compare( value.GetType().FullName, typeof( ButtonBarGroup ).FullName, true, System.Globalization.CultureInfo.InvariantCulture ) == 0) {
					CodeDomSerializer cpSerial = GetProperSerializer( value.GetType() );
					return cpSerial.Serialize( manager, value );
				}
				ButtonBarGroup bbItem = value as ButtonBarGroup;
				if ( bbItem != null ) {
					string name = GetItemName( bbItem );
					if ( name != null )
						manager.SetName( value, name );
				}
				CodeDomSerializer baseSerializer = (CodeDomSerializer)manager.GetSerializer( value.GetType().BaseType, typeof( CodeDomSerializer ) );
				obj = baseSerializer.Serialize( manager, value );
				return obj;
			} catch ( Exception e ) {
				MessageBox.Show( e.ToString(), "ButtonBarGroupSerializer.Serialize" );
			}
			return obj;
		}
		string GetItemName( ButtonBarGroup bbItem ) {
			Control ctrl = bbItem.ButtonBar;
			string name = "";
			if ( ctrl != null )
				try {
					// For a bar named buttonBar1 and index 2 this gives buttonBar1_Group_2; a null
					// bar or an exception gives null, and the name is left unset.
					name = ctrl.Name + "_Group_" + bbItem.Index;
					return name;
				} catch {
					return null;
				}
			else return null;
		}
	}
}
