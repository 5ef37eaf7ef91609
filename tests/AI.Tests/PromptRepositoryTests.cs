using System;
using System.IO;
using Xunit;

namespace AI.Tests
{
    /// <summary>The AI prompt file, through a repository limited to one mode.</summary>
    public class PromptRepositoryTests
    {
        [Fact]
        public void SavingAModeFilteredRepositoryKeepsTheOtherModesPrompts()
        {
            string dir = Path.Combine(Path.GetTempPath(), "prompts-" + Guid.NewGuid().ToString("N"));
            string file = Path.Combine(dir, "Prompts.xml");
            try
            {
                int all = new PromptRepository(file).Prompts.Count;
                PromptRepository execute = new PromptRepository(file, Enumerators.AiMode.Execute);
                execute.Prompts[0].PromptText = "Call the phone now";
                execute.Save();

                PromptRepository reread = new PromptRepository(file);
                Assert.Equal(all, reread.Prompts.Count);
                Assert.Contains(reread.Prompts, p => p.Mode == Enumerators.AiMode.Analyze);
                Assert.Contains(reread.Prompts, p => p.Mode == Enumerators.AiMode.Query);
                Assert.Contains(reread.Prompts, p => p.PromptText == "Call the phone now");
            }
            finally
            {
                Directory.Delete(dir, true);
            }
        }
    }
}
