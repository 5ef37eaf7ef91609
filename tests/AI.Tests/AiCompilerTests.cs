using System;
using System.CodeDom.Compiler;
using System.IO;
using System.Xml.Serialization;
using Act.Framework;
using Gallanex.AI.UI.helpers;
using Gallanex.Compiler;
using Xunit;

namespace AI.Tests
{
    /// <summary>An AI layout's action read by ActionsLayoutHelper and its script compiled and run by AiCompiler over the sample contacts.</summary>
    public class AiCompilerTests
    {
        private const string LeeCarter = "00000000-0000-0000-0002-000000000004";

        private static ActFramework LogOn(string file)
        {
            ActFramework framework = new ActFramework();
            framework.LogOn(file, "Alex Reed", "");
            return framework;
        }

        private static string SampleCopy()
        {
            string file = Path.Combine(Path.GetTempPath(), "act-" + Guid.NewGuid().ToString("N") + ".xml");
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample.xml"), file);
            return file;
        }

        [Fact]
        public void ALayoutActionsScriptChangesTheContact()
        {
            string file = SampleCopy();
            var layout = new ButtonLayout();
            layout.Buttons.Add(new ButtonLayoutInfo
            {
                ButtonName = "Rename",
                ACTCodeSnippet = "var c = HostFramework.Contacts.GetContactsByID(null, new[] { new Guid(\"" + LeeCarter + "\") })[0];\n"
                               + "c.FullName = NewName(c.FullName);\nc.Update();",
                FunctionText = "private string NewName(string name) { return name + \" Jr\"; }"
            });
            string layoutFile = Path.Combine(Path.GetTempPath(), "layout-" + Guid.NewGuid().ToString("N") + ".AI");
            using (var stream = File.Create(layoutFile))
                new XmlSerializer(typeof(ButtonLayout)).Serialize(stream, layout);

            ButtonLayoutInfo button = ActionsLayoutHelper.GetButtonLayoutCached(layoutFile).Buttons[0];
            CompilerErrorCollection errors = new AiCompiler(null, LogOn(file), null)
                .CompileAndRunCode(button.ACTCodeSnippet, button.FunctionText, null, null, null);

            Assert.True(errors == null, errors == null ? "" : errors[0].ErrorText);
            Assert.Equal("Lee Carter Jr", LogOn(file).Contacts.GetContactsByID(null, new[] { new Guid(LeeCarter) })[0].FullName);
        }

        [Fact]
        public void CompileErrorsAndRunFailuresComeBackAsErrors()
        {
            var compiler = new AiCompiler(null, LogOn(SampleCopy()), null);

            CompilerErrorCollection errors = compiler.CompileAndRunCode("int x = ;", "", null, null, null);
            Assert.True(errors.HasErrors);
            Assert.Same(errors, compiler.CompilerErrors);

            errors = compiler.CompileAndRunCode("throw new InvalidOperationException(\"no contact\");", "", null, null, null);
            Assert.Equal("no contact", errors[0].ErrorText);
        }
    }
}
