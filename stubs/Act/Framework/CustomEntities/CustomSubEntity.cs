// Stands in for Act.Framework.CustomEntities.CustomSubEntity: one record of a custom sub-table. The
// project's classes derive from it; Update() writes the record and raises Updated.
namespace Act.Framework.CustomEntities
{
    public class CustomSubEntity : Act.Framework.MutableEntities.MutableEntity
    {
        protected CustomSubEntity(CustomSubEntityInitializationState state) : base(state.Record)
        {
            Record.Saved += (s, e) => { if (Updated != null) Updated(this, System.EventArgs.Empty); };
        }

        /// <summary>Raised after the record is written.</summary>
        public event System.EventHandler Updated;
    }
}
