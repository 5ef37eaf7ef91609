/*
 * Declares an empty helper type with only a public parameterless constructor.
 */
using System.Net.Http;

namespace Gallanex.AI.UI.helpers
{
    internal class HelpersWebService
    {
        public HelpersWebService() { }
    }
}
