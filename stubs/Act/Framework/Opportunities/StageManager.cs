// Stands in for Act.Framework.Opportunities.StageManager (outside code that can't be had): the stages
// of the opportunities. The stand-in's stages are the stage names its opportunity records hold.
using System;
using System.Collections.Generic;

namespace Act.Framework.Opportunities
{
    public class StageManager
    {
        private readonly ActFramework framework;

        public StageManager(ActFramework framework) { this.framework = framework; }

        /// <summary>The sales processes: the stand-in has one ("Standard Sales Process") whose stages are those the
        /// opportunities are at, in the order first met.</summary>
        public Process[] Processes
        {
            get
            {
                List<Stage> stages = new List<Stage>();
                foreach (Record r in framework.Store.Records("Opportunity"))
                {
                    string stage = r.Get<string>("Stage", "");
                    if (stage.Length > 0 && !stages.Exists(s => string.Equals(s.Name, stage, StringComparison.OrdinalIgnoreCase))) stages.Add(new Stage(stage));
                }
                return new[] { new Process(Process.StandardName, stages.ToArray()) };
            }
        }

        /// <summary>The stages of the given name (compared ignoring case); none when no opportunity is at such a stage.</summary>
        public Stage[] GetStages(string name)
        {
            List<Stage> found = new List<Stage>();
            foreach (Record r in framework.Store.Records("Opportunity"))
            {
                string stage = r.Get<string>("Stage", "");
                if (stage.Length > 0 && string.Equals(stage, name, StringComparison.OrdinalIgnoreCase)) { found.Add(new Stage(stage)); break; }
            }
            return found.ToArray();
        }
    }
}
