/*
 * Static getters supply the OpenAI key that the clients send as their Bearer token, and a model
 * name per feature; every model getter returns the same name.
 */
namespace Gallanex.AI {
		public class API {
				public static string GetOpenAiApiKey() {
						string key = "<OPENAI_API_KEY>";
						return key;
				}

				public static string GetModelReport() {

						return "gpt-4.1";
				}

				public static string GetModelDuplicate() {

						return "gpt-4.1";
				}

				public static string GetModelScript() {

						return "gpt-4.1";
				}

				public static string GetModelAdvisor() {
						return "gpt-4.1";
				}

		}
}
