namespace Gallanex.AI
{
    /// <summary>
    /// Result of one script generation (OpenAIScriptManager.GenerateScriptAsync): the script, the
    /// button text the reply names, and the tokens used (TotalTokens is input plus output).
    /// Written from its caller: no folder holds it.
    /// </summary>
    public class AiScriptResult
    {
        public string Script { get; set; }
        public string ButtonText { get; set; }
        public int InputTokens { get; set; }
        public int OutputTokens { get; set; }
        public int TotalTokens { get; set; }
    }
}
