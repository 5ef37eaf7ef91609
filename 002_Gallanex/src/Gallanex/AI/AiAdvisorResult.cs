/*
 * Holds an advisor reply along with its input, output and total token counts.
 */
namespace Gallanex.AI
{
    public class AiAdvisorResult
    {
        public string Advice { get; set; }
        public int InputTokens { get; set; }
        public int OutputTokens { get; set; }
        public int TotalTokens { get; set; }
    }
}
