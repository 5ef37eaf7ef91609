/*
 * Holds a rewritten prompt along with its input, output and total token counts.
 */
namespace Gallanex.AI
{
    public class AiCoachResult
    {
        public string Prompt { get; set; }
        public int InputTokens { get; set; }
        public int OutputTokens { get; set; }
        public int TotalTokens { get; set; }
    }
}
