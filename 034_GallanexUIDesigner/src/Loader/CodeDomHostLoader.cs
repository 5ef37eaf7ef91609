using System;
using System.CodeDom;
using System.CodeDom.Compiler;
using System.ComponentModel.Design;
using System.ComponentModel.Design.Serialization;
using System.IO;
using System.Windows.Forms;
using Microsoft.CSharp;

namespace Gallanex.UI.Designer.Loader
{
    /// <summary>
    /// Loads a new root of the given type through the CodeDom serializers and keeps the code the
    /// designer writes back (a class deriving from the root type with InitializeComponent).
    /// </summary>
    public class CodeDomHostLoader : CodeDomDesignerLoader
    {
        private readonly Type _rootType;
        private readonly CSharpCodeProvider _provider = new CSharpCodeProvider();
        private CodeCompileUnit _unit;

        public CodeDomHostLoader(Type rootType)
        {
            _rootType = rootType;
        }

        protected override CodeDomProvider CodeDomProvider
        {
            get { return _provider; }
        }

        protected override ITypeResolutionService TypeResolutionService
        {
            get { return (ITypeResolutionService)LoaderHost?.GetService(typeof(ITypeResolutionService)); }
        }

        protected override CodeCompileUnit Parse()
        {
            if (_unit != null) return _unit;
            CodeCompileUnit unit = new CodeCompileUnit();
            CodeNamespace ns = new CodeNamespace("DesignedForms");
            unit.Namespaces.Add(ns);
            CodeTypeDeclaration cls = new CodeTypeDeclaration(_rootType.Name + "1");
            cls.BaseTypes.Add(_rootType);
            CodeConstructor ctor = new CodeConstructor();
            ctor.Attributes = MemberAttributes.Public;
            ctor.Statements.Add(new CodeMethodInvokeExpression(new CodeThisReferenceExpression(), "InitializeComponent"));
            cls.Members.Add(ctor);
            CodeMemberMethod init = new CodeMemberMethod();
            init.Name = "InitializeComponent";
            init.Attributes = MemberAttributes.Private;
            cls.Members.Add(init);
            ns.Types.Add(cls);
            _unit = unit;
            return unit;
        }

        protected override void Write(CodeCompileUnit unit)
        {
            _unit = unit;
        }

        /// <summary>The C# code of the designed class, as last written by the designer.</summary>
        public string GetCode()
        {
            Flush();
            using (StringWriter sw = new StringWriter())
            {
                _provider.GenerateCodeFromCompileUnit(Parse(), sw, new CodeGeneratorOptions());
                return sw.ToString();
            }
        }

        /// <summary>Shows the code of the designed class.</summary>
        public void Run()
        {
            Form f = new Form();
            f.Text = "Code";
            TextBox tb = new TextBox();
            tb.Multiline = true;
            tb.ScrollBars = ScrollBars.Both;
            tb.ReadOnly = true;
            tb.Dock = DockStyle.Fill;
            tb.Text = GetCode();
            f.Controls.Add(tb);
            f.Show();
        }
    }
}
