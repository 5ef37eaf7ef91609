// Stands in for Act.Framework.CustomEntities.ParentEntityRefType (outside code that can't be had): the parents a
// custom table's records refer to, as the flags of the descriptor's ParentEntity (Contact 1, Group 2, Company 4;
// Project is the opportunity, 8).
namespace Act.Framework.CustomEntities
{
    [System.Flags]
    public enum ParentEntityRefType
    {
        None = 0,
        Contact = 1,
        Group = 2,
        Company = 4,
        Project = 8
    }
}
