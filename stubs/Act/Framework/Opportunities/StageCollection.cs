// Stands in for Act.Framework.Opportunities.StageCollection (outside code that can't be had): the stages of a sales
// process, in order (Process.Stages), read by index (Stages(0), Stages.Item(0)) or in a For Each.
namespace Act.Framework.Opportunities
{
    public class StageCollection : System.Collections.Generic.IEnumerable<Stage>
    {
        private readonly Stage[] stages;

        internal StageCollection(Stage[] stages) { this.stages = stages ?? new Stage[0]; }

        public Stage this[int index] { get { return stages[index]; } }

        public int Count { get { return stages.Length; } }

        public System.Collections.Generic.IEnumerator<Stage> GetEnumerator() { return ((System.Collections.Generic.IEnumerable<Stage>)stages).GetEnumerator(); }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return stages.GetEnumerator(); }
    }
}
