/*
 * Builds a key objectName+index and, when any item's Key matches it ignoring case, recurses with
 * index+1: with Group1 and Group2 taken, Group3 results. It returns an empty string when the type
 * has no Key property.
 */
using System;
using System.ComponentModel;
using System.Collections;

namespace Janus.Windows.ButtonBar.Design {
	static class Utils {
		static internal string GetObjectKey(Type type, string objectName, int index, ArrayList buffer) {
			string ret = "";
			PropertyDescriptor pdItem = TypeDescriptor.GetProperties(type).Find("Key", true);
			if(pdItem != null) {
				ret = objectName + index;
				foreach(object item in buffer) {
					if(String.Compare((string)pdItem.GetValue(item), ret, true) == 0)
						return GetObjectKey(type, objectName, index+1, buffer);
				}
			}
			return ret;
		}
	}
}
