// Stands in for Act.Framework.PermissionDeniedException: raised when the logged-on user may not do what was asked
// (change or delete a record, a field or a table of the database).
namespace Act.Framework
{
    public class PermissionDeniedException : System.Exception
    {
        public PermissionDeniedException() : base("Permission denied.") { }
        public PermissionDeniedException(string message) : base(message) { }
    }
}
