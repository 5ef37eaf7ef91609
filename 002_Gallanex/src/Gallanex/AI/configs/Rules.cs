/*
 * Loads a text resource embedded in the assembly that defines Gallanex.Compiler.AiCompiler, and
 * keeps its content in a static cache.
 */
using System.Collections.Generic;

namespace Gallanex.AI.configs
{
    public class Rules
    {
        /// <summary>
        /// The cache key is the requested name, compared case-sensitively by the dictionary's
        /// default comparer, so "a.txt" and "A.TXT" are read and cached separately.
        /// </summary>
        public static string GetFile(string resourceName)
        {
            string content;

            // CHECK CACHE FIRST
            if (_resourceCache.TryGetValue(resourceName, out content))
                return content;

            var assembly = typeof(Gallanex.Compiler.AiCompiler).Assembly;
            var resourceNames = assembly.GetManifestResourceNames();
            // Takes the first manifest name that equals the request or ends with it, ignoring
            // case, so "rules.txt" also matches a resource named "Gallanex.AI.configs.rules.txt".
            var actualResource = System.Linq.Enumerable.FirstOrDefault(resourceNames, n =>
                n.Equals(resourceName, System.StringComparison.OrdinalIgnoreCase) ||
                n.EndsWith(resourceName, System.StringComparison.OrdinalIgnoreCase)
            );

            // A miss shows every available resource name and returns an empty string without
            // caching it, so each later call for that name searches and shows the box again.
            if (actualResource == null)
            {
                System.Windows.Forms.MessageBox.Show($"Resource NOT FOUND: {resourceName}\n\nAvailable:\n{string.Join("\n", resourceNames)}");
                return "";
            }

            using (var stream = assembly.GetManifestResourceStream(actualResource))
            using (var reader = new System.IO.StreamReader(stream))
            {
                content = reader.ReadToEnd();
                _resourceCache[resourceName] = content; // CACHE IT
                return content;
            }
        }

        private static readonly Dictionary<string, string> _resourceCache = new Dictionary<string, string>();

    }
}
