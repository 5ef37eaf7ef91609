// Stands in for Act.Shared.Licensing.ProductTier (outside code that can't be had): the edition of ACT! that runs.
namespace Act.Shared.Licensing
{
    public enum ProductTier { Base, Basic, ExpressSingleUser, Pro, Premium, Professional, BackOffice, Solo, ActV8Desktop, Personal, BasicUser }
}
