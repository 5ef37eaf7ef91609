// The AI studio's script compiler (no folder holds it; written from its callers: ActionsLayoutHelper,
// the scheduler's frmMain and Rules, whose rule texts are resources of this assembly). A script is C#:
// the body of EvaluateIt in a class like dValuate.EvalRunTime, with HostApplication/App, HostFramework,
// Form, Record/SubEntityItem and EntityManager in scope, and Data's Script (the helper API the rules name);
// FunctionText adds members to that class.
using System;
using System.CodeDom.Compiler;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using Act.Framework;
using Act.UI;

namespace Gallanex.Compiler
{
    public class AiCompiler
    {
        private readonly ActApplication _hostApplication;
        private readonly ActFramework _hostFramework;
        private readonly Form _form;

        /// <summary>The errors of the last compile, or of the last run that failed.</summary>
        public CompilerErrorCollection CompilerErrors { get; private set; }

        public AiCompiler(ActApplication hostApplication, ActFramework hostFramework, Form form)
        {
            _hostApplication = hostApplication;
            _hostFramework = hostFramework;
            _form = form;
        }

        /// <summary>An error that did not come from the C# compiler (a failed run, a missing script).</summary>
        public static CompilerError CreateInternalCompilerError(Exception ex)
        {
            return new CompilerError(string.Empty, 0, 0, "INTERNAL", ex == null ? string.Empty : ex.Message);
        }

        /// <summary>
        /// Compiles the script (and its functions) in memory and runs it. Returns null when it compiled
        /// and ran; otherwise the compiler's errors, or one internal error for an exception of the run.
        /// </summary>
        public CompilerErrorCollection CompileAndRunCode(string script, string functionText, Form form, object record, object entityManager)
        {
            var sb = new StringBuilder();
            sb.AppendLine("using System;");
            sb.AppendLine("using System.Collections.Generic;");
            sb.AppendLine("using System.Data;");
            sb.AppendLine("using System.Linq;");
            sb.AppendLine("using System.Windows.Forms;");
            sb.AppendLine("using Act.Framework;");
            sb.AppendLine("using Act.UI;");
            if (File.Exists(DataAssembly)) sb.AppendLine("using Gallanex.Common.Data;");
            sb.AppendLine("namespace dValuate {");
            sb.AppendLine("class EvalRunTime {");
            sb.AppendLine("private ActApplication HostApplication;");
            sb.AppendLine("private ActApplication App;");
            sb.AppendLine("private ActFramework HostFramework;");
            sb.AppendLine("private Form Form;");
            sb.AppendLine("private Act.Framework.CustomEntities.CustomSubEntity Record;");
            sb.AppendLine("private Act.Framework.CustomEntities.CustomSubEntity SubEntityItem;");
            sb.AppendLine("private Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityManager;");
            sb.AppendLine("public object EvaluateIt(ActApplication HostApplication, ActFramework HostFramework, Form Form, Act.Framework.CustomEntities.CustomSubEntity Record, Act.Framework.CustomEntities.CustomSubEntityManager<Act.Framework.CustomEntities.CustomSubEntity> EntityManager) {");
            sb.AppendLine("this.HostApplication = HostApplication; this.App = HostApplication; this.HostFramework = HostFramework;");
            sb.AppendLine("this.Form = Form; this.Record = Record; this.SubEntityItem = Record; this.EntityManager = EntityManager;");
            sb.AppendLine(script);
            sb.AppendLine("#pragma warning disable 162");
            sb.AppendLine("return null;");
            sb.AppendLine("}");
            sb.AppendLine(functionText ?? string.Empty);
            sb.AppendLine("}");
            sb.AppendLine("}");

            var parameters = new CompilerParameters { GenerateInMemory = true, GenerateExecutable = false, IncludeDebugInformation = false };
            foreach (string reference in References())
                parameters.ReferencedAssemblies.Add(reference);

            CompilerResults results;
            using (CodeDomProvider provider = CodeDomProvider.CreateProvider("CSharp"))
                results = provider.CompileAssemblyFromSource(parameters, sb.ToString());

            CompilerErrors = results.Errors;
            if (results.Errors.HasErrors)
                return results.Errors;

            try
            {
                Type type = results.CompiledAssembly.GetType("dValuate.EvalRunTime");
                object instance = Activator.CreateInstance(type);
                type.GetMethod("EvaluateIt").Invoke(instance, new object[] { _hostApplication, _hostFramework, form ?? _form, record, entityManager });
                return null;
            }
            catch (Exception ex)
            {
                Exception inner = ex is TargetInvocationException && ex.InnerException != null ? ex.InnerException : ex;
                var errors = new CompilerErrorCollection { CreateInternalCompilerError(inner) };
                CompilerErrors = errors;
                return errors;
            }
        }

        /// <summary>Data's assembly (Script), beside this one.</summary>
        private static string DataAssembly
        {
            get { return Path.Combine(Path.GetDirectoryName(typeof(AiCompiler).Assembly.Location), "Gallanex.Common.Data.dll"); }
        }

        private static IEnumerable<string> References()
        {
            var list = new List<string> { "mscorlib.dll", "System.dll", "System.Core.dll", "System.Data.dll", "System.Drawing.dll", "System.Windows.Forms.dll", "System.Xml.dll", "Microsoft.CSharp.dll", "Microsoft.VisualBasic.dll" };
            foreach (Assembly assembly in new[] { typeof(ActFramework).Assembly, typeof(ActApplication).Assembly, typeof(AiCompiler).Assembly })
                if (!list.Contains(assembly.Location))
                    list.Add(assembly.Location);
            if (File.Exists(DataAssembly))
                list.Add(DataAssembly);
            return list;
        }
    }
}
