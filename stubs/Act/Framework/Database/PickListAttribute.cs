// Stands in for Act.Framework.Database.PickListAttribute (outside code that can't be had): the pick list a field
// offers and how (limit to the list, several entries, type-ahead, descriptions shown). PickListID names the
// list (PickListManager.GetPickList(id)); None: the field has no pick list.
namespace Act.Framework.Database
{
    public class PickListAttribute : System.Attribute
    {
        public static readonly PickListAttribute None = new PickListAttribute(null, false, false, false, false);

        public PickListAttribute(Act.Framework.PickLists.PickList pickList, bool isLimitToList, bool isMultiSelect, bool isTypeAhead, bool showDescription)
        {
            PickListID = pickList == null ? System.Guid.Empty : pickList.ID;
            IsLimitToList = isLimitToList;
            IsMultiSelect = isMultiSelect;
            IsTypeAhead = isTypeAhead;
            ShowDescription = showDescription;
        }

        /// <summary>The ID of the pick list (Guid.Empty for None).</summary>
        public System.Guid PickListID { get; private set; }

        public bool IsLimitToList { get; private set; }

        public bool IsMultiSelect { get; private set; }

        public bool IsTypeAhead { get; private set; }

        public bool ShowDescription { get; private set; }
    }
}
